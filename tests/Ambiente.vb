' Shared by the VB test projects: a folder laid out as the programs are installed (the program's
' own folder, and its parent holding psec.dat made from psec.sql), which becomes the current
' folder, where the device stand-ins keep their state. Brazilian culture, as on the users' machines.
Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports Mono.Data.Sqlite

Public Class Ambiente
    Implements IDisposable

    Public ReadOnly Raiz As String
    ' The program's folder with a trailing backslash, as the programs keep it.
    Public ReadOnly Pasta As String

    Public Sub New(programa As String)
        Raiz = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(Raiz, programa))
        Pasta = Path.Combine(Raiz, programa) & "\"
        Environment.CurrentDirectory = Path.Combine(Raiz, programa)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        CultureInfo.DefaultThreadCurrentCulture = Thread.CurrentThread.CurrentCulture
        Executar(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "psec.sql")))
    End Sub

    Public Sub Executar(sql As String, ParamArray valores() As Object)
        Using conexao As New SqliteConnection("Data Source=" & Path.Combine(Raiz, "psec.dat")), comando = conexao.CreateCommand()
            conexao.Open()
            comando.CommandText = sql
            For i = 0 To valores.Length - 1
                comando.Parameters.AddWithValue("@p" & i, valores(i))
            Next
            comando.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Consultar(sql As String) As DataTable
        Using conexao As New SqliteConnection("Data Source=" & Path.Combine(Raiz, "psec.dat")), comando = conexao.CreateCommand()
            conexao.Open()
            comando.CommandText = sql
            Dim tabela As New DataTable
            tabela.Load(comando.ExecuteReader())
            Return tabela
        End Using
    End Function

    Public Function Arquivo(nome As String) As String
        Return Path.Combine(Raiz, nome)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(Raiz, True)
    End Sub

End Class

' Stand-in for the maker's database library Secullum.DBA. clsACCESS opens the file that Data
' Source names as an SQLite database (the Jet engine can't be had here); clsSQLSERVER hands on to
' System.Data.SqlClient, clsORACLE and clsMS_ORACLE to System.Data.OracleClient. RetornaTabela
' runs the SQL text as given; Inicia_/Insere_/Atualiza build one statement whose values are
' parameters.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Common
Imports System.Linq
Imports System.Text.RegularExpressions

Namespace Secullum.DBA

    ''' <summary>
    ''' ConexaoBase keeps one pending statement per instance: an Inicia_ call sets the command and
    ''' table and clears earlier fields and conditions, Insere_Campo and Insere_Where add to it, and
    ''' Atualiza builds the SQL, binds each value as a numbered parameter, and runs it on a new
    ''' connection. The pending statement is kept after it runs, so calling Atualiza again repeats
    ''' it. Subclasses supply only the connection, plus the parameter mark and date form for Oracle.
    ''' </summary>
    Public Enum TiposCampos
        Caracter
        Texto
        Varchar
        Numerico
        Inteiro
        Logico
        Data
        Arquivo
        Blob
    End Enum

    Public Interface IDBConnection
        Function RetornaTabela(sql As String, tempoLimite As Integer) As DataTable
        Function TemRegistros(sql As String, tempoLimite As Integer) As Boolean
        Function DataSQL(data As Date) As String
        Function BooleanSQL(valor As Boolean) As String
        Function ValorSQL(valor As String) As String
        Function AntiSQLIn(texto As String) As Boolean
        Sub Inicia_Insert(tabela As String)
        Sub Inicia_Update(tabela As String)
        Sub Inicia_Delete(tabela As String)
        Sub Insere_Campo(nome As String, valor As Object, tipo As TiposCampos)
        Sub Insere_Where(nome As String, valor As Object, tipo As TiposCampos, operador As String)
        Function Atualiza() As Integer
    End Interface

    Public MustInherit Class ConexaoBase
        Implements IDBConnection

        Public ReadOnly StringConexao As String
        Private _comando As String
        Private _tabela As String
        Private ReadOnly _campos As New List(Of KeyValuePair(Of String, Object))
        Private ReadOnly _condicoes As New List(Of Tuple(Of String, Object, String))

        Protected Sub New(stringConexao As String)
            Me.StringConexao = stringConexao
        End Sub

        Protected MustOverride Function CriarConexao() As DbConnection

        ' The mark that names a parameter in this engine's SQL.
        Protected Overridable ReadOnly Property MarcaParametro As String
            Get
                Return "@"
            End Get
        End Property

        Public Overridable Function DataSQL(data As Date) As String Implements IDBConnection.DataSQL
            Return "'" & data.ToString("yyyy-MM-dd HH:mm:ss") & "'"
        End Function

        Public Function BooleanSQL(valor As Boolean) As String Implements IDBConnection.BooleanSQL
            Return If(valor, "1", "0")
        End Function

        ' Numeric text with a decimal comma, as typed here, in SQL's form: "1.234,5" gives "1234.5".
        Public Function ValorSQL(valor As String) As String Implements IDBConnection.ValorSQL
            Return valor.Replace(".", "").Replace(",", ".")
        End Function

        ' True when the text carries what could end an SQL literal or start another statement.
        Public Function AntiSQLIn(texto As String) As Boolean Implements IDBConnection.AntiSQLIn
            If texto Is Nothing Then Return False
            Return {"'", ";", "--", "/*"}.Any(Function(trecho) texto.Contains(trecho))
        End Function

        Public Function RetornaTabela(sql As String, tempoLimite As Integer) As DataTable Implements IDBConnection.RetornaTabela
            Using conexao = CriarConexao(), comando = conexao.CreateCommand()
                conexao.Open()
                comando.CommandText = sql
                If tempoLimite > 0 Then comando.CommandTimeout = tempoLimite
                Dim tabela As New DataTable
                Using leitor = comando.ExecuteReader()
                    tabela.Load(leitor)
                End Using
                ' Columns are named as the query writes them, as Access does; SQLite gives the
                ' table's own spelling.
                For Each coluna As DataColumn In tabela.Columns
                    Dim escrito = Regex.Match(sql, "\b" & Regex.Escape(coluna.ColumnName) & "\b", RegexOptions.IgnoreCase)
                    If escrito.Success Then coluna.ColumnName = escrito.Value
                Next
                Return tabela
            End Using
        End Function

        Public Function TemRegistros(sql As String, tempoLimite As Integer) As Boolean Implements IDBConnection.TemRegistros
            Using tabela = RetornaTabela(sql, tempoLimite)
                Return tabela.Rows.Count > 0
            End Using
        End Function

        Public Sub Inicia_Insert(tabela As String) Implements IDBConnection.Inicia_Insert
            Iniciar("INSERT", tabela)
        End Sub

        Public Sub Inicia_Update(tabela As String) Implements IDBConnection.Inicia_Update
            Iniciar("UPDATE", tabela)
        End Sub

        Public Sub Inicia_Delete(tabela As String) Implements IDBConnection.Inicia_Delete
            Iniciar("DELETE", tabela)
        End Sub

        Private Sub Iniciar(comando As String, tabela As String)
            _comando = comando
            _tabela = tabela
            _campos.Clear()
            _condicoes.Clear()
        End Sub

        Public Sub Insere_Campo(nome As String, valor As Object, tipo As TiposCampos) Implements IDBConnection.Insere_Campo
            _campos.Add(New KeyValuePair(Of String, Object)(nome, ValorDoCampo(valor, tipo)))
        End Sub

        Public Sub Insere_Where(nome As String, valor As Object, tipo As TiposCampos, operador As String) Implements IDBConnection.Insere_Where
            _condicoes.Add(Tuple.Create(nome, ValorDoCampo(valor, tipo), operador))
        End Sub

        Private Shared Function ValorDoCampo(valor As Object, tipo As TiposCampos) As Object
            If valor Is Nothing Then Return DBNull.Value
            If tipo = TiposCampos.Logico AndAlso TypeOf valor Is Boolean Then Return If(CBool(valor), 1, 0)
            Return valor
        End Function

        ' Runs the statement begun by Inicia_ and answers the rows it affected.
        Public Function Atualiza() As Integer Implements IDBConnection.Atualiza
            Using conexao = CriarConexao(), comando = conexao.CreateCommand()
                Dim nomes As New List(Of String)
                Dim sql As String
                For Each campo In _campos
                    nomes.Add(Parametro(comando, campo.Value))
                Next
                Select Case _comando
                    Case "INSERT"
                        sql = "INSERT INTO " & _tabela & " (" & String.Join(", ", _campos.Select(Function(c) c.Key)) & ") VALUES (" & String.Join(", ", nomes) & ")"
                    Case "UPDATE"
                        sql = "UPDATE " & _tabela & " SET " & String.Join(", ", _campos.Select(Function(c, i) c.Key & " = " & nomes(i)))
                    Case Else
                        sql = "DELETE FROM " & _tabela
                End Select
                If _condicoes.Count > 0 Then
                    sql &= " WHERE " & String.Join(" AND ", _condicoes.Select(Function(c) c.Item1 & " " & c.Item3 & " " & Parametro(comando, c.Item2)))
                End If
                comando.CommandText = sql
                conexao.Open()
                Return comando.ExecuteNonQuery()
            End Using
        End Function

        Private Function Parametro(comando As DbCommand, valor As Object) As String
            Dim p = comando.CreateParameter()
            p.ParameterName = MarcaParametro & "p" & comando.Parameters.Count
            p.Value = valor
            comando.Parameters.Add(p)
            Return p.ParameterName
        End Function

    End Class

    Public Class clsACCESS
        Inherits ConexaoBase

        Public Sub New(stringConexao As String)
            MyBase.New(stringConexao)
        End Sub

        ' Only the Data Source of the Jet connection string is kept: the SQLite file it names.
        Protected Overrides Function CriarConexao() As DbConnection
            Dim construtor As New DbConnectionStringBuilder With {.ConnectionString = StringConexao}
            Return New Mono.Data.Sqlite.SqliteConnection("Data Source=" & CStr(construtor("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar))
        End Function

    End Class

    Public Class clsSQLSERVER
        Inherits ConexaoBase

        Public Sub New(stringConexao As String)
            MyBase.New(stringConexao)
        End Sub

        Protected Overrides Function CriarConexao() As DbConnection
            Return New SqlClient.SqlConnection(StringConexao)
        End Function

        Public Overrides Function DataSQL(data As Date) As String
            Return "CONVERT(DATETIME, '" & data.ToString("yyyy-MM-dd HH:mm:ss") & "', 120)"
        End Function

    End Class

    Public Class clsORACLE
        Inherits ConexaoBase

        Public Sub New(stringConexao As String)
            MyBase.New(stringConexao)
        End Sub

#Disable Warning BC40000 ' System.Data.OracleClient is marked obsolete, and is what this class stands on.
        Protected Overrides Function CriarConexao() As DbConnection
            Return New OracleClient.OracleConnection(StringConexao)
        End Function
#Enable Warning BC40000

        Protected Overrides ReadOnly Property MarcaParametro As String
            Get
                Return ":"
            End Get
        End Property

        Public Overrides Function DataSQL(data As Date) As String
            Return "TO_DATE('" & data.ToString("yyyy-MM-dd HH:mm:ss") & "', 'YYYY-MM-DD HH24:MI:SS')"
        End Function

    End Class

    ' The same Oracle database through Microsoft's provider; here both go through System.Data.OracleClient.
    Public Class clsMS_ORACLE
        Inherits clsORACLE

        Public Sub New(stringConexao As String)
            MyBase.New(stringConexao)
        End Sub

    End Class

End Namespace

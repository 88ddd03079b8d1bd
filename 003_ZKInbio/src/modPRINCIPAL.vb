' The module holds application-wide state and helpers shared by the forms: language, database
' kind, application path and device numbers. It also builds each device's config file path, writes
' append-only error and activity logs in the startup folder, centres controls, and loads images
' without locking the file. Its translation routines walk a form recursively through controls,
' menus, tooltips and grid headers. Every translation routine returns at once when idioma is 0.
Imports System.Text
Imports Secullum.ControlsNet
Imports Secullum.Traducao
Imports ZKInbio.BancoDeDados

Module modPRINCIPAL

    Public Const FORMATO_DATAHORA_COMPLETA As String = "dd/MM/yyyy HH:mm:ss"
    Public traducao As New Secullum.Traducao.Traducao
    Public idioma As Secullum.Traducao.Idiomas
    Public tipoDeBanco As TipoBancoDeDados
    Public usuarioId As Integer
    Public funcionarioId As Integer
    Public numeroEquipamento As Integer
    Public caminhoAplicacao As String
    Public agendaDataHora As Boolean
    Public agendaLista As Boolean
    Public agendaColeta As Boolean
    ''' <summary>
    ''' Windows code page 1252, which callers can use for text that needs that encoding.
    ''' </summary>
    Public ENCODING_WINDOWS_1252 As Encoding = Encoding.GetEncoding(1252)


    ''' <summary>
    ''' Example: caminhoAplicacao "D:\Ponto\" with device code 42 gives "D:\Ponto\000042.cfg". No
    ''' separator is inserted, so caminhoAplicacao must already end with one. Codes above 999999
    ''' simply produce more digits.
    ''' </summary>
    Public Function RetornaCaminhoArquivoConfigs() As String
        Dim xCaminho As String

        xCaminho = caminhoAplicacao
        xCaminho = xCaminho & BancoDeDados.RetornarSessao.CodigoEquipamento.ToString("000000")
        xCaminho = xCaminho & ".cfg"

        Return xCaminho

    End Function

    ''' <summary>
    ''' Each entry holds a dashed separator, the time, the message, the inner exception or a blank
    ''' line, the source and the stack trace.
    ''' </summary>
    Public Sub GravarErro(ByVal excecao As Exception)

        Dim mensagem As New StringBuilder

        mensagem.AppendLine(StrDup(30, "-"c))
        mensagem.AppendLine(Now.ToString)
        mensagem.AppendLine(excecao.Message)
        If excecao.InnerException Is Nothing Then
            mensagem.AppendLine("")
        Else
            mensagem.AppendLine(excecao.InnerException.ToString)
        End If
        mensagem.AppendLine(excecao.Source)
        mensagem.AppendLine(excecao.StackTrace)

        Try
            ' The file is opened in append mode, and any write failure is swallowed so that
            ' logging an error never throws a new one.
            Using writer As New IO.StreamWriter(Application.StartupPath & "\Log-Erros.txt", True)
                writer.WriteLine(mensagem)
            End Using
        Catch ex As Exception

        End Try

    End Sub

    Public Sub GravarLog(ByVal log As String)

        Try
            Using writer As New IO.StreamWriter(Application.StartupPath & "\Log-ZKInbio.txt", True)
                ' Each line is stamped with the fixed dd/MM/yyyy HH:mm:ss format, and write
                ' failures are ignored.
                writer.WriteLine("{0} - {1}", Now.ToString(FORMATO_DATAHORA_COMPLETA), log)
            End Using
        Catch ex As Exception

        End Try

    End Sub

    Public Sub CentralizarObjeto(ByVal controle As Control, ByVal pai As Control)
        Dim altura As Integer = pai.Height

        'Se é um Form vou retirar um titulo
        If pai.GetType().BaseType Is GetType(Form) Then
            altura -= 34
        End If

        Try
            With controle
                .Location = New Point(pai.Width \ 2 - .Width \ 2, altura \ 2 - .Height \ 2)
            End With
        Catch ex As Exception
        End Try
    End Sub

    Public Function AbrirImagem(ByVal Caminho As String) As Bitmap
        Dim imagem As Bitmap

        ' A missing file and any read or decode failure both yield Nothing rather than an
        ' exception.
        If IO.File.Exists(Caminho) = False Then
            Return Nothing
        End If

        Try
            Dim Arquivo As IO.FileStream

            Arquivo = New IO.FileStream(Caminho, IO.FileMode.Open, IO.FileAccess.Read)
            ' The upper bound Length - 1 gives exactly Length bytes. The file is closed before the
            ' Bitmap is built from memory, so the returned image does not keep the file open.
            Dim bytes(CInt(Arquivo.Length - 1)) As Byte
            Arquivo.Read(bytes, 0, CInt(Arquivo.Length))
            Arquivo.Close()
            Dim ms As IO.MemoryStream = New IO.MemoryStream(bytes)
            imagem = New Bitmap(ms)

            Return imagem
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Sub TraduzTela(ByRef Form As Form, ByRef ToolTip As ToolTip, Optional ByVal PrimeiraLetraMaiuscula As Boolean = False, Optional ByVal xCASE As Boolean = False)


        If idioma = 0 Then Exit Sub
        ' xCASE only affects the form title, because child controls are translated with
        ' PrimeiraLetraMaiuscula alone.
        Form.Text = traducao.TraduzPalavra(Form.Text, PrimeiraLetraMaiuscula, xCASE)

        For Each control As Control In Form.Controls
            TraduzControle(control, ToolTip, PrimeiraLetraMaiuscula)
        Next
    End Sub

    ''' <summary>
    ''' Keeps only characters that Char.IsNumber accepts, so "(11) 98-7" gives "11987". Nothing
    ''' gives an empty string, and input with no digits gives "0".
    ''' </summary>
    Public Function Somente_Numeros(ByVal campo As Object) As String

        If campo Is Nothing Then
            Return String.Empty
        End If

        Dim estrutura As New StringBuilder
        Dim valor As String = campo.ToString

        For i = 0 To valor.Length - 1
            If Char.IsNumber(valor.Chars(i)) Then
                estrutura.Append(valor.Chars(i))
            End If
        Next

        If estrutura.Length = 0 Then
            estrutura.Append("0")
        End If

        Return estrutura.ToString
    End Function

    Private Sub TraduzControle(ByRef c As Control, ByRef ToolTip As ToolTip, ByVal PrimeiraLetraMaiuscula As Boolean)
        ' The full type names are compared without regard to case, and a matching control is
        ' skipped together with all of its children.
        If c.GetType().FullName.ToUpper.Equals("System.Windows.Forms.WebBrowser".ToUpper) Then Exit Sub
        If idioma = 0 Then Exit Sub
        If c.GetType().FullName.ToUpper.Equals("Secullum.ControlsNet.secTEXT_PESQUISA".ToUpper) Then Exit Sub

        c.Text = traducao.TraduzPalavra(c.Text, PrimeiraLetraMaiuscula)

        If TypeOf c Is MenuStrip Then
            ' Separators and other non-menu items are skipped, as in TraduzMenu.
            For Each Menu As ToolStripItem In CType(c, MenuStrip).Items
                If TypeOf Menu Is ToolStripMenuItem Then TraduzMenu(Menu)
            Next
        End If

        If ToolTip IsNot Nothing Then
            ' The tooltip already set on the control is replaced with its translated text.
            ToolTip.SetToolTip(c, traducao.TraduzPalavra(ToolTip.GetToolTip(c), PrimeiraLetraMaiuscula))
        End If

        ' Recursion reaches controls nested inside panels, group boxes and other containers.
        For Each control As Control In c.Controls
            TraduzControle(control, ToolTip, PrimeiraLetraMaiuscula)
        Next

    End Sub

    Private Sub TraduzMenu(ByVal Menu As ToolStripMenuItem)
        If idioma = 0 Then Exit Sub

        Menu.Text = traducao.TraduzPalavra(Menu.Text)

        ' Submenus are translated recursively to any depth.
        For Each OpcaoMenu In Menu.DropDownItems
            If TypeOf OpcaoMenu Is ToolStripMenuItem Then TraduzMenu(OpcaoMenu)
        Next
    End Sub

    Public Sub TraduzGrid(ByVal dgv As DataGridView, Optional ByVal PrimeiraLetraMaiuscula As Boolean = False)
        Dim i As Integer

        If idioma = 0 Then Exit Sub

        For i = 0 To dgv.Columns.Count - 1
            ' Columns that are hidden or no wider than 1 pixel keep their original headers.
            If dgv.Columns(i).Visible And dgv.Columns(i).Width > 1 Then
                dgv.Columns(i).HeaderText = traducao.TraduzPalavra(dgv.Columns(i).HeaderText, PrimeiraLetraMaiuscula)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Removes leading zeros only, so "00120" gives "120". An all-zero or empty string gives "". If
    ''' the loop never exits early, i ends equal to the length, which is the case tested below.
    ''' </summary>
    Public Function TirarZerosEsquerda(ByVal texto As String) As String
        Dim i As Integer = 0

        For i = 0 To texto.Length - 1
            If texto.Substring(i, 1) <> "0" Then
                Exit For
            End If
        Next

        If i <> texto.Length Then
            Return texto.Substring(i)
        End If

        Return ""

    End Function

    ''' <summary>
    ''' Only the values 0 to 2 are defined, and 0 is the value for which translation is skipped.
    ''' </summary>
    Public Enum Idiomas As Byte
        Portugues = 0
        Ingles = 1
        Espanhol = 2
    End Enum

End Module

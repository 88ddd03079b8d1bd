' Holds the program-wide session settings for one device and turns them into the objects the rest
' of the program uses. It builds a device communication object from a per-device config file and a
' database connection from an ini file in the parent folder. It also provides logging, message
' display, form layout and drive-list helpers. One shared instance is reached through
' RetornarSessao, so its properties must be set before CriarObjetoComunicacao or CriarConexaoBanco
' read them.
Imports System.IO

Imports System.Text
Imports System.Windows.Forms

Imports Secullum.ControlsNet
Imports Secullum.DBA

Public Class Aplicacao

    Public Property CodigoEquipamento As Integer
    Public Property EhLinhaZk As Boolean
    Public Property CaminhoAplicacao As String
    Public Property DataHoraAutomatico As Boolean
    Public Property FuncionariosAutomatico As Boolean
    Public Property BatidasAutomatico As Boolean
    Public Property CaminhoArquivoUsb As String

    Private Shared _singleton As Aplicacao


    Public Function CriarObjetoComunicacao() As TrixZK
        Dim objZk As New TrixZK
        objZk.CodigoEquipamento = CodigoEquipamento
        objZk.EhLinhaZk = EhLinhaZk
        ' No separator is inserted, so CaminhoAplicacao must already end with a backslash; device
        ' 7 reads "00007.cfg" from that folder.
        objZk.CaminhoArquivoConfiguracao = CaminhoAplicacao & CodigoEquipamento.ToString("00000") & ".cfg"
        objZk.LerConfiguracoesDoArquivo()

        Return objZk
    End Function

    Public Function CriarConexaoBanco() As IDBConnection
        Dim Linha As String

        ' The database settings sit one folder above CaminhoAplicacao.
        Dim caminhoPadrao = CaminhoAplicacao & "..\"

        Dim TipoBanco As TipoBancoDeDados
        Dim Servidor As String = String.Empty
        Dim Conexao As String = String.Empty
        Dim Banco As String = "PontoGalnelia4"
        Dim Provedor As Boolean

        Dim conn As IDBConnection = Nothing

        ' Without the ini file the Access database in that same folder is used.
        If Not System.IO.File.Exists(caminhoPadrao & "bc_config.ini") Then
            Return New clsACCESS("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & caminhoPadrao & "psec.dat;")
        End If

        Using objReader As New System.IO.StreamReader(caminhoPadrao & "bc_config.ini")
            While objReader.EndOfStream = False
                Linha = objReader.ReadLine()
                ' Blank lines and lines starting with # are skipped before any key is checked.
                If Linha.Trim() <> String.Empty Then
                    If Linha.Substring(0, 1) <> "#" Then
                        If Linha.ToUpper.StartsWith("TIPO_BANCO") Then
                            If Linha.Substring(Linha.IndexOf(":"c) + 1).ToUpper.Trim = "ACCESS" Then
                                TipoBanco = TipoBancoDeDados.Access
                            ElseIf Linha.Substring(Linha.IndexOf(":"c) + 1).ToUpper.Trim = "SQL SERVER" Then
                                TipoBanco = TipoBancoDeDados.SqlServer
                            ElseIf Linha.Substring(Linha.IndexOf(":"c) + 1).ToUpper.Trim = "ORACLE" Then
                                TipoBanco = TipoBancoDeDados.Oracle
                            End If
                        ElseIf Linha.ToUpper.StartsWith("SERVIDOR-X") Then
                            Servidor = DecodificarLinhaArquivoBanco(Linha.Substring(Linha.IndexOf(":"c) + 1).Trim)
                        ElseIf Linha.ToUpper.StartsWith("SERVIDOR") Then
                            Servidor = Linha.Substring(Linha.IndexOf(":"c) + 1).Trim
                        ElseIf Linha.ToUpper.StartsWith("CONEXAO-X") Then
                            Conexao = DecodificarLinhaArquivoBanco(Linha.Substring(Linha.IndexOf(":"c) + 1).Trim)
                        ElseIf Linha.ToUpper.StartsWith("CONEXAO") Then
                            Conexao = Linha.Substring(Linha.IndexOf(":"c) + 1).Trim
                        ElseIf Linha.ToUpper.StartsWith("NOME_BANCOS") Then
                            Banco = Linha.Substring(Linha.IndexOf(":"c) + 1).Trim
                        ElseIf Linha.ToUpper.StartsWith("PROVEDOR") Then
                            If Linha.Substring(Linha.IndexOf(":"c) + 1).ToUpper.Trim = "MICROSOFT" Then Provedor = True
                        End If
                    End If
                End If
            End While

            ' A TipoBanco outside these three cases, including one never set by a TIPO_BANCO line,
            ' leaves conn as Nothing.
            Select Case TipoBanco
                Case TipoBancoDeDados.Access
                    conn = New clsACCESS("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & caminhoPadrao & "psec.dat;")
                Case TipoBancoDeDados.SqlServer
                    ' Conexao is appended unchanged, so it must hold the remaining "key=value;"
                    ' pairs; Banco falls back to its initial value when NOME_BANCOS is absent.
                    conn = New clsSQLSERVER("Data Source=" & Servidor & ";Initial Catalog=" & Banco & ";" & Conexao)
                Case TipoBancoDeDados.Oracle
                    If Provedor = True Then
                        conn = New clsMS_ORACLE("Data Source=" & Servidor & ";Unicode=True;" & Conexao)
                    Else
                        conn = New clsORACLE("Data Source=" & Servidor & ";" & Conexao)
                    End If
            End Select
        End Using

        Return conn
    End Function

    Public Sub ExibirMensagem(mensagem As String, estilo As MsgBoxStyle)
        ' In unattended runs the message is written to the log, because a modal box would stop the
        ' run.
        If ExecutandoViaGerenciadorDeTarefas() Then
            GravarLog(mensagem)
        Else
            MsgBox(mensagem, estilo)
        End If
    End Sub

    ''' <summary>
    ''' Any automatic task counts as unattended.
    ''' </summary>
    Public Function ExecutandoViaGerenciadorDeTarefas() As Boolean
        Return Me.DataHoraAutomatico OrElse Me.FuncionariosAutomatico OrElse Me.BatidasAutomatico
    End Function

    ''' <summary>
    ''' Appends one timestamped line to a text file next to the executable; any write failure is
    ''' ignored so logging never throws.
    ''' </summary>
    Public Shared Sub GravarLog(ByVal log As String)
        Try
            Using sw As New StreamWriter(Application.StartupPath & "\Log-TrixZK.txt", True)

                sw.WriteLine("{0} - {1}", Now.ToString("dd/MM/yyyy HH:mm:ss"), log)
            End Using
        Catch ex As Exception
            ' nada pra fazer
        End Try
    End Sub

    ''' <summary>
    ''' Each entry starts with a dashed separator and the time, followed by the message, inner
    ''' exception (or an empty line), source and stack trace.
    ''' </summary>
    Public Shared Sub GravarErro(ByVal excecao As Exception)
        Dim conteudo As New StringBuilder

        conteudo.AppendLine(StrDup(30, "-"c))
        conteudo.AppendLine(Now.ToString)

        conteudo.AppendLine(excecao.Message)
        If excecao.InnerException Is Nothing Then
            conteudo.AppendLine("")
        Else
            conteudo.AppendLine(excecao.InnerException.ToString())
        End If

        conteudo.AppendLine(excecao.Source)
        conteudo.AppendLine(excecao.StackTrace)

        Try
            Using arquivoLog As New StreamWriter(Application.StartupPath & "\Log-Erros.txt", True)
                arquivoLog.WriteLine(conteudo)
            End Using
        Catch ex As Exception
            ' nada para fazer
        End Try
    End Sub

    ''' <summary>
    ''' Centers the child inside the parent by integer halves. A 400x300 form with a 100x50 child:
    ''' height becomes 266, so x = 200 - 50 = 150 and y = 133 - 25 = 108.
    ''' </summary>
    Public Shared Sub CentralizarObjeto(controleFilho As Control, controlePai As Control)
        Dim valorHeight = controlePai.Height

        ' Caso o tipo do controle pai seja Form, deve diminuir 34 pixels
        If controlePai.GetType().BaseType Is GetType(Form) Then
            valorHeight -= 34
        End If

        Try
            controleFilho.Location = New Point(controlePai.Width \ 2 - controleFilho.Width \ 2, valorHeight \ 2 - controleFilho.Height \ 2)
        Catch ex As Exception
            ' não faz nada
        End Try
    End Sub

    ''' <summary>
    ''' Fills the combo with removable drives only, keeping the root path as value and a label as
    ''' display text.
    ''' </summary>
    Public Shared Sub EncherComboDrives(ByRef combo As secCOMBOBOX)
        Dim tabelaListagem As New DataTable

        tabelaListagem.Columns.Add("caminho", GetType(String))
        tabelaListagem.Columns.Add("descricao", GetType(String))

        Dim drives = System.IO.DriveInfo.GetDrives()
        For Each drive As System.IO.DriveInfo In drives
            Try
                If drive.DriveType = System.IO.DriveType.Removable Then
                    Dim caminhoCompleto = drive.Name
                    Dim letra = caminhoCompleto.Substring(0, 1)
                    ' Drive "E:\" with no volume label shows as "Disco removível (E:)".
                    Dim nomeExibicao = String.Format("{0} ({1}:)", If(String.IsNullOrEmpty(drive.VolumeLabel), "Disco removível", drive.VolumeLabel), letra)

                    tabelaListagem.Rows.Add(caminhoCompleto, nomeExibicao)
                End If
            Catch ex As Exception
                GravarErro(ex)
            End Try
        Next

        combo.DataSource = tabelaListagem
        combo.DisplayMember = "descricao"
        combo.ValueMember = "caminho"

        ' The first drive is preselected only when at least one was found.
        If combo.Items.Count > 0 Then
            combo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Creates the instance on first call and returns the same one afterwards; the private
    ''' constructor leaves this as the only way to get it.
    ''' </summary>
    Public Shared Function RetornarSessao() As Aplicacao
        If _singleton Is Nothing Then
            _singleton = New Aplicacao
        End If

        Return _singleton
    End Function

    Private Sub New()

    End Sub

    Private Function DecodificarLinhaArquivoBanco(ByVal linha As String) As String
        Dim vetor As String
        Dim Msg As String = String.Empty

        ' Each three-digit group minus 43 becomes one character code, so "100" yields code 57; a
        ' leftover of fewer than three characters is dropped.
        Do While Len(linha) >= 3
            vetor = CInt(Mid(linha, 1, 3)) - 43
            Msg = Msg & Chr(CInt(vetor))
            linha = Mid(linha, 4)
        Loop

        Return Msg
    End Function

End Class

' Startup loads the language file, records the application folder, checks the device SDK version,
' then parses the command line. The first argument is the equipment code and the second chooses
' the initial form. Later arguments switch on automatic date/time, list and collection modes or
' the ZK line. Bad arguments show a message, log the error and end the process. An SDK version
' mismatch starts a restart helper and ends the process. Otherwise the chosen form becomes
' MainForm.
Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' TestarVersaoSDK compares the version reported by the device component to this value as
        ''' an exact string.
        ''' </summary>
        Private Const VERSAO_SDK As String = "6.3.1.34"

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Dim frmInicial As Form = Nothing

            Traducao._traducao.CaminhoApp = "..\"
            Traducao._traducao.LerArquivoIdioma()

            Try
                Aplicacao.RetornarSessao.CaminhoAplicacao = My.Application.Info.DirectoryPath

                ' This runs before the trailing backslash is added below, so the helper path in
                ' TestarVersaoSDK is built from the raw directory plus "\..\ZKTrix\".
                If Not TestarVersaoSDK() Then End

                ' Later code concatenates file names directly onto this path, so it must end in a
                ' backslash.
                If Not Aplicacao.RetornarSessao.CaminhoAplicacao.EndsWith("\") Then
                    Aplicacao.RetornarSessao.CaminhoAplicacao &= "\"
                End If

                ' With no arguments the array is empty, so reading argumentos(0) or argumentos(1)
                ' throws IndexOutOfRangeException, which the Catch below reports, as it does a
                ' code that is not a number or an unknown command.
                Dim argumentos(My.Application.CommandLineArgs.Count - 1) As String
                My.Application.CommandLineArgs.CopyTo(argumentos, 0)

                Aplicacao.RetornarSessao.CodigoEquipamento = CInt(argumentos(0))

                ' Lowercasing makes the command case-insensitive, so "DIG" also opens frmDIGITAIS.
                Select Case argumentos(1).ToLower
                    Case "config"
                        frmInicial = My.Forms.frmCONFIGURACOES
                    Case "env"
                        frmInicial = My.Forms.frmENVIAR
                    Case "rec"
                        frmInicial = My.Forms.frmRECEBER
                    Case "dig"
                        frmInicial = My.Forms.frmDIGITAIS
                    Case Else
                        Throw New ArgumentException(argumentos(1))
                End Select

                ' Options start at index 2, matching is case-insensitive, and unrecognized options
                ' are ignored without error. The ZK option is written without a leading slash.
                For i As Integer = 2 To argumentos.Length - 1
                    Select Case argumentos(i).ToLower
                        Case "/datahora"
                            Aplicacao.RetornarSessao.DataHoraAutomatico = True
                        Case "/lista"
                            Aplicacao.RetornarSessao.FuncionariosAutomatico = True
                        Case "/coleta"
                            Aplicacao.RetornarSessao.BatidasAutomatico = True
                        Case "zk"
                            Aplicacao.RetornarSessao.EhLinhaZk = True
                    End Select
                Next
            Catch ex As Exception When TypeOf ex Is IndexOutOfRangeException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is ArgumentException
                Aplicacao.RetornarSessao.ExibirMensagem("Falha na inicialização do aplicativo. Verifique se os parâmetros informados estão corretos.", MsgBoxStyle.Critical)
                Aplicacao.GravarErro(ex)
                End
            End Try

            ' Every path that reaches this line has set frmInicial, because the Case Else branch
            ' throws.
            Me.MainForm = frmInicial
        End Sub

        Private Function TestarVersaoSDK() As Boolean
            Try
                ' A COMException raised while creating or calling the device component is reported
                ' as a broken communication package.
                Dim equipamento As New Global.TrixZK.TrixZK()
                Dim versao As String = ""

                equipamento.ReceberVersaoSdk(versao)

                If versao <> VERSAO_SDK Then
                    Dim processo As New Process()
                    processo.StartInfo = New ProcessStartInfo(Aplicacao.RetornarSessao.CaminhoAplicacao & "\..\ZKTrix\reiniciaSDK.exe", "s") With {
                        .WorkingDirectory = Aplicacao.RetornarSessao.CaminhoAplicacao & "\..\ZKTrix\",
                        .WindowStyle = ProcessWindowStyle.Hidden}
                    processo.Start()
                    End
                End If
            Catch ex As System.Runtime.InteropServices.COMException
                Aplicacao.RetornarSessao.ExibirMensagem("Falha na inicialização do aplicativo. Reinstale o pacote de comunicação do equipamento.", MsgBoxStyle.Critical)
                Aplicacao.GravarErro(ex)
                Return False
            Catch ex As IndexOutOfRangeException
                Aplicacao.RetornarSessao.ExibirMensagem("Falha na inicialização do aplicativo. Verifique se os parâmetros informados estão corretos.", MsgBoxStyle.Critical)
                Aplicacao.GravarErro(ex)
                Return False
            End Try

            ' Reached only when the reported version equals VERSAO_SDK.
            Return True
        End Function

    End Class

End Namespace

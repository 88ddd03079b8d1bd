' Sets up the application at startup by loading the language file, recording the install folder
' and choosing the main form from command-line arguments. The first argument is an equipment code,
' the second picks a mode, and later arguments carry automatic-task flags or user and employee
' ids.
Namespace My
Partial Class MyApplication

    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        Dim frm As Form = Nothing

        modPRINCIPAL.traducao.CaminhoApp = "..\"

        modPRINCIPAL.traducao.LerArquivoIdioma()

        Try
            BancoDeDados.RetornarSessao().CaminhoAplicacao = My.Application.Info.DirectoryPath
            ' Adds a trailing backslash so later path joins work, e.g. "C:\App" becomes "C:\App\".
            If Not (BancoDeDados.RetornarSessao.CaminhoAplicacao.EndsWith("\")) Then BancoDeDados.RetornarSessao().CaminhoAplicacao &= "\"
            modPRINCIPAL.caminhoAplicacao = BancoDeDados.RetornarSessao().CaminhoAplicacao

            ' With no arguments Count-1 is -1, so the array is empty, args(0) throws and the Catch
            ' leaves frm as Nothing.
            Dim args(My.Application.CommandLineArgs.Count - 1) As String
            My.Application.CommandLineArgs.CopyTo(args, 0)


            BancoDeDados.RetornarSessao().CodigoEquipamento = CInt(args(0))

            ' The mode match ignores case, and an unknown mode leaves frm as Nothing.
            Select Case args(1).ToLower
                Case "config"
                    frm = frmCONFIGURACOES
                Case "env"
                    frm = frmENVIAR
                Case "rec"
                    frm = frmRECEBER
                Case "dig"
                    frm = frmMANUTENCAO_BIOMETRIA
                Case "cad_dig"
                    frm = frmPESSOA_DIGITAIS
            End Select
            Dim bd As BancoDeDados = BancoDeDados.RetornarSessao()
            If Not (args(1).ToLower = "cad_dig") Then
                ' With arguments "5 env /lista /coleta", two automatic flags are set and any
                ' unknown flag is ignored.
                For i As Integer = 2 To args.Length - 1
                    Select Case args(i).ToLower
                        Case "/datahora"
                            bd.DataHoraAutomatico = True
                        Case "/lista"
                            bd.FuncionariosAutomatico = True
                        Case "/coleta"
                            bd.BatidasAutomatico = True
                    End Select
                Next
            Else
                ' Realizarão a carga diretamente no Cadeste da Manutencao Biometrica
                If Not String.IsNullOrEmpty(args(2)) Then modPRINCIPAL.usuarioId = CInt(args(2))

                If args.Length > 3 Then
                    If Not String.IsNullOrEmpty(args(3)) Then modPRINCIPAL.funcionarioId = CInt(args(3))
                End If
            End If
        Catch ex As Exception

        End Try

        ' This runs even after an exception, so MainForm gets whatever form was picked before the
        ' failure.
        Me.MainForm = frm
    End Sub

End Class
End Namespace

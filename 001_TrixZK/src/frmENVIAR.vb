' Sends the date/time and the employee list to a TrixZK device, either when the user clicks a link
' or automatically when the application is started from the task scheduler. In scheduled mode it
' sends whatever the session flags ask for and then ends the process. Manual sends run
' EnviarDataHora or EnviarFuncionarios on a worker thread through ExecutarThreadComunicacao, which
' blocks the click handler while pumping messages, so status updates and the cancel button keep
' working. The device object in _equipamentoTrixZk is shared: each send recreates it, and its
' status event is marshalled back to the status label. With USB file communication, only the
' employee send is available, and only after a drive is chosen.
Imports Secullum.Traducao
Imports Secullum.ControlsNet
Imports System.Threading

Public Class frmENVIAR

    ''' <summary>
    ''' Declared WithEvents, so when the send methods replace it, the status handler moves onto the
    ''' new instance automatically.
    ''' </summary>
    Private WithEvents _equipamentoTrixZk As TrixZK

    ''' <summary>
    ''' Holds the running worker only while ExecutarThreadComunicacao waits for it; FormClosing
    ''' reads it to refuse closing in the middle of a send.
    ''' </summary>
    Private _threadComunicacao As Thread

    Private Sub frmENVIAR_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        _equipamentoTrixZk = Aplicacao.RetornarSessao.CriarObjetoComunicacao()

        'Caso não exista arquivo de configurações

        If Not IO.File.Exists(_equipamentoTrixZk.CaminhoArquivoConfiguracao) Then

            ' End stops the whole process right after the message, so nothing below runs when
            ' there is no configuration file.
            Aplicacao.RetornarSessao.ExibirMensagem(_traducao.TraduzPalavra("Arquivo de configurações não encontrado. Antes de comunicar, é necessário configurar o equipamento.", False, False), MsgBoxStyle.Critical)

            End

        End If

        'Se estiver sendo iniciado pelo Gerenciador de Tarefas e o tipo de comunicação
        'não for arquivos USB, dispara o envio automático de dados

        If Aplicacao.RetornarSessao.ExecutandoViaGerenciadorDeTarefas Then

            ' In scheduled mode the sends run synchronously on the UI thread, not through
            ' ExecutarThreadComunicacao, and End follows whatever happened, so the form is never
            ' shown.
            If _equipamentoTrixZk.TipoDeComunicacao = TipoComunicacao.ArquivosUsb Then

                Aplicacao.RetornarSessao.ExibirMensagem(_traducao.TraduzPalavra("Esta tarefa não é suportada por este tipo de comunicação", False, False), MsgBoxStyle.Critical)
            Else

                If Aplicacao.RetornarSessao.DataHoraAutomatico Then

                    EnviarDataHora()

                End If

                If Aplicacao.RetornarSessao.FuncionariosAutomatico Then

                    EnviarFuncionarios()

                End If

            End If

            End

        Else

            AjustarTela()

        End If

    End Sub

    Private Sub lnkENVIAR_DATA_HORA_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkENVIAR_DATA_HORA.LinkClicked

        ' The date/time send offers no cancel button, unlike the non-USB employee send.
        btnCANCELAR_COMUNICACAO.Visible = False
        ExecutarThreadComunicacao(New Thread(AddressOf EnviarDataHora))

    End Sub

    Private Sub lnkENVIAR_FUNCIONARIOS_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkENVIAR_FUNCIONARIOS.LinkClicked

        ' In USB mode this only opens the drive picker; the send itself starts from
        ' btnDRIVE_OK_Click.
        If _equipamentoTrixZk.TipoDeComunicacao = TipoComunicacao.ArquivosUsb Then

            EncherComboDrives(cboDRIVE)

            pnlSELECIONAR_DRIVE.Visible = True
            pnlSELECIONAR_DRIVE.BringToFront()

        Else

            btnCANCELAR_COMUNICACAO.Visible = True
            ExecutarThreadComunicacao(New Thread(AddressOf EnviarFuncionarios))

        End If

    End Sub

    Private Sub btnDRIVE_OK_Click(sender As Object, e As EventArgs) Handles btnDRIVE_OK.Click

        ' SelectedIndex is -1 when nothing is chosen, so the picker stays open until a drive is
        ' picked.
        If cboDRIVE.SelectedIndex < 0 Then

            MsgBox(_traducao.TraduzPalavra("Você deve selecionar um dispositivo", False, False), MsgBoxStyle.Exclamation)
            cboDRIVE.Focus()

        Else

            pnlSELECIONAR_DRIVE.Visible = False
            ' The drive is stored in the session before the worker starts, so it is already set
            ' when EnviarFuncionarios creates its device object from the session.
            Aplicacao.RetornarSessao.CaminhoArquivoUsb = cboDRIVE.SelectedValue.ToString()
            ExecutarThreadComunicacao(New Thread(AddressOf EnviarFuncionarios))

        End If

    End Sub

    Private Sub btnDRIVE_FECHAR_Click(sender As Object, e As EventArgs) Handles btnDRIVE_FECHAR.Click

        pnlSELECIONAR_DRIVE.Visible = False

    End Sub

    Private Sub btnFECHAR_Click(sender As Object, e As EventArgs) Handles btnFECHAR.Click

        Me.Close()

    End Sub

    Private Sub btnCANCELAR_COMUNICACAO_Click(sender As Object, e As EventArgs) Handles btnCANCELAR_COMUNICACAO.Click

        ' Disabled at once so repeated clicks don't ask for cancellation again;
        ' ExibirPainelComunicacao re-enables it for the next send.
        btnCANCELAR_COMUNICACAO.Enabled = False
        _equipamentoTrixZk.CancelarComunicacao()

    End Sub

    ''' <summary>
    ''' Raised while a send is in progress; Invoke runs the label update on the UI thread, which the
    ''' DoEvents loop in ExecutarThreadComunicacao keeps free to process it.
    ''' </summary>
    Private Sub AtualizarStatusComunicacao(status As String) Handles _equipamentoTrixZk.AtualizarStatusComunicacao

        Invoke(Sub()
                   lblSTATUS_COMUNICACAO.Text = status
               End Sub)

    End Sub

    Private Sub frmENVIAR_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Setting e.Cancel while the worker is alive keeps the form open until the send finishes
        ' or is cancelled.
        If _threadComunicacao IsNot Nothing Then

            If _threadComunicacao.IsAlive Then

                'Impede que o formulário seja fechado enquanto estiver processando o envio de dados  

                e.Cancel = True

            End If

        End If


    End Sub

#Region "Sub Procedures"

    Private Sub AjustarTela()

        _traducao.TraduzTela(Me, Nothing, False, False)

        If _equipamentoTrixZk.EhLinhaZk Then

            'Detalhes de tela para Linha ZK

            Me.Text = "Linha ZK"
            lblEQUIPAMENTO.Text = "Linha ZK |"
            ' Moves the subtitle 7 pixels left to sit next to the Linha ZK label text.
            lblSUBTITULO.Left -= 7

        Else

            'Detalhes de tela para linha biometrix

            Me.Text = "Linha Biometrix e Outros"
            lblEQUIPAMENTO.Text = "Biometrix |"

        End If

        CentralizarObjeto(pnlCOMUNICACAO, Me)

        ' In USB mode the date/time link is disabled here, and HabilitarCampos skips it, so it
        ' stays disabled.
        If _equipamentoTrixZk.TipoDeComunicacao = TipoComunicacao.ArquivosUsb Then

            lnkENVIAR_DATA_HORA.Enabled = False
            CentralizarObjeto(pnlSELECIONAR_DRIVE, Me)

        End If

    End Sub

    Private Sub EnviarDataHora()

        ' Each send builds a new device object and replaces the field, so a cancel click reaches
        ' the instance used by the send in progress.
        _equipamentoTrixZk = Aplicacao.RetornarSessao.CriarObjetoComunicacao()
        Dim resultado As RespostaOffline = _equipamentoTrixZk.EnviarDataHora()

        ' Cancellation is checked before errors, so a cancelled send that also reports an error
        ' shows only the cancel message.
        If resultado.ComunicacaoCancelada Then

            Aplicacao.RetornarSessao.ExibirMensagem(_traducao.TraduzPalavra("Processo cancelado", False, False), MsgBoxStyle.Information)

        ElseIf resultado.ErroComunicacao Then

            Aplicacao.RetornarSessao.ExibirMensagem(resultado.MensagemErro, MsgBoxStyle.Critical)

        Else

            Aplicacao.RetornarSessao.ExibirMensagem(_traducao.TraduzPalavra("Data e hora enviada com êxito", False, False), MsgBoxStyle.Information)

        End If

    End Sub

    Private Sub EnviarFuncionarios()

        _equipamentoTrixZk = Aplicacao.RetornarSessao.CriarObjetoComunicacao()
        Dim resultado As RespostaOffline = _equipamentoTrixZk.EnviarFuncionarios()

        If resultado.ComunicacaoCancelada Then

            Aplicacao.RetornarSessao.ExibirMensagem(_traducao.TraduzPalavra("Processo cancelado", False, False), MsgBoxStyle.Information)

        ElseIf resultado.ErroComunicacao Then

            Aplicacao.RetornarSessao.ExibirMensagem(resultado.MensagemErro, MsgBoxStyle.Critical)

        ElseIf resultado.ListaFuncionariosRejeitados.Count > 0 Then

            'Só irá exibir o aviso de rejeitados caso seja uma comunicação manual
            If Aplicacao.RetornarSessao.ExecutandoViaGerenciadorDeTarefas Then

                Aplicacao.RetornarSessao.ExibirMensagem(_traducao.TraduzPalavra("Alguns funcionários não possuem Nº Identificador e por isso não foram enviados", False, False), MsgBoxStyle.Exclamation)

            Else

                ' The rejected-employees dialog is created and shown on the UI thread through
                ' Invoke, since this method runs on the worker in manual mode.
                Invoke(Sub()
                           Dim formRejeitados As New frmREJEITADOS
                           formRejeitados.AdicionarListaRejeitados(resultado.ListaFuncionariosRejeitados)
                           formRejeitados.ShowDialog()
                       End Sub)

            End If

        Else
            Aplicacao.RetornarSessao.ExibirMensagem(_traducao.TraduzPalavra("Funcionários enviados com êxito", False, False), MsgBoxStyle.Information)

        End If

    End Sub

    ''' <summary>
    ''' Blocks the calling click handler until the worker finishes, then restores the controls it
    ''' disabled.
    ''' </summary>
    Private Sub ExecutarThreadComunicacao(threadComunicacao As Thread)

        HabilitarCampos(False)
        ExibirPainelComunicacao(True)

        _threadComunicacao = threadComunicacao
        _threadComunicacao.Start()

        ' Polling every 50 ms with DoEvents keeps the form painting and lets the worker's Invoke
        ' calls and cancel clicks run; without it the UI thread would be blocked and Invoke would
        ' wait forever.
        While _threadComunicacao.IsAlive

            Application.DoEvents()
            Thread.Sleep(50)

        End While

        ' Cleared so FormClosing lets the form close again.
        _threadComunicacao = Nothing
        ExibirPainelComunicacao(False)
        HabilitarCampos(True)

    End Sub

    Private Sub HabilitarCampos(habilitar As Boolean)

        If _equipamentoTrixZk.TipoDeComunicacao <> TipoComunicacao.ArquivosUsb Then

            lnkENVIAR_DATA_HORA.Enabled = habilitar

        End If


        lnkENVIAR_FUNCIONARIOS.Enabled = habilitar

        btnFECHAR.Enabled = habilitar


    End Sub

    Private Sub ExibirPainelComunicacao(exibir As Boolean)

        If exibir Then

            ' Re-enabled here because a cancel click leaves the button disabled.
            btnCANCELAR_COMUNICACAO.Enabled = True
            pnlCOMUNICACAO.Visible = True
            pnlCOMUNICACAO.BringToFront()

        Else

            pnlCOMUNICACAO.Visible = False

        End If

    End Sub

#End Region

End Class

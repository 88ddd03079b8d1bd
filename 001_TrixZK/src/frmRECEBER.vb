' A WinForms screen collects time-clock records ("marcações") from a device through the session's
' communication object, then terminates the whole process with End. On load it checks that the
' configuration file exists. Under the task manager it runs the collection straight away with no
' interactive UI. Otherwise it either starts a worker thread on Shown, or for USB-file
' communication first asks for a drive. Status events from the worker are marshalled back to the
' UI thread, and closing is blocked while the worker runs.
Option Strict Off

Public Class frmRECEBER
    Private WithEvents _equipamentoTrixZk As TrixZK
    Private _threadComunicacao As Threading.Thread

    ''' <summary>
    ''' Executado se o formulário estiver sendo chamado para ser executado pelo gerenciador de tarefas
    ''' </summary>
    Private Sub frmRECEBER_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _equipamentoTrixZk = Aplicacao.RetornarSessao.CriarObjetoComunicacao

        ' A missing configuration file ends the application at once, because no communication is
        ' possible without it.
        If Not IO.File.Exists(_equipamentoTrixZk.CaminhoArquivoConfiguracao) Then
            Aplicacao.RetornarSessao.ExibirMensagem(Traducao._traducao.TraduzPalavra("Arquivo de configurações não encontrado. Antes de comunicar, é necessário configurar o equipamento.", False, False), MsgBoxStyle.Critical)
            End
        End If

        ' In this mode Receber runs on the UI thread, and End follows whether or not the
        ' collection was attempted, so the form is never shown.
        If Aplicacao.RetornarSessao.ExecutandoViaGerenciadorDeTarefas Then
            'Não existe tratamento de interface gráfica para comunicação com arquivos usb
            If _equipamentoTrixZk.TipoDeComunicacao = TipoComunicacao.ArquivosUsb Then
                Aplicacao.RetornarSessao.ExibirMensagem(Traducao._traducao.TraduzPalavra("Esta tarefa não é suportada por este tipo de comunicação", False, False), MsgBoxStyle.Critical)
            Else
                Receber()
            End If

            End
        Else
            ' Only the interactive path builds the UI; the collection itself starts later in
            ' Shown.
            AjustarTela()
        End If
    End Sub

    Private Sub frmRECEBER_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' For USB files the collection must wait for a drive choice, so the thread is started from
        ' btnDRIVE_OK_Click instead.
        If _equipamentoTrixZk.TipoDeComunicacao = TipoComunicacao.ArquivosUsb Then
            'Antes de iniciar a comunicação é necessário exibir o popup
            'de seleção do drive
            pnlSELECIONAR_DRIVE.Visible = True
            pnlSELECIONAR_DRIVE.BringToFront()
            Exit Sub
        End If

        _threadComunicacao = New Threading.Thread(AddressOf Receber)
        _threadComunicacao.Start()

        ' Pumping messages every 50 ms keeps the form responsive, letting status updates and the
        ' cancel button work while this handler waits for the worker.
        Do While _threadComunicacao.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop

        _threadComunicacao = Nothing

        End
    End Sub


#Region "Botões do form"

    Private Sub btnDRIVE_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDRIVE_OK.Click
        If cboDRIVE.SelectedIndex < 0 Then
            MsgBox(Traducao._traducao.TraduzPalavra("Você deve selecionar um dispositivo", False, False), MsgBoxStyle.Exclamation)
            cboDRIVE.Focus()
            Exit Sub
        End If

        pnlSELECIONAR_DRIVE.Visible = False
        ' The chosen drive is stored in the session before the worker starts.
        Aplicacao.RetornarSessao.CaminhoArquivoUsb = cboDRIVE.SelectedValue.ToString

        _threadComunicacao = New Threading.Thread(AddressOf Receber)
        _threadComunicacao.Start()

        Do While _threadComunicacao.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop

        _threadComunicacao = Nothing

        End
    End Sub

    Private Sub btnDRIVE_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDRIVE_FECHAR.Click
        End
    End Sub

    Private Delegate Sub AtualizacaoGenerica()

    Private Sub AtualizarStatusComunicacao(ByVal status As String) Handles _equipamentoTrixZk.AtualizarStatusComunicacao
        ' The event is raised on the worker thread, so the label update is marshalled to the UI
        ' thread with Invoke.
        Me.Invoke(New AtualizacaoGenerica(Sub()
                                              lblSTATUS_COMUNICACAO.Text = status
                                          End Sub))
    End Sub

    Private Sub btnCANCELAR_COMUNICACAO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCELAR_COMUNICACAO.Click
        btnCANCELAR_COMUNICACAO.Enabled = False
        ' Disabling the button first prevents repeated cancel requests; Receber then reports the
        ' cancellation.
        _equipamentoTrixZk.CancelarComunicacao()
    End Sub

    Private Sub frmRECEBER_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If _threadComunicacao IsNot Nothing AndAlso _threadComunicacao.IsAlive Then
            ' Closing is refused while the worker is alive; the form ends through End once the
            ' thread finishes.
            e.Cancel = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Ajusta controles e monta a interface gráfica
    ''' </summary>
    Private Sub AjustarTela()
        'Traduz o form de acordo com o idioma
        Traducao._traducao.TraduzTela(Me, Nothing, False, False)

        If _equipamentoTrixZk.EhLinhaZk Then
            Me.Text = "Linha ZK"
            lblEQUIPAMENTO.Text = "Linha ZK |"
            ' The ZK caption is shown with the subtitle moved 7 pixels left.
            lblSUBTITULO.Left -= 7
        Else
            Me.Text = "Linha Biometrix e Outros"
            lblEQUIPAMENTO.Text = "Biometrix |"
        End If

        If _equipamentoTrixZk.TipoDeComunicacao = TipoComunicacao.ArquivosUsb Then
            Aplicacao.CentralizarObjeto(pnlSELECIONAR_DRIVE, Me)
            Aplicacao.EncherComboDrives(cboDRIVE)

            ' The panel is offset by this fixed amount after centering, not before.
            pnlSELECIONAR_DRIVE.Left -= 3
            pnlSELECIONAR_DRIVE.Top += 25
        End If
    End Sub

    ''' <summary>
    ''' Realiza a comunicação com o equipamento e efetua a coleta de dados
    ''' </summary>
    Private Sub Receber()
        ' Assigning a WithEvents field rebinds the status handler to this new object, and the
        ' cancel button then acts on it.
        _equipamentoTrixZk = Aplicacao.RetornarSessao.CriarObjetoComunicacao
        Dim resultado As RespostaOffline = _equipamentoTrixZk.ReceberMarcacoes

        ' Cancellation is checked before the error flag, so a cancelled run reports only "Processo
        ' cancelado".
        If resultado.ComunicacaoCancelada Then
            Aplicacao.RetornarSessao.ExibirMensagem(Traducao._traducao.TraduzPalavra("Processo cancelado", False, False), MsgBoxStyle.Information)
        ElseIf resultado.ErroComunicacao Then
            Aplicacao.RetornarSessao.ExibirMensagem(resultado.MensagemErro, MsgBoxStyle.Critical)
        Else
            Aplicacao.RetornarSessao.ExibirMensagem(Traducao._traducao.TraduzPalavra("Coleta concluída com êxito", False, False), MsgBoxStyle.Information)
        End If
    End Sub
End Class

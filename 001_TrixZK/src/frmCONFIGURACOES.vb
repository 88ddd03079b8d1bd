' Edits a TrixZK device's communication and sensor settings, moving them between the form
' controls, the device and a settings file. On load, a device object from the session fills the
' controls. Receber, Enviar and the status link each validate with ConsistirDados, then start a
' worker thread that builds a fresh device object, copies control values into it through Invoke,
' talks to the device and reports the result. ExecutarThreadComunicacao holds the click handler
' while pumping messages, and the form locks its fields and refuses to close until the worker
' ends. Concluir either sends pending edits or only writes them to the file before closing.
Imports System.Threading

Public Class frmCONFIGURACOES

#Region "Atributos"
    ''' <summary>
    ''' Device object whose properties mirror the controls; each worker replaces it with a new one
    ''' from the session, and Concluir writes whichever one is current to the file.
    ''' </summary>
    Private _equipamentoTrixZk As TrixZK
    ''' <summary>
    ''' Worker in progress, kept so FormClosing can refuse to close while it is alive; Nothing when
    ''' idle.
    ''' </summary>
    Private _threadComunicacao As Thread
    ''' <summary>
    ''' Set by any edit handler and cleared after loading, or after a send or receive that succeeds.
    ''' Concluir uses it to decide whether to send or save.
    ''' </summary>
    Private _alterouDados As Boolean

#End Region

#Region "Form"

    Private Sub frmCONFIGURACOES_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        _equipamentoTrixZk = Aplicacao.RetornarSessao.CriarObjetoComunicacao()

        AjustarTela()
        ' The combos must be bound before CarregarDadosComponentesTela, because it selects their
        ' items by value.
        EncherCombos()
        CarregarDadosComponentesTela(_equipamentoTrixZk)
    End Sub

    Private Sub AjustarTela()
        Dim versaoSdk As String = String.Empty
        ' versaoSdk is handed to the call to be filled and is then shown as the version label.
        _equipamentoTrixZk.ReceberVersaoSdk(versaoSdk)
        lblVERSAO.Text = versaoSdk

        Aplicacao.CentralizarObjeto(pnlCOMUNICACAO, Me)
        ' Mono anchors the status grid and its link before the designer sizes their tab page, which
        ' leaves them outside it, so they are put back in the page.
        dgvGRADE.Size = New Size(tabSTATUS.Width - 38, tabSTATUS.Height - 42)
        lnkLISTAR_STATUS.Top = dgvGRADE.Bottom + 3

        Traducao._traducao.TraduzTela(Me, Nothing, False, False)

        ' ZK-line devices get a suffixed window title and their own list of compatible models; the
        ' other line keeps the translated title.
        If (_equipamentoTrixZk.EhLinhaZk) Then
            Me.Text = Traducao._traducao.TraduzPalavra("Configurações", False, False) & " - Linha ZK"
            lblCOMPATIVEIS.Text = Traducao._traducao.TraduzPalavra("Equipamentos compatíveis", False, False) & ": F8, MA300, MultiBio 700 e SC403, VF 680, F11 e SC203"
            lblCOMPATIVEIS.TextAlign = ContentAlignment.MiddleLeft
        Else
            lblCOMPATIVEIS.Text = Traducao._traducao.TraduzPalavra("Equipamentos compatíveis", False, False) & ": Biometrix 400, Biometrix 500, Proxy 2000 Full, Bio Imager, Code Trix, Bio GPRS, BioFace Plus e Bio Access"
        End If
    End Sub

    Private Sub EncherCombos()
        Dim tabela As New DataTable
        ' Row values are cast to TipoComunicacao and written back with CType(..., Byte), so each
        ' value must equal the enum member its label names.
        tabela.Columns.Add("valor", GetType(Byte))
        tabela.Columns.Add("descricao", GetType(String))
        tabela.Rows.Add(CByte(0), "Serial")
        tabela.Rows.Add(CByte(1), "Tcp/Ip")
        tabela.Rows.Add(CByte(2), Traducao._traducao.TraduzPalavra("Arquivos USB", False, False))

        With cboTIPO_COMUNICACAO
            .ValueMember = "valor"
            .DisplayMember = "descricao"
            ' DataSource is set after the member names so that binding selects the first row by
            ' value; that selection runs the type handler, which lays out the fields for Serial
            ' until real values load.
            .DataSource = tabela
        End With

        tabela = New DataTable
        ' The id column is cast to TrixZK.TiposNumero when sending, so 0 and 1 must match that
        ' enum's members for these labels.
        tabela.Columns.Add("id", GetType(Byte))
        tabela.Columns.Add("descricao", GetType(String))
        tabela.Rows.Add(CByte(0), Traducao._traducao.TraduzPalavra("N° Identificador", False, False))
        tabela.Rows.Add(CByte(1), Traducao._traducao.TraduzPalavra("N° Provisório", False, False))

        With cboNUMERO_CARTOES
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .DataSource = tabela
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub btnRECEBER_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRECEBER.Click
        ' Validation runs on the UI thread before any worker, because the Preparar methods convert
        ' the port text with CType and rely on it being numeric.
        If (Not ConsistirDados()) Then
            Return
        End If
        ExecutarThreadComunicacao(New Thread(AddressOf ReceberConfiguracoes))
    End Sub

    Private Sub btnENVIAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnENVIAR.Click
        If (Not ConsistirDados()) Then
            Return
        End If
        ExecutarThreadComunicacao(New Thread(AddressOf EnviarConfiguracoes))
    End Sub

    Private Sub lnkLISTAR_STATUS_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkLISTAR_STATUS.LinkClicked
        If (Not ConsistirDados()) Then
            Return
        End If
        ExecutarThreadComunicacao(New Thread(AddressOf ReceberStatusDoEquipamento))
    End Sub

    Private Sub ReceberConfiguracoes()
        ' Each run starts from a fresh session object, not the one holding the form's edits, and
        ' only the fields the Preparar method copies reach it.
        _equipamentoTrixZk = Aplicacao.RetornarSessao.CriarObjetoComunicacao()
        ' Controls belong to the UI thread, so their values are read through Invoke, which blocks
        ' the worker until the copy is done.
        Invoke(Sub() PrepararDadosParaRecebimento(_equipamentoTrixZk))
        Dim resposta As RespostaOffline = _equipamentoTrixZk.ReceberConfiguracoes()

        If (resposta.ErroComunicacao) Then
            ' On failure the controls and the file stay as they were, and _alterouDados keeps its
            ' value.
            MsgBox(resposta.MensagemErro, MsgBoxStyle.Critical)
        Else
            ' Controls are filled first, which also clears _alterouDados, and only then is the
            ' received configuration written to the file.
            Invoke(Sub() CarregarDadosComponentesTela(_equipamentoTrixZk))
            _equipamentoTrixZk.SalvarConfiguracoesNoArquivo()
            MsgBox(Traducao._traducao.TraduzPalavra("Configurações recebidas com êxito", False, False), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub EnviarConfiguracoes()
        _equipamentoTrixZk = Aplicacao.RetornarSessao.CriarObjetoComunicacao()
        ' Unlike reception, the sensor and card-number fields are copied too, so the whole form
        ' goes to the device.
        Invoke(Sub() PrepararDadosParaEnvio(_equipamentoTrixZk))
        Dim resposta As RespostaOffline = _equipamentoTrixZk.EnviarConfiguracoes()

        If (resposta.ErroComunicacao) Then
            MsgBox(resposta.MensagemErro, MsgBoxStyle.Critical)
        Else
            ' Saving and clearing the flag run on the UI thread, the same thread where the edit
            ' handlers set _alterouDados.
            Invoke(Sub()
                       _equipamentoTrixZk.SalvarConfiguracoesNoArquivo()
                       _alterouDados = False
                   End Sub)
            MsgBox(Traducao._traducao.TraduzPalavra("Configurações enviadas com êxito. O equipamento foi reiniciado automaticamente.", False, False), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub ReceberStatusDoEquipamento()
        ' Filled by the device call and bound to the grid only on success; its columns come from
        ' that call.
        Dim tabela As New DataTable
        _equipamentoTrixZk = Aplicacao.RetornarSessao.CriarObjetoComunicacao
        Invoke(Sub() PrepararDadosParaRecebimento(_equipamentoTrixZk))
        Dim resposta As RespostaOffline = _equipamentoTrixZk.ReceberStatusDoEquipamento(tabela)

        If (resposta.ErroComunicacao) Then
            MsgBox(resposta.MensagemErro, MsgBoxStyle.Critical)
        Else
            Invoke(Sub() dgvGRADE.DataSource = tabela)
            MsgBox(Traducao._traducao.TraduzPalavra("Status recebido com êxito", False, False), MsgBoxStyle.Information)
        End If
    End Sub

    Private Function ConsistirDados() As Boolean
        ' SelectedValue holds the Byte from EncherCombos. Serial needs a speed and TcpIP a
        ' non-blank IP; both also need a port, and may have a key, that parse as non-negative
        ' Integers. USB skips every check.
        Dim tipoSelecionado As TipoComunicacao = CType(cboTIPO_COMUNICACAO.SelectedValue, TipoComunicacao)

        If (tipoSelecionado = TipoComunicacao.Serial) Then
            If (cboVELOCIDADE.SelectedIndex = -1) Then
                MsgBox(Traducao._traducao.TraduzPalavra("Selecione o campo 'Velocidade' corretamente", False, False), MsgBoxStyle.Exclamation)
                tcCONFIGS.SelectedTab = tabCOMUNICACAO
                cboVELOCIDADE.Focus()
                Return False
            End If
        ElseIf (tipoSelecionado = TipoComunicacao.TcpIP) Then
            If (txtENDERECO_IP.Text.Trim = String.Empty) Then
                MsgBox(Traducao._traducao.TraduzPalavra("Preencha o campo 'Endereço IP' corretamente", False, False), MsgBoxStyle.Exclamation)
                tcCONFIGS.SelectedTab = tabCOMUNICACAO
                txtENDERECO_IP.Focus()
                Return False
            End If
        End If

        If (tipoSelecionado <> TipoComunicacao.ArquivosUsb) Then
            If (String.IsNullOrEmpty(txtPORTA.Text)) Then
                MsgBox(Traducao._traducao.TraduzPalavra("Preencha o campo", False, False) + " '" + lblPORTA.Text + "' " + Traducao._traducao.TraduzPalavra("corretamente", False, False), MsgBoxStyle.Exclamation)
                tcCONFIGS.SelectedTab = tabCOMUNICACAO
                txtPORTA.Focus()
                Return False
            Else
                Dim porta As Integer

                ' Example: "12a" fails TryParse and "-1" fails the sign test, and both show the
                ' same message; lblPORTA.Text names the field as Porta COM or Porta TCP.
                If (Not Integer.TryParse(txtPORTA.Text, porta)) OrElse (porta < 0) Then
                    MsgBox(Traducao._traducao.TraduzPalavra("O campo", False, False) + " '" + lblPORTA.Text + "' " + Traducao._traducao.TraduzPalavra("deve conter somente números", False, False), MsgBoxStyle.Exclamation)
                    tcCONFIGS.SelectedTab = tabCOMUNICACAO
                    txtPORTA.Focus()
                    Return False
                End If
            End If
        End If

        ' A blank key passes, since the Preparar methods send it as "0".
        If (tipoSelecionado <> TipoComunicacao.ArquivosUsb) AndAlso (txtCHAVE_COMUNICACAO.Text.Trim <> String.Empty) Then
            Dim chave As Integer

            If (Not Integer.TryParse(txtCHAVE_COMUNICACAO.Text, chave)) OrElse (chave < 0) Then
                MsgBox(Traducao._traducao.TraduzPalavra("O campo 'Chave de comunicação' deve conter somente números", False, False), MsgBoxStyle.Exclamation)
                tcCONFIGS.SelectedTab = tabCOMUNICACAO
                txtCHAVE_COMUNICACAO.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    Private Sub PrepararDadosParaRecebimento(ByVal equipamentoTrixZk As TrixZK)
        ' Every connection field is copied whatever the type.
        equipamentoTrixZk.TipoDeComunicacao = CType(cboTIPO_COMUNICACAO.SelectedValue, TipoComunicacao)

        ' Speed items are strings such as "9600" that CType turns into 9600; with no selection
        ' SelectedItem is Nothing, and CType gives 0.
        equipamentoTrixZk.VelocidadePortaCom = CType(cboVELOCIDADE.SelectedItem, Integer)
        equipamentoTrixZk.Porta = CType(txtPORTA.Text, Integer)
        equipamentoTrixZk.EnderecoIp = txtENDERECO_IP.Text.Trim()

        ' A blank key goes out as "0", and CarregarDadosComponentesTela turns "0" back into a
        ' blank field.
        equipamentoTrixZk.ChaveDeComunicacao = If(txtCHAVE_COMUNICACAO.Text.Trim = String.Empty, "0", txtCHAVE_COMUNICACAO.Text.Trim)
    End Sub

    Private Sub PrepararDadosParaEnvio(ByVal equipamentoTrixZk As TrixZK)
        equipamentoTrixZk.TipoDeComunicacao = CType(cboTIPO_COMUNICACAO.SelectedValue, TipoComunicacao)

        ' Only the field that belongs to the type is set; the others keep the values the fresh
        ' session object came with.
        If (equipamentoTrixZk.TipoDeComunicacao = TipoComunicacao.Serial) Then
            equipamentoTrixZk.VelocidadePortaCom = CType(cboVELOCIDADE.SelectedItem, Integer)
        ElseIf (equipamentoTrixZk.TipoDeComunicacao = TipoComunicacao.TcpIP) Then
            equipamentoTrixZk.EnderecoIp = txtENDERECO_IP.Text.Trim()
        End If

        If (equipamentoTrixZk.TipoDeComunicacao <> TipoComunicacao.ArquivosUsb) Then
            equipamentoTrixZk.Porta = CType(txtPORTA.Text, Integer)
            equipamentoTrixZk.NovaChaveDeComunicacao = If(txtCHAVE_COMUNICACAO.Text.Trim = String.Empty, "0", txtCHAVE_COMUNICACAO.Text.Trim)
        End If

        ' The mode code is the item's position, so cboMODO_SENSOR items must stay in mode order;
        ' CarregarDadosComponentesTela reads it back by index the same way.
        equipamentoTrixZk.ModoSensor = CByte(cboMODO_SENSOR.SelectedIndex)
        equipamentoTrixZk.AtrasoSensor = Convert.ToInt32(nudATRASO_SENSOR.Value)
        equipamentoTrixZk.AlarmeSensor = Convert.ToInt32(nudALARME_SENSOR.Value)
        equipamentoTrixZk.NumeroErrosAlarme = Convert.ToInt32(nudERROS_ALARME.Value)
        equipamentoTrixZk.Rele = Convert.ToInt32(nudRELE.Value)

        ' A blank size becomes 9; otherwise CByte converts the text, so "12" gives 12.
        If (String.IsNullOrEmpty(txtTAMANHO_NUMERO.Text)) Then
            equipamentoTrixZk.TamanhoNumeroId = 9
        Else
            equipamentoTrixZk.TamanhoNumeroId = CByte(txtTAMANHO_NUMERO.Text)
        End If

        equipamentoTrixZk.TipoNumeroUtilizado = CType(CByte(cboNUMERO_CARTOES.SelectedValue), TrixZK.TiposNumero)
    End Sub

    Private Sub CarregarDadosComponentesTela(ByVal equipamentoTrixZk As TrixZK)
        ' Selecting the type first runs the type handler, which resets the speed to 9600 and
        ' clears the IP. The lines below then set the real values, so this order must stay.
        cboTIPO_COMUNICACAO.SelectedValue = CType(equipamentoTrixZk.TipoDeComunicacao, Byte)

        If (equipamentoTrixZk.TipoDeComunicacao = TipoComunicacao.Serial) Then
            cboVELOCIDADE.SelectedItem = equipamentoTrixZk.VelocidadePortaCom.ToString
        ElseIf (equipamentoTrixZk.TipoDeComunicacao = TipoComunicacao.TcpIP) Then
            txtENDERECO_IP.Text = equipamentoTrixZk.EnderecoIp
        End If

        If (equipamentoTrixZk.TipoDeComunicacao <> TipoComunicacao.ArquivosUsb) Then
            txtPORTA.Text = CStr(equipamentoTrixZk.Porta)
            ' A stored "0" shows as an empty field, the reverse of the Preparar methods' mapping.
            txtCHAVE_COMUNICACAO.Text = If(equipamentoTrixZk.ChaveDeComunicacao = "0", String.Empty, equipamentoTrixZk.ChaveDeComunicacao)
        End If

        cboMODO_SENSOR.SelectedIndex = equipamentoTrixZk.ModoSensor
        nudATRASO_SENSOR.Value = equipamentoTrixZk.AtrasoSensor
        nudALARME_SENSOR.Value = equipamentoTrixZk.AlarmeSensor
        nudERROS_ALARME.Value = equipamentoTrixZk.NumeroErrosAlarme
        nudRELE.Value = equipamentoTrixZk.Rele

        If (String.IsNullOrEmpty(equipamentoTrixZk.TamanhoNumeroId.ToString())) Then
            txtTAMANHO_NUMERO.Text = "9"
        Else
            txtTAMANHO_NUMERO.Text = equipamentoTrixZk.TamanhoNumeroId.ToString()
        End If
        cboNUMERO_CARTOES.SelectedValue = CType(equipamentoTrixZk.TipoNumeroUtilizado, Byte)

        ' Assigning the controls above fires their edit handlers, which set the flag, so it is
        ' cleared last to mark the form as unchanged.
        _alterouDados = False
    End Sub

    Private Sub cboTIPO_COMUNICACAO_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboTIPO_COMUNICACAO.SelectedIndexChanged
        ' Everything is re-enabled first, so switching away from USB undoes what the USB branch
        ' disabled.
        btnENVIAR.Enabled = True
        btnRECEBER.Enabled = True
        txtPORTA.Enabled = True
        txtCHAVE_COMUNICACAO.Enabled = True
        lnkLISTAR_STATUS.Enabled = True

        Select Case CType(cboTIPO_COMUNICACAO.SelectedValue, TipoComunicacao)
            Case TipoComunicacao.Serial
                cboVELOCIDADE.Enabled = True
                cboVELOCIDADE.SelectedItem = "9600"
                ' The label text also names the field in ConsistirDados messages.
                lblPORTA.Text = "Porta COM"
                txtENDERECO_IP.Enabled = False
                txtENDERECO_IP.Text = String.Empty
            Case TipoComunicacao.TcpIP
                cboVELOCIDADE.Enabled = False
                cboVELOCIDADE.SelectedIndex = -1
                lblPORTA.Text = "Porta TCP"
                txtENDERECO_IP.Enabled = True
            ' USB has no port, address or key here, and send, receive and status are turned off;
            ' Concluir can still save to the file.
            Case TipoComunicacao.ArquivosUsb
                cboVELOCIDADE.Enabled = False
                cboVELOCIDADE.SelectedIndex = -1
                txtPORTA.Enabled = False
                txtPORTA.Text = String.Empty
                txtENDERECO_IP.Enabled = False
                txtENDERECO_IP.Text = String.Empty
                txtCHAVE_COMUNICACAO.Enabled = False
                txtCHAVE_COMUNICACAO.Text = String.Empty
                lnkLISTAR_STATUS.Enabled = False
                btnENVIAR.Enabled = False
                btnRECEBER.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Each edit handler only marks the form as changed; Concluir decides what to do with the mark.
    ''' </summary>
    Private Sub txtPORTA_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPORTA.TextChanged
        _alterouDados = True
    End Sub

    Private Sub txtCHAVE_COMUNICACAO_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtCHAVE_COMUNICACAO.TextChanged
        _alterouDados = True
    End Sub

    Private Sub cboMODO_SENSOR_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboMODO_SENSOR.SelectedIndexChanged
        _alterouDados = True
    End Sub

    Private Sub nudATRASO_SENSOR_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudATRASO_SENSOR.ValueChanged
        _alterouDados = True
    End Sub

    Private Sub nudALARME_SENSOR_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudALARME_SENSOR.ValueChanged
        _alterouDados = True
    End Sub

    Private Sub nudERROS_ALARME_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudERROS_ALARME.ValueChanged
        _alterouDados = True
    End Sub

    Private Sub nudRELE_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudRELE.ValueChanged
        _alterouDados = True
    End Sub

    Private Sub btnCONCLUIR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCONCLUIR.Click
        If (Not ConsistirDados()) Then
            Return
        End If

        ' An unchanged form closes without saving. Changes are sent only for serial or TCP after a
        ' Yes; otherwise the current device object is filled from the form and written to the
        ' file.
        If (_alterouDados) Then
            If (CType(cboTIPO_COMUNICACAO.SelectedValue, TipoComunicacao) <> TipoComunicacao.ArquivosUsb) AndAlso (MsgBox(Traducao._traducao.TraduzPalavra("Algumas configurações foram alteradas. Deseja enviá-las agora ao equipamento?", False, False), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then
                ' The click handler waits until the send worker ends, so Close below runs after
                ' the send, whatever its result.
                btnENVIAR_Click(sender, e)
            Else
                ' This fills the object loaded or last received, so values the form does not set
                ' keep what that object held.
                PrepararDadosParaEnvio(_equipamentoTrixZk)
                _equipamentoTrixZk.SalvarConfiguracoesNoArquivo()
            End If
        End If

        Close()
    End Sub

    Private Sub btnCANCELAR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCANCELAR.Click
        Close()
    End Sub

    ''' <summary>
    ''' Runs the worker but keeps pumping messages with DoEvents until it ends. The workers Invoke
    ''' back onto this thread, so a plain Join here would deadlock. Callers resume only after the
    ''' thread finishes.
    ''' </summary>
    Private Sub ExecutarThreadComunicacao(ByVal threadComunicacao As Thread)
        ' Disabling every control, Concluir and Cancelar included, stops clicks handled during
        ' DoEvents from starting a second worker or closing mid-exchange.
        Me.HabilitarCampos(False)
        Me.ExibirPainelComunicacao(True)
        ' Stored before Start so FormClosing can see it while the loop pumps messages.
        _threadComunicacao = threadComunicacao

        _threadComunicacao.Start()

        While _threadComunicacao.IsAlive
            Application.DoEvents()
            ' The 50 ms pause keeps the wait from spinning a core while still repainting about
            ' twenty times a second.
            Thread.Sleep(50)
        End While

        Me._threadComunicacao = Nothing
        Me.ExibirPainelComunicacao(False)
        Me.HabilitarCampos(True)
    End Sub

    ''' <summary>
    ''' Locks or unlocks every editing and action control around a worker run.
    ''' </summary>
    Private Sub HabilitarCampos(ByVal habilitar As Boolean)
        cboTIPO_COMUNICACAO.Enabled = habilitar
        ' The speed and the IP are editable again only for the type that uses them.
        cboVELOCIDADE.Enabled = habilitar AndAlso CType(cboTIPO_COMUNICACAO.SelectedValue, TipoComunicacao) = TipoComunicacao.Serial
        txtENDERECO_IP.Enabled = habilitar AndAlso CType(cboTIPO_COMUNICACAO.SelectedValue, TipoComunicacao) = TipoComunicacao.TcpIP
        txtPORTA.Enabled = habilitar
        txtCHAVE_COMUNICACAO.Enabled = habilitar

        cboMODO_SENSOR.Enabled = habilitar
        nudATRASO_SENSOR.Enabled = habilitar
        nudALARME_SENSOR.Enabled = habilitar
        nudERROS_ALARME.Enabled = habilitar
        nudRELE.Enabled = habilitar

        lnkLISTAR_STATUS.Enabled = habilitar
        btnENVIAR.Enabled = habilitar
        btnRECEBER.Enabled = habilitar

        btnCONCLUIR.Enabled = habilitar
        btnCANCELAR.Enabled = habilitar
    End Sub

    Private Sub ExibirPainelComunicacao(ByVal exibir As Boolean)
        ' BringToFront keeps the centred progress panel above the tab control while it shows.
        If exibir Then
            pnlCOMUNICACAO.Visible = True
            pnlCOMUNICACAO.BringToFront()
        Else
            pnlCOMUNICACAO.Visible = False
        End If
    End Sub

    Private Sub frmCONFIGURACOES_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' A close requested while DoEvents pumps, including one from the window's close box, is
        ' refused until the worker ends.
        If (_threadComunicacao IsNot Nothing) AndAlso (_threadComunicacao.IsAlive) Then
            e.Cancel = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' These handlers sit outside the region but mark changes the same way as the others.
    ''' </summary>
    Private Sub txtTAMANHO_NUMERO_TextChanged(sender As Object, e As EventArgs) Handles txtTAMANHO_NUMERO.TextChanged
        _alterouDados = True
    End Sub

    Private Sub cboNUMERO_CARTOES_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboNUMERO_CARTOES.SelectedIndexChanged
        _alterouDados = True
    End Sub

    Private Sub txtENDERECO_IP_TextChanged(sender As Object, e As EventArgs) Handles txtENDERECO_IP.TextChanged
        _alterouDados = True
    End Sub
End Class

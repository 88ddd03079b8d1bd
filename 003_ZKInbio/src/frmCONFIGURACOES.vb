' A settings form for one device. On load it reads a stored settings string, parses it through
' Comunicacao into model, IP, TCP port, key and four port entries, and shows them. Control edits
' write into the shared m_listPortas and set m_alterouDados. Send, receive and status run
' Comunicacao calls on a worker thread while the UI thread pumps messages until that thread ends,
' and the worker reaches controls only through Invoke. The settings string is rebuilt from the
' form before each send or local save through BancoDeDados.SalvarDados.
Imports System.IO
Imports System.Text
Public Class frmCONFIGURACOES

#Region "Declarações"

    Dim m_bancoDeDados As BancoDeDados
    Dim m_comunicacao As New Comunicacao
    ''' <summary>
    ''' Its Config member holds the serialized settings string: read from the file on load, rebuilt
    ''' from the form before sending or saving, and reparsed after a receive.
    ''' </summary>
    Dim m_dadosEquipamento As New Comunicacao.DadosEquipamento
    ''' <summary>
    ''' Set by the edit handlers and cleared after loading, a successful send and a receive;
    ''' btnCONCLUIR_Click uses it to decide whether to offer sending.
    ''' </summary>
    Dim m_alterouDados As Boolean
    ''' <summary>
    ''' CarregaDadosConfig always fills four entries, and entry i matches row i of lstPORTAS, so the
    ''' edit handlers index it with lstPORTAS.SelectedIndex.
    ''' </summary>
    Dim m_listPortas As List(Of Comunicacao.Porta)
    ''' <summary>
    ''' Number of entries listed in lstPORTAS; zero leaves the list untouched and only the first
    ''' entry reaches the controls.
    ''' </summary>
    Dim m_quantidadePortas As Integer

#End Region

#Region "Metodos"

    ' The "Comunicando" panel sits below the bottom buttons in the designer, so it is centered.
    Private Sub AjustarTela()
        TraduzTela(Me, Nothing)
        CentralizarObjeto(pnlCOMU, Me)
        ' Mono anchors the status grid and its link before the designer sizes their tab page, which
        ' leaves them outside it, so they are put back in the page.
        dgvGRADE.Size = New Size(TabPage2.Width - 36, TabPage2.Height - 122)
        lnkLISTAR_STATUS.Top = dgvGRADE.Bottom + 3
    End Sub

    Public Sub AbreConfiguracoes(equipamentoId As Integer)

        Try

            ' Only the first line of the file is read; a missing file leaves Config unchanged and
            ' gives no error.
            Dim config = RetornaCaminhoArquivoConfigs()

            If File.Exists(config) Then
                Using configReader As New StreamReader(config, Encoding.Default)
                    m_dadosEquipamento.Config = configReader.ReadLine()
                    configReader.Close()
                End Using
            End If

            m_alterouDados = False
        Catch ex As Exception
            BancoDeDados.RetornarSessao.ExibirMensagem("Falha ao carregar dados de configuração", MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Setting DataSource and SelectedIndex fires the SelectedIndexChanged handlers, which mark the
    ''' data as changed; CarregaDados clears that flag later. This must run before CarregaDados,
    ''' because SelectedValue only matches once the tables are bound.
    ''' </summary>
    Private Sub EncherCombos()

        Dim tabela As DataTable

        tabela = New DataTable
        tabela.Columns.Add("id", GetType(System.Byte))
        tabela.Columns.Add("descricao", GetType(System.String))
        tabela.Rows.Add(CByte(1), traducao.TraduzPalavra("Normalmente Aberto", False, False))
        tabela.Rows.Add(CByte(2), traducao.TraduzPalavra("Normalmente Fechado", False, False))

        ' The id column is the ValueMember, so SelectedValue maps a stored Estado byte to its row
        ' and back.
        With cboESTADO
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .DataSource = tabela
            .SelectedIndex = 0
        End With

        tabela = New DataTable
        tabela.Columns.Add("id", GetType(System.Byte))
        tabela.Columns.Add("descricao", GetType(System.String))
        tabela.Rows.Add(CByte(1), traducao.TraduzPalavra("Biometria", False, False))
        tabela.Rows.Add(CByte(3), traducao.TraduzPalavra("Senha", False, False))
        tabela.Rows.Add(CByte(4), traducao.TraduzPalavra("Cartão", False, False))
        tabela.Rows.Add(CByte(6), traducao.TraduzPalavra("Cartão ou Biometria", False, False))
        tabela.Rows.Add(CByte(7), traducao.TraduzPalavra("Cartão ou Senha", False, False))
        tabela.Rows.Add(CByte(10), traducao.TraduzPalavra("Cartão e Biometria", False, False))
        tabela.Rows.Add(CByte(11), traducao.TraduzPalavra("Cartão e Senha", False, False))

        ' The ids are not consecutive, so the stored Verificacao value must be one of these ids
        ' for SelectedValue to find a row.
        With cboVERIFICACAO
            .DisplayMember = "descricao"
            .ValueMember = "id"
            .DataSource = tabela
            .SelectedIndex = 0
        End With

    End Sub

    Private Sub CarregaDados()

        m_bancoDeDados = BancoDeDados.RetornarSessao
        AbreConfiguracoes(m_bancoDeDados.CodigoEquipamento)

        CarregaDadosConfig(m_comunicacao.RetornaConfig(m_dadosEquipamento.Config))
        ' Filling the controls fires their change handlers, which set the flag, so it is cleared
        ' only after loading finishes.
        m_alterouDados = False

    End Sub

    Private Sub CarregaDadosConfig(dadosConfiguracoes As Comunicacao.DadosConfiguracoes)

        txtMODELO.Text = dadosConfiguracoes.Modelo
        txtENDERECO_IP.Text = dadosConfiguracoes.IP
        txtPORTA.Text = dadosConfiguracoes.PortaTcp
        txtCHAVE.Text = dadosConfiguracoes.ChaveComunicacao

        ' A new list is built on each load, so edits made before a receive are dropped when the
        ' received settings arrive.
        m_listPortas = New List(Of Comunicacao.Porta)
        m_listPortas.Add(dadosConfiguracoes.Porta1)
        m_listPortas.Add(dadosConfiguracoes.Porta2)
        m_listPortas.Add(dadosConfiguracoes.Porta3)
        m_listPortas.Add(dadosConfiguracoes.Porta4)
        m_quantidadePortas = dadosConfiguracoes.QuantidadePortas

        CarregarPortasModelo()

    End Sub

    Private Sub CarregarPortasModelo()

        ' The controls show the first entry even when no ports are listed, so they are never left
        ' empty.
        cboESTADO.SelectedValue = CType(m_listPortas.Item(0).Estado, Byte)
        cboVERIFICACAO.SelectedValue = CType(m_listPortas.Item(0).Verificacao, Byte)

        nudACIONAMENTO.Value = m_listPortas.Item(0).Acionamento

        If m_quantidadePortas = 0 Then Exit Sub

        lstPORTAS.Items.Clear()
        ' Example: with a count of 2 the list shows the translated word plus " 1" and " 2", and
        ' index 0 maps to m_listPortas(0).
        For index = 1 To m_quantidadePortas
            lstPORTAS.Items.Add(traducao.TraduzPalavra("Porta", False, False) & " " & index)
        Next

        ' Selecting row 0 raises SelectedIndexChanged, which loads that entry through
        ' CarregarDadosPorta.
        lstPORTAS.SelectedIndex = 0

    End Sub

    Private Sub CarregarDadosPorta()

        ' This guard covers a list with no rows, for example a model with zero ports, where
        ' SelectedIndex would not point into m_listPortas.
        If lstPORTAS.Items.Count = 0 Then Exit Sub

        Dim dadosPorta As Comunicacao.Porta = m_listPortas.Item(lstPORTAS.SelectedIndex)

        cboESTADO.SelectedValue = CType(dadosPorta.Estado, Byte)
        cboVERIFICACAO.SelectedValue = CType(dadosPorta.Verificacao, Byte)
        nudACIONAMENTO.Value = CType(dadosPorta.Acionamento, Byte)

    End Sub

    Private Function RetornaEstruturaConfig() As Comunicacao.DadosConfiguracoes

        ' The structure starts from the stored string, so members that are not on the form, such
        ' as the port count, keep their stored values. The text boxes and all four port entries
        ' are then copied over it.
        RetornaEstruturaConfig = m_comunicacao.RetornaConfig(m_dadosEquipamento.Config)

        RetornaEstruturaConfig.Modelo = txtMODELO.Text
        RetornaEstruturaConfig.IP = txtENDERECO_IP.Text
        RetornaEstruturaConfig.PortaTcp = txtPORTA.Text
        RetornaEstruturaConfig.ChaveComunicacao = txtCHAVE.Text
        RetornaEstruturaConfig.Porta1 = m_listPortas.Item(0)
        RetornaEstruturaConfig.Porta2 = m_listPortas.Item(1)
        RetornaEstruturaConfig.Porta3 = m_listPortas.Item(2)
        RetornaEstruturaConfig.Porta4 = m_listPortas.Item(3)

    End Function

    ''' <summary>
    ''' Only checks that the IP and TCP port fields are filled. On failure it switches to the
    ''' general tab and focuses the field, so it must run on the UI thread.
    ''' </summary>
    Private Function ConsisteDados() As Boolean

        If String.IsNullOrEmpty(txtENDERECO_IP.Text) Then
            MsgBox(traducao.TraduzPalavra("Preencha o", False, False) + " " + traducao.TraduzPalavra("endereço ip", False, False).ToLower + " " + traducao.TraduzPalavra("corretamente", False, False).ToLower, MsgBoxStyle.Exclamation)
            tcCONFIGS.SelectedTab = tabGERAL
            txtENDERECO_IP.Focus()
            Return False
        End If

        If String.IsNullOrEmpty(txtPORTA.Text) Then
            MsgBox(traducao.TraduzPalavra("Preencha a", False, False) + " " + traducao.TraduzPalavra("porta", False, False).ToLower + " " + traducao.TraduzPalavra("corretamente", False, False).ToLower, MsgBoxStyle.Exclamation)
            tcCONFIGS.SelectedTab = tabGERAL
            txtPORTA.Focus()
            Return False
        End If

        Return True
    End Function

    Private Sub Receber()

        ' Runs on the worker thread, so the check that reads and focuses the controls runs on the
        ' UI thread.
        If Not CBool(Me.Invoke(New Func(Of Boolean)(AddressOf ConsisteDados))) Then Exit Sub

        ' The equipment record sent here carries the Config that SalvarDados rebuilt from the form
        ' just before this thread started.
        Dim retornoComunicacao = m_comunicacao.RecebeConfiguracoes(m_dadosEquipamento)

        If Not retornoComunicacao.Erro Then
            ' The form is reloaded from m_dadosEquipamento.Config as it stands after the call, on
            ' the UI thread because it touches controls.
            Me.Invoke(New MethodInvoker(Sub() CarregaDadosConfig(m_comunicacao.RetornaConfig(m_dadosEquipamento.Config))))

            MsgBox(traducao.TraduzPalavra("Configurações recebidas com êxito", False, False), MsgBoxStyle.Information)
        Else
            MsgBox(retornoComunicacao.Mensagem, MsgBoxStyle.Critical)
        End If

    End Sub

    Private Sub Enviar()

        ' Runs on the worker thread, so the controls are read on the UI thread.
        Dim config As Comunicacao.DadosConfiguracoes = Me.Invoke(New Func(Of Comunicacao.DadosConfiguracoes)(AddressOf RetornaEstruturaConfig))
        ' Config is replaced before the send, so the string that gets sent is the same one saved
        ' locally on success.
        m_dadosEquipamento.Config = m_comunicacao.RetornaString(config)

        Dim retornoComunicacao = m_comunicacao.EnviaConfiguracoes(m_dadosEquipamento)

        If Not retornoComunicacao.Erro Then
            ' The local save happens only after the device accepts the settings, and only then
            ' do the edits stop counting as unsent.
            Me.Invoke(New MethodInvoker(Sub()
                                            m_bancoDeDados.SalvarDados(m_dadosEquipamento)
                                            m_alterouDados = False
                                        End Sub))

            MsgBox(traducao.TraduzPalavra("Configurações enviadas com êxito", False, False), MsgBoxStyle.Information)
        Else
            MsgBox(retornoComunicacao.Mensagem, MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub ReceberStatus()

        Dim tabela As DataTable = New DataTable
        ' The call fills tabela, which is bound to the grid only on success.
        Dim retornoComunicacao = m_comunicacao.ReceberStatus(m_dadosEquipamento, tabela)

        If Not retornoComunicacao.Erro Then
            Me.Invoke(New MethodInvoker(Sub() dgvGRADE.DataSource = tabela))

            MsgBox(traducao.TraduzPalavra("Status recebido com êxito", False, False), MsgBoxStyle.Information)
        Else
            MsgBox(retornoComunicacao.Mensagem, MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' With False, every action button is disabled and the progress panel is shown above the other
    ''' controls; True reverses this.
    ''' </summary>
    Private Sub HabilitarBotoes(acao As Boolean)
        btnCONCLUIR.Enabled = acao
        btnENVIAR.Enabled = acao
        btnRECEBER.Enabled = acao
        btnCancelar.Enabled = acao
        lnkLISTAR_STATUS.Enabled = acao
        pnlCOMU.Visible = Not acao
        pnlCOMU.BringToFront()
    End Sub

#End Region

    Private Sub frmCONFIGURACOES_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Translation and centering come first, then the combo tables, and the stored values last,
        ' because they are selected from those tables.
        AjustarTela()
        EncherCombos()
        CarregaDados()

    End Sub

    Private Sub btnCONCLUIR_Click(sender As System.Object, e As System.EventArgs) Handles btnCONCLUIR.Click

        If Not ConsisteDados() Then Exit Sub

        ' With Yes, sending follows the send button's path, which saves locally only after the
        ' device accepts. Otherwise the form saves locally without sending. The form closes either
        ' way.
        If m_alterouDados AndAlso MsgBox(traducao.TraduzPalavra("Algumas configurações foram alteradas. Deseja enviá-las agora ao equipamento?", False, False), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            btnENVIAR_Click(sender, e)
        Else
            SalvarDados()
        End If

        Me.Close()
    End Sub

    Private Sub btnCANCELAR_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub btnRECEBER_Click(sender As System.Object, e As System.EventArgs) Handles btnRECEBER.Click

        If Not ConsisteDados() Then Exit Sub

        ' Saving first puts the typed address, port and key into m_dadosEquipamento before the
        ' receive call uses it.
        SalvarDados()

        HabilitarBotoes(False)
        Dim threadComunicacao As New System.Threading.Thread(AddressOf Receber)
        Application.DoEvents()
        threadComunicacao.Start()

        ' The worker calls Me.Invoke, which waits for the UI thread. Pumping messages here lets
        ' those calls run; waiting on the thread without pumping would block both threads. The 50
        ' ms sleep keeps this loop from spinning.
        While threadComunicacao.IsAlive
            Application.DoEvents()
            System.Threading.Thread.Sleep(50)
        End While
        HabilitarBotoes(True)
        ' Received settings come from the device, so they do not count as unsent edits.
        m_alterouDados = False

    End Sub

    Private Sub btnENVIAR_Click(sender As System.Object, e As System.EventArgs) Handles btnENVIAR.Click

        If Not ConsisteDados() Then Exit Sub

        HabilitarBotoes(False)
        Dim threadComunicacao As New System.Threading.Thread(AddressOf Enviar)
        Application.DoEvents()
        threadComunicacao.Start()

        While threadComunicacao.IsAlive
            Application.DoEvents()
            System.Threading.Thread.Sleep(50)
        End While
        HabilitarBotoes(True)
    End Sub

    Private Sub lnkLISTAR_STATUS_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLISTAR_STATUS.LinkClicked

        HabilitarBotoes(False)
        Dim threadComunicacao As New System.Threading.Thread(AddressOf ReceberStatus)
        Application.DoEvents()
        threadComunicacao.Start()

        While threadComunicacao.IsAlive
            Application.DoEvents()
            System.Threading.Thread.Sleep(50)
        End While
        HabilitarBotoes(True)
    End Sub

    Private Sub lstPORTAS_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstPORTAS.SelectedIndexChanged

        CarregarDadosPorta()

    End Sub

    Private Sub cboESTADO_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboESTADO.SelectedIndexChanged
        m_alterouDados = True

        ' The flag is set even when no ports are listed; only the write into m_listPortas depends
        ' on a selected row.
        If lstPORTAS.Items.Count <= 0 Then Exit Sub

        Dim dadosPorta As Comunicacao.Porta = m_listPortas.Item(lstPORTAS.SelectedIndex)
        dadosPorta.Estado = CByte(cboESTADO.SelectedValue)
    End Sub

    Private Sub cboVERIFICACAO_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboVERIFICACAO.SelectedIndexChanged
        m_alterouDados = True

        If lstPORTAS.Items.Count <= 0 Then Exit Sub

        Dim dadosPorta As Comunicacao.Porta = m_listPortas.Item(lstPORTAS.SelectedIndex)
        dadosPorta.Verificacao = CByte(cboVERIFICACAO.SelectedValue)
    End Sub

    ''' <summary>
    ''' The value is written only when focus leaves the control, for example when a button or
    ''' another field is clicked.
    ''' </summary>
    Private Sub nudACIONAMENTO_LostFocus(sender As Object, e As System.EventArgs) Handles nudACIONAMENTO.LostFocus
        m_alterouDados = True

        If lstPORTAS.Items.Count <= 0 Then Exit Sub

        m_listPortas.Item(lstPORTAS.SelectedIndex).Acionamento = Convert.ToInt32(nudACIONAMENTO.Value)
    End Sub

    Private Sub txtPORTA_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtPORTA.TextChanged
        ' Assigning Text raises TextChanged again, and the second pass gets the already filtered
        ' text back.
        txtPORTA.Text = Somente_Numeros(txtPORTA.Text)
        m_alterouDados = True
    End Sub

    Private Sub txtCHAVE_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCHAVE.TextChanged
        m_alterouDados = True
    End Sub

    Private Sub SalvarDados()
        ' Invoke runs the delegate right away when called on the UI thread, so this works both
        ' from the buttons and from any other thread.
        Dim config As Comunicacao.DadosConfiguracoes = Me.Invoke(New Func(Of Comunicacao.DadosConfiguracoes)(Function() RetornaEstruturaConfig()))
        m_dadosEquipamento.Config = m_comunicacao.RetornaString(config)
        m_bancoDeDados.SalvarDados(m_dadosEquipamento)
    End Sub
End Class

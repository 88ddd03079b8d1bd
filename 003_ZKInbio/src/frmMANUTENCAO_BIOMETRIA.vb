' Manages ZK-type fingerprint templates in two grids: one loaded from the local database and one
' listed from the device through Comunicacao, with actions to list, delete, send and receive
' templates between them. Each device call is wrapped in a parameterless delegate and started with
' BeginInvoke, while the UI thread polls every 100 ms with DoEvents until the call completes or
' m_cancelou is set by the cancel button. HabilitarBotoes(False) opens the communicating panel and
' locks the action buttons, and HabilitarBotoes(True) closes it and clears m_cancelou. Clicking a
' row selects every row sharing its identifier through AgruparLista.
Imports System.Text

Public Class frmMANUTENCAO_BIOMETRIA
    ''' <summary>
    ''' Takes no parameters and returns nothing, so each device call is written as a lambda that
    ''' stores its own RetornoComunicacao in a captured local variable, which the caller reads after
    ''' the wait loop ends.
    ''' </summary>
    Private Delegate Sub DelegateComunicacao()

    ''' <summary>
    ''' Resolves person ids and inserts or deletes local templates; used by the receive and
    ''' local-delete actions.
    ''' </summary>
    Private m_funcionariosDigitais As New PessoasDigitais
    Private m_comunicacao As New Comunicacao
    ''' <summary>
    ''' Assigned only in CarregarDados during Load; AtualizaGridSistema queries through it, so it
    ''' must be set before the local grid is built.
    ''' </summary>
    Private m_bancoDeDados As BancoDeDados
    ''' <summary>
    ''' Its Config comes from the first line of the configuration file and it is passed to every
    ''' Comunicacao call.
    ''' </summary>
    Private m_dadosEquipamento As New Comunicacao.DadosEquipamento
    ''' <summary>
    ''' Set by the cancel button and polled by every long loop; each operation clears it after
    ''' reacting, and HabilitarBotoes(True) clears it again.
    ''' </summary>
    Private m_cancelou As Boolean

    Public Sub New()
        InitializeComponent()
        ' Load is attached here instead of through a Handles clause.
        AddHandler Me.Load, AddressOf frmMANUTENCAO_BIOMETRIA_Load
    End Sub

#Region "Eventos do Formulário"
    ''' <summary>
    ''' CarregarDados must run first because it assigns m_bancoDeDados and the device config that
    ''' AtualizaGridSistema and later device calls depend on.
    ''' </summary>
    Private Sub frmMANUTENCAO_BIOMETRIA_Load(sender As Object, e As EventArgs)
        CarregarDados()
        TraduzTela(Me, Nothing)
        AtualizaGridSistema()
        ' The designer leaves the "Comunicando" panel at the right edge, so it is centered.
        CentralizarObjeto(pnlCOMUNICANDO, Me)
    End Sub

    ''' <summary>
    ''' The panel is visible only while an operation runs; closing is refused then, since the
    ''' DoEvents loops keep processing window messages during the wait.
    ''' </summary>
    Private Sub frmMANUTENCAO_BIOMETRIA_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If pnlCOMUNICANDO.Visible Then
            e.Cancel = True
        End If
    End Sub

    Private Sub btnLISTAR_Click(sender As System.Object, e As System.EventArgs) Handles btnLISTAR.Click
        AtualizaListaDigitaisEquipamento()
    End Sub

    ''' <summary>
    ''' Nothing is sent when the device grid is empty; otherwise either the selected template codes
    ''' or a delete-all request goes to the device.
    ''' </summary>
    Private Sub btnAPAGAR_Click(sender As System.Object, e As System.EventArgs) Handles btnAPAGAR_EQUIP.Click
        If dgvDIGITAIS_EQUIPAMENTO.Rows.Count = 0 Then Exit Sub

        Dim retornoComunicacao As Comunicacao.RetornoComunicacao = Nothing
        Dim metodoComunicacao As DelegateComunicacao
        Dim listaDigitaisApagar As New List(Of String)

        lblINFO.Text = traducao.TraduzPalavra("Apagando biometrias", False, False)
        HabilitarBotoes(False)
        Application.DoEvents()

        ' When every row is selected, one delete-all call replaces a per-code list; for example 5
        ' rows with 5 selected calls ApagarTodasDigitais, while 3 selected sends those 3 template
        ' codes.
        If Not dgvDIGITAIS_EQUIPAMENTO.SelectedRows.Count = dgvDIGITAIS_EQUIPAMENTO.Rows.Count Then
            For Each linha As DataGridViewRow In dgvDIGITAIS_EQUIPAMENTO.SelectedRows
                listaDigitaisApagar.Add(linha.Cells("template_codigo").Value.ToString())
            Next

            metodoComunicacao = Sub()
                                    retornoComunicacao = m_comunicacao.ApagarDigitais(m_dadosEquipamento, listaDigitaisApagar)
                                End Sub
        Else
            metodoComunicacao = Sub()
                                    retornoComunicacao = m_comunicacao.ApagarTodasDigitais(m_dadosEquipamento)
                                End Sub
        End If

        ' The lambda runs on a thread-pool thread; the completion callback calls EndInvoke so the
        ' asynchronous call is finished off.
        Dim asr As IAsyncResult = metodoComunicacao.BeginInvoke(Sub(ar As IAsyncResult) metodoComunicacao.EndInvoke(ar), Nothing)

        ' Cancelling ends only this wait; the delegate keeps running in the background and its
        ' result is ignored below.
        While Not (asr.IsCompleted) And Not m_cancelou
            Threading.Thread.Sleep(100)
            Application.DoEvents()
        End While

        ' After a cancel the result is not read, since the call may not have finished and
        ' retornoComunicacao may still be Nothing.
        If m_cancelou Then
            m_cancelou = False
        Else
            If retornoComunicacao.Erro Then
                MsgBox(retornoComunicacao.Mensagem, MsgBoxStyle.Critical)
            Else
                ' The device list is fetched again so the grid shows what remains on the device.
                AtualizaListaDigitaisEquipamento()
            End If
        End If
        HabilitarBotoes(True)
    End Sub

    ''' <summary>
    ''' Copies the selected device templates into the local database, one row at a time on the UI
    ''' thread.
    ''' </summary>
    Private Sub btnRECEBER_Click(sender As System.Object, e As System.EventArgs) Handles btnRECEBER.Click
        If dgvDIGITAIS_EQUIPAMENTO.SelectedRows.Count = 0 Then Exit Sub

        lblINFO.Text = traducao.TraduzPalavra("Recebendo biometrias", False, False)
        HabilitarBotoes(False)
        Application.DoEvents()

        ' One DadosDigital instance is reused, with its fields overwritten for each row before
        ' IncluirDigital is called.
        Dim dadosDigital As New PessoasDigitais.DadosDigital
        Dim listaFuncionariosNaoCadastrados As New List(Of String)

        For Each linha As DataGridViewRow In dgvDIGITAIS_EQUIPAMENTO.SelectedRows
            ' An empty name marks a device identifier with no matching employee; such identifiers
            ' are collected once each for a warning instead of being stored.
            If String.IsNullOrEmpty(linha.Cells("nome").Value.ToString()) Then
                Dim identificador As String = linha.Cells("n_identificador").Value.ToString()
                If listaFuncionariosNaoCadastrados.FindAll(Function(x) x = identificador).Count = 0 Then
                    listaFuncionariosNaoCadastrados.Add(linha.Cells("n_identificador").Value.ToString())
                End If
            Else
                dadosDigital.pessoaId = m_funcionariosDigitais.RetornarPessoaId(linha.Cells("n_identificador").Value.ToString())
                dadosDigital.MatriculaDigital = linha.Cells("n_identificador").Value.ToString()
                dadosDigital.TemplateCodigo = linha.Cells("template_codigo").Value.ToString
                dadosDigital.Dedo = CByte(linha.Cells("dedo").Value)
                ' Quality is stored as 0 and the type as ZK for every received template.
                dadosDigital.TemplateQualidade = 0
                dadosDigital.Template = CType(linha.Cells("template").Value, Byte())
                dadosDigital.TipoBiometria = TiposBiometrias.ZK
                m_funcionariosDigitais.IncluirDigital(dadosDigital)
                ' Jumping to Finalizar skips both the missing-employee warning and the local grid
                ' refresh; templates already included stay in the database.
                If m_cancelou Then GoTo Finalizar
                Application.DoEvents()
            End If
        Next

        If listaFuncionariosNaoCadastrados.Count > 0 And Not m_cancelou Then
            MostrarMensagemFuncionariosNaoCadastrados(listaFuncionariosNaoCadastrados)
        End If
        AtualizaGridSistema()
Finalizar:
        If m_cancelou Then m_cancelou = False
        HabilitarBotoes(True)
    End Sub

    ''' <summary>
    ''' Builds a table holding only the template code and identifier of each selected local row and
    ''' passes it to EnviarDigitais.
    ''' </summary>
    Private Sub btnENVIAR_Click(sender As System.Object, e As System.EventArgs) Handles btnENVIAR.Click
        If dgvDIGITAIS_SISTEMA.SelectedRows.Count = 0 Then Exit Sub

        Dim listaDigitais As New DataTableListaDigitais
        Dim retornoComunicacao As Comunicacao.RetornoComunicacao = Nothing

        lblINFO.Text = traducao.TraduzPalavra("Enviando biometrias", False, False)
        HabilitarBotoes(False)
        Application.DoEvents()

        For Each linha As DataGridViewRow In dgvDIGITAIS_SISTEMA.SelectedRows
            Dim row As DataRow = listaDigitais.NewRow()
            row("template_codigo") = linha.Cells("template_codigo").Value.ToString()
            row("n_identificador") = linha.Cells("n_identificador").Value.ToString()
            listaDigitais.Rows.Add(row)
        Next

        Dim metodoComunicacao As DelegateComunicacao = Sub()
                                                           retornoComunicacao = m_comunicacao.EnviarDigitais(m_dadosEquipamento, listaDigitais)
                                                       End Sub

        Dim asr As IAsyncResult = metodoComunicacao.BeginInvoke(Sub(ar As IAsyncResult) metodoComunicacao.EndInvoke(ar), Nothing)

        While Not (asr.IsCompleted) And Not m_cancelou
            Threading.Thread.Sleep(100)
            Application.DoEvents()
        End While

        If m_cancelou Then
            m_cancelou = False
        Else
            If retornoComunicacao.Erro Then
                MsgBox(retornoComunicacao.Mensagem, MsgBoxStyle.Critical)
            Else
                ' On success the device grid is listed again to show the templates now on the
                ' device.
                AtualizaListaDigitaisEquipamento()
            End If
        End If
        HabilitarBotoes(True)
    End Sub

    ''' <summary>
    ''' The four select and clear buttons act on whole grids and do not go through AgruparLista.
    ''' </summary>
    Private Sub btnMARCAR_LOCAL_Click(sender As System.Object, e As System.EventArgs) Handles btnMARCAR_LOCAL.Click
        For Each linhaGrid As DataGridViewRow In dgvDIGITAIS_SISTEMA.Rows
            linhaGrid.Selected = True
        Next
    End Sub

    Private Sub btnDESMARCAR_LOCAL_Click(sender As System.Object, e As System.EventArgs) Handles btnDESMARCAR_LOCAL.Click
        For Each linhaGrid As DataGridViewRow In dgvDIGITAIS_SISTEMA.Rows
            linhaGrid.Selected = False
        Next
    End Sub

    Private Sub btnDESMARCAR_EQUIP_Click(sender As System.Object, e As System.EventArgs) Handles btnDESMARCAR_EQUIP.Click
        For Each linhaGrid As DataGridViewRow In dgvDIGITAIS_EQUIPAMENTO.Rows
            linhaGrid.Selected = False
        Next
    End Sub

    Private Sub btnMARCAR_EQUIP_Click(sender As System.Object, e As System.EventArgs) Handles btnMARCAR_EQUIP.Click
        For Each linhaGrid As DataGridViewRow In dgvDIGITAIS_EQUIPAMENTO.Rows
            linhaGrid.Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Deletes the selected local templates by code after confirmation, reloading the grid when
    ''' done.
    ''' </summary>
    Private Sub btnAPAGAR_LOCAL_Click(sender As System.Object, e As System.EventArgs) Handles btnAPAGAR_LOCAL.Click
        If dgvDIGITAIS_SISTEMA.SelectedRows.Count = 0 Then Exit Sub

        If MsgBox(traducao.TraduzPalavra("Deseja apagar as digitais selecionadas?", False, False), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        HabilitarBotoes(False)
        lblINFO.Text = traducao.TraduzPalavra("Apagando digitais", False, False)
        Application.DoEvents()

        For Each linha As DataGridViewRow In dgvDIGITAIS_SISTEMA.SelectedRows
            m_funcionariosDigitais.ExcluirDigital(CStr(linha.Cells("template_codigo").Value))
            ' The cancel flag is checked after each deletion, so the current one always finishes
            ' and earlier ones are kept.
            If m_cancelou Then Exit For
            Application.DoEvents()
        Next

        AtualizaGridSistema()
        If m_cancelou Then m_cancelou = False
        HabilitarBotoes(True)
    End Sub

    ''' <summary>
    ''' Only raises the flag that the wait loops poll; the button stays disabled until
    ''' HabilitarBotoes(False) enables it for the next operation.
    ''' </summary>
    Private Sub btnCANCELAR_COMU_Click(sender As System.Object, e As System.EventArgs) Handles btnCANCELAR_COMU.Click
        m_cancelou = True
        btnCANCELAR_COMU.Enabled = False
    End Sub

    ''' <summary>
    ''' A header click gives a RowIndex of -1, which AgruparLista rejects by its range check.
    ''' </summary>
    Private Sub dgvDIGITAIS_SISTEMA_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDIGITAIS_SISTEMA.CellClick
        AgruparLista(dgvDIGITAIS_SISTEMA, e.RowIndex)
    End Sub

    Private Sub dgvDIGITAIS_EQUIPAMENTO_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDIGITAIS_EQUIPAMENTO.CellClick
        AgruparLista(dgvDIGITAIS_EQUIPAMENTO, e.RowIndex)
    End Sub
#End Region

    ''' <summary>
    ''' Fills a new DataTableListaDigitais from the device and binds it only on success, so an error
    ''' or cancel leaves the previous device grid unchanged.
    ''' </summary>
    Private Sub AtualizaListaDigitaisEquipamento()
        Dim retornoComunicacao As Comunicacao.RetornoComunicacao = Nothing
        Dim listaEquipamento As New DataTableListaDigitais

        lblINFO.Text = traducao.TraduzPalavra("Listando biometrias", False, False)
        HabilitarBotoes(False)
        Application.DoEvents()

        Dim metodoComunicacao As DelegateComunicacao = Sub()
                                                           retornoComunicacao = m_comunicacao.ReceberListaDigitais(m_dadosEquipamento, listaEquipamento)
                                                       End Sub

        Dim asr As IAsyncResult = metodoComunicacao.BeginInvoke(Sub(ar As IAsyncResult) metodoComunicacao.EndInvoke(ar), Nothing)

        While Not (asr.IsCompleted) And Not m_cancelou
            Threading.Thread.Sleep(100)
            Application.DoEvents()
        End While

        If m_cancelou Then
            m_cancelou = False
        Else
            If retornoComunicacao.Erro Then
                MsgBox(retornoComunicacao.Mensagem, MsgBoxStyle.Critical)
            Else
                PreencheTabelaEquipamento(listaEquipamento)
            End If
        End If
        HabilitarBotoes(True)
    End Sub

    Private Sub MostrarMensagemFuncionariosNaoCadastrados(listaFuncionariosNaoCadastrados As List(Of String))
        Dim texto As New StringBuilder
        ' The {0} placeholders receive "s" for plural; 1 identifier yields "o funcionário
        ' cadastrado", 3 yield "os funcionários cadastrados".
        texto.AppendFormat("Não foi possível encontrar no banco de dados o{0} funcionário{0} cadastrado{0} com o{0} seguinte{0} Nº Identificador:",
                            If(listaFuncionariosNaoCadastrados.Count = 1, "", "s"))
        texto.AppendLine()
        texto.AppendLine()
        For index As Integer = 0 To listaFuncionariosNaoCadastrados.Count - 1
            ' At most 10 identifiers are listed; with 15 the first 10 appear followed by "Entre
            ' outros...".
            If index = 10 Then
                texto.AppendLine("Entre outros...")
                Exit For
            End If
            texto.AppendLine(listaFuncionariosNaoCadastrados(index))
        Next

        texto.AppendLine()
        texto.AppendLine("Portanto, suas biometrias não foram recebidas.")
        MsgBox(texto.ToString(), MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>
    ''' Remembers the selection before rebuilding: -1 means all rows were selected, otherwise the
    ''' position of the first selected row, or 0 if none was selected.
    ''' </summary>
    Private Sub AtualizaGridSistema()
        Dim index As Integer
        If dgvDIGITAIS_SISTEMA.Rows.Count > 0 AndAlso dgvDIGITAIS_SISTEMA.SelectedRows.Count = dgvDIGITAIS_SISTEMA.Rows.Count Then
            index = -1
        Else
            If dgvDIGITAIS_SISTEMA.SelectedRows.Count > 0 Then
                ' This is a row position, not an employee key, so after the reload it may fall on
                ' a different employee or beyond the new row count, where AgruparLista ignores it.
                index = dgvDIGITAIS_SISTEMA.SelectedRows(0).Index
            Else
                index = 0
            End If
        End If

        ' Only ZK templates of employees not flagged invisible are loaded, ordered by name and
        ' then finger.
        Dim tabela As DataTable = m_bancoDeDados.RetornaTabela("select fd.funcionario_id, f.n_identificador, fd.template_codigo, fd.template as temp, f.nome, fd.dedo from funcionarios_digitais fd inner join funcionarios f on f.id = fd.funcionario_id where fd.tipo_biometria = " & CType(TiposBiometrias.ZK, Short) &
                                                               " and f.invisivel = " & m_bancoDeDados.BooleanSQL(False) &
                                                               " order by f.nome, dedo")
        tabela.Columns.Add("template", GetType(String))
        tabela.Columns.Add("dedoLetra", GetType(Char))

        ' The template bytes become an ASCII string in the new "template" column and the raw
        ' "temp" column is then removed; finger number n becomes a letter, so 0 gives A and 3
        ' gives D.
        For Each linha As DataRow In tabela.Rows
            Dim template() As Byte = CType(linha("temp"), Byte())
            linha("template") = Encoding.ASCII.GetString(template)
            Dim dedo As Integer = CInt(linha("dedo"))
            linha("dedoLetra") = Chr(65 + dedo)
        Next
        tabela.Columns.Remove("temp")

        ' Rebinding to the new table drops the old selection, which is why it was captured
        ' earlier.
        dgvDIGITAIS_SISTEMA.DataSource = tabela

        dgvDIGITAIS_SISTEMA.Columns("dedo").Visible = False
        dgvDIGITAIS_SISTEMA.Columns("template").Visible = False
        dgvDIGITAIS_SISTEMA.Columns("template_codigo").Visible = False
        dgvDIGITAIS_SISTEMA.Columns("funcionario_id").Visible = False

        dgvDIGITAIS_SISTEMA.Columns("n_identificador").HeaderText = "Nº Identificador"
        dgvDIGITAIS_SISTEMA.Columns("n_identificador").Width = 120
        dgvDIGITAIS_SISTEMA.Columns("dedoLetra").HeaderText = "Dedo"
        dgvDIGITAIS_SISTEMA.Columns("dedoLetra").Width = 60
        dgvDIGITAIS_SISTEMA.Columns("nome").HeaderText = "Nome"

        lblT_LOCAL.Text = tabela.Rows.Count.ToString
        traducao.TraduzGrid(dgvDIGITAIS_SISTEMA, False)

        ' With -1 every row is selected again; otherwise the group of the remembered position is
        ' selected.
        If index = -1 Then
            For Each linhaGrid As DataGridViewRow In dgvDIGITAIS_SISTEMA.Rows
                linhaGrid.Selected = True
            Next
        Else
            AgruparLista(dgvDIGITAIS_SISTEMA, index)
        End If
    End Sub

    ''' <summary>
    ''' Sorting goes through DefaultView, so the bound grid shows rows by name while the table keeps
    ''' the device order.
    ''' </summary>
    Private Sub PreencheTabelaEquipamento(ByRef lista As DataTableListaDigitais)
        If Not lista Is Nothing Then
            lista.DefaultView.Sort = "nome asc"
            ' Finger numbers become letters the same way as in the local grid.
            lista.Columns.Add("dedoLetra", GetType(Char))

            For Each linha As DataRow In lista.Rows
                Dim dedo As Integer = CInt(linha("dedo"))
                linha("dedoLetra") = Chr(65 + dedo)
            Next

            dgvDIGITAIS_EQUIPAMENTO.DataSource = lista
            ' Mono makes no column for a Byte() field, and the template is read from this cell.
            If dgvDIGITAIS_EQUIPAMENTO.Columns("template") Is Nothing Then dgvDIGITAIS_EQUIPAMENTO.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "template", .DataPropertyName = "template"})

            dgvDIGITAIS_EQUIPAMENTO.Columns("dedo").Visible = False
            dgvDIGITAIS_EQUIPAMENTO.Columns("funcionario_id").Visible = False
            dgvDIGITAIS_EQUIPAMENTO.Columns("tipo_biometria").Visible = False
            dgvDIGITAIS_EQUIPAMENTO.Columns("estado").Visible = False
            dgvDIGITAIS_EQUIPAMENTO.Columns("master").Visible = False
            dgvDIGITAIS_EQUIPAMENTO.Columns("template").Visible = False
            dgvDIGITAIS_EQUIPAMENTO.Columns("template_codigo").Visible = False

            dgvDIGITAIS_EQUIPAMENTO.Columns("n_identificador").HeaderText = "Nº Identificador"
            dgvDIGITAIS_EQUIPAMENTO.Columns("n_identificador").Width = 120
            dgvDIGITAIS_EQUIPAMENTO.Columns("nome").HeaderText = "Nome"
            dgvDIGITAIS_EQUIPAMENTO.Columns("dedoLetra").HeaderText = "Dedo"
            dgvDIGITAIS_EQUIPAMENTO.Columns("dedoLetra").Width = 60


            traducao.TraduzGrid(dgvDIGITAIS_EQUIPAMENTO, False)
            lblT_EQUIP.Text = lista.Rows.Count.ToString
        End If

        ' After binding, the group of the first row shown is selected, so the grid never starts
        ' with an arbitrary selection.
        If dgvDIGITAIS_EQUIPAMENTO.Rows.Count <> 0 Then
            AgruparLista(dgvDIGITAIS_EQUIPAMENTO, 0)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the action buttons and the communicating panel in step, so an operation cannot be
    ''' started while another is running.
    ''' </summary>
    Private Sub HabilitarBotoes(ByVal habilitar As Boolean)
        btnAPAGAR_LOCAL.Enabled = habilitar
        btnENVIAR.Enabled = habilitar
        btnAPAGAR_EQUIP.Enabled = habilitar
        btnLISTAR.Enabled = habilitar
        btnRECEBER.Enabled = habilitar

        ' Clearing the flag when unlocking keeps a cancel pressed near the end of one operation
        ' from stopping the next one.
        If habilitar Then
            m_cancelou = False
            pnlCOMUNICANDO.Visible = False
        Else
            btnCANCELAR_COMU.Enabled = True
            pnlCOMUNICANDO.Visible = True
        End If

        btnMARCAR_LOCAL.Enabled = habilitar
        btnDESMARCAR_LOCAL.Enabled = habilitar
        btnMARCAR_EQUIP.Enabled = habilitar
        btnDESMARCAR_EQUIP.Enabled = habilitar
    End Sub

    ''' <summary>
    ''' When the configuration file is absent, Config keeps its default and no message is shown; any
    ''' exception is reported through m_bancoDeDados.
    ''' </summary>
    Private Sub CarregarDados()
        Try
            m_bancoDeDados = BancoDeDados.RetornarSessao()

            Dim caminhoConfigs As String = RetornaCaminhoArquivoConfigs()

            If IO.File.Exists(caminhoConfigs) Then
                Using arquivoConfigs As New System.IO.StreamReader(caminhoConfigs, System.Text.Encoding.Default)
                    ' Only the first line of the file is used as the device configuration.
                    m_dadosEquipamento.Config = arquivoConfigs.ReadLine()
                    arquivoConfigs.Close()
                End Using
            End If

        Catch ex As Exception
            m_bancoDeDados.ExibirMensagem("Falha ao carregar dados de configuração", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Selects exactly the rows whose identifier equals the given row's and clears all others; for
    ''' example clicking a row with identifier 12, where rows 2 and 5 also hold 12, leaves those
    ''' three selected.
    ''' </summary>
    Private Sub AgruparLista(ByRef Grade As DataGridView, ByVal Linha As Integer)
        Dim cont As Integer

        ' Out-of-range indexes, such as -1 from a header click, leave the selection unchanged.
        If Not (Linha >= 0 And Linha < Grade.Rows.Count) Then
            Exit Sub
        End If

        'Pegar o codigo da pessoa
        With Grade
            If .Rows.Count = 0 Then
                Exit Sub
            End If

            Dim Valor As Object

            Valor = .Rows(Linha).Cells("n_identificador").Value

            ' An empty identifier leaves the selection unchanged rather than grouping every row
            ' without an identifier.
            If Valor.ToString.Length = 0 Then
                Exit Sub
            End If

            For cont = 0 To .Rows.Count - 1
                ' Equals compares the boxed cell values, so the values must match in type as well
                ' as in content.
                If .Rows(cont).Cells("n_identificador").Value.Equals(Valor) Then
                    .Rows(cont).Selected = True
                Else
                    .Rows(cont).Selected = False
                End If
            Next cont
        End With
    End Sub
End Class

''' <summary>
''' Moves fingerprint templates between the local database and a biometric device through two grids,
''' each bound to its own in-memory table: the left one holds the database templates whose code
''' contains "TrixZK", the right one holds what was listed from the device or, in USB-file mode, a
''' list edited in memory and later written to a chosen drive. Every long operation runs on a worker
''' thread started through ExecutarThreadComunicacao, which disables the action buttons, shows the
''' communication panel and pumps window messages until the thread ends, so the workers' Invoke
''' calls and the cancel button keep working. Cancelling sets a shared flag that the worker loops
''' poll and also asks the device object to stop. Workers that touch bound data or controls do it
''' through Invoke. Clicking a row selects every row with the same identifier, so each action covers
''' all fingers of one person.
''' </summary>
Public Class frmDIGITAIS

    ''' <summary>
    ''' Declared WithEvents so its AtualizarStatusComunicacao event feeds the status label; several
    ''' workers replace it with a fresh object from the session, and assigning a WithEvents field
    ''' moves the Handles wiring onto the new instance.
    ''' </summary>
    Private WithEvents _equipamentoTrixZk As TrixZK
    ''' <summary>
    ''' Bound to dgvLOCAIS in AjustarTela and refilled in place by AtualizarGridDigitaisSistema; the
    ''' finger is kept as a letter, "A" plus the stored finger index.
    ''' </summary>
    Private _dataTableDigitaisSistema As New DataTableListaDigitais
    ''' <summary>
    ''' Bound to dgvEQUIP; it is refilled from the device listing or, in USB-file mode, edited
    ''' directly by EnviarDigitaisGridEquipamento and ApagarDigitaisGridEquipamento.
    ''' </summary>
    Private _dataTableDigitaisEquipamento As New DataTableListaDigitais
    ''' <summary>
    ''' Holds a thread only while ExecutarThreadComunicacao is waiting on it; FormClosing reads it
    ''' to decide whether the form may close.
    ''' </summary>
    Private _threadComunicacao As Threading.Thread
    ''' <summary>
    ''' Reset to False by the buttons before their workers start and set to True by the cancel
    ''' button; the worker loops check it once per row or per person and stop early.
    ''' </summary>
    Private _cancelarOperacao As Boolean

    Private Sub frmDIGITAIS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The communication object must exist first because its configuration path is checked
        ' right after.
        _equipamentoTrixZk = Aplicacao.RetornarSessao.CriarObjetoComunicacao

        'Verifica se o arquivo de configurações existe
        If IO.File.Exists(_equipamentoTrixZk.CaminhoArquivoConfiguracao) = False Then
            ' After the message, End stops the whole application, not only this form, so no screen
            ' works without the configuration file.
            Aplicacao.RetornarSessao.ExibirMensagem("Arquivo de configurações não encontrado. Antes de comunicar, é necessário configurar o equipamento.", MsgBoxStyle.Critical)
            End
        End If

        'Ajusta a tela
        AjustarTela()

        'Atualiza uma datatable com as digitais cadastradas no sistema
        AtualizarGridDigitaisSistema()
    End Sub

    Private Sub dgvEQUIP_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvEQUIP.CellClick
        ' A click on a header gives RowIndex -1, which AgruparListaDigitais ignores; any other
        ' click selects all fingers of that person.
        AgruparListaDigitais(dgvEQUIP, e.RowIndex)
    End Sub

    Private Sub dgvLOCAIS_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgvLOCAIS.RowsAdded
        ' The total comes from the bound table's row count, not from the grid, so it always
        ' matches the data behind the grid.
        AtualizarContagemDigitais(lblTOTAL_BIO_LOCAL, _dataTableDigitaisSistema)
    End Sub

    Private Sub dgvLOCAIS_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles dgvLOCAIS.RowsRemoved
        AtualizarContagemDigitais(lblTOTAL_BIO_LOCAL, _dataTableDigitaisSistema)
    End Sub

    Private Sub dgvEQUIP_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgvEQUIP.RowsAdded
        AtualizarContagemDigitais(lblTOTAL_BIO_EQUIP, _dataTableDigitaisEquipamento)
    End Sub

    Private Sub dgvEQUIP_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles dgvEQUIP.RowsRemoved
        AtualizarContagemDigitais(lblTOTAL_BIO_EQUIP, _dataTableDigitaisEquipamento)
    End Sub

    Private Sub btnMARCAR_LOCAL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMARCAR_LOCAL.Click
        ' Selecting rows is all these buttons do; the action buttons work on SelectedRows
        ' afterwards.
        For Each row As DataGridViewRow In dgvLOCAIS.Rows
            row.Selected = True
        Next
    End Sub

    Private Sub btnDESMARCAR_LOCAL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDESMARCAR_LOCAL.Click
        For Each row As DataGridViewRow In dgvLOCAIS.Rows
            row.Selected = False
        Next
    End Sub

    Private Sub btnMARCAR_EQUIP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMARCAR_EQUIP.Click
        For Each row As DataGridViewRow In dgvEQUIP.Rows
            row.Selected = True
        Next
    End Sub

    Private Sub btnDESMARCAR_EQUIP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDESMARCAR_EQUIP.Click
        For Each row As DataGridViewRow In dgvEQUIP.Rows
            row.Selected = False
        Next
    End Sub

    Private Sub btnCANCELAR_COMUNICACAO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCANCELAR_COMUNICACAO.Click
        ' The button stays disabled until a worker reports the cancellation through
        ' AvisarProcessoCancelado or the response handling, which enable it again.
        btnCANCELAR_COMUNICACAO.Enabled = False
        ' The flag covers loops run in this form, while CancelarComunicacao covers work running
        ' inside the device object.
        _cancelarOperacao = True
        _equipamentoTrixZk.CancelarComunicacao()
    End Sub

    Private Sub AtualizarStatusComunicacao(ByVal status As String) Handles _equipamentoTrixZk.AtualizarStatusComunicacao
        ' Invoke runs the update on the UI thread and waits for it; this does not stall because
        ' the UI thread is inside the DoEvents loop of ExecutarThreadComunicacao while a worker
        ' runs.
        Me.Invoke(Sub()
                      lblSTATUS_COMUNICACAO.Text = status
                  End Sub)
    End Sub

    Private Sub AtualizarContagemDigitais(ByVal label As Label, ByVal dataTable As DataTableListaDigitais)
        label.Text = dataTable.Rows.Count.ToString
    End Sub

    Private Sub frmDIGITAIS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps the three overlay panels centred whenever the form changes size.
        Aplicacao.CentralizarObjeto(pnlCOMUNICACAO, Me)
        Aplicacao.CentralizarObjeto(pnlSELECIONAR_DRIVE_LISTAR, Me)
        Aplicacao.CentralizarObjeto(pnlSELECIONAR_DRIVE_SALVAR, Me)
    End Sub

    Private Sub frmDIGITAIS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Permite sair apenas se a thread de comunicação não estiver executando
        If _threadComunicacao IsNot Nothing AndAlso _threadComunicacao.IsAlive Then
            ' _threadComunicacao goes back to Nothing once the worker ends, so the form can close
            ' again after each operation.
            e.Cancel = True
        End If
    End Sub

    Private Sub btnENVIAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnENVIAR.Click
        ' With no selection there is nothing to send, so no thread is started and the buttons stay
        ' as they are.
        If dgvLOCAIS.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ' Clears any cancel request left over from an earlier run before the new worker starts
        ' checking it.
        _cancelarOperacao = False
        ExecutarThreadComunicacao(New Threading.Thread(AddressOf EnviarDigitaisEquipamento))
    End Sub

    Private Sub btnAPAGAR_LOCAL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAPAGAR_LOCAL.Click
        If dgvLOCAIS.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        'Pergunta ao usuario se deseja realmente continuar
        If MsgBox(Traducao._traducao.TraduzPalavra("Deseja apagar as digitais selecionadas?", False, False), MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ' Same reset as for sending, here for the database delete.
        _cancelarOperacao = False
        ExecutarThreadComunicacao(New Threading.Thread(AddressOf ApagarDigitaisSistema))
    End Sub

    Private Sub btnRECEBER_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRECEBER.Click
        If dgvEQUIP.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        _cancelarOperacao = False
        ExecutarThreadComunicacao(New Threading.Thread(AddressOf ReceberDigitaisEquipamento))
    End Sub

    Private Sub btnAPAGAR_EQUIP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAPAGAR_EQUIP.Click
        If dgvEQUIP.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        'Pergunta ao usuario se deseja realmente continuar
        If MsgBox(Traducao._traducao.TraduzPalavra("Deseja apagar as digitais selecionadas?", False, False), MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        'Executa a apagação e atualizando o grid
        _cancelarOperacao = False
        ' In USB-file mode the device list lives only in memory, so deleting just removes rows
        ' from it; otherwise the device itself is asked to delete.
        If _equipamentoTrixZk.TipoDeComunicacao = TipoComunicacao.ArquivosUsb Then
            ExecutarThreadComunicacao(New Threading.Thread(AddressOf ApagarDigitaisGridEquipamento))
        Else
            ExecutarThreadComunicacao(New Threading.Thread(AddressOf ApagarDigitaisEquipamento))
        End If
    End Sub

    Private Sub dgvLOCAIS_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLOCAIS.CellClick
        AgruparListaDigitais(dgvLOCAIS, e.RowIndex)
    End Sub

    Private Sub btnLISTAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLISTAR.Click
        ' In USB-file mode a drive has to be chosen first; the listing then starts from
        ' btnDRIVE_LISTAR_OK_Click instead of here.
        If _equipamentoTrixZk.TipoDeComunicacao = TipoComunicacao.ArquivosUsb Then
            'Selecionando o drive a ser usado para salvar o arquivo
            Aplicacao.EncherComboDrives(cboDRIVE_LISTAR)

            pnlSELECIONAR_DRIVE_LISTAR.Visible = True
            pnlSELECIONAR_DRIVE_LISTAR.BringToFront()
        Else
            ExecutarThreadComunicacao(New Threading.Thread(AddressOf ListarDigitaisEquipamento))
        End If
    End Sub

    Private Sub btnDRIVE_LISTAR_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDRIVE_LISTAR_OK.Click
        'Verifica se o drive foi selecionado
        If cboDRIVE_LISTAR.SelectedIndex < 0 Then
            MsgBox(Traducao._traducao.TraduzPalavra("Você deve selecionar um dispositivo", False, False), MsgBoxStyle.Exclamation)
            cboDRIVE_LISTAR.Focus()
            Exit Sub
        End If

        ' The chosen drive is stored on the session before the worker starts, and the panel is
        ' hidden so the communication panel can show.
        Aplicacao.RetornarSessao.CaminhoArquivoUsb = cboDRIVE_LISTAR.SelectedValue.ToString
        pnlSELECIONAR_DRIVE_LISTAR.Visible = False
        ExecutarThreadComunicacao(New Threading.Thread(AddressOf ListarDigitaisEquipamento))
    End Sub

    Private Sub btnDRIVE_LISTAR_FECHAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDRIVE_LISTAR_FECHAR.Click
        pnlSELECIONAR_DRIVE_LISTAR.Visible = False
    End Sub

    Private Sub btnSALVAR_ARQUIVO_USB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSALVAR_ARQUIVO_USB.Click
        'Selecionando o drive do USB a ser usado para salvar o arquivo
        Aplicacao.EncherComboDrives(cboDRIVE_SALVAR)

        ' Unlike listing, saving always goes through the drive panel, and the button is only
        ' visible in USB-file mode.
        pnlSELECIONAR_DRIVE_SALVAR.Visible = True
        pnlSELECIONAR_DRIVE_SALVAR.BringToFront()
    End Sub

    Private Sub btnDRIVE_SALVAR_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDRIVE_SALVAR_OK.Click
        'Verifica se o drive foi selecionado
        If cboDRIVE_SALVAR.SelectedIndex < 0 Then
            MsgBox(Traducao._traducao.TraduzPalavra("Você deve selecionar um dispositivo", False, False), MsgBoxStyle.Exclamation)
            cboDRIVE_SALVAR.Focus()
            Exit Sub
        End If

        ' The drive path is stored the same way as for listing, then the save worker runs over the
        ' whole device list.
        Aplicacao.RetornarSessao.CaminhoArquivoUsb = cboDRIVE_SALVAR.SelectedValue.ToString
        pnlSELECIONAR_DRIVE_SALVAR.Visible = False
        ExecutarThreadComunicacao(New Threading.Thread(AddressOf SalvarDigitaisArquivoUsb))
    End Sub

    Private Sub btnDRIVE_SALVAR_FECHAR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDRIVE_SALVAR_FECHAR.Click
        pnlSELECIONAR_DRIVE_SALVAR.Visible = False
    End Sub

    Private Sub AjustarTela()
        ' The DataSource is set before the column setup because the columns are created from the
        ' table when it is bound.
        dgvLOCAIS.DataSource = _dataTableDigitaisSistema

        'Configura o grid
        With dgvLOCAIS
            .Columns("funcionario_id").Visible = False
            .Columns("n_identificador").HeaderText = "Nº Identificador"
            .Columns("n_identificador").Width = 120
            .Columns("nome").HeaderText = "Nome"
            .Columns("nome").Width = 280
            ' Hidden columns still carry their values; the workers read template_codigo, template,
            ' master, estado and funcionario_id from these cells.
            .Columns("template_codigo").Visible = False
            ' Mono makes no column for a Byte() field, and the template is read from this cell.
            If .Columns("template") Is Nothing Then .Columns.Add(New DataGridViewTextBoxColumn With {.Name = "template", .DataPropertyName = "template"})
            .Columns("template").Visible = False
            .Columns("dedo").HeaderText = "Dedo"
            .Columns("dedo").Width = 60
            .Columns("master").Visible = False
            .Columns("estado").Visible = False
        End With

        dgvEQUIP.DataSource = _dataTableDigitaisEquipamento

        'Configura o grid
        With dgvEQUIP
            .Columns("funcionario_id").Visible = False
            .Columns("n_identificador").HeaderText = "Nº Identificador"
            .Columns("n_identificador").Width = 120
            .Columns("nome").HeaderText = "Nome"
            .Columns("nome").Width = 280
            .Columns("template_codigo").Visible = False
            ' Mono makes no column for a Byte() field, and the template is read from this cell.
            If .Columns("template") Is Nothing Then .Columns.Add(New DataGridViewTextBoxColumn With {.Name = "template", .DataPropertyName = "template"})
            .Columns("template").Visible = False
            .Columns("dedo").HeaderText = "Dedo"
            .Columns("dedo").Width = 60
            .Columns("master").Visible = False
            .Columns("estado").Visible = False
        End With

        ' Mono raises no RowsAdded or RowsRemoved for bound rows, so the totals also follow the tables.
        AddHandler _dataTableDigitaisSistema.DefaultView.ListChanged, Sub() AtualizarContagemDigitais(lblTOTAL_BIO_LOCAL, _dataTableDigitaisSistema)
        AddHandler _dataTableDigitaisEquipamento.DefaultView.ListChanged, Sub() AtualizarContagemDigitais(lblTOTAL_BIO_EQUIP, _dataTableDigitaisEquipamento)

        '################ TRADUZINDO A TELA ################
        Traducao._traducao.TraduzTela(Me, ToolTip1, False, False)

        ' The save button and the two drive panels only matter when the device is reached through
        ' files on a USB drive.
        If _equipamentoTrixZk.TipoDeComunicacao = TipoComunicacao.ArquivosUsb Then
            btnSALVAR_ARQUIVO_USB.Visible = True

            Aplicacao.CentralizarObjeto(pnlSELECIONAR_DRIVE_LISTAR, Me)
            Aplicacao.CentralizarObjeto(pnlSELECIONAR_DRIVE_SALVAR, Me)
        End If
    End Sub

    Private Sub AtualizarGridDigitaisSistema()
        ' A new connection is taken from the session on each reload.
        Dim conexaoBanco As Secullum.DBA.IDBConnection = Aplicacao.RetornarSessao.CriarConexaoBanco

        ' Clearing the same table instance keeps the grid bound to it, so the reload replaces rows
        ' instead of adding to them.
        _dataTableDigitaisSistema.Clear()

        'Retorna a lista de digitais
        Dim dataTable As DataTable = conexaoBanco.RetornaTabela("select fd.funcionario_id, f.n_identificador, f.nome, fd.template_codigo, fd.template, fd.dedo, fd.master, f.estado from funcionarios_digitais fd inner join funcionarios f on f.id = fd.funcionario_id order by f.n_identificador, fd.dedo", 0)
        For Each dataRow As DataRow In dataTable.Rows
            'Verifica se o template é da TrixZK
            If dataRow.Item("template_codigo").ToString.Contains("TrixZK") = False Then
                'Ignorando as digitais que não são da TrixZK
                Continue For
            End If

            ' The finger index is stored as a letter: 0 becomes "A" and 2 becomes "C"; the other
            ' methods turn it back by subtracting 65 from the character code.
            _dataTableDigitaisSistema.Rows.Add(dataRow.Item("funcionario_id"),
                                               dataRow.Item("n_identificador"),
                                               dataRow.Item("nome"),
                                               dataRow.Item("template_codigo"),
                                               CType(dataRow.Item("template"), Byte()),
                                               Chr(Asc("A") + CType(dataRow.Item("dedo"), Integer)),
                                               dataRow.Item("master"),
                                               dataRow.Item("estado"))
        Next

        ' After a reload the rows of the first person are selected, as if the first row had been
        ' clicked.
        AgruparListaDigitais(dgvLOCAIS, 0)
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and groups the selected local rows into one Funcionario per
    ''' identifier, each holding a Digital per row; rows with an empty identifier are only gathered
    ''' by name for a warning.
    ''' </summary>
    Private Sub EnviarDigitaisEquipamento()
        Dim numeroIdentificador As String
        Dim listaFuncionario As New List(Of Funcionario)
        Dim listaFuncionariosSemNumId As New List(Of String)

        For Each rowDgv As DataGridViewRow In dgvLOCAIS.SelectedRows
            numeroIdentificador = rowDgv.Cells("n_identificador").Value.ToString
            Dim nome As String = rowDgv.Cells("nome").Value.ToString

            'Se o número identificador for vazio, não pode enviar as digitais
            If numeroIdentificador = String.Empty Then
                If listaFuncionariosSemNumId.Contains(nome) = False Then
                    'Incluindo na lista de funcionários que estão sem número identificador
                    listaFuncionariosSemNumId.Add(nome)
                End If
                Continue For
            End If

            'Criando o novo objeto
            Dim digital As New Digital
            ' The letter is turned back into the index: "C" has code 67, and 67 - 65 gives finger
            ' 2.
            digital.Dedo = Asc(rowDgv.Cells("dedo").Value.ToString) - 65
            digital.TemplateCodigo = rowDgv.Cells("template_codigo").Value.ToString
            digital.Template = rowDgv.Cells("template").Value
            ' The flag is the fourth dash-separated field of the template code, so "a-b-c-3" gives
            ' 3; a code with fewer than four fields, or a field outside 0 to 255, makes this line
            ' throw.
            digital.Flag = CByte(digital.TemplateCodigo.Split("-")(3))

            'Verificando se o funcionário já está incluso na lista (se já não tem outra digital cadastrada)
            Dim funcionario As Funcionario = listaFuncionario.Find(Function(x) x.NumeroIdentificador = numeroIdentificador)
            If funcionario Is Nothing Then
                'Não tem nenhuma digital cadastrada
                funcionario = New Funcionario
                funcionario.NumeroIdentificador = numeroIdentificador
                funcionario.Nome = nome
                funcionario.Estado = CType(rowDgv.Cells("estado").Value, TipoEstadoFuncionario)

                funcionario.ListaDigitais.Add(digital)
                listaFuncionario.Add(funcionario)
            Else
                'Já existe ao menos uma digital cadastrada desse funcionário
                funcionario.ListaDigitais.Add(digital)
            End If
        Next

        'Exibe o aviso caso tenha ao menos um funcionário sem o número identificador
        If listaFuncionariosSemNumId.Count > 0 Then
            Dim sb As New Text.StringBuilder

            ' The names are sorted and cut to ten; with 13 names the message shows the first ten
            ' alphabetically, then "Entre outros" and "...".
            listaFuncionariosSemNumId.Sort()
            Dim maisDeDez As Boolean = False

            If listaFuncionariosSemNumId.Count > 10 Then
                listaFuncionariosSemNumId.RemoveRange(10, listaFuncionariosSemNumId.Count - 10)
                maisDeDez = True
            End If

            sb.AppendLine(Traducao._traducao.TraduzPalavra("O(s) seguinte(s) funcionário(s) não pode(m) ser enviado(s) pois possue(m) o Nº Identificador vazio", False, False) & ": ")
            For Each nome As String In listaFuncionariosSemNumId
                sb.AppendLine(nome)
            Next

            If maisDeDez Then
                sb.AppendLine(Traducao._traducao.TraduzPalavra("Entre outros", False, False))
                sb.AppendLine("...")
            End If

            MsgBox(sb.ToString, MsgBoxStyle.Exclamation)
        End If

        ' Nothing is sent when every selected row had an empty identifier.
        If listaFuncionario.Count = 0 Then
            'Não tem nenhuma digital para enviar (ou todos não possuem número identificador)
            Exit Sub
        End If

        ' In USB-file mode sending means merging into the in-memory device list, which is written
        ' to the drive later by SalvarDigitaisArquivoUsb.
        If _equipamentoTrixZk.TipoDeComunicacao = TipoComunicacao.ArquivosUsb Then
            EnviarDigitaisGridEquipamento(listaFuncionario)
        Else
            'Enviando as digitais
            _equipamentoTrixZk = Aplicacao.RetornarSessao.CriarObjetoComunicacao
            Dim resposta As RespostaOffline = _equipamentoTrixZk.EnviarDigitais(listaFuncionario)
            ' Only cancellation and errors are reported; a successful send shows no message, and
            ' the cancel button is enabled again through Invoke because this runs on the worker.
            If resposta.ComunicacaoCancelada Then
                MsgBox("Processo cancelado", MsgBoxStyle.Information)
                Me.Invoke(Sub()
                              btnCANCELAR_COMUNICACAO.Enabled = True
                          End Sub)
            ElseIf resposta.ErroComunicacao Then
                MsgBox(resposta.MensagemErro, MsgBoxStyle.Critical)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Merges people into the device table: a finger that is already there for the same identifier
    ''' gets its template replaced, any other finger is added as a new row, and the cancel flag is
    ''' checked once per person.
    ''' </summary>
    Private Sub EnviarDigitaisGridEquipamento(ByVal funcionarios As List(Of Funcionario))
        For Each funcionario As Funcionario In funcionarios

            If _cancelarOperacao Then
                AvisarProcessoCancelado()
                Exit Sub
            End If

            'Procurando o funcionário na tabela
            Dim rows As DataRow() = _dataTableDigitaisEquipamento.Select("n_identificador = '" & Replace(funcionario.NumeroIdentificador, "'", "''") & "'")

            'Verificando se a digital já existe no grid
            For Each digital As Digital In funcionario.ListaDigitais
                ' With no existing rows for the person every finger is simply added; rows is read
                ' once per person, so it does not include rows added in this loop.
                If rows.Length = 0 Then
                    'Não tem nenhuma digital desse funcionário no grid, inclui
                    Me.Invoke(Sub()
                                  _dataTableDigitaisEquipamento.IncluirLinha(funcionario.NumeroIdentificador, Chr(Asc("A") + digital.Dedo), digital.TemplateCodigo, digital.Template)
                              End Sub)
                    Continue For
                End If

                Dim digitalEncontrada As Boolean = False

                'Tendo digitais no grid, procura se a digital já está no grid para atualizar
                For Each row As DataRow In rows
                    ' Same letter-to-index conversion as in the senders, so it can be compared
                    ' with Digital.Dedo.
                    Dim dedo As Integer = Asc(row.Item("dedo").ToString) - 65
                    If digital.Dedo = dedo Then
                        'Achou a digital, apenas atualiza
                        Me.Invoke(Sub()
                                      row.Item("template") = digital.Template
                                  End Sub)
                        digitalEncontrada = True
                        Exit For
                    End If
                Next

                ' The person already has rows, but none for this finger, so it is added as a new
                ' row.
                If digitalEncontrada = False Then
                    'Tendo digitais no grid, mas não tem a digital do dedo, inclui
                    Me.Invoke(Sub()
                                  _dataTableDigitaisEquipamento.IncluirLinha(funcionario.NumeroIdentificador, Chr(Asc("A") + digital.Dedo), digital.TemplateCodigo, digital.Template)
                              End Sub)
                End If
            Next
        Next

        ' After the merge the first person's rows are selected again.
        Me.Invoke(Sub()
                      AgruparListaDigitais(dgvEQUIP, 0)
                  End Sub)
    End Sub

    ''' <summary>
    ''' Builds the same per-person list as EnviarDigitaisEquipamento, but from every row of the
    ''' device grid rather than the selection, and sends it with the current communication object
    ''' without creating a new one.
    ''' </summary>
    Public Sub SalvarDigitaisArquivoUsb()
        Dim numeroIdentificador As String
        Dim listaFuncionario As New List(Of Funcionario)
        Dim listaFuncionariosSemNumId As New List(Of String)

        For Each rowDgv As DataGridViewRow In dgvEQUIP.Rows
            numeroIdentificador = rowDgv.Cells("n_identificador").Value.ToString
            Dim nome As String = rowDgv.Cells("nome").Value.ToString

            'Se o número identificador for vazio, não pode enviar as digitais
            If numeroIdentificador = String.Empty Then
                'Ignorando os funcionários sem número identificador
                If listaFuncionariosSemNumId.Contains(nome) = False Then
                    'Incluindo na lista de funcionários que estão sem número identificador
                    listaFuncionariosSemNumId.Add(nome)
                End If
                Continue For
            End If

            'Criando o novo objeto
            Dim digital As New Digital
            ' The same conversion and flag rules as in EnviarDigitaisEquipamento apply here.
            digital.Dedo = Asc(rowDgv.Cells("dedo").Value.ToString) - 65
            digital.TemplateCodigo = rowDgv.Cells("template_codigo").Value.ToString
            digital.Template = rowDgv.Cells("template").Value
            digital.Flag = CByte(digital.TemplateCodigo.Split("-")(3))

            'Verificando se o funcionário já está incluso na lista (se já não tem outra digital cadastrada)
            Dim funcionario As Funcionario = listaFuncionario.Find(Function(x) x.NumeroIdentificador = numeroIdentificador)
            If funcionario Is Nothing Then
                'Não tem nenhuma digital cadastrada
                funcionario = New Funcionario
                funcionario.NumeroIdentificador = numeroIdentificador
                funcionario.Nome = nome
                funcionario.Estado = CType(rowDgv.Cells("estado").Value, TipoEstadoFuncionario)

                funcionario.ListaDigitais.Add(digital)
                listaFuncionario.Add(funcionario)
            Else
                'Já existe ao menos uma digital cadastrada desse funcionário
                funcionario.ListaDigitais.Add(digital)
            End If
        Next

        'Exibe o aviso caso tenha ao menos um funcionário sem o número identificador
        If listaFuncionariosSemNumId.Count > 0 Then
            Dim sb As New Text.StringBuilder

            listaFuncionariosSemNumId.Sort()
            Dim maisDeDez As Boolean = False

            ' Same cut to ten names as in the send warning.
            If listaFuncionariosSemNumId.Count > 10 Then
                listaFuncionariosSemNumId.RemoveRange(10, listaFuncionariosSemNumId.Count - 10)
                maisDeDez = True
            End If

            sb.AppendLine(Traducao._traducao.TraduzPalavra("O(s) seguinte(s) funcionário(s) não pode(m) ser enviado(s) pois possue(m) o Nº Identificador vazio", False, False) & ": ")
            For Each nome As String In listaFuncionariosSemNumId
                sb.AppendLine(nome)
            Next

            If maisDeDez Then
                sb.AppendLine(Traducao._traducao.TraduzPalavra("Entre outros", False, False))
                sb.AppendLine("...")
            End If

            MsgBox(sb.ToString, MsgBoxStyle.Exclamation)
        End If

        If listaFuncionario.Count = 0 Then
            'Não tem nenhuma digital para enviar (ou todos não possuem número identificador)
            Exit Sub
        End If

        'Enviando as digitais
        Dim resposta As RespostaOffline = _equipamentoTrixZk.EnviarDigitais(listaFuncionario)
        ' As when sending, a successful run shows no message.
        If resposta.ComunicacaoCancelada Then
            MsgBox("Processo cancelado", MsgBoxStyle.Information)
            Me.Invoke(Sub()
                          btnCANCELAR_COMUNICACAO.Enabled = True
                      End Sub)
        ElseIf resposta.ErroComunicacao Then
            MsgBox(resposta.MensagemErro, MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' The whole body runs on the UI thread through Invoke, so the worker only waits for it to end.
    ''' </summary>
    Private Sub ApagarDigitaisGridEquipamento()
        Me.Invoke(Sub()
                      ' When every row is selected the table is cleared in one step instead of
                      ' removing rows one at a time.
                      If dgvEQUIP.SelectedRows.Count = dgvEQUIP.RowCount Then
                          'Apagando todos os registros 
                          _dataTableDigitaisEquipamento.Clear()
                          Exit Sub
                      End If

                      'Apagando os registros selecionados
                      For Each rowDgv As DataGridViewRow In dgvEQUIP.SelectedRows
                          If _cancelarOperacao Then
                              MsgBox(Traducao._traducao.TraduzPalavra("Processo cancelado", False, False), MsgBoxStyle.Information)
                              btnCANCELAR_COMUNICACAO.Enabled = True
                              Exit Sub
                          End If

                          ' Removing a row from the bound grid also removes its row from
                          ' _dataTableDigitaisEquipamento.
                          dgvEQUIP.Rows.Remove(rowDgv)
                      Next
                  End Sub)
    End Sub

    ''' <summary>
    ''' Deletes the selected local templates from the database one row at a time, matched by
    ''' template_codigo, then reloads the left grid.
    ''' </summary>
    Private Sub ApagarDigitaisSistema()
        Dim conexaoBanco As Secullum.DBA.IDBConnection = Aplicacao.RetornarSessao.CriarConexaoBanco

        ' Called directly from the worker; it marshals the label change to the UI thread itself.
        AtualizarStatusComunicacao(Traducao._traducao.TraduzPalavra("Apagando biometrias", False, False))

        'Apaga cada digital
        For Each rowDgv As DataGridViewRow In dgvLOCAIS.SelectedRows
            ' On cancel the loop stops but the grid is still reloaded below, so rows already
            ' deleted disappear from it.
            If _cancelarOperacao Then
                AvisarProcessoCancelado()
                Exit For
            End If

            ' Each delete is set up by these three calls in order: start the delete on the table,
            ' add the condition on template_codigo, then run it with Atualiza.
            conexaoBanco.Inicia_Delete("funcionarios_digitais")
            conexaoBanco.Insere_Where("template_codigo", rowDgv.Cells("template_codigo").Value, Secullum.DBA.TiposCampos.Varchar, "=")
            conexaoBanco.Atualiza()
        Next

        ' The reload clears and refills the bound table, so it runs on the UI thread.
        Me.Invoke(Sub()
                      AtualizarGridDigitaisSistema()
                  End Sub)
    End Sub

    ''' <summary>
    ''' Stores the selected device templates in the database: each identifier is looked up in
    ''' funcionarios, the grid row gets that person's id, name and state, and the template is
    ''' inserted or updated by its template_codigo.
    ''' </summary>
    Private Sub ReceberDigitaisEquipamento()
        Dim conexaoBanco As Secullum.DBA.IDBConnection = Aplicacao.RetornarSessao.CriarConexaoBanco

        Dim numeroIdentificador As String
        Dim dataTable As New DataTable
        Dim listaFuncionariosSemCadastro As New List(Of String)
        Dim indiceRegistroLido As Integer
        ' The total is taken once before the loop for the progress text.
        Dim registrosTotal As Integer = dgvEQUIP.SelectedRows.Count

        AtualizarStatusComunicacao(Traducao._traducao.TraduzPalavra("Recebendo biometrias", False, False))

        For Each rowDgv As DataGridViewRow In dgvEQUIP.SelectedRows
            If _cancelarOperacao Then
                AvisarProcessoCancelado()
                Exit For
            End If

            ' With 7 selected rows the third shows "Recebendo 3 de 7"; the index also grows on
            ' skipped rows, so the count keeps in step with the loop.
            AtualizarStatusComunicacao(Traducao._traducao.TraduzPalavra("Recebendo", False, False) & " " & (indiceRegistroLido + 1) & " " & Traducao._traducao.TraduzPalavra("de", False, False) & " " & registrosTotal)

            numeroIdentificador = rowDgv.Cells("n_identificador").Value.ToString

            'Primeiro verifica se o funcionário já está incluso na lista de não cadastro
            If listaFuncionariosSemCadastro.Contains(numeroIdentificador) Then
                'Lançando para a próxima digital sem fazer nada (já que o funcionário não foi cadastro)
                indiceRegistroLido += 1
                Continue For
            End If

            ' Quotes are doubled the same way as in the device table filter.
            dataTable = conexaoBanco.RetornaTabela("select id, nome, estado from funcionarios where n_identificador = '" & Replace(numeroIdentificador, "'", "''") & "'", 0)

            'Verifica se há o funcionário pesquisado
            If dataTable.Rows.Count = 0 Then
                'Lançando para a próxima digital sem fazer nada (já que o funcionário não foi cadastro)
                indiceRegistroLido += 1

                'Incluindo o número identificador na lista de funcionários não cadastrados
                listaFuncionariosSemCadastro.Add(numeroIdentificador)
                Continue For
            End If

            'Incluindo o id do funcionário
            ' The cells belong to the grid, so they are written on the UI thread.
            Me.Invoke(Sub()
                          rowDgv.Cells("funcionario_id").Value = CType(dataTable.Rows(0).Item("id"), Integer)
                          rowDgv.Cells("nome").Value = dataTable.Rows(0).Item("nome")
                          rowDgv.Cells("estado").Value = dataTable.Rows(0).Item("estado")
                      End Sub)

            'Atualiza ou insere a digital
            dataTable = conexaoBanco.RetornaTabela("select id from funcionarios_digitais where template_codigo = '" & Replace(rowDgv.Cells("template_codigo").Value.ToString, "'", "''") & "'", 0)
            If dataTable.Rows.Count = 0 Then
                'Insere a digital
                conexaoBanco.Inicia_Insert("funcionarios_digitais")
                conexaoBanco.Insere_Campo("funcionario_id", rowDgv.Cells("funcionario_id").Value, Secullum.DBA.TiposCampos.Inteiro)
                conexaoBanco.Insere_Campo("template_codigo", rowDgv.Cells("template_codigo").Value, Secullum.DBA.TiposCampos.Varchar)
                ' The finger letter is stored back in the database as its index, the reverse of
                ' AtualizarGridDigitaisSistema.
                conexaoBanco.Insere_Campo("dedo", Asc(rowDgv.Cells("dedo").Value.ToString) - 65, Secullum.DBA.TiposCampos.Inteiro)
                conexaoBanco.Insere_Campo("master", rowDgv.Cells("master").Value, Secullum.DBA.TiposCampos.Logico)
            Else
                'Atualiza o template
                conexaoBanco.Inicia_Update("funcionarios_digitais")
                ' An existing template with the same code is updated in place, so receiving the
                ' same row twice leaves one database row.
                conexaoBanco.Insere_Where("id", dataTable.Rows(0).Item("id"), Secullum.DBA.TiposCampos.Inteiro, "=")
            End If

            ' The template field is added after the If, so one Atualiza writes it for both the
            ' insert and the update.
            conexaoBanco.Insere_Campo("template", rowDgv.Cells("template").Value, Secullum.DBA.TiposCampos.Blob)
            conexaoBanco.Atualiza()

            indiceRegistroLido += 1
        Next

        ' Only the last table assigned in the loop is disposed here.
        dataTable.Dispose()

        ' The warning lists identifiers, not names, because that is what the missing list holds;
        ' it is cut to ten like the other warnings.
        If listaFuncionariosSemCadastro.Count > 0 Then
            Dim sb As New Text.StringBuilder

            listaFuncionariosSemCadastro.Sort()
            Dim maisDeDez As Boolean = False

            If listaFuncionariosSemCadastro.Count > 10 Then
                listaFuncionariosSemCadastro.RemoveRange(10, listaFuncionariosSemCadastro.Count - 10)
                maisDeDez = True
            End If

            sb.AppendLine(Traducao._traducao.TraduzPalavra("Não foi possível encontrar o(s) seguinte(s) funcionário(s) no banco de dados", False, False) & ": ")
            For Each nome As String In listaFuncionariosSemCadastro
                sb.AppendLine(nome)
            Next

            If maisDeDez Then
                sb.AppendLine(Traducao._traducao.TraduzPalavra("Entre outros...", False, False))
            End If

            MsgBox(sb.ToString, MsgBoxStyle.Exclamation)
        End If

        ' The left grid is reloaded so received templates show up there, also after a cancel.
        Me.Invoke(Sub()
                      AtualizarGridDigitaisSistema()
                  End Sub)
    End Sub

    ''' <summary>
    ''' The device is read into a separate table off the UI thread; on success the bound table is
    ''' cleared and refilled row by row on the UI thread, which keeps the grid binding and the
    ''' ListChanged handlers on the same table instance.
    ''' </summary>
    Private Sub ListarDigitaisEquipamento()
        Dim digitais As New DataTableListaDigitais

        'Definindo o equipamento a receber as digitais
        _equipamentoTrixZk = Aplicacao.RetornarSessao.CriarObjetoComunicacao

        ' ReceberDigitais fills digitais, and it is only copied when the response shows neither
        ' cancel nor error.
        Dim resposta As RespostaOffline = _equipamentoTrixZk.ReceberDigitais(digitais)
        If resposta.ComunicacaoCancelada Then
            AvisarProcessoCancelado()
        ElseIf resposta.ErroComunicacao Then
            MsgBox(resposta.MensagemErro, MsgBoxStyle.Critical)
        Else
            Me.Invoke(Sub()
                          _dataTableDigitaisEquipamento.Clear()
                          For Each row As DataRow In digitais.Rows
                              _dataTableDigitaisEquipamento.ImportRow(row)
                          Next
                          AgruparListaDigitais(dgvEQUIP, 0)
                      End Sub)
        End If
    End Sub

    ''' <summary>
    ''' Deletes templates on the device itself: everything when every row is selected, otherwise
    ''' just the selected template codes; on success it lists the device again so the grid shows
    ''' what is left.
    ''' </summary>
    Private Sub ApagarDigitaisEquipamento()
        Dim resposta As RespostaOffline
        Dim listaTemplateCodigo As New List(Of String)

        'Definindo o equipamento receber as digitais
        _equipamentoTrixZk = Aplicacao.RetornarSessao.CriarObjetoComunicacao

        'Verifica se está querendo apagar todas as digitais
        If dgvEQUIP.SelectedRows.Count = dgvEQUIP.RowCount Then
            resposta = _equipamentoTrixZk.ApagarTodasAsDigitais()
        Else
            'Apaga apenas uma lista de digitais
            For Each rowDgv As DataGridViewRow In dgvEQUIP.SelectedRows
                listaTemplateCodigo.Add(rowDgv.Cells("template_codigo").Value.ToString)
            Next

            resposta = _equipamentoTrixZk.ApagarDigitais(listaTemplateCodigo)
        End If

        If resposta.ComunicacaoCancelada Then
            AvisarProcessoCancelado()
        ElseIf resposta.ErroComunicacao Then
            MsgBox(resposta.MensagemErro, MsgBoxStyle.Critical)
        Else
            ' Relisting runs on this same worker thread, so the panel stays up until the refresh
            ' ends.
            ListarDigitaisEquipamento()
        End If
    End Sub

    ''' <summary>
    ''' Blocks the calling click handler until the worker ends while pumping messages every 50 ms,
    ''' which keeps the form painting, lets the worker's Invoke calls run and lets the cancel button
    ''' be clicked.
    ''' </summary>
    Private Sub ExecutarThreadComunicacao(ByVal threadComunicacao As Threading.Thread)
        'Desabilitando todos os campos
        HabilitarCampos(False)

        'Exibe o painel de comunicação com o equipamento
        ExibirPainelComunicacao(True)

        'Inicia a thread de comunicação e pendura até que a thread termine de executar
        _threadComunicacao = threadComunicacao
        _threadComunicacao.Start()
        While _threadComunicacao.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        ' Setting Nothing lets FormClosing allow the form to close again.
        _threadComunicacao = Nothing

        'Ocultando o painel de comunicação com o equipamento
        ExibirPainelComunicacao(False)

        'Habilitando novamente os campos
        HabilitarCampos(True)
    End Sub

    ''' <summary>
    ''' The cancel button is not in this list, so it stays usable while a worker runs.
    ''' </summary>
    Private Sub HabilitarCampos(ByVal habilitar As Boolean)
        btnENVIAR.Enabled = habilitar
        btnAPAGAR_LOCAL.Enabled = habilitar
        btnRECEBER.Enabled = habilitar
        btnLISTAR.Enabled = habilitar
        btnAPAGAR_EQUIP.Enabled = habilitar
        btnSALVAR_ARQUIVO_USB.Enabled = habilitar
    End Sub

    ''' <summary>
    ''' Tells the user that the operation was cancelled and enables the cancel button again. Workers
    ''' call it, so the button is reached through Invoke.
    ''' </summary>
    Private Sub AvisarProcessoCancelado()
        MsgBox(Traducao._traducao.TraduzPalavra("Processo cancelado", False, False), MsgBoxStyle.Information)
        Me.Invoke(Sub()
                      btnCANCELAR_COMUNICACAO.Enabled = True
                  End Sub)
    End Sub

    ''' <summary>
    ''' The panel is brought to the front so it shows over the grids and the drive panels.
    ''' </summary>
    Private Sub ExibirPainelComunicacao(ByVal exibir As Boolean)
        If exibir Then
            pnlCOMUNICACAO.Visible = True
            pnlCOMUNICACAO.BringToFront()
        Else
            pnlCOMUNICACAO.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Selects every row whose identifier matches the given row and clears the selection on all
    ''' others; a negative row such as a header click, or an empty grid, changes nothing.
    ''' </summary>
    Private Sub AgruparListaDigitais(ByVal gridView As DataGridView, ByVal linha As Integer)
        If gridView.RowCount = 0 OrElse linha < 0 Then
            Exit Sub
        End If

        ' Rows with an empty identifier match each other, so clicking one selects all of them
        ' together.
        Dim numeroIdentificador As String = gridView.Rows(linha).Cells("n_identificador").Value.ToString

        For Each rowDgv As DataGridViewRow In gridView.Rows
            If rowDgv.Cells("n_identificador").Value.ToString = numeroIdentificador Then
                rowDgv.Selected = True
            Else
                rowDgv.Selected = False
            End If
        Next
    End Sub

End Class

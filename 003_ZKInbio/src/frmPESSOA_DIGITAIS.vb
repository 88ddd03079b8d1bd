' Manages the ZK-type fingerprint records of one person: a grid lists the stored rows from
' funcionarios_digitais, and panels handle editing, scanner capture, viewing images and deleting.
' Shared state ties the panels together. m_listaDeDigitais holds the current captures or stored
' images, m_melhorTemplate holds the highest-quality template, and pnlDIGITAL.Tag holds 0 for a
' new record or the record ID being altered. The flow is: Load fills the grid; IncluirDigital or
' CarregaDados opens pnlDIGITAL; the capture loop fills the list; btnDIG_OK validates and saves
' through PessoasDigitais, then reloads the grid.
Imports System.Text

Public Class frmPESSOA_DIGITAIS
    Private m_bancoDeDados As BancoDeDados
    ''' <summary>
    ''' Copied from funcionarioId on Load and used as the filter of every query and save in the
    ''' form.
    ''' </summary>
    Private m_pessoaId As Integer
    ''' <summary>
    ''' Set only at the end of Load's setup, so pnlCAPTURA_VisibleChanged ignores visibility changes
    ''' that happen while the form is still initializing.
    ''' </summary>
    Private m_telaCarregada As Boolean
    ''' <summary>
    ''' Entries of the current edit session: scanner captures, or stored images loaded by
    ''' CarregaDados. The index of each entry matches its cmbIMAGENS item and its thumbnail slot in
    ''' pnlDIG_CAPS.
    ''' </summary>
    Private m_listaDeDigitais As New List(Of TemplateScanner)
    ''' <summary>
    ''' Best template of the session, which is the one that gets saved. LimparDigitais resets it to
    ''' an empty instance whose Template is Nothing.
    ''' </summary>
    Private m_melhorTemplate As New TemplateScanner
    Private m_scannerDigitais As New ScannerDigitais

    ''' <summary>
    ''' Loads the language file from the parent folder, translates the form's controls, then places
    ''' the person's name 5 pixels to the right of the title label.
    ''' </summary>
    Private Sub AtualizarTela()
        traducao.CaminhoApp = "..\"
        traducao.LerArquivoIdioma()
        idioma = traducao.Idioma

        TraduzTela(Me, Nothing, False, False)

        Dim pessoas_digitais As New PessoasDigitais

        lblNOME.Text = pessoas_digitais.RetornarNomePessoa(m_pessoaId)
        lblAVISO.Text = traducao.TraduzPalavra("Coloque o dedo no scanner", False, False)
        lblNOME.Left = lblTITULO.Left + lblTITULO.Width + 5
    End Sub

    ''' <summary>
    ''' Rebinding the DataSource regenerates the grid columns, so AjustarGrade must run after every
    ''' rebind.
    ''' </summary>
    Private Sub AtualizarGrade()
        Dim tabelaBiometrias As DataTable

        tabelaBiometrias = CarregarDadosGrade()
        dgvLISTA_DIGITAIS.DataSource = tabelaBiometrias

        AjustarGrade()
    End Sub


    ''' <summary>
    ''' Reads only this person's ZK rows, ordered by finger, then adds four display columns computed
    ''' per row.
    ''' </summary>
    Private Function CarregarDadosGrade() As DataTable
        Dim tabelaBiometrias As DataTable
        Dim sBuffer As New StringBuilder

        sBuffer.Append("SELECT ID, template_codigo, dedo, inclusao_data, ")
        sBuffer.Append("alteracao_data, template_qualidade, tipo_biometria ")
        sBuffer.Append("FROM funcionarios_digitais ")
        sBuffer.Append("WHERE funcionario_id = ")
        sBuffer.Append(m_pessoaId)
        sBuffer.Append(" and tipo_biometria = ")
        sBuffer.Append(TiposBiometrias.ZK)
        sBuffer.Append(" ORDER BY tipo_biometria, dedo")

        tabelaBiometrias = m_bancoDeDados.RetornaTabela(sBuffer.ToString)

        ' The added columns come after the seven queried ones, so template_qualidade stays at
        ' index 5, which AjustarGrade reads by position.
        tabelaBiometrias.Columns.Add("dedo_nome", GetType(String))
        tabelaBiometrias.Columns.Add("data", GetType(Date))
        tabelaBiometrias.Columns.Add("biometria_nome", GetType(String))
        tabelaBiometrias.Columns.Add("texto_qualidade", GetType(String))
        For Each row As DataRow In tabelaBiometrias.Rows
            ' Shows the latest change date, falling back to the inclusion date when the record was
            ' never altered.
            If IsDBNull(row("alteracao_data")) = True Then
                row("data") = row("inclusao_data")
            Else
                row("data") = row("alteracao_data")
            End If

            ' Maps the finger number to a letter from 'A' (ASCII 65): 0 gives "A" and 3 gives "D".
            ' btnDIG_OK reverses this with Asc minus 65.
            row("dedo_nome") = Chr(CInt(row("dedo")) + 65)
            row("biometria_nome") = "ZK"
            ' A text copy of the quality is displayed in place of the numeric column.
            row("texto_qualidade") = row("template_qualidade").ToString
        Next
        Return tabelaBiometrias
    End Function

    ''' <summary>
    ''' Hides the raw columns and labels the visible ones.
    ''' </summary>
    Sub AjustarGrade()
        With dgvLISTA_DIGITAIS
            .Columns("ID").Visible = False
            .Columns("template_codigo").Visible = False
            .Columns("dedo").Visible = False
            .Columns("inclusao_data").Visible = False
            .Columns("alteracao_data").Visible = False
            .Columns("template_qualidade").HeaderText = "Qualidade"
            .Columns("template_qualidade").Width = 100
            .Columns("tipo_biometria").Visible = False
            .Columns("template_qualidade").DisplayIndex = 7

            .Columns("dedo_nome").HeaderText = "Dedo"
            .Columns("dedo_nome").Width = 140
            .Columns("data").HeaderText = "Data de Inclusão"
            .Columns("data").Width = 200
            .Columns("biometria_nome").Visible = False
            .Columns("texto_qualidade").HeaderText = .Columns(5).HeaderText
            .Columns("texto_qualidade").Width = .Columns(5).Width
            .Columns("texto_qualidade").DisplayIndex = .Columns(5).DisplayIndex
            .Columns("template_qualidade").Visible = False
        End With

        ' Translation runs last so it works on the final headers.
        traducao.TraduzGrid(dgvLISTA_DIGITAIS, False)
    End Sub

    ''' <summary>
    ''' Adds one numbered item per list entry ("Biometria 1" for index 0), so the combo's
    ''' SelectedIndex is also the list index used by cmdABRIR_IMAGEM.
    ''' </summary>
    Private Sub EncherCombos()
        Dim indice As Integer

        cmbIMAGENS.BeginUpdate()
        cmbIMAGENS.Items.Clear()

        For indice = 0 To m_listaDeDigitais.Count - 1
            cmbIMAGENS.Items.Add(String.Format(traducao.TraduzPalavra("Biometria", False, False) + " {0}", indice + 1))
        Next indice

        cmbIMAGENS.EndUpdate()

        ' With an empty list the combo and open button keep whatever enabled state they had.
        If cmbIMAGENS.Items.Count <> 0 Then
            cmbIMAGENS.SelectedIndex = 0
            cmbIMAGENS.Enabled = True
            cmdABRIR_IMAGEM.Enabled = True
        End If
    End Sub
    Private Sub IncluirDigital()
        ' Verifica se já não há uma tarefa pendente
        If pnlDIGITAL.Visible Then
            MsgBox(traducao.TraduzPalavra("Você deve terminar a tarefa atual antes de incluir uma nova digital", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Não seleciona dedo, pois isso é feito automáticamente
        txtDEDO.Text = RetornarNomeDedo()

        ' A new record starts with no code and no quality, so btnDIG_OK will generate the code.
        txtCODIGO.Text = ""
        txtQUALIDADE.Text = ""

        LimparDigitais()

        ' Informações sobre as datas de inclusão e alteração
        pnlUSUARIOS.Visible = False

        ' Tag 0 marks a new record, which makes btnDIG_OK call IncluirDigital rather than
        ' AlterarDigital.
        pnlDIGITAL.Tag = 0
        pnlDIGITAL.Visible = True

        LimparImagemDigital()
        ' Opens the capture panel directly by calling the link handler, passing Nothing arguments
        ' that the handler does not use.
        lnkCAPTURAR_LinkClicked(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Takes the letter after the grid's current rows: with 3 rows it returns "D", which is finger
    ''' 3.
    ''' </summary>
    Private Function RetornarNomeDedo() As Char
        RetornarNomeDedo = Convert.ToChar(dgvLISTA_DIGITAIS.Rows.Count + 65)
    End Function

    Private Sub LimparImagemDigital()
        imgDIG_PRINC.Image = Nothing
    End Sub

    ''' <summary>
    ''' Runs one scanner capture, shows the result, and may start further captures until the quality
    ''' target is reached.
    ''' </summary>
    Private Sub ProcessarCaptura()
        Dim resultadoCaptura As TemplateScanner
        Dim template As Byte() = Nothing

        pnlAVISO.Visible = True
        pnlAVISO.BringToFront()
        pnlAVISO.Refresh()
        pnlDIG_CAPS.Refresh()

        ' Só informo na primeira captura
        If lblAVISO.Tag Is Nothing Then
            lblAVISO.Text = traducao.TraduzPalavra("Coloque o dedo no scanner", False, False)
        End If
        ' Lets the warning panel paint before the blocking scanner call.
        Application.DoEvents()

        ' m_melhorTemplate is never Nothing after LimparDigitais, but its Template is Nothing on
        ' the session's first capture, so the scanner receives Nothing then.
        If IsNothing(m_melhorTemplate) = False Then
            template = m_melhorTemplate.Template
        End If

        resultadoCaptura = m_scannerDigitais.CapturarDigital(template)
        Application.DoEvents()

        If Not resultadoCaptura.Falha Then
            imgDIG_PRINC.Image = resultadoCaptura.Imagem
            lblQUALIDADE.Text = resultadoCaptura.Qualidade.ToString
            AdicionarDigital(resultadoCaptura)

            ' At 10 captures, capture is disabled and marked "des" so CapturarDigital does not
            ' enable it again.
            If m_listaDeDigitais.Count >= 10 Then
                MsgBox(traducao.TraduzPalavra("O limite máximo de capturas foi atingido. Clique em OK para concluir o cadastro.", False, False), MsgBoxStyle.Exclamation)
                cmdCAPTURAR.Enabled = False
                cmdCAPTURAR.Tag = "des"
            ElseIf m_melhorTemplate.Qualidade < ScannerDigitais.CONFIG_TRIX_ZK_Qualidade_Minima Then
                lblAVISO.Tag = "n"
                lblAVISO.Text = traducao.TraduzPalavra("Continue informando a mesma digital várias vezes para completar o cadastro", False, False)
                CapturarDigital()
                lblAVISO.Tag = Nothing
            End If
        Else
            ' A failed capture still shows its image but adds no entry to the list.
            imgDIG_PRINC.Image = resultadoCaptura.Imagem
            lblQUALIDADE.Text = "0"
            MsgBox(resultadoCaptura.MensagemFalha, MsgBoxStyle.Critical)
        End If

        pnlAVISO.Visible = False
    End Sub

    ''' <summary>
    ''' Appends the capture and keeps the best one. A quality tie goes to the newer capture: with
    ''' qualities 60, 75, 75, the third becomes best.
    ''' </summary>
    Private Sub AdicionarDigital(ByVal template As TemplateScanner)
        m_listaDeDigitais.Add(template)

        If (m_melhorTemplate.Template IsNot Nothing) Then
            If (m_melhorTemplate.Qualidade) <= template.Qualidade Then
                m_melhorTemplate = template

            End If
        Else
            m_melhorTemplate = template
        End If

        ' Thumbnails are rebuilt after every addition.
        ListarDigitais()
    End Sub

    ''' <summary>
    ''' Rebuilds pnlDIG_CAPS from scratch, giving each entry a 151-pixel vertical slot. Index 1
    ''' places its title at y 157, its image at y 173 and its quality at y 276.
    ''' </summary>
    Private Sub ListarDigitais()
        Dim indice As Integer

        pnlDIG_CAPS.Controls.Clear()

        For indice = 0 To m_listaDeDigitais.Count - 1
            Dim lblTitulo As New Label
            lblTitulo.AutoSize = True
            lblTitulo.Location = New Point(8, 6 + 151 * indice)
            lblTitulo.Text = "Biometria " + (indice + 1).ToString
            pnlDIG_CAPS.Controls.Add(lblTitulo)

            Dim pic As New PictureBox
            With pic
                .BorderStyle = BorderStyle.FixedSingle
                .Size = New Size(87, 100)
                .SizeMode = PictureBoxSizeMode.Zoom
                .Location = New Point(11, 22 + 151 * indice)
                .Image = m_listaDeDigitais(indice).Imagem
                .Name = "PictureBoxDig" & indice
            End With

            pnlDIG_CAPS.Controls.Add(pic)

            Dim lblQUALITITULO As New Label
            lblQUALITITULO.AutoSize = True
            lblQUALITITULO.Location = New Point(8, 125 + 151 * indice)
            lblQUALITITULO.Text = "Qualidade"
            pnlDIG_CAPS.Controls.Add(lblQUALITITULO)

            Dim lblQUALI As New Label

            With lblQUALI
                .AutoSize = False
                .Location = New Point(67, 125 + 151 * indice)
                .Size = New Size(31, 23)
                .TextAlign = ContentAlignment.TopRight
                .Font = New Font(.Font, FontStyle.Bold)
                .Text = m_listaDeDigitais(indice).Qualidade.ToString
            End With

            pnlDIG_CAPS.Controls.Add(lblQUALI)
        Next indice
    End Sub

    ''' <summary>
    ''' Resets the session: the empty best template lets the next AdicionarDigital adopt the first
    ''' capture, and clearing the "des" tag lifts the 10-capture lock.
    ''' </summary>
    Private Sub LimparDigitais()
        m_melhorTemplate = New TemplateScanner
        lblQUALIDADE.Text = "0"
        cmbIMAGENS.Items.Clear()
        m_listaDeDigitais.Clear()
        cmdCAPTURAR.Enabled = True
        cmdCAPTURAR.Tag = Nothing
        ListarDigitais()
    End Sub

    ''' <summary>
    ''' Loads the selected grid row into pnlDIGITAL for alteration; it refuses while an edit is
    ''' already open.
    ''' </summary>
    Private Sub CarregaDados()
        Dim dadosBiometria As New PessoasDigitais.DadosDigital
        Dim pessoasDigitais As New PessoasDigitais
        Dim TemplateDados As New TemplateScanner

        If IsNothing(dgvLISTA_DIGITAIS.CurrentRow) Then
            Exit Sub
        End If

        If pnlDIGITAL.Visible Then
            MsgBox(traducao.TraduzPalavra("Você deve terminar a tarefa atual antes de alterar uma biometria", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        LimparImagemDigital()

        With dgvLISTA_DIGITAIS.CurrentRow
            cmbIMAGENS.Enabled = True
            cmdABRIR_IMAGEM.Enabled = True

            txtDEDO.Text = .Cells("dedo_nome").Value.ToString()
            txtCODIGO.Text = .Cells("template_codigo").Value.ToString

            If IsDBNull(.Cells("texto_qualidade").Value) = True Then
                txtQUALIDADE.Text = ""
            Else
                txtQUALIDADE.Text = .Cells("texto_qualidade").Value.ToString
            End If

            ' Fills dadosBiometria from the stored record with this row's ID.
            pessoasDigitais.LocalizarDigital(CInt(.Cells("ID").Value), dadosBiometria)

            ' The list is replaced by the stored images; these entries carry only an Imagem, with
            ' no template or quality.
            m_listaDeDigitais.Clear()

            If IsNothing(dadosBiometria.ImagensDigitais) = False Then
                For indice As Integer = 0 To dadosBiometria.ImagensDigitais.Length - 1
                    TemplateDados = New TemplateScanner
                    TemplateDados.Imagem = dadosBiometria.ImagensDigitais(indice)
                    m_listaDeDigitais.Add(TemplateDados)
                Next
            End If

            EncherCombos()

            ' Atribui os campos relacionados a qualidade e template do banco de dados a um template scanner
            TemplateDados = New TemplateScanner
            TemplateDados.Template = dadosBiometria.Template
            TemplateDados.Qualidade = dadosBiometria.TemplateQualidade
            ' The best template is rebuilt from the stored template and quality, so saving without
            ' new captures keeps them.
            m_melhorTemplate = TemplateDados

            txtINCLUIDO.Text = pessoasDigitais.RetornarNomeUsuario(dadosBiometria.CriacaousuarioId) & " - " & dadosBiometria.CriacaoData.ToString(FORMATO_DATAHORA_COMPLETA)

            ' An AlteracaousuarioId of 0 means the record was never altered, so the field is
            ' blank.
            If dadosBiometria.AlteracaousuarioId <> 0 Then
                txtALTERADO.Text = pessoasDigitais.RetornarNomeUsuario(dadosBiometria.AlteracaousuarioId) & " - " & dadosBiometria.AlteracaoData.ToString(FORMATO_DATAHORA_COMPLETA)
            Else
                txtALTERADO.Text = ""
            End If

            pnlUSUARIOS.Visible = True

            ' The record ID in Tag makes btnDIG_OK call AlterarDigital for this row.
            pnlDIGITAL.Tag = .Cells("ID").Value

            pnlDIGITAL.Visible = True
            pnlDIGITAL.BringToFront()
        End With
    End Sub

    ''' <summary>
    ''' Checks in order that there are captures, that a best template exists, and that its quality
    ''' is not 0; it shows the first failing message.
    ''' </summary>
    Private Function ConsistirDados() As Boolean

        If m_listaDeDigitais.Count = 0 Then
            MsgBox(traducao.TraduzPalavra("É necessário capturar biometrias para completar o cadastro", False, False), MsgBoxStyle.Exclamation)
            Return False
        End If

        If m_melhorTemplate.Template Is Nothing Then
            MsgBox(traducao.TraduzPalavra("Não foi possível escolher uma biometria para o cadastro", False, False), MsgBoxStyle.Exclamation)
            Return False
        End If

        If m_melhorTemplate.Qualidade = 0 Then
            MsgBox(traducao.TraduzPalavra("As biometrias capturadas nao tem qualidade suficiente para o cadastro", False, False), MsgBoxStyle.Exclamation)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Disables the button during the capture and re-enables it only if the 10-capture limit did
    ''' not set the "des" tag. Recursive captures from ProcessarCaptura also pass through here.
    ''' </summary>
    Private Sub CapturarDigital()
        cmdCAPTURAR.Enabled = False
        ProcessarCaptura()
        If cmdCAPTURAR.Tag Is Nothing Then
            cmdCAPTURAR.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The database session must be obtained before AtualizarGrade runs its query.
    ''' </summary>
    Private Sub frmPESSOA_DIGITAIS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor

        m_bancoDeDados = BancoDeDados.RetornarSessao()

        m_pessoaId = funcionarioId
        m_telaCarregada = True

        AtualizarTela()
        EncherCombos()
        AtualizarGrade()

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Closing is cancelled while the edit panel is open.
    ''' </summary>
    Private Sub frmPESSOA_DIGITAIS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Verifica se já não há uma tarefa pendente
        If pnlDIGITAL.Visible Then
            MsgBox(traducao.TraduzPalavra("Você deve terminar a tarefa atual antes de fechar a janela", False, False), MsgBoxStyle.Exclamation)
            e.Cancel = True
        End If
    End Sub

    Private Sub btnINCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnINCLUIR.Click
        IncluirDigital()
    End Sub

    ''' <summary>
    ''' Clears the captures before showing the panel; pnlCAPTURA_VisibleChanged clears them again
    ''' when the panel becomes visible.
    ''' </summary>
    Private Sub lnkCAPTURAR_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCAPTURAR.LinkClicked
        LimparDigitais()
        pnlCAPTURA.Visible = True
        pnlCAPTURA.BringToFront()
    End Sub

    Private Sub btnAPAGAR_TODAS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPAGAR_TODAS.Click
        LimparDigitais()
    End Sub

    Private Sub btnAPAGAR_ULTIMA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPAGAR_ULTIMA.Click
        ' On an empty list nothing is removed, and the branch below still resets the session.
        If m_listaDeDigitais.Count > 0 Then
            m_listaDeDigitais.RemoveAt(m_listaDeDigitais.Count - 1)
        End If

        If m_listaDeDigitais.Count = 0 Then
            LimparDigitais()
        Else
            ' The captures left are added again, so the best template is chosen among them and
            ' capturing is allowed again below the limit.
            Dim capturasRestantes As New List(Of TemplateScanner)(m_listaDeDigitais)
            LimparDigitais()
            capturasRestantes.ForEach(AddressOf AdicionarDigital)
        End If
    End Sub

    ''' <summary>
    ''' Repaints the dynamically added thumbnails while scrolling.
    ''' </summary>
    Private Sub pnlDIG_CAPS_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles pnlDIG_CAPS.Scroll
        pnlDIG_CAPS.Refresh()
    End Sub

    ''' <summary>
    ''' Discards every capture of the session; the edit panel stays open.
    ''' </summary>
    Private Sub cmdCAP_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCAP_FECHAR.Click
        LimparDigitais()

        pnlCAPTURA.Visible = False
        pnlAVISO.Visible = False
    End Sub

    Private Sub cmdCAPTURAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCAPTURAR.Click
        CapturarDigital()
    End Sub

    Private Sub cmdCAP_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCAP_OK.Click
        Dim VEZES As String

        VEZES = "2"

        ' With VEZES "2", a list of 0 or 1 entries is rejected, so at least two captures are
        ' required.
        If m_listaDeDigitais.Count <= CInt(VEZES) - 1 Then
            MsgBox(traducao.TraduzPalavra("É necessário no mínimo", False, False) & " " & VEZES & " " & traducao.TraduzPalavra("imagens para o cadastro", False, False), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Refills the combo from the new captures and shows the best template's quality in the
        ' edit panel.
        EncherCombos()

        txtQUALIDADE.Text = m_melhorTemplate.Qualidade.ToString

        pnlCAPTURA.Visible = False

    End Sub

    Private Sub btnDIG_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDIG_FECHAR.Click
        pnlDIGITAL.Visible = False
    End Sub

    Private Sub btnDIG_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDIG_OK.Click
        Dim dadosBiometria As PessoasDigitais.DadosDigital
        Dim listaImagens As List(Of Image)
        Dim scannerTemplate As TemplateScanner
        Dim tabelaBiometrias As DataTable
        Dim resultadoGravacao As PessoasDigitais.ResultadoGravacaoDigital
        Dim pessoasDigitais As PessoasDigitais
        Dim codigo As String
        Dim dedo As Byte

        ' When editing a record that shows no images or captures, the stored template is read again
        ' and added to the capture list once, before validation.
        If CInt(pnlDIGITAL.Tag) > 0 AndAlso m_listaDeDigitais.Count = 0 Then
            scannerTemplate = New TemplateScanner
            ' Uses the record ID held in pnlDIGITAL.Tag.
            tabelaBiometrias = m_bancoDeDados.RetornaTabela("select template from funcionarios_digitais where id = " + pnlDIGITAL.Tag.ToString)

            Try
                If tabelaBiometrias.Rows.Count > 0 Then
                    ' Only the template is read back, so the added entry has no image.
                    scannerTemplate.Template = CType(tabelaBiometrias.Rows(0)(0), Byte())
                    AdicionarDigital(scannerTemplate)
                End If
            Finally
                If tabelaBiometrias IsNot Nothing Then
                    tabelaBiometrias.Dispose()
                End If
            End Try
        End If

        If ConsistirDados() = False Then
            Exit Sub
        End If

        btnDIG_OK.Enabled = False
        Cursor.Current = Cursors.WaitCursor

        pessoasDigitais = New PessoasDigitais
        dadosBiometria = New PessoasDigitais.DadosDigital

        codigo = ""
        listaImagens = New List(Of Image)

        ' Reverses the letter mapping: "C" becomes finger 2.
        dedo = Asc(txtDEDO.Text) - 65
        dadosBiometria.Dedo = dedo
        dadosBiometria.pessoaId = m_pessoaId

        ' Atribui os campos relacionados a qualidade e template do banco de dados a um template scanner
        dadosBiometria.Template = m_melhorTemplate.Template
        dadosBiometria.TemplateQualidade = m_melhorTemplate.Qualidade
        dadosBiometria.TipoBiometria = TiposBiometrias.ZK

        ' An existing code is kept; otherwise one is built as "ZK-", the person's identifier, "-"
        ' and the finger number, for example ending in "-2" for finger 2.
        If txtCODIGO.Text.Length <> 0 Then
            codigo = txtCODIGO.Text
        Else
            codigo = "ZK-" + pessoasDigitais.RetornarIdentificador(m_pessoaId) + "-" + dadosBiometria.Dedo.ToString
        End If

        dadosBiometria.TemplateCodigo = codigo

        ' One image per list entry, in list order.
        For indice As Integer = 0 To m_listaDeDigitais.Count - 1
            listaImagens.Add(m_listaDeDigitais(indice).Imagem)
        Next

        dadosBiometria.ImagensDigitais = listaImagens.ToArray

        ' Tag 0 means a new record; any other value is the ID of the record to alter.
        If CInt(pnlDIGITAL.Tag) = 0 Then
            resultadoGravacao = pessoasDigitais.IncluirDigital(dadosBiometria)
        Else
            resultadoGravacao = pessoasDigitais.AlterarDigital(CInt(pnlDIGITAL.Tag), dadosBiometria)
        End If

        ' Only these four results show a message. The grid is refreshed and the panel closed in
        ' every case.
        Select Case resultadoGravacao
            Case PessoasDigitais.ResultadoGravacaoDigital.DigitalJaExiste
                MsgBox(traducao.TraduzPalavra("Digital já existe", False, False), MsgBoxStyle.Exclamation)
            Case PessoasDigitais.ResultadoGravacaoDigital.TemplateCodigoCaracsInvalidos
                MsgBox(traducao.TraduzPalavra("Código do Template", False, False) & " " & traducao.TraduzPalavra("contém caracteres inválidos", False, False), MsgBoxStyle.Exclamation)
            Case PessoasDigitais.ResultadoGravacaoDigital.RegistroNaoEncontrado
                MsgBox(traducao.TraduzPalavra("Registro não encontrado", False, False), MsgBoxStyle.Exclamation)
            Case PessoasDigitais.ResultadoGravacaoDigital.UsuarioNaoEncontrado
                MsgBox(traducao.TraduzPalavra("Usuário não encontrado", False, False), MsgBoxStyle.Exclamation)
        End Select

        AtualizarGrade()
        pnlDIGITAL.Visible = False
        btnDIG_OK.Enabled = True
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the delete panel with "last" preselected, and does nothing when the grid is empty.
    ''' </summary>
    Private Sub btnEXCLUIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXCLUIR.Click
        If dgvLISTA_DIGITAIS.Rows.Count = 0 Then
            Exit Sub
        End If

        optEXC_ULTIMO.Checked = True
        pnlEXCLUIR.Visible = True
    End Sub

    Private Sub btnEXC_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXC_FECHAR.Click
        pnlEXCLUIR.Visible = False
    End Sub

    Private Sub cmdPIC_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPIC_FECHAR.Click
        pnlVER_DIGITAL.Visible = False
    End Sub

    ''' <summary>
    ''' The combo index selects the matching list entry, because EncherCombos builds the items in
    ''' list order.
    ''' </summary>
    Private Sub cmdABRIR_IMAGEM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdABRIR_IMAGEM.Click
        If cmbIMAGENS.SelectedIndex < 0 Then
            ' Não há imagens selecionadas
            Exit Sub
        End If

        picVER_DIGITAL.Image = m_listaDeDigitais(cmbIMAGENS.SelectedIndex).Imagem
        pnlVER_DIGITAL.Visible = True
        pnlVER_DIGITAL.BringToFront()
    End Sub

    ''' <summary>
    ''' Double-clicking any cell opens that row for alteration.
    ''' </summary>
    Private Sub dgvGRADE_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLISTA_DIGITAIS.CellDoubleClick
        CarregaDados()
    End Sub

    Private Sub btnALTERAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnALTERAR.Click
        If dgvLISTA_DIGITAIS.CurrentRow Is Nothing Then
            Exit Sub
        End If

        CarregaDados()
    End Sub

    Private Sub btnFECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFECHAR.Click
        Me.Close()
    End Sub

    Private Sub btnDATAS_ENVIOS_FECHAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDATAS_ENVIOS_FECHAR.Click
        pnlDATAS_ENVIOS.Visible = False
    End Sub

    ''' <summary>
    ''' Each time the capture panel is shown after Load, the session is reset and capturing is
    ''' re-enabled.
    ''' </summary>
    Private Sub pnlCAPTURA_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlCAPTURA.VisibleChanged
        If Not m_telaCarregada Then
            Exit Sub
        End If

        If pnlCAPTURA.Visible Then
            LimparDigitais()
            cmdCAPTURAR.Enabled = True
            cmdCAPTURAR.Tag = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Deletes either the grid's last row or every row by ID. All IDs are read from the grid before
    ''' it is reloaded.
    ''' </summary>
    Private Sub btnEXC_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEXC_OK.Click
        Dim id As Integer
        Dim pessoasDigitais As New PessoasDigitais

        Cursor.Current = Cursors.WaitCursor

        If optEXC_ULTIMO.Checked Then
            id = dgvLISTA_DIGITAIS.Rows(dgvLISTA_DIGITAIS.Rows.Count - 1).Cells("id").Value
            pessoasDigitais.ExcluirDigital(id)
        Else
            For indice As Integer = 0 To dgvLISTA_DIGITAIS.Rows.Count - 1
                id = dgvLISTA_DIGITAIS.Rows(indice).Cells("id").Value
                pessoasDigitais.ExcluirDigital(id)
            Next
        End If

        pnlEXCLUIR.Visible = False
        AtualizarGrade()

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Keeps the overlay panels centered; pnlAVISO is centered on the form and then on pnlCAPTURA,
    ''' in that order.
    ''' </summary>
    Private Sub frmPESSOA_DIGITAIS_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        CentralizarObjeto(pnlDIGITAL, Me)
        CentralizarObjeto(pnlEXCLUIR, Me)
        CentralizarObjeto(pnlVER_DIGITAL, Me)
        CentralizarObjeto(pnlDATAS_ENVIOS, Me)
        CentralizarObjeto(pnlCAPTURA, Me)
        CentralizarObjeto(pnlAVISO, Me)
        CentralizarObjeto(pnlAVISO, pnlCAPTURA)
    End Sub
End Class

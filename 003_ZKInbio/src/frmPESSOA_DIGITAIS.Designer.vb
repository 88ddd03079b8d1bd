<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPESSOA_DIGITAIS
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPESSOA_DIGITAIS))
        Me.dgvLISTA_DIGITAIS = New System.Windows.Forms.DataGridView()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnINCLUIR = New Secullum.ControlsNet.secBOTAO()
        Me.btnALTERAR = New Secullum.ControlsNet.secBOTAO()
        Me.btnEXCLUIR = New Secullum.ControlsNet.secBOTAO()
        Me.lblNOME = New System.Windows.Forms.Label()
        Me.pnlDIGITAL = New Secullum.ControlsNet.secPANEL()
        Me.txtQUALIDADE = New Secullum.ControlsNet.secTEXT()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lnkCAPTURAR = New System.Windows.Forms.LinkLabel()
        Me.cmdABRIR_IMAGEM = New Secullum.ControlsNet.secBOTAO()
        Me.cmbIMAGENS = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCODIGO = New Secullum.ControlsNet.secTEXT()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDEDO = New Secullum.ControlsNet.secTEXT()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.btnDIG_OK = New Secullum.ControlsNet.secBOTAO()
        Me.btnDIG_FECHAR = New Secullum.ControlsNet.secBOTAO()
        Me.pnlUSUARIOS = New System.Windows.Forms.Panel()
        Me.txtALTERADO = New Secullum.ControlsNet.secTEXT()
        Me.txtINCLUIDO = New Secullum.ControlsNet.secTEXT()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlCAPTURA = New Secullum.ControlsNet.secPANEL()
        Me.btnAPAGAR_ULTIMA = New Secullum.ControlsNet.secFLATBOTAO()
        Me.btnAPAGAR_TODAS = New Secullum.ControlsNet.secFLATBOTAO()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlDIG_CAPS = New Secullum.ControlsNet.secPANEL()
        Me.lblQUALIDADE = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.imgDIG_PRINC = New System.Windows.Forms.PictureBox()
        Me.cmdCAPTURAR = New Secullum.ControlsNet.secBOTAO()
        Me.cmdCAP_OK = New Secullum.ControlsNet.secBOTAO()
        Me.cmdCAP_FECHAR = New Secullum.ControlsNet.secBOTAO()
        Me.pnlAVISO = New Secullum.ControlsNet.secPANEL()
        Me.lblAVISO = New System.Windows.Forms.Label()
        Me.pnlEXCLUIR = New Secullum.ControlsNet.secPANEL()
        Me.btnEXC_OK = New Secullum.ControlsNet.secBOTAO()
        Me.btnEXC_FECHAR = New Secullum.ControlsNet.secBOTAO()
        Me.optEXC_ULTIMO = New System.Windows.Forms.RadioButton()
        Me.optEXC_TODAS = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlVER_DIGITAL = New Secullum.ControlsNet.secPANEL()
        Me.cmdPIC_FECHAR = New Secullum.ControlsNet.secBOTAO()
        Me.picVER_DIGITAL = New System.Windows.Forms.PictureBox()
        Me.btnFECHAR = New Secullum.ControlsNet.secBOTAO()
        Me.pnlDATAS_ENVIOS = New Secullum.ControlsNet.secPANEL()
        Me.dgvDATAS_ENVIOS = New System.Windows.Forms.DataGridView()
        Me.btnDATAS_ENVIOS_FECHAR = New Secullum.ControlsNet.secBOTAO()
        Me.lblTITULO = New System.Windows.Forms.Label()
        CType(Me.dgvLISTA_DIGITAIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDIGITAL.SuspendLayout()
        Me.pnlUSUARIOS.SuspendLayout()
        Me.pnlCAPTURA.SuspendLayout()
        CType(Me.imgDIG_PRINC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAVISO.SuspendLayout()
        Me.pnlEXCLUIR.SuspendLayout()
        Me.pnlVER_DIGITAL.SuspendLayout()
        CType(Me.picVER_DIGITAL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDATAS_ENVIOS.SuspendLayout()
        CType(Me.dgvDATAS_ENVIOS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvLISTA_DIGITAIS
        '
        Me.dgvLISTA_DIGITAIS.AllowUserToAddRows = False
        Me.dgvLISTA_DIGITAIS.AllowUserToDeleteRows = False
        Me.dgvLISTA_DIGITAIS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvLISTA_DIGITAIS.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvLISTA_DIGITAIS.BackgroundColor = System.Drawing.Color.White
        Me.dgvLISTA_DIGITAIS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvLISTA_DIGITAIS.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLISTA_DIGITAIS.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvLISTA_DIGITAIS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLISTA_DIGITAIS.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLISTA_DIGITAIS.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvLISTA_DIGITAIS.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvLISTA_DIGITAIS.Location = New System.Drawing.Point(100, 60)
        Me.dgvLISTA_DIGITAIS.MultiSelect = False
        Me.dgvLISTA_DIGITAIS.Name = "dgvLISTA_DIGITAIS"
        Me.dgvLISTA_DIGITAIS.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLISTA_DIGITAIS.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvLISTA_DIGITAIS.RowHeadersVisible = False
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvLISTA_DIGITAIS.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvLISTA_DIGITAIS.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvLISTA_DIGITAIS.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvLISTA_DIGITAIS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLISTA_DIGITAIS.Size = New System.Drawing.Size(498, 419)
        Me.dgvLISTA_DIGITAIS.TabIndex = 5
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iDIGITAL
        Me.PictureBox1.Location = New System.Drawing.Point(13, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'btnINCLUIR
        '
        Me.btnINCLUIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnINCLUIR.Location = New System.Drawing.Point(13, 60)
        Me.btnINCLUIR.Name = "btnINCLUIR"
        Me.btnINCLUIR.Size = New System.Drawing.Size(81, 20)
        Me.btnINCLUIR.TabIndex = 4
        Me.btnINCLUIR.Text = "Incluir"
        Me.btnINCLUIR.UseVisualStyleBackColor = True
        '
        'btnALTERAR
        '
        Me.btnALTERAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnALTERAR.Location = New System.Drawing.Point(13, 86)
        Me.btnALTERAR.Name = "btnALTERAR"
        Me.btnALTERAR.Size = New System.Drawing.Size(81, 20)
        Me.btnALTERAR.TabIndex = 6
        Me.btnALTERAR.Text = "Alterar"
        Me.btnALTERAR.UseVisualStyleBackColor = True
        '
        'btnEXCLUIR
        '
        Me.btnEXCLUIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEXCLUIR.Location = New System.Drawing.Point(13, 112)
        Me.btnEXCLUIR.Name = "btnEXCLUIR"
        Me.btnEXCLUIR.Size = New System.Drawing.Size(81, 20)
        Me.btnEXCLUIR.TabIndex = 8
        Me.btnEXCLUIR.Text = "Excluir"
        Me.btnEXCLUIR.UseVisualStyleBackColor = True
        '
        'lblNOME
        '
        Me.lblNOME.AutoSize = True
        Me.lblNOME.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNOME.Location = New System.Drawing.Point(156, 32)
        Me.lblNOME.Name = "lblNOME"
        Me.lblNOME.Size = New System.Drawing.Size(16, 13)
        Me.lblNOME.TabIndex = 10
        Me.lblNOME.Text = "#"
        '
        'pnlDIGITAL
        '
        Me.pnlDIGITAL.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlDIGITAL.Controls.Add(Me.txtQUALIDADE)
        Me.pnlDIGITAL.Controls.Add(Me.Label10)
        Me.pnlDIGITAL.Controls.Add(Me.lnkCAPTURAR)
        Me.pnlDIGITAL.Controls.Add(Me.cmdABRIR_IMAGEM)
        Me.pnlDIGITAL.Controls.Add(Me.cmbIMAGENS)
        Me.pnlDIGITAL.Controls.Add(Me.Label3)
        Me.pnlDIGITAL.Controls.Add(Me.txtCODIGO)
        Me.pnlDIGITAL.Controls.Add(Me.Label2)
        Me.pnlDIGITAL.Controls.Add(Me.txtDEDO)
        Me.pnlDIGITAL.Controls.Add(Me.Label31)
        Me.pnlDIGITAL.Controls.Add(Me.btnDIG_OK)
        Me.pnlDIGITAL.Controls.Add(Me.btnDIG_FECHAR)
        Me.pnlDIGITAL.Controls.Add(Me.pnlUSUARIOS)
        Me.pnlDIGITAL.Location = New System.Drawing.Point(219, 27)
        Me.pnlDIGITAL.Name = "pnlDIGITAL"
        Me.pnlDIGITAL.Size = New System.Drawing.Size(352, 285)
        Me.pnlDIGITAL.TabIndex = 90
        Me.pnlDIGITAL.Visible = False
        '
        'txtQUALIDADE
        '
        Me.txtQUALIDADE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtQUALIDADE.Location = New System.Drawing.Point(129, 72)
        Me.txtQUALIDADE.MaxLength = 20
        Me.txtQUALIDADE.Name = "txtQUALIDADE"
        Me.txtQUALIDADE.ReadOnly = True
        Me.txtQUALIDADE.Size = New System.Drawing.Size(100, 21)
        Me.txtQUALIDADE.TabIndex = 100
        Me.txtQUALIDADE.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(9, 80)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 13)
        Me.Label10.TabIndex = 101
        Me.Label10.Text = "Qualidade"
        '
        'lnkCAPTURAR
        '
        Me.lnkCAPTURAR.AutoSize = True
        Me.lnkCAPTURAR.Location = New System.Drawing.Point(126, 143)
        Me.lnkCAPTURAR.Name = "lnkCAPTURAR"
        Me.lnkCAPTURAR.Size = New System.Drawing.Size(116, 13)
        Me.lnkCAPTURAR.TabIndex = 98
        Me.lnkCAPTURAR.TabStop = True
        Me.lnkCAPTURAR.Text = "Capturar biometria"
        '
        'cmdABRIR_IMAGEM
        '
        Me.cmdABRIR_IMAGEM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdABRIR_IMAGEM.Location = New System.Drawing.Point(256, 108)
        Me.cmdABRIR_IMAGEM.Name = "cmdABRIR_IMAGEM"
        Me.cmdABRIR_IMAGEM.Size = New System.Drawing.Size(75, 20)
        Me.cmdABRIR_IMAGEM.TabIndex = 97
        Me.cmdABRIR_IMAGEM.Text = "Abrir"
        Me.cmdABRIR_IMAGEM.UseVisualStyleBackColor = True
        '
        'cmbIMAGENS
        '
        Me.cmbIMAGENS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIMAGENS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cmbIMAGENS.FormattingEnabled = True
        Me.cmbIMAGENS.Location = New System.Drawing.Point(129, 107)
        Me.cmbIMAGENS.Name = "cmbIMAGENS"
        Me.cmbIMAGENS.Size = New System.Drawing.Size(121, 21)
        Me.cmbIMAGENS.TabIndex = 96
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(9, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 95
        Me.Label3.Text = "Imagens"
        '
        'txtCODIGO
        '
        Me.txtCODIGO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCODIGO.Location = New System.Drawing.Point(129, 45)
        Me.txtCODIGO.MaxLength = 20
        Me.txtCODIGO.Name = "txtCODIGO"
        Me.txtCODIGO.ReadOnly = True
        Me.txtCODIGO.Size = New System.Drawing.Size(199, 21)
        Me.txtCODIGO.TabIndex = 91
        Me.txtCODIGO.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 92
        Me.Label2.Text = "Código Template"
        '
        'txtDEDO
        '
        Me.txtDEDO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtDEDO.Location = New System.Drawing.Point(129, 18)
        Me.txtDEDO.MaxLength = 20
        Me.txtDEDO.Name = "txtDEDO"
        Me.txtDEDO.ReadOnly = True
        Me.txtDEDO.Size = New System.Drawing.Size(100, 21)
        Me.txtDEDO.TabIndex = 0
        Me.txtDEDO.TabStop = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(9, 26)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(37, 13)
        Me.Label31.TabIndex = 90
        Me.Label31.Text = "Dedo"
        '
        'btnDIG_OK
        '
        Me.btnDIG_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDIG_OK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDIG_OK.Location = New System.Drawing.Point(186, 252)
        Me.btnDIG_OK.Name = "btnDIG_OK"
        Me.btnDIG_OK.Size = New System.Drawing.Size(75, 20)
        Me.btnDIG_OK.TabIndex = 3
        Me.btnDIG_OK.Text = "OK"
        Me.btnDIG_OK.UseVisualStyleBackColor = True
        '
        'btnDIG_FECHAR
        '
        Me.btnDIG_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDIG_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDIG_FECHAR.Location = New System.Drawing.Point(264, 252)
        Me.btnDIG_FECHAR.Name = "btnDIG_FECHAR"
        Me.btnDIG_FECHAR.Size = New System.Drawing.Size(75, 20)
        Me.btnDIG_FECHAR.TabIndex = 4
        Me.btnDIG_FECHAR.Text = "Fechar"
        Me.btnDIG_FECHAR.UseVisualStyleBackColor = True
        '
        'pnlUSUARIOS
        '
        Me.pnlUSUARIOS.Controls.Add(Me.txtALTERADO)
        Me.pnlUSUARIOS.Controls.Add(Me.txtINCLUIDO)
        Me.pnlUSUARIOS.Controls.Add(Me.Label12)
        Me.pnlUSUARIOS.Controls.Add(Me.Label11)
        Me.pnlUSUARIOS.Location = New System.Drawing.Point(3, 172)
        Me.pnlUSUARIOS.Name = "pnlUSUARIOS"
        Me.pnlUSUARIOS.Size = New System.Drawing.Size(344, 60)
        Me.pnlUSUARIOS.TabIndex = 99
        Me.pnlUSUARIOS.Visible = False
        '
        'txtALTERADO
        '
        Me.txtALTERADO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtALTERADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtALTERADO.Location = New System.Drawing.Point(126, 30)
        Me.txtALTERADO.Name = "txtALTERADO"
        Me.txtALTERADO.ReadOnly = True
        Me.txtALTERADO.Size = New System.Drawing.Size(211, 21)
        Me.txtALTERADO.TabIndex = 1
        Me.txtALTERADO.TabStop = False
        '
        'txtINCLUIDO
        '
        Me.txtINCLUIDO.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtINCLUIDO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtINCLUIDO.Location = New System.Drawing.Point(126, 3)
        Me.txtINCLUIDO.Name = "txtINCLUIDO"
        Me.txtINCLUIDO.ReadOnly = True
        Me.txtINCLUIDO.Size = New System.Drawing.Size(211, 21)
        Me.txtINCLUIDO.TabIndex = 0
        Me.txtINCLUIDO.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 38)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 13)
        Me.Label12.TabIndex = 28
        Me.Label12.Text = "Última alteração"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 13)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Incluído por"
        '
        'pnlCAPTURA
        '
        Me.pnlCAPTURA.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlCAPTURA.Controls.Add(Me.btnAPAGAR_ULTIMA)
        Me.pnlCAPTURA.Controls.Add(Me.btnAPAGAR_TODAS)
        Me.pnlCAPTURA.Controls.Add(Me.Label7)
        Me.pnlCAPTURA.Controls.Add(Me.pnlDIG_CAPS)
        Me.pnlCAPTURA.Controls.Add(Me.lblQUALIDADE)
        Me.pnlCAPTURA.Controls.Add(Me.Label4)
        Me.pnlCAPTURA.Controls.Add(Me.imgDIG_PRINC)
        Me.pnlCAPTURA.Controls.Add(Me.cmdCAPTURAR)
        Me.pnlCAPTURA.Controls.Add(Me.cmdCAP_OK)
        Me.pnlCAPTURA.Controls.Add(Me.cmdCAP_FECHAR)
        Me.pnlCAPTURA.Location = New System.Drawing.Point(358, 437)
        Me.pnlCAPTURA.Name = "pnlCAPTURA"
        Me.pnlCAPTURA.Size = New System.Drawing.Size(519, 435)
        Me.pnlCAPTURA.TabIndex = 91
        Me.pnlCAPTURA.Visible = False
        '
        'btnAPAGAR_ULTIMA
        '
        Me.btnAPAGAR_ULTIMA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAPAGAR_ULTIMA.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAPAGAR_ULTIMA.FlatAppearance.BorderSize = 0
        Me.btnAPAGAR_ULTIMA.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnAPAGAR_ULTIMA.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnAPAGAR_ULTIMA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAPAGAR_ULTIMA.Image = My.Resources.Resources.apagar_ultima
        Me.btnAPAGAR_ULTIMA.Location = New System.Drawing.Point(488, 60)
        Me.btnAPAGAR_ULTIMA.Name = "btnAPAGAR_ULTIMA"
        Me.btnAPAGAR_ULTIMA.Size = New System.Drawing.Size(18, 18)
        Me.btnAPAGAR_ULTIMA.TabIndex = 102
        Me.btnAPAGAR_ULTIMA.TabStop = False
        Me.btnAPAGAR_ULTIMA.UseVisualStyleBackColor = True
        '
        'btnAPAGAR_TODAS
        '
        Me.btnAPAGAR_TODAS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAPAGAR_TODAS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAPAGAR_TODAS.FlatAppearance.BorderSize = 0
        Me.btnAPAGAR_TODAS.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnAPAGAR_TODAS.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnAPAGAR_TODAS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAPAGAR_TODAS.Image = My.Resources.Resources.limpar_tudo
        Me.btnAPAGAR_TODAS.Location = New System.Drawing.Point(488, 36)
        Me.btnAPAGAR_TODAS.Name = "btnAPAGAR_TODAS"
        Me.btnAPAGAR_TODAS.Size = New System.Drawing.Size(18, 18)
        Me.btnAPAGAR_TODAS.TabIndex = 101
        Me.btnAPAGAR_TODAS.TabStop = False
        Me.btnAPAGAR_TODAS.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(19, 359)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 13)
        Me.Label7.TabIndex = 100
        Me.Label7.Text = "Qualidade"
        '
        'pnlDIG_CAPS
        '
        Me.pnlDIG_CAPS.AutoScroll = True
        Me.pnlDIG_CAPS.BackColor = System.Drawing.Color.White
        Me.pnlDIG_CAPS.Location = New System.Drawing.Point(355, 36)
        Me.pnlDIG_CAPS.Margin = New System.Windows.Forms.Padding(10)
        Me.pnlDIG_CAPS.Name = "pnlDIG_CAPS"
        Me.pnlDIG_CAPS.Size = New System.Drawing.Size(126, 320)
        Me.pnlDIG_CAPS.TabIndex = 99
        '
        'lblQUALIDADE
        '
        Me.lblQUALIDADE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQUALIDADE.Location = New System.Drawing.Point(122, 359)
        Me.lblQUALIDADE.Name = "lblQUALIDADE"
        Me.lblQUALIDADE.Size = New System.Drawing.Size(180, 13)
        Me.lblQUALIDADE.TabIndex = 95
        Me.lblQUALIDADE.Text = "0"
        Me.lblQUALIDADE.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(19, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(253, 13)
        Me.Label4.TabIndex = 93
        Me.Label4.Text = "Clique em 'Capturar' para ativar o scanner"
        '
        'imgDIG_PRINC
        '
        Me.imgDIG_PRINC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.imgDIG_PRINC.Location = New System.Drawing.Point(22, 36)
        Me.imgDIG_PRINC.Name = "imgDIG_PRINC"
        Me.imgDIG_PRINC.Size = New System.Drawing.Size(280, 320)
        Me.imgDIG_PRINC.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgDIG_PRINC.TabIndex = 92
        Me.imgDIG_PRINC.TabStop = False
        '
        'cmdCAPTURAR
        '
        Me.cmdCAPTURAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCAPTURAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCAPTURAR.Location = New System.Drawing.Point(272, 402)
        Me.cmdCAPTURAR.Name = "cmdCAPTURAR"
        Me.cmdCAPTURAR.Size = New System.Drawing.Size(75, 20)
        Me.cmdCAPTURAR.TabIndex = 91
        Me.cmdCAPTURAR.Text = "Capturar"
        Me.cmdCAPTURAR.UseVisualStyleBackColor = True
        '
        'cmdCAP_OK
        '
        Me.cmdCAP_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCAP_OK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCAP_OK.Location = New System.Drawing.Point(353, 402)
        Me.cmdCAP_OK.Name = "cmdCAP_OK"
        Me.cmdCAP_OK.Size = New System.Drawing.Size(75, 20)
        Me.cmdCAP_OK.TabIndex = 3
        Me.cmdCAP_OK.Text = "OK"
        Me.cmdCAP_OK.UseVisualStyleBackColor = True
        '
        'cmdCAP_FECHAR
        '
        Me.cmdCAP_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCAP_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCAP_FECHAR.Location = New System.Drawing.Point(431, 402)
        Me.cmdCAP_FECHAR.Name = "cmdCAP_FECHAR"
        Me.cmdCAP_FECHAR.Size = New System.Drawing.Size(75, 20)
        Me.cmdCAP_FECHAR.TabIndex = 4
        Me.cmdCAP_FECHAR.Text = "Fechar"
        Me.cmdCAP_FECHAR.UseVisualStyleBackColor = True
        '
        'pnlAVISO
        '
        Me.pnlAVISO.Controls.Add(Me.lblAVISO)
        Me.pnlAVISO.Location = New System.Drawing.Point(20, 437)
        Me.pnlAVISO.Name = "pnlAVISO"
        Me.pnlAVISO.Size = New System.Drawing.Size(268, 89)
        Me.pnlAVISO.TabIndex = 103
        Me.pnlAVISO.Visible = False
        '
        'lblAVISO
        '
        Me.lblAVISO.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAVISO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAVISO.Location = New System.Drawing.Point(3, 3)
        Me.lblAVISO.Name = "lblAVISO"
        Me.lblAVISO.Size = New System.Drawing.Size(262, 83)
        Me.lblAVISO.TabIndex = 96
        Me.lblAVISO.Text = "Coloque o dedo no sensor"
        Me.lblAVISO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlEXCLUIR
        '
        Me.pnlEXCLUIR.Controls.Add(Me.btnEXC_OK)
        Me.pnlEXCLUIR.Controls.Add(Me.btnEXC_FECHAR)
        Me.pnlEXCLUIR.Controls.Add(Me.optEXC_ULTIMO)
        Me.pnlEXCLUIR.Controls.Add(Me.optEXC_TODAS)
        Me.pnlEXCLUIR.Controls.Add(Me.Label6)
        Me.pnlEXCLUIR.Location = New System.Drawing.Point(257, 6)
        Me.pnlEXCLUIR.Name = "pnlEXCLUIR"
        Me.pnlEXCLUIR.Size = New System.Drawing.Size(238, 149)
        Me.pnlEXCLUIR.TabIndex = 92
        Me.pnlEXCLUIR.Visible = False
        '
        'btnEXC_OK
        '
        Me.btnEXC_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEXC_OK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEXC_OK.Location = New System.Drawing.Point(75, 118)
        Me.btnEXC_OK.Name = "btnEXC_OK"
        Me.btnEXC_OK.Size = New System.Drawing.Size(75, 20)
        Me.btnEXC_OK.TabIndex = 94
        Me.btnEXC_OK.Text = "OK"
        Me.btnEXC_OK.UseVisualStyleBackColor = True
        '
        'btnEXC_FECHAR
        '
        Me.btnEXC_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEXC_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEXC_FECHAR.Location = New System.Drawing.Point(153, 118)
        Me.btnEXC_FECHAR.Name = "btnEXC_FECHAR"
        Me.btnEXC_FECHAR.Size = New System.Drawing.Size(75, 20)
        Me.btnEXC_FECHAR.TabIndex = 95
        Me.btnEXC_FECHAR.Text = "Fechar"
        Me.btnEXC_FECHAR.UseVisualStyleBackColor = True
        '
        'optEXC_ULTIMO
        '
        Me.optEXC_ULTIMO.AutoSize = True
        Me.optEXC_ULTIMO.Location = New System.Drawing.Point(38, 41)
        Me.optEXC_ULTIMO.Name = "optEXC_ULTIMO"
        Me.optEXC_ULTIMO.Size = New System.Drawing.Size(171, 17)
        Me.optEXC_ULTIMO.TabIndex = 93
        Me.optEXC_ULTIMO.TabStop = True
        Me.optEXC_ULTIMO.Text = "Excluir a última biometria"
        Me.optEXC_ULTIMO.UseVisualStyleBackColor = True
        '
        'optEXC_TODAS
        '
        Me.optEXC_TODAS.AutoSize = True
        Me.optEXC_TODAS.Location = New System.Drawing.Point(38, 68)
        Me.optEXC_TODAS.Name = "optEXC_TODAS"
        Me.optEXC_TODAS.Size = New System.Drawing.Size(179, 17)
        Me.optEXC_TODAS.TabIndex = 92
        Me.optEXC_TODAS.TabStop = True
        Me.optEXC_TODAS.Text = "Excluir todas as biometrias"
        Me.optEXC_TODAS.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 13)
        Me.Label6.TabIndex = 91
        Me.Label6.Text = "Exclusão"
        '
        'pnlVER_DIGITAL
        '
        Me.pnlVER_DIGITAL.Controls.Add(Me.cmdPIC_FECHAR)
        Me.pnlVER_DIGITAL.Controls.Add(Me.picVER_DIGITAL)
        Me.pnlVER_DIGITAL.Location = New System.Drawing.Point(3, 501)
        Me.pnlVER_DIGITAL.Name = "pnlVER_DIGITAL"
        Me.pnlVER_DIGITAL.Size = New System.Drawing.Size(300, 369)
        Me.pnlVER_DIGITAL.TabIndex = 93
        Me.pnlVER_DIGITAL.Visible = False
        '
        'cmdPIC_FECHAR
        '
        Me.cmdPIC_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPIC_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPIC_FECHAR.Location = New System.Drawing.Point(216, 341)
        Me.cmdPIC_FECHAR.Name = "cmdPIC_FECHAR"
        Me.cmdPIC_FECHAR.Size = New System.Drawing.Size(75, 20)
        Me.cmdPIC_FECHAR.TabIndex = 94
        Me.cmdPIC_FECHAR.Text = "Fechar"
        Me.cmdPIC_FECHAR.UseVisualStyleBackColor = True
        '
        'picVER_DIGITAL
        '
        Me.picVER_DIGITAL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picVER_DIGITAL.Location = New System.Drawing.Point(11, 11)
        Me.picVER_DIGITAL.Name = "picVER_DIGITAL"
        Me.picVER_DIGITAL.Size = New System.Drawing.Size(280, 320)
        Me.picVER_DIGITAL.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picVER_DIGITAL.TabIndex = 93
        Me.picVER_DIGITAL.TabStop = False
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR.Location = New System.Drawing.Point(13, 138)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(81, 20)
        Me.btnFECHAR.TabIndex = 96
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'pnlDATAS_ENVIOS
        '
        Me.pnlDATAS_ENVIOS.Controls.Add(Me.dgvDATAS_ENVIOS)
        Me.pnlDATAS_ENVIOS.Controls.Add(Me.btnDATAS_ENVIOS_FECHAR)
        Me.pnlDATAS_ENVIOS.Location = New System.Drawing.Point(665, 484)
        Me.pnlDATAS_ENVIOS.Name = "pnlDATAS_ENVIOS"
        Me.pnlDATAS_ENVIOS.Size = New System.Drawing.Size(382, 366)
        Me.pnlDATAS_ENVIOS.TabIndex = 97
        Me.pnlDATAS_ENVIOS.Visible = False
        '
        'dgvDATAS_ENVIOS
        '
        Me.dgvDATAS_ENVIOS.AllowUserToAddRows = False
        Me.dgvDATAS_ENVIOS.AllowUserToDeleteRows = False
        Me.dgvDATAS_ENVIOS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDATAS_ENVIOS.BackgroundColor = System.Drawing.Color.White
        Me.dgvDATAS_ENVIOS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvDATAS_ENVIOS.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDATAS_ENVIOS.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvDATAS_ENVIOS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDATAS_ENVIOS.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDATAS_ENVIOS.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgvDATAS_ENVIOS.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvDATAS_ENVIOS.Location = New System.Drawing.Point(9, 10)
        Me.dgvDATAS_ENVIOS.MultiSelect = False
        Me.dgvDATAS_ENVIOS.Name = "dgvDATAS_ENVIOS"
        Me.dgvDATAS_ENVIOS.ReadOnly = True
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDATAS_ENVIOS.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvDATAS_ENVIOS.RowHeadersVisible = False
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvDATAS_ENVIOS.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvDATAS_ENVIOS.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDATAS_ENVIOS.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvDATAS_ENVIOS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDATAS_ENVIOS.Size = New System.Drawing.Size(364, 316)
        Me.dgvDATAS_ENVIOS.TabIndex = 96
        '
        'btnDATAS_ENVIOS_FECHAR
        '
        Me.btnDATAS_ENVIOS_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDATAS_ENVIOS_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDATAS_ENVIOS_FECHAR.Location = New System.Drawing.Point(297, 332)
        Me.btnDATAS_ENVIOS_FECHAR.Name = "btnDATAS_ENVIOS_FECHAR"
        Me.btnDATAS_ENVIOS_FECHAR.Size = New System.Drawing.Size(75, 20)
        Me.btnDATAS_ENVIOS_FECHAR.TabIndex = 95
        Me.btnDATAS_ENVIOS_FECHAR.Text = "Fechar"
        Me.btnDATAS_ENVIOS_FECHAR.UseVisualStyleBackColor = True
        '
        'lblTITULO
        '
        Me.lblTITULO.AutoSize = True
        Me.lblTITULO.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTITULO.Location = New System.Drawing.Point(51, 27)
        Me.lblTITULO.Name = "lblTITULO"
        Me.lblTITULO.Size = New System.Drawing.Size(109, 18)
        Me.lblTITULO.TabIndex = 99
        Me.lblTITULO.Text = "Biometrias |"
        '
        'frmPESSOA_DIGITAIS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(610, 491)
        Me.Controls.Add(Me.pnlCAPTURA)
        Me.Controls.Add(Me.pnlAVISO)
        Me.Controls.Add(Me.pnlDIGITAL)
        Me.Controls.Add(Me.lblTITULO)
        Me.Controls.Add(Me.pnlDATAS_ENVIOS)
        Me.Controls.Add(Me.pnlVER_DIGITAL)
        Me.Controls.Add(Me.pnlEXCLUIR)
        Me.Controls.Add(Me.lblNOME)
        Me.Controls.Add(Me.dgvLISTA_DIGITAIS)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnINCLUIR)
        Me.Controls.Add(Me.btnALTERAR)
        Me.Controls.Add(Me.btnEXCLUIR)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPESSOA_DIGITAIS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Biometrias"
        CType(Me.dgvLISTA_DIGITAIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDIGITAL.ResumeLayout(False)
        Me.pnlDIGITAL.PerformLayout()
        Me.pnlUSUARIOS.ResumeLayout(False)
        Me.pnlUSUARIOS.PerformLayout()
        Me.pnlCAPTURA.ResumeLayout(False)
        Me.pnlCAPTURA.PerformLayout()
        CType(Me.imgDIG_PRINC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAVISO.ResumeLayout(False)
        Me.pnlEXCLUIR.ResumeLayout(False)
        Me.pnlEXCLUIR.PerformLayout()
        Me.pnlVER_DIGITAL.ResumeLayout(False)
        CType(Me.picVER_DIGITAL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDATAS_ENVIOS.ResumeLayout(False)
        CType(Me.dgvDATAS_ENVIOS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvLISTA_DIGITAIS As System.Windows.Forms.DataGridView
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnINCLUIR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents btnALTERAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents btnEXCLUIR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents lblNOME As System.Windows.Forms.Label
    Friend WithEvents pnlDIGITAL As Secullum.ControlsNet.secPANEL
    Friend WithEvents txtCODIGO As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDEDO As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents btnDIG_OK As Secullum.ControlsNet.secBOTAO
    Friend WithEvents btnDIG_FECHAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdABRIR_IMAGEM As Secullum.ControlsNet.secBOTAO
    Friend WithEvents cmbIMAGENS As System.Windows.Forms.ComboBox
    Friend WithEvents lnkCAPTURAR As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlCAPTURA As Secullum.ControlsNet.secPANEL
    Friend WithEvents cmdCAP_OK As Secullum.ControlsNet.secBOTAO
    Friend WithEvents cmdCAP_FECHAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents imgDIG_PRINC As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCAPTURAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblQUALIDADE As System.Windows.Forms.Label
    Friend WithEvents pnlDIG_CAPS As Secullum.ControlsNet.secPANEL
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnAPAGAR_ULTIMA As Secullum.ControlsNet.secFLATBOTAO
    Friend WithEvents btnAPAGAR_TODAS As Secullum.ControlsNet.secFLATBOTAO
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents pnlEXCLUIR As Secullum.ControlsNet.secPANEL
    Friend WithEvents btnEXC_OK As Secullum.ControlsNet.secBOTAO
    Friend WithEvents btnEXC_FECHAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents optEXC_ULTIMO As System.Windows.Forms.RadioButton
    Friend WithEvents optEXC_TODAS As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnlVER_DIGITAL As Secullum.ControlsNet.secPANEL
    Friend WithEvents cmdPIC_FECHAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents picVER_DIGITAL As System.Windows.Forms.PictureBox
    Friend WithEvents pnlUSUARIOS As System.Windows.Forms.Panel
    Friend WithEvents txtALTERADO As Secullum.ControlsNet.secTEXT
    Friend WithEvents txtINCLUIDO As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents pnlAVISO As Secullum.ControlsNet.secPANEL
    Friend WithEvents lblAVISO As System.Windows.Forms.Label
    Friend WithEvents txtQUALIDADE As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnFECHAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents pnlDATAS_ENVIOS As Secullum.ControlsNet.secPANEL
    Friend WithEvents btnDATAS_ENVIOS_FECHAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents dgvDATAS_ENVIOS As System.Windows.Forms.DataGridView
    Friend WithEvents lblTITULO As System.Windows.Forms.Label
End Class

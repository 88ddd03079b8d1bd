<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCONFIGURACOES
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCONFIGURACOES))
        Me.Label11 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.btnCancelar = New Secullum.ControlsNet.secBOTAO()
        Me.btnCONCLUIR = New Secullum.ControlsNet.secBOTAO()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lnkLISTAR_STATUS = New System.Windows.Forms.LinkLabel()
        Me.dgvGRADE = New System.Windows.Forms.DataGridView()
        Me.pnlCOMU = New Secullum.ControlsNet.secPANEL()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.tabGERAL = New System.Windows.Forms.TabPage()
        Me.txtENDERECO_IP = New Secullum.ControlsNet.secTEXT()
        Me.lblENDERECO_IP = New System.Windows.Forms.Label()
        Me.txtMODELO = New Secullum.ControlsNet.secTEXT()
        Me.lstPORTAS = New System.Windows.Forms.ListBox()
        Me.pnlPORTA = New Secullum.ControlsNet.secPANEL()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Acionamento = New System.Windows.Forms.Label()
        Me.nudACIONAMENTO = New System.Windows.Forms.NumericUpDown()
        Me.cboVERIFICACAO = New Secullum.ControlsNet.secCOMBOBOX()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboESTADO = New Secullum.ControlsNet.secCOMBOBOX()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPORTA = New Secullum.ControlsNet.secTEXT()
        Me.txtCHAVE = New Secullum.ControlsNet.secTEXT()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tcCONFIGS = New System.Windows.Forms.TabControl()
        Me.btnENVIAR = New Secullum.ControlsNet.secFLATBOTAO()
        Me.btnRECEBER = New Secullum.ControlsNet.secFLATBOTAO()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCOMU.SuspendLayout()
        Me.tabGERAL.SuspendLayout()
        Me.pnlPORTA.SuspendLayout()
        CType(Me.nudACIONAMENTO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcCONFIGS.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(52, 21)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(260, 18)
        Me.Label11.TabIndex = 176
        Me.Label11.Text = "Configurações do Equipamento"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.iEQUIPS
        Me.PictureBox2.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 175
        Me.PictureBox2.TabStop = False
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelar.Location = New System.Drawing.Point(98, 540)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(84, 20)
        Me.btnCancelar.TabIndex = 4
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCONCLUIR.Location = New System.Drawing.Point(8, 540)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(84, 20)
        Me.btnCONCLUIR.TabIndex = 3
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lnkLISTAR_STATUS)
        Me.TabPage2.Controls.Add(Me.dgvGRADE)
        Me.TabPage2.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(592, 450)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Status do Equipamento"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lnkLISTAR_STATUS
        '
        Me.lnkLISTAR_STATUS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkLISTAR_STATUS.AutoSize = True
        Me.lnkLISTAR_STATUS.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkLISTAR_STATUS.Location = New System.Drawing.Point(15, 345)
        Me.lnkLISTAR_STATUS.Name = "lnkLISTAR_STATUS"
        Me.lnkLISTAR_STATUS.Size = New System.Drawing.Size(78, 13)
        Me.lnkLISTAR_STATUS.TabIndex = 178
        Me.lnkLISTAR_STATUS.TabStop = True
        Me.lnkLISTAR_STATUS.Text = "Listar Status"
        '
        'dgvGRADE
        '
        Me.dgvGRADE.AllowUserToAddRows = False
        Me.dgvGRADE.AllowUserToDeleteRows = False
        Me.dgvGRADE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvGRADE.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvGRADE.BackgroundColor = System.Drawing.Color.White
        Me.dgvGRADE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvGRADE.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGRADE.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvGRADE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvGRADE.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGRADE.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvGRADE.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvGRADE.Location = New System.Drawing.Point(18, 14)
        Me.dgvGRADE.Name = "dgvGRADE"
        Me.dgvGRADE.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGRADE.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvGRADE.RowHeadersVisible = False
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvGRADE.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvGRADE.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvGRADE.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvGRADE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGRADE.Size = New System.Drawing.Size(556, 328)
        Me.dgvGRADE.TabIndex = 177
        '
        'pnlCOMU
        '
        Me.pnlCOMU.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlCOMU.Controls.Add(Me.Label25)
        Me.pnlCOMU.Controls.Add(Me.ProgressBar1)
        Me.pnlCOMU.Location = New System.Drawing.Point(231, 523)
        Me.pnlCOMU.Name = "pnlCOMU"
        Me.pnlCOMU.Size = New System.Drawing.Size(294, 98)
        Me.pnlCOMU.TabIndex = 179
        Me.pnlCOMU.Visible = False
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(3, 7)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(288, 48)
        Me.Label25.TabIndex = 12
        Me.Label25.Text = "Comunicando"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(22, 58)
        Me.ProgressBar1.MarqueeAnimationSpeed = 50
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(250, 19)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 13
        '
        'tabGERAL
        '
        Me.tabGERAL.Controls.Add(Me.txtENDERECO_IP)
        Me.tabGERAL.Controls.Add(Me.lblENDERECO_IP)
        Me.tabGERAL.Controls.Add(Me.txtMODELO)
        Me.tabGERAL.Controls.Add(Me.lstPORTAS)
        Me.tabGERAL.Controls.Add(Me.pnlPORTA)
        Me.tabGERAL.Controls.Add(Me.txtPORTA)
        Me.tabGERAL.Controls.Add(Me.txtCHAVE)
        Me.tabGERAL.Controls.Add(Me.Label1)
        Me.tabGERAL.Controls.Add(Me.Label13)
        Me.tabGERAL.Controls.Add(Me.Label9)
        Me.tabGERAL.Location = New System.Drawing.Point(4, 22)
        Me.tabGERAL.Name = "tabGERAL"
        Me.tabGERAL.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGERAL.Size = New System.Drawing.Size(592, 450)
        Me.tabGERAL.TabIndex = 0
        Me.tabGERAL.Text = "Principal"
        Me.tabGERAL.UseVisualStyleBackColor = True
        '
        'txtENDERECO_IP
        '
        Me.txtENDERECO_IP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtENDERECO_IP.Location = New System.Drawing.Point(191, 55)
        Me.txtENDERECO_IP.MaxLength = 15
        Me.txtENDERECO_IP.Name = "txtENDERECO_IP"
        Me.txtENDERECO_IP.Size = New System.Drawing.Size(120, 21)
        Me.txtENDERECO_IP.TabIndex = 2
        '
        'lblENDERECO_IP
        '
        Me.lblENDERECO_IP.AutoSize = True
        Me.lblENDERECO_IP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblENDERECO_IP.Location = New System.Drawing.Point(26, 63)
        Me.lblENDERECO_IP.Name = "lblENDERECO_IP"
        Me.lblENDERECO_IP.Size = New System.Drawing.Size(76, 13)
        Me.lblENDERECO_IP.TabIndex = 37
        Me.lblENDERECO_IP.Text = "Endereço IP"
        '
        'txtMODELO
        '
        Me.txtMODELO.Enabled = False
        Me.txtMODELO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtMODELO.Location = New System.Drawing.Point(191, 28)
        Me.txtMODELO.MaxLength = 16
        Me.txtMODELO.Name = "txtMODELO"
        Me.txtMODELO.Size = New System.Drawing.Size(219, 21)
        Me.txtMODELO.TabIndex = 1
        '
        'lstPORTAS
        '
        Me.lstPORTAS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lstPORTAS.FormattingEnabled = True
        Me.lstPORTAS.Location = New System.Drawing.Point(29, 160)
        Me.lstPORTAS.Name = "lstPORTAS"
        Me.lstPORTAS.Size = New System.Drawing.Size(123, 264)
        Me.lstPORTAS.TabIndex = 7
        '
        'pnlPORTA
        '
        Me.pnlPORTA.Controls.Add(Me.Label4)
        Me.pnlPORTA.Controls.Add(Me.Acionamento)
        Me.pnlPORTA.Controls.Add(Me.nudACIONAMENTO)
        Me.pnlPORTA.Controls.Add(Me.cboVERIFICACAO)
        Me.pnlPORTA.Controls.Add(Me.Label3)
        Me.pnlPORTA.Controls.Add(Me.cboESTADO)
        Me.pnlPORTA.Controls.Add(Me.Label2)
        Me.pnlPORTA.Location = New System.Drawing.Point(158, 160)
        Me.pnlPORTA.Name = "pnlPORTA"
        Me.pnlPORTA.Size = New System.Drawing.Size(414, 264)
        Me.pnlPORTA.TabIndex = 36
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(233, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "segundos"
        '
        'Acionamento
        '
        Me.Acionamento.AutoSize = True
        Me.Acionamento.Location = New System.Drawing.Point(17, 85)
        Me.Acionamento.Name = "Acionamento"
        Me.Acionamento.Size = New System.Drawing.Size(81, 13)
        Me.Acionamento.TabIndex = 4
        Me.Acionamento.Text = "Acionamento"
        '
        'nudACIONAMENTO
        '
        Me.nudACIONAMENTO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.nudACIONAMENTO.Location = New System.Drawing.Point(162, 77)
        Me.nudACIONAMENTO.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudACIONAMENTO.Name = "nudACIONAMENTO"
        Me.nudACIONAMENTO.Size = New System.Drawing.Size(65, 21)
        Me.nudACIONAMENTO.TabIndex = 5
        '
        'cboVERIFICACAO
        '
        Me.cboVERIFICACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVERIFICACAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboVERIFICACAO.FormattingEnabled = True
        Me.cboVERIFICACAO.Location = New System.Drawing.Point(162, 50)
        Me.cboVERIFICACAO.Name = "cboVERIFICACAO"
        Me.cboVERIFICACAO.Size = New System.Drawing.Size(211, 21)
        Me.cboVERIFICACAO.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(17, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Tipo de Verificação"
        '
        'cboESTADO
        '
        Me.cboESTADO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboESTADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboESTADO.FormattingEnabled = True
        Me.cboESTADO.Location = New System.Drawing.Point(162, 23)
        Me.cboESTADO.Name = "cboESTADO"
        Me.cboESTADO.Size = New System.Drawing.Size(211, 21)
        Me.cboESTADO.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(17, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Estado"
        '
        'txtPORTA
        '
        Me.txtPORTA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtPORTA.Location = New System.Drawing.Point(191, 82)
        Me.txtPORTA.MaxLength = 16
        Me.txtPORTA.Name = "txtPORTA"
        Me.txtPORTA.Size = New System.Drawing.Size(89, 21)
        Me.txtPORTA.TabIndex = 3
        '
        'txtCHAVE
        '
        Me.txtCHAVE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCHAVE.Location = New System.Drawing.Point(191, 109)
        Me.txtCHAVE.MaxLength = 15
        Me.txtCHAVE.Name = "txtCHAVE"
        Me.txtCHAVE.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtCHAVE.Size = New System.Drawing.Size(89, 21)
        Me.txtCHAVE.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(26, 117)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(143, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Chave de Comunicação"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(26, 90)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Porta TCP"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(26, 36)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Modelo"
        '
        'tcCONFIGS
        '
        Me.tcCONFIGS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcCONFIGS.Controls.Add(Me.tabGERAL)
        Me.tcCONFIGS.Controls.Add(Me.TabPage2)
        Me.tcCONFIGS.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tcCONFIGS.Location = New System.Drawing.Point(8, 50)
        Me.tcCONFIGS.Name = "tcCONFIGS"
        Me.tcCONFIGS.SelectedIndex = 0
        Me.tcCONFIGS.Size = New System.Drawing.Size(600, 476)
        Me.tcCONFIGS.TabIndex = 0
        '
        'btnENVIAR
        '
        Me.btnENVIAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnENVIAR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnENVIAR.FlatAppearance.BorderSize = 0
        Me.btnENVIAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnENVIAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnENVIAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnENVIAR.Image = My.Resources.Resources.enviar
        Me.btnENVIAR.Location = New System.Drawing.Point(394, 12)
        Me.btnENVIAR.Name = "btnENVIAR"
        Me.btnENVIAR.Size = New System.Drawing.Size(104, 32)
        Me.btnENVIAR.TabIndex = 1
        Me.btnENVIAR.TabStop = False
        Me.btnENVIAR.Text = "Enviar"
        Me.btnENVIAR.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnENVIAR.UseVisualStyleBackColor = True
        '
        'btnRECEBER
        '
        Me.btnRECEBER.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRECEBER.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRECEBER.FlatAppearance.BorderSize = 0
        Me.btnRECEBER.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnRECEBER.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnRECEBER.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRECEBER.Image = My.Resources.Resources.receber
        Me.btnRECEBER.Location = New System.Drawing.Point(504, 12)
        Me.btnRECEBER.Name = "btnRECEBER"
        Me.btnRECEBER.Size = New System.Drawing.Size(104, 32)
        Me.btnRECEBER.TabIndex = 2
        Me.btnRECEBER.TabStop = False
        Me.btnRECEBER.Text = "Receber"
        Me.btnRECEBER.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRECEBER.UseVisualStyleBackColor = True
        '
        'frmCONFIGURACOES
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(620, 572)
        Me.Controls.Add(Me.pnlCOMU)
        Me.Controls.Add(Me.btnENVIAR)
        Me.Controls.Add(Me.btnRECEBER)
        Me.Controls.Add(Me.tcCONFIGS)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmCONFIGURACOES"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações - Linha InBio e C3"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.dgvGRADE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCOMU.ResumeLayout(False)
        Me.tabGERAL.ResumeLayout(False)
        Me.tabGERAL.PerformLayout()
        Me.pnlPORTA.ResumeLayout(False)
        Me.pnlPORTA.PerformLayout()
        CType(Me.nudACIONAMENTO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcCONFIGS.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnCancelar As Secullum.ControlsNet.secBOTAO
    Friend WithEvents btnCONCLUIR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents pnlCOMUNICANDO As Secullum.ControlsNet.secPANEL
    Friend WithEvents btnCANCELAR_OP As Secullum.ControlsNet.secBOTAO
    Friend WithEvents prbCOMUNICANDO As System.Windows.Forms.ProgressBar
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents tabGERAL As System.Windows.Forms.TabPage
    Friend WithEvents tcCONFIGS As System.Windows.Forms.TabControl
    Friend WithEvents dgvGRADE As System.Windows.Forms.DataGridView
    Friend WithEvents btnENVIAR As Secullum.ControlsNet.secFLATBOTAO
    Friend WithEvents btnRECEBER As Secullum.ControlsNet.secFLATBOTAO
    Friend WithEvents lnkLISTAR_STATUS As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlCOMU As Secullum.ControlsNet.secPANEL
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtPORTA As Secullum.ControlsNet.secTEXT
    Friend WithEvents txtCHAVE As Secullum.ControlsNet.secTEXT
    Friend WithEvents lstPORTAS As System.Windows.Forms.ListBox
    Friend WithEvents pnlPORTA As Secullum.ControlsNet.secPANEL
    Friend WithEvents cboVERIFICACAO As Secullum.ControlsNet.secCOMBOBOX
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboESTADO As Secullum.ControlsNet.secCOMBOBOX
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Acionamento As System.Windows.Forms.Label
    Friend WithEvents nudACIONAMENTO As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtMODELO As Secullum.ControlsNet.secTEXT
    Friend WithEvents txtENDERECO_IP As Secullum.ControlsNet.secTEXT
    Friend WithEvents lblENDERECO_IP As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmENVIAR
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmENVIAR))
        Me.lblSUBTITULO = New System.Windows.Forms.Label()
        Me.lblEQUIPAMENTO = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.SecPANEL1 = New Secullum.ControlsNet.secPANEL()
        Me.lnkENVIAR_FUNCIONARIOS = New System.Windows.Forms.LinkLabel()
        Me.lnkENVIAR_DATA_HORA = New System.Windows.Forms.LinkLabel()
        Me.btnFECHAR = New Secullum.ControlsNet.secBOTAO()
        Me.pnlCOMUNICACAO = New Secullum.ControlsNet.secPANEL()
        Me.btnCANCELAR_COMUNICACAO = New Secullum.ControlsNet.secBOTAO()
        Me.prbPROC = New System.Windows.Forms.ProgressBar()
        Me.lblSTATUS_COMUNICACAO = New System.Windows.Forms.Label()
        Me.pnlSELECIONAR_DRIVE = New Secullum.ControlsNet.secPANEL()
        Me.cboDRIVE = New Secullum.ControlsNet.secCOMBOBOX()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnDRIVE_FECHAR = New Secullum.ControlsNet.secBOTAO()
        Me.btnDRIVE_OK = New Secullum.ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecPANEL1.SuspendLayout()
        Me.pnlCOMUNICACAO.SuspendLayout()
        Me.pnlSELECIONAR_DRIVE.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSUBTITULO
        '
        Me.lblSUBTITULO.AutoSize = True
        Me.lblSUBTITULO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSUBTITULO.Location = New System.Drawing.Point(156, 31)
        Me.lblSUBTITULO.Name = "lblSUBTITULO"
        Me.lblSUBTITULO.Size = New System.Drawing.Size(81, 13)
        Me.lblSUBTITULO.TabIndex = 1
        Me.lblSUBTITULO.Text = "Enviar dados"
        '
        'lblEQUIPAMENTO
        '
        Me.lblEQUIPAMENTO.AutoSize = True
        Me.lblEQUIPAMENTO.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEQUIPAMENTO.Location = New System.Drawing.Point(50, 26)
        Me.lblEQUIPAMENTO.Name = "lblEQUIPAMENTO"
        Me.lblEQUIPAMENTO.Size = New System.Drawing.Size(113, 18)
        Me.lblEQUIPAMENTO.TabIndex = 0
        Me.lblEQUIPAMENTO.Text = "#Biometrix |"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iEQUIPS
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 38
        Me.PictureBox1.TabStop = False
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.lnkENVIAR_FUNCIONARIOS)
        Me.SecPANEL1.Controls.Add(Me.lnkENVIAR_DATA_HORA)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 55)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(346, 113)
        Me.SecPANEL1.TabIndex = 2
        '
        'lnkENVIAR_FUNCIONARIOS
        '
        Me.lnkENVIAR_FUNCIONARIOS.AutoSize = True
        Me.lnkENVIAR_FUNCIONARIOS.Location = New System.Drawing.Point(25, 64)
        Me.lnkENVIAR_FUNCIONARIOS.Name = "lnkENVIAR_FUNCIONARIOS"
        Me.lnkENVIAR_FUNCIONARIOS.Size = New System.Drawing.Size(116, 13)
        Me.lnkENVIAR_FUNCIONARIOS.TabIndex = 1
        Me.lnkENVIAR_FUNCIONARIOS.TabStop = True
        Me.lnkENVIAR_FUNCIONARIOS.Text = "Enviar funcionários"
        '
        'lnkENVIAR_DATA_HORA
        '
        Me.lnkENVIAR_DATA_HORA.AutoSize = True
        Me.lnkENVIAR_DATA_HORA.Location = New System.Drawing.Point(25, 32)
        Me.lnkENVIAR_DATA_HORA.Name = "lnkENVIAR_DATA_HORA"
        Me.lnkENVIAR_DATA_HORA.Size = New System.Drawing.Size(113, 13)
        Me.lnkENVIAR_DATA_HORA.TabIndex = 0
        Me.lnkENVIAR_DATA_HORA.TabStop = True
        Me.lnkENVIAR_DATA_HORA.Text = "Enviar data e hora"
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR.Location = New System.Drawing.Point(274, 178)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR.TabIndex = 3
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'pnlCOMUNICACAO
        '
        Me.pnlCOMUNICACAO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlCOMUNICACAO.Controls.Add(Me.btnCANCELAR_COMUNICACAO)
        Me.pnlCOMUNICACAO.Controls.Add(Me.prbPROC)
        Me.pnlCOMUNICACAO.Controls.Add(Me.lblSTATUS_COMUNICACAO)
        Me.pnlCOMUNICACAO.Location = New System.Drawing.Point(189, 25)
        Me.pnlCOMUNICACAO.Name = "pnlCOMUNICACAO"
        Me.pnlCOMUNICACAO.Size = New System.Drawing.Size(305, 107)
        Me.pnlCOMUNICACAO.TabIndex = 39
        Me.pnlCOMUNICACAO.Visible = False
        '
        'btnCANCELAR_COMUNICACAO
        '
        Me.btnCANCELAR_COMUNICACAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCANCELAR_COMUNICACAO.Location = New System.Drawing.Point(109, 76)
        Me.btnCANCELAR_COMUNICACAO.Name = "btnCANCELAR_COMUNICACAO"
        Me.btnCANCELAR_COMUNICACAO.Size = New System.Drawing.Size(84, 20)
        Me.btnCANCELAR_COMUNICACAO.TabIndex = 2
        Me.btnCANCELAR_COMUNICACAO.Text = "Cancelar"
        Me.btnCANCELAR_COMUNICACAO.UseVisualStyleBackColor = True
        Me.btnCANCELAR_COMUNICACAO.Visible = False
        '
        'prbPROC
        '
        Me.prbPROC.Location = New System.Drawing.Point(31, 54)
        Me.prbPROC.MarqueeAnimationSpeed = 50
        Me.prbPROC.Name = "prbPROC"
        Me.prbPROC.Size = New System.Drawing.Size(245, 16)
        Me.prbPROC.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.prbPROC.TabIndex = 1
        '
        'lblSTATUS_COMUNICACAO
        '
        Me.lblSTATUS_COMUNICACAO.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTATUS_COMUNICACAO.Location = New System.Drawing.Point(3, 10)
        Me.lblSTATUS_COMUNICACAO.Name = "lblSTATUS_COMUNICACAO"
        Me.lblSTATUS_COMUNICACAO.Size = New System.Drawing.Size(299, 22)
        Me.lblSTATUS_COMUNICACAO.TabIndex = 0
        Me.lblSTATUS_COMUNICACAO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSELECIONAR_DRIVE
        '
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.cboDRIVE)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.Label3)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.Label2)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.btnDRIVE_FECHAR)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.btnDRIVE_OK)
        Me.pnlSELECIONAR_DRIVE.Location = New System.Drawing.Point(243, 12)
        Me.pnlSELECIONAR_DRIVE.Name = "pnlSELECIONAR_DRIVE"
        Me.pnlSELECIONAR_DRIVE.Size = New System.Drawing.Size(350, 100)
        Me.pnlSELECIONAR_DRIVE.TabIndex = 76
        Me.pnlSELECIONAR_DRIVE.Visible = False
        '
        'cboDRIVE
        '
        Me.cboDRIVE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDRIVE.FormattingEnabled = True
        Me.cboDRIVE.Location = New System.Drawing.Point(95, 36)
        Me.cboDRIVE.Name = "cboDRIVE"
        Me.cboDRIVE.Size = New System.Drawing.Size(241, 21)
        Me.cboDRIVE.TabIndex = 43
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(11, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(269, 13)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "Em qual dispositivo você deseja salvar?"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(11, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "Dispositivo"
        '
        'btnDRIVE_FECHAR
        '
        Me.btnDRIVE_FECHAR.Location = New System.Drawing.Point(104, 70)
        Me.btnDRIVE_FECHAR.Name = "btnDRIVE_FECHAR"
        Me.btnDRIVE_FECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnDRIVE_FECHAR.TabIndex = 1
        Me.btnDRIVE_FECHAR.Text = "Fechar"
        Me.btnDRIVE_FECHAR.UseVisualStyleBackColor = True
        '
        'btnDRIVE_OK
        '
        Me.btnDRIVE_OK.Location = New System.Drawing.Point(14, 70)
        Me.btnDRIVE_OK.Name = "btnDRIVE_OK"
        Me.btnDRIVE_OK.Size = New System.Drawing.Size(84, 20)
        Me.btnDRIVE_OK.TabIndex = 0
        Me.btnDRIVE_OK.Text = "OK"
        Me.btnDRIVE_OK.UseVisualStyleBackColor = True
        '
        'frmENVIAR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(370, 210)
        Me.Controls.Add(Me.pnlSELECIONAR_DRIVE)
        Me.Controls.Add(Me.pnlCOMUNICACAO)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.lblSUBTITULO)
        Me.Controls.Add(Me.lblEQUIPAMENTO)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmENVIAR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "#Linha Biometrix e Outros"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.pnlCOMUNICACAO.ResumeLayout(False)
        Me.pnlSELECIONAR_DRIVE.ResumeLayout(False)
        Me.pnlSELECIONAR_DRIVE.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSUBTITULO As System.Windows.Forms.Label
    Friend WithEvents lblEQUIPAMENTO As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents SecPANEL1 As Secullum.ControlsNet.secPANEL
    Friend WithEvents btnFECHAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents lnkENVIAR_DATA_HORA As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkENVIAR_FUNCIONARIOS As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlCOMUNICACAO As Secullum.ControlsNet.secPANEL
    Friend WithEvents btnCANCELAR_COMUNICACAO As Secullum.ControlsNet.secBOTAO
    Friend WithEvents prbPROC As System.Windows.Forms.ProgressBar
    Friend WithEvents lblSTATUS_COMUNICACAO As System.Windows.Forms.Label
    Friend WithEvents pnlSELECIONAR_DRIVE As Secullum.ControlsNet.secPANEL
    Friend WithEvents cboDRIVE As Secullum.ControlsNet.secCOMBOBOX
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnDRIVE_FECHAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents btnDRIVE_OK As Secullum.ControlsNet.secBOTAO
End Class

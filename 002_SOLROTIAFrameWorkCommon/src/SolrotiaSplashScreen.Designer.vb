<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class SolrotiaSplashScreen
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SolrotiaSplashScreen))
        Me.picTitle = New System.Windows.Forms.PictureBox()
        Me.picLogos = New System.Windows.Forms.PictureBox()
        Me.picSOLROTIA = New System.Windows.Forms.PictureBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.PanelSOLROTIAAdresse = New System.Windows.Forms.Panel()
        Me.lblWWW = New System.Windows.Forms.LinkLabel()
        Me.lblMail = New System.Windows.Forms.LinkLabel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.picBranchen = New System.Windows.Forms.PictureBox()
        Me.cmdRegister = New System.Windows.Forms.Button()
        Me.TimerAutoClose = New System.Windows.Forms.Timer(Me.components)
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLogos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSOLROTIA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSOLROTIAAdresse.SuspendLayout()
        Me.PanelMain.SuspendLayout()
        CType(Me.picBranchen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picTitle
        '
        Me.picTitle.BackColor = System.Drawing.Color.Transparent
        Me.picTitle.Image = CType(resources.GetObject("picTitle.Image"), System.Drawing.Image)
        Me.picTitle.Location = New System.Drawing.Point(170, 29)
        Me.picTitle.Name = "picTitle"
        Me.picTitle.Size = New System.Drawing.Size(408, 42)
        Me.picTitle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picTitle.TabIndex = 5
        Me.picTitle.TabStop = False
        '
        'picLogos
        '
        Me.picLogos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picLogos.Image = CType(resources.GetObject("picLogos.Image"), System.Drawing.Image)
        Me.picLogos.Location = New System.Drawing.Point(442, 3)
        Me.picLogos.Name = "picLogos"
        Me.picLogos.Size = New System.Drawing.Size(96, 120)
        Me.picLogos.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picLogos.TabIndex = 1
        Me.picLogos.TabStop = False
        '
        'picSOLROTIA
        '
        Me.picSOLROTIA.BackColor = System.Drawing.Color.Transparent
        Me.picSOLROTIA.Image = CType(resources.GetObject("picSOLROTIA.Image"), System.Drawing.Image)
        Me.picSOLROTIA.Location = New System.Drawing.Point(251, 364)
        Me.picSOLROTIA.Name = "picSOLROTIA"
        Me.picSOLROTIA.Size = New System.Drawing.Size(145, 50)
        Me.picSOLROTIA.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picSOLROTIA.TabIndex = 2
        Me.picSOLROTIA.TabStop = False
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription.ForeColor = System.Drawing.Color.White
        Me.lblDescription.Location = New System.Drawing.Point(411, 71)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(130, 55)
        Me.lblDescription.TabIndex = 10
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.ForeColor = System.Drawing.Color.White
        Me.lblVersion.Location = New System.Drawing.Point(411, 106)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(129, 17)
        Me.lblVersion.TabIndex = 11
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.ForeColor = System.Drawing.Color.White
        Me.cmdClose.Location = New System.Drawing.Point(411, 495)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(128, 28)
        Me.cmdClose.TabIndex = 12
        Me.cmdClose.Text = "OK"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'PanelSOLROTIAAdresse
        '
        Me.PanelSOLROTIAAdresse.BackColor = System.Drawing.Color.Transparent
        Me.PanelSOLROTIAAdresse.BackgroundImage = CType(resources.GetObject("PanelSOLROTIAAdresse.BackgroundImage"), System.Drawing.Image)
        Me.PanelSOLROTIAAdresse.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PanelSOLROTIAAdresse.Controls.Add(Me.lblWWW)
        Me.PanelSOLROTIAAdresse.Controls.Add(Me.lblMail)
        Me.PanelSOLROTIAAdresse.Controls.Add(Me.Label7)
        Me.PanelSOLROTIAAdresse.Controls.Add(Me.Label6)
        Me.PanelSOLROTIAAdresse.Controls.Add(Me.Label5)
        Me.PanelSOLROTIAAdresse.Controls.Add(Me.Label3)
        Me.PanelSOLROTIAAdresse.Controls.Add(Me.Label2)
        Me.PanelSOLROTIAAdresse.Controls.Add(Me.Label1)
        Me.PanelSOLROTIAAdresse.Location = New System.Drawing.Point(8, 515)
        Me.PanelSOLROTIAAdresse.Name = "PanelSOLROTIAAdresse"
        Me.PanelSOLROTIAAdresse.Size = New System.Drawing.Size(532, 25)
        Me.PanelSOLROTIAAdresse.TabIndex = 13
        '
        'lblWWW
        '
        Me.lblWWW.ActiveLinkColor = System.Drawing.Color.White
        Me.lblWWW.ForeColor = System.Drawing.Color.White
        Me.lblWWW.Location = New System.Drawing.Point(436, 8)
        Me.lblWWW.Name = "lblWWW"
        Me.lblWWW.Size = New System.Drawing.Size(56, 14)
        Me.lblWWW.TabIndex = 7
        Me.lblWWW.TabStop = True
        Me.lblWWW.Text = "www.vendor.example"
        Me.lblWWW.VisitedLinkColor = System.Drawing.Color.White
        '
        'lblMail
        '
        Me.lblMail.ActiveLinkColor = System.Drawing.Color.White
        Me.lblMail.ForeColor = System.Drawing.Color.White
        Me.lblMail.Location = New System.Drawing.Point(201, 8)
        Me.lblMail.Name = "lblMail"
        Me.lblMail.Size = New System.Drawing.Size(169, 14)
        Me.lblMail.TabIndex = 6
        Me.lblMail.TabStop = True
        Me.lblMail.Text = "support@vendor.example"
        Me.lblMail.VisitedLinkColor = System.Drawing.Color.White
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(174, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(26, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "E-mail:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(348, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Home Page:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(126, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "0000"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(99, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "XX"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(68, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "CH-"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(7, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Musterort"
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.picBranchen)
        Me.PanelMain.Controls.Add(Me.cmdRegister)
        Me.PanelMain.Controls.Add(Me.PanelSOLROTIAAdresse)
        Me.PanelMain.Controls.Add(Me.cmdClose)
        Me.PanelMain.Controls.Add(Me.lblVersion)
        Me.PanelMain.Controls.Add(Me.lblDescription)
        Me.PanelMain.Controls.Add(Me.picSOLROTIA)
        Me.PanelMain.Controls.Add(Me.picLogos)
        Me.PanelMain.Controls.Add(Me.picTitle)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Margin = New System.Windows.Forms.Padding(3)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(550, 545)
        Me.PanelMain.TabIndex = 1
        '
        'picBranchen
        '
        Me.picBranchen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.picBranchen.BackColor = System.Drawing.Color.Transparent
        Me.picBranchen.Location = New System.Drawing.Point(8, 361)
        Me.picBranchen.Name = "picBranchen"
        Me.picBranchen.Size = New System.Drawing.Size(254, 48)
        Me.picBranchen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBranchen.TabIndex = 14
        Me.picBranchen.TabStop = False
        '
        'cmdRegister
        '
        Me.cmdRegister.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRegister.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(181, Byte), Integer))
        Me.cmdRegister.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdRegister.ForeColor = System.Drawing.Color.White
        Me.cmdRegister.Location = New System.Drawing.Point(411, 461)
        Me.cmdRegister.Name = "cmdRegister"
        Me.cmdRegister.Size = New System.Drawing.Size(128, 28)
        Me.cmdRegister.TabIndex = 13
        Me.cmdRegister.Text = "Registrierung"
        Me.cmdRegister.UseVisualStyleBackColor = False
        '
        'TimerAutoClose
        '
        '
        'SolrotiaSplashScreen
        '
        Me.AllowTransparency = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(550, 545)
        Me.Controls.Add(Me.PanelMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.picTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLogos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSOLROTIA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSOLROTIAAdresse.ResumeLayout(False)
        Me.PanelSOLROTIAAdresse.PerformLayout()
        Me.PanelMain.ResumeLayout(False)
        CType(Me.picBranchen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents picTitle As System.Windows.Forms.PictureBox
    Private WithEvents picLogos As System.Windows.Forms.PictureBox
    Private WithEvents picSOLROTIA As System.Windows.Forms.PictureBox
    Private WithEvents lblDescription As System.Windows.Forms.Label
    Private WithEvents lblVersion As System.Windows.Forms.Label
    Private WithEvents cmdClose As System.Windows.Forms.Button
    Private WithEvents PanelSOLROTIAAdresse As System.Windows.Forms.Panel
    Private WithEvents lblWWW As System.Windows.Forms.LinkLabel
    Private WithEvents lblMail As System.Windows.Forms.LinkLabel
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelMain As System.Windows.Forms.Panel
    Private WithEvents picBranchen As System.Windows.Forms.PictureBox
    Private WithEvents cmdRegister As System.Windows.Forms.Button
    Friend WithEvents TimerAutoClose As System.Windows.Forms.Timer
End Class

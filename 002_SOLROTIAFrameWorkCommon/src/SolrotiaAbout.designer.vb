<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SolrotiaAbout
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SolrotiaAbout))
        Me.fraÜberschrift = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblTitelÜberschrift = New System.Windows.Forms.Label()
        Me.lblFirma = New System.Windows.Forms.Label()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblTitel = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblProdukt = New System.Windows.Forms.Label()
        Me.lblMarke = New System.Windows.Forms.Label()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.WebsiteLabel = New System.Windows.Forms.LinkLabel()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblEMail = New System.Windows.Forms.LinkLabel()
        Me.lblBeschreibung = New System.Windows.Forms.Label()
        Me.fraÜberschrift.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fraÜberschrift
        '
        Me.fraÜberschrift.BackColor = System.Drawing.SystemColors.Highlight
        Me.fraÜberschrift.Controls.Add(Me.PictureBox1)
        Me.fraÜberschrift.Controls.Add(Me.lblTitelÜberschrift)
        Me.fraÜberschrift.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraÜberschrift.Dock = System.Windows.Forms.DockStyle.Top
        Me.fraÜberschrift.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraÜberschrift.Location = New System.Drawing.Point(0, 0)
        Me.fraÜberschrift.Name = "fraÜberschrift"
        Me.fraÜberschrift.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraÜberschrift.Size = New System.Drawing.Size(458, 61)
        Me.fraÜberschrift.TabIndex = 19
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.SOLROTIA.FrameWork.Common.My.Resources.Resources.SymbolKlein
        Me.PictureBox1.Location = New System.Drawing.Point(4, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 26
        Me.PictureBox1.TabStop = False
        '
        'lblTitelÜberschrift
        '
        Me.lblTitelÜberschrift.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblTitelÜberschrift.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitelÜberschrift.Font = New System.Drawing.Font("Arial", 20.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitelÜberschrift.ForeColor = System.Drawing.Color.Navy
        Me.lblTitelÜberschrift.Location = New System.Drawing.Point(62, 15)
        Me.lblTitelÜberschrift.Name = "lblTitelÜberschrift"
        Me.lblTitelÜberschrift.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitelÜberschrift.Size = New System.Drawing.Size(271, 39)
        Me.lblTitelÜberschrift.TabIndex = 18
        Me.lblTitelÜberschrift.Text = "Über"
        '
        'lblFirma
        '
        Me.lblFirma.AutoSize = True
        Me.lblFirma.BackColor = System.Drawing.SystemColors.Control
        Me.lblFirma.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblFirma.Location = New System.Drawing.Point(31, 275)
        Me.lblFirma.Name = "lblFirma"
        Me.lblFirma.Size = New System.Drawing.Size(41, 22)
        Me.lblFirma.TabIndex = 25
        Me.lblFirma.Text = "SOLROTIA"
        '
        'lblCopyright
        '
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.BackColor = System.Drawing.SystemColors.Control
        Me.lblCopyright.Location = New System.Drawing.Point(31, 297)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(28, 13)
        Me.lblCopyright.TabIndex = 24
        Me.lblCopyright.Text = "xxxx"
        '
        'lblTitel
        '
        Me.lblTitel.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitel.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitel.Location = New System.Drawing.Point(31, 99)
        Me.lblTitel.Name = "lblTitel"
        Me.lblTitel.Size = New System.Drawing.Size(246, 23)
        Me.lblTitel.TabIndex = 20
        Me.lblTitel.Text = "Titel"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.BackColor = System.Drawing.SystemColors.Control
        Me.lblVersion.Location = New System.Drawing.Point(31, 167)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(33, 13)
        Me.lblVersion.TabIndex = 23
        Me.lblVersion.Text = "xxxx"
        '
        'lblProdukt
        '
        Me.lblProdukt.AutoSize = True
        Me.lblProdukt.BackColor = System.Drawing.SystemColors.Control
        Me.lblProdukt.Location = New System.Drawing.Point(31, 126)
        Me.lblProdukt.Name = "lblProdukt"
        Me.lblProdukt.Size = New System.Drawing.Size(33, 13)
        Me.lblProdukt.TabIndex = 23
        Me.lblProdukt.Text = "xxxx"
        '
        'lblMarke
        '
        Me.lblMarke.AutoSize = True
        Me.lblMarke.BackColor = System.Drawing.SystemColors.Control
        Me.lblMarke.Location = New System.Drawing.Point(31, 153)
        Me.lblMarke.Name = "lblMarke"
        Me.lblMarke.Size = New System.Drawing.Size(33, 13)
        Me.lblMarke.TabIndex = 23
        Me.lblMarke.Text = "xxxx"
        '
        'WebBrowser1
        '
        Me.WebBrowser1.AllowNavigation = False
        Me.WebBrowser1.AllowWebBrowserDrop = False
        Me.WebBrowser1.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 307)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(458, 167)
        Me.WebBrowser1.TabIndex = 41
        Me.WebBrowser1.WebBrowserShortcutsEnabled = False
        '
        'WebsiteLabel
        '
        Me.WebsiteLabel.AutoSize = True
        Me.WebsiteLabel.Location = New System.Drawing.Point(347, 297)
        Me.WebsiteLabel.Name = "WebsiteLabel"
        Me.WebsiteLabel.Size = New System.Drawing.Size(36, 13)
        Me.WebsiteLabel.TabIndex = 42
        Me.WebsiteLabel.TabStop = True
        Me.WebsiteLabel.Text = "LinkLabel1"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(362, 481)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 43
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lblEMail
        '
        Me.lblEMail.AutoSize = True
        Me.lblEMail.Location = New System.Drawing.Point(347, 275)
        Me.lblEMail.Name = "lblEMail"
        Me.lblEMail.Size = New System.Drawing.Size(36, 13)
        Me.lblEMail.TabIndex = 42
        Me.lblEMail.TabStop = True
        Me.lblEMail.Text = "LinkLabel1"
        '
        'lblBeschreibung
        '
        Me.lblBeschreibung.AutoSize = True
        Me.lblBeschreibung.BackColor = System.Drawing.SystemColors.Control
        Me.lblBeschreibung.Location = New System.Drawing.Point(31, 193)
        Me.lblBeschreibung.Name = "lblBeschreibung"
        Me.lblBeschreibung.Size = New System.Drawing.Size(28, 13)
        Me.lblBeschreibung.TabIndex = 23
        Me.lblBeschreibung.Text = "xxxx"
        '
        'SolrotiaAbout
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(458, 506)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblEMail)
        Me.Controls.Add(Me.WebsiteLabel)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.fraÜberschrift)
        Me.Controls.Add(Me.lblFirma)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lblBeschreibung)
        Me.Controls.Add(Me.lblTitel)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblProdukt)
        Me.Controls.Add(Me.lblMarke)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Enabled = True
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(187, 177)
        Me.MaximizeBox = True
        Me.MaximumSize = New System.Drawing.Size(1024, 768)
        Me.MinimizeBox = True
        Me.MinimumSize = New System.Drawing.Size(234, 274)
        Me.Name = "SolrotiaAbout"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Über"
        Me.TopMost = False
        Me.fraÜberschrift.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fraÜberschrift As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitelÜberschrift As System.Windows.Forms.Label
    Friend WithEvents lblFirma As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblTitel As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblProdukt As System.Windows.Forms.Label
    Friend WithEvents lblMarke As System.Windows.Forms.Label
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents WebsiteLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblEMail As System.Windows.Forms.LinkLabel
    Friend WithEvents lblBeschreibung As System.Windows.Forms.Label
End Class

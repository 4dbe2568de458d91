<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class Register
    ''' <summary>
    ''' Required designer variable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.lblRequestcode = New System.Windows.Forms.Label()
        Me.lblApplication = New System.Windows.Forms.Label()
        Me.lblLicenseUsed = New System.Windows.Forms.Label()
        Me.lblRegisterOnline = New System.Windows.Forms.Label()
        Me.cmdRegisterOnline = New System.Windows.Forms.Button()
        Me.txtSN = New System.Windows.Forms.TextBox()
        Me.txtKey1 = New System.Windows.Forms.TextBox()
        Me.txtApp = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        ' 
        ' cmdOK
        ' 
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(332, 228)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "OK"
        ' 
        ' cmdCancel
        ' 
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(416, 228)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        ' 
        ' lblLicense
        ' 
        Me.lblLicense.AutoSize = True
        Me.lblLicense.Location = New System.Drawing.Point(12, 9)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(62, 13)
        Me.lblLicense.TabIndex = 7
        Me.lblLicense.Text = "_TXT_LIC_"
        ' 
        ' lblRequestcode
        ' 
        Me.lblRequestcode.AutoSize = True
        Me.lblRequestcode.Location = New System.Drawing.Point(12, 35)
        Me.lblRequestcode.Name = "lblRequestcode"
        Me.lblRequestcode.Size = New System.Drawing.Size(78, 13)
        Me.lblRequestcode.TabIndex = 8
        Me.lblRequestcode.Text = "_TXT_REQCO_"
        ' 
        ' lblApplication
        ' 
        Me.lblApplication.AutoSize = True
        Me.lblApplication.Location = New System.Drawing.Point(12, 61)
        Me.lblApplication.Name = "lblApplication"
        Me.lblApplication.Size = New System.Drawing.Size(71, 13)
        Me.lblApplication.TabIndex = 9
        Me.lblApplication.Text = "_TXT_APPL_"
        ' 
        ' lblLicenseUsed
        ' 
        Me.lblLicenseUsed.AutoSize = True
        Me.lblLicenseUsed.Location = New System.Drawing.Point(12, 87)
        Me.lblLicenseUsed.Name = "lblLicenseUsed"
        Me.lblLicenseUsed.Size = New System.Drawing.Size(77, 26)
        Me.lblLicenseUsed.TabIndex = 10
        Me.lblLicenseUsed.Text = "_TXT_LICEN_USED_"
        Me.lblLicenseUsed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ' 
        ' lblRegisterOnline
        ' 
        Me.lblRegisterOnline.AutoSize = True
        Me.lblRegisterOnline.Location = New System.Drawing.Point(12, 160)
        Me.lblRegisterOnline.Name = "lblRegisterOnline"
        Me.lblRegisterOnline.Size = New System.Drawing.Size(81, 13)
        Me.lblRegisterOnline.TabIndex = 12
        Me.lblRegisterOnline.Text = "_TXT_REG_ON_"
        ' 
        ' cmdRegisterOnline
        ' 
        Me.cmdRegisterOnline.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRegisterOnline.Location = New System.Drawing.Point(332, 155)
        Me.cmdRegisterOnline.Name = "cmdRegisterOnline"
        Me.cmdRegisterOnline.Size = New System.Drawing.Size(159, 23)
        Me.cmdRegisterOnline.TabIndex = 13
        Me.cmdRegisterOnline.Text = "Register online"
        ' 
        ' txtSN
        ' 
        Me.txtSN.Location = New System.Drawing.Point(95, 6)
        Me.txtSN.Name = "txtSN"
        Me.txtSN.Size = New System.Drawing.Size(396, 20)
        Me.txtSN.TabIndex = 14
        ' 
        ' txtKey1
        ' 
        Me.txtKey1.Location = New System.Drawing.Point(95, 32)
        Me.txtKey1.Name = "txtKey1"
        Me.txtKey1.Size = New System.Drawing.Size(396, 20)
        Me.txtKey1.TabIndex = 15
        ' 
        ' txtApp
        ' 
        Me.txtApp.Location = New System.Drawing.Point(95, 58)
        Me.txtApp.Name = "txtApp"
        Me.txtApp.Size = New System.Drawing.Size(396, 20)
        Me.txtApp.TabIndex = 16
        ' 
        ' Register
        ' 
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(503, 258)
        Me.Controls.Add(Me.txtApp)
        Me.Controls.Add(Me.txtKey1)
        Me.Controls.Add(Me.txtSN)
        Me.Controls.Add(Me.cmdRegisterOnline)
        Me.Controls.Add(Me.lblRegisterOnline)
        Me.Controls.Add(Me.lblLicenseUsed)
        Me.Controls.Add(Me.lblApplication)
        Me.Controls.Add(Me.lblRequestcode)
        Me.Controls.Add(Me.lblLicense)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Register"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lic~ng"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

#End Region

    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents lblLicense As System.Windows.Forms.Label
    Private WithEvents lblRequestcode As System.Windows.Forms.Label
    Private WithEvents lblApplication As System.Windows.Forms.Label
    Private WithEvents lblLicenseUsed As System.Windows.Forms.Label
    Private WithEvents lblRegisterOnline As System.Windows.Forms.Label
    Private WithEvents cmdRegisterOnline As System.Windows.Forms.Button
    Private WithEvents txtSN As System.Windows.Forms.TextBox
    Private WithEvents txtKey1 As System.Windows.Forms.TextBox
    Private WithEvents txtApp As System.Windows.Forms.TextBox
End Class

' Shows a license registration dialog with localized labels and text boxes for serial, key and
' application. The License property setter fills those boxes from whatever license it is given.
' Clicking register online builds a new License from the boxes and assigns it back through the
' same setter. OK and Cancel only set DialogResult.
Imports System.Globalization

Partial Friend NotInheritable Class Register
    Inherits Form

#Region "Constructor"

    Public Sub New(license As License, cultureInfo As CultureInfo)
        InitializeComponent()

        Me.License = license

        Me.lblRegisterOnline.Text = License.Resources.GetString(cultureInfo, "LIC_FORM_TXT_REG_ON_")
        Me.lblLicense.Text = License.Resources.GetString(cultureInfo, "LIC_FORM_TXT_LIC_")
        Me.lblRequestcode.Text = License.Resources.GetString(cultureInfo, "LIC_FORM_TXT_REQCO_")
        Me.lblApplication.Text = License.Resources.GetString(cultureInfo, "LIC_FORM_TXT_APPL_")
        Me.lblLicenseUsed.Text = License.Resources.GetString(cultureInfo, "LIC_FORM_TXT_LICEN_USED_")

        ' This clearing runs after the setter, so the boxes always start empty.
        Me.txtSN.Text = ""
        Me.txtKey1.Text = ""
        Me.txtApp.Text = ""
    End Sub

#End Region

#Region "Event to Register"

    Private Sub cmdRegisterOnline_Click(sender As Object, e As EventArgs) Handles cmdRegisterOnline.Click
        Dim newLicense As New License(Me.txtSN.Text, Me.txtKey1.Text, Me.txtApp.Text)
        Me.txtSN.Text = ""
        Me.txtKey1.Text = ""
        Me.txtApp.Text = ""
        ' Going through the property refills the boxes when the new license qualifies; otherwise
        ' they stay empty.
        Me.License = newLicense

    End Sub

#End Region

#Region "Event OK-and-Cancel"

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

#End Region

#Region "Properties"

    Private m_license As License
    Public Property License() As License
        Get
            Return m_license
        End Get
        Set(value As License)
            m_license = value

            ' A trial license always shows its key. Any other license shows its key only if
            ' Remaining is at least 0, so with Remaining -1 the boxes are left untouched.
            If m_license.LicenseType = License.LicenseTypeEnum.Trial OrElse m_license.Remaining >= 0 Then
                Me.txtKey1.Text = m_license.GetKey(1)
                ' Serial and application are shown only for non-trial licenses.
                If m_license.LicenseType <> License.LicenseTypeEnum.Trial Then
                    Me.txtSN.Text = m_license.SN
                    Me.txtApp.Text = m_license.Application
                End If
            End If
        End Set
    End Property

#End Region
End Class

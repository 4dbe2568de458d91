Imports System.Globalization
Imports System.Net

''' <summary>
''' A licence of one application. Only the licence server's answer makes it valid: the
''' constructor registers online, and without a valid answer the licence stays unlicensed with
''' Remaining below 0.
''' </summary>
Public Class License

    Public Enum LicenseTypeEnum
        Trial
    End Enum

    Private _sn As String
    Private _key As String
    Private _application As String
    Private _licenseType As LicenseTypeEnum
    Private _remaining As Integer = -1
    Private _confirmed As Boolean

    Public Sub New(ByVal sn As String, ByVal key As String, ByVal app As String)
        _sn = sn
        _key = key
        _application = app
        RegisterOnline()
    End Sub

#Region "Properties"

    Public ReadOnly Property SN As String
        Get
            Return _sn
        End Get
    End Property

    ''' <summary>
    ''' The application the licence is for; Application reads the same value.
    ''' </summary>
    Public Property ApplicationId As String
        Get
            Return _application
        End Get
        Set(value As String)
            _application = value
        End Set
    End Property

    Public ReadOnly Property Application As String
        Get
            Return _application
        End Get
    End Property

    Public ReadOnly Property LicenseType As LicenseTypeEnum
        Get
            Return _licenseType
        End Get
    End Property

    ''' <summary>
    ''' Days left as the server gave them; below 0 while no valid answer came.
    ''' </summary>
    Public ReadOnly Property Remaining As Integer
        Get
            Return _remaining
        End Get
    End Property

    Public Function GetKey(ByVal index As Integer) As String
        Return If(index = 1, _key, String.Empty)
    End Function

#End Region

#Region "Register"

    ''' <summary>
    ''' Shows the Register dialog owned by the caller's window. True only when OK is pressed on a
    ''' licence the server confirmed; that licence is taken over then.
    ''' </summary>
    Public Function Register(ByVal cultureInfo As CultureInfo, ByVal owner As Object) As Boolean
        Using frm As New Global.SOLROTIA.FrameWork.Common.Register(Me, cultureInfo)
            If frm.ShowDialog(GetWindowFromOwner(owner)) <> DialogResult.OK Then Return False
            Dim registered As License = frm.License
            If Not registered._confirmed Then
                MessageBox.Show(GetResLang(Function() My.Resources.Language.License_Register_Failed, cultureInfo))
                Return False
            End If
            _sn = registered._sn
            _key = registered._key
            _application = registered._application
            _licenseType = registered._licenseType
            _remaining = registered._remaining
            _confirmed = True
            MessageBox.Show(GetResLang(Function() My.Resources.Language.License_Register_Ok, cultureInfo))
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Sends serial number, key and application to the licence server. Its answer
    ''' "OK;type;remaining" confirms the licence; any other answer or a failure leaves it
    ''' unlicensed.
    ''' </summary>
    Private Sub RegisterOnline()
        Dim answer As String
        Try
            Using client As New WebClient()
                Dim values As New Specialized.NameValueCollection From {{"sn", _sn}, {"key", _key}, {"app", _application}}
                answer = Text.Encoding.UTF8.GetString(client.UploadValues(My.Settings.LicenseServer, "POST", values))
            End Using
        Catch ex As WebException
            Return
        End Try
        Dim parts As String() = answer.Trim().Split(";"c)
        Dim remaining As Integer
        Dim type As Integer
        If parts.Length = 3 AndAlso parts(0) = "OK" AndAlso Integer.TryParse(parts(1), type) AndAlso Integer.TryParse(parts(2), remaining) AndAlso remaining >= 0 Then
            _licenseType = CType(type, LicenseTypeEnum)
            _remaining = remaining
            _confirmed = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The licence texts of the Language resources.
    ''' </summary>
    Public NotInheritable Class Resources

        Private Sub New()
        End Sub

        Public Shared Function GetString(ByVal cultureInfo As CultureInfo, ByVal key As String) As String
            Return My.Resources.Language.ResourceManager.GetString(key, cultureInfo)
        End Function

    End Class

End Class

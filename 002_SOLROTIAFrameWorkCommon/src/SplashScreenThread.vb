' Shows the splash form on a separate thread with its own message loop, so the caller keeps
' running; the form's CloseForm event ends that loop.
Imports System.Threading

Friend Class SplashScreenThread
    Private WithEvents _frm As SolrotiaSplashScreen
    Private _thread As Thread
    Public Sub Show(ByVal title As String, ByVal description As String, ByVal version As String, ByVal copyright As String, ByVal secondsForShow As Integer, ByVal secondsToClose As Integer, ByVal register As Boolean, ByVal cultureInfo As System.Globalization.CultureInfo, ByVal lic As License, ByVal owner As Object)
        If cultureInfo Is Nothing Then cultureInfo = Tools.CultureInfoFromExecutingAssembly()
        _frm = New SolrotiaSplashScreen(title, description, version, copyright, secondsForShow, secondsToClose, register, cultureInfo, lic, True, GetWindowFromOwner(owner))
        _thread = New Thread(AddressOf ShowSplashScreen)
        _thread.IsBackground = True
        _thread.Start()
    End Sub

    Private Sub ShowSplashScreen()
        _frm.Show()
        ' Made foreground once the form is up, so the process stays alive while the splash is
        ' shown.
        _thread.IsBackground = False
        ' Runs without a main form, so it returns only when ExitThread is called in Stop_Thread.
        Application.Run()
    End Sub

    Private Sub Stop_Thread() Handles _frm.CloseForm
        _thread = Nothing
        System.Windows.Forms.Application.ExitThread()
    End Sub

End Class

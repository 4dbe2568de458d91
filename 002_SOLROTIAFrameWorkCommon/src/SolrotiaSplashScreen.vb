' Shows a splash window with a description, a version, an optional register button and link labels
' that open a mail client or a web page through the Apps helpers. The constructor checks the
' timing arguments, fills the caption and labels, and decides from secondsForShow and
' secondsToClose whether to start TimerAutoClose. When the splash shares the caller's thread, it
' pumps pending messages with Application.DoEvents.
Imports System.Threading
Imports SOLROTIA.FrameWork.Common.Dbc

Partial Friend NotInheritable Class SolrotiaSplashScreen
    Public Event CloseForm(ByVal sender As Object, ByVal e As EventArgs)

    Private ReadOnly _secondsForShow As Integer
    Private _secondsToClose As Integer
    Private ReadOnly _owner As IWin32Window
    Private ReadOnly _registerVisible As Boolean
    Private ReadOnly _lic As License
    Private ReadOnly _cultureInfo As Globalization.CultureInfo
    Private _showTimer As System.Timers.Timer
    Private _closeTimer As System.Timers.Timer

    Public Sub New(ByVal title As String, ByVal description As String, ByVal version As String, ByVal copyright As String,
                   ByVal secondsForShow As Integer, ByVal secondsToClose As Integer,
                   ByVal registerVisible As Boolean, ByVal cultureInfo As System.Globalization.CultureInfo, ByRef lic As License,
                   ByVal runInThread As Boolean, ByVal owner As IWin32Window)

        ' Both checks run before InitializeComponent, so a missing culture or license stops
        ' construction before any control is created.
        DbcAssertArgumentNotNull(cultureInfo, "cultureInfo")
        DbcAssertArgumentNotNull(lic, "lic")

        '
        ' This call is required by the Windows Form Designer.
        '
        InitializeComponent()

        Me._secondsForShow = secondsForShow

        ' Accepted values are any positive number of seconds, 0, or -1 (Timeout.Infinite); any
        ' other negative number fails the assertion.
        DbcAssert((Me._secondsForShow > 0) OrElse (Me._secondsForShow = Timeout.Infinite) OrElse (Me._secondsForShow = 0),
                  "SecondForShow muss Zahl sein oder -1 für Infinite oder 0")

        Me._secondsToClose = secondsToClose
        Me._registerVisible = registerVisible
        Me._owner = owner
        Me._lic = lic
        Me._cultureInfo = cultureInfo

        ' The close time must be below the show time unless the show time is 0, negative or
        ' Integer.MaxValue; for example show 5 with close 3 passes, show 5 with close 7 fails.
        DbcAssert((Me._secondsToClose < Me._secondsForShow) OrElse (Me._secondsForShow <= 0) OrElse (Me._secondsForShow = Integer.MaxValue),
                  "Me._secondsToClose < Me._secondsForShow")

        '[ FormWindow Title ]
        If (Not (String.IsNullOrEmpty(version))) Then
            Me.Text = $"Splashscreen { version}"
        Else
            Me.Text = "Splashscreen"
        End If

        '[ Labels ]
        Me.lblDescription.Text = description
        ' A version "1.2" becomes "v1.2"; without a version the label is left empty.
        Me.lblVersion.Text = If(Not String.IsNullOrEmpty(version), $"v{ version }", "")

        '[ Register Button ]
        'deaktiviert am 22.01.2014
        Me.cmdRegister.Visible = registerVisible

        ' Timeout.Infinite is -1 and already meets the first test; Integer.MaxValue is also
        ' treated as endless, so none of these values starts a timer.
        If (Me._secondsForShow <= 0) OrElse (Me._secondsForShow = Integer.MaxValue) OrElse (Me._secondsForShow = Timeout.Infinite) Then
            '[ Kein Timer ]
            If (Not runInThread) Then
                ' Lets the form handle pending messages, such as painting, while it runs on the
                ' caller's thread.
                Application.DoEvents()
            End If
        ElseIf (Me._secondsForShow < Me._secondsToClose) Then
        Else
            '[ Timer setzen ]
            Me.TimerAutoClose.Interval = Me._secondsForShow * 1000
            ' This branch is reached only for a positive, finite show time at least as large as
            ' the close time; the interval is in milliseconds, so 5 seconds give 5000.
            AddHandler Me.TimerAutoClose.Tick, AddressOf Me.TimerAutoClose_Tick
            Me.TimerAutoClose.Start()
            If (Not runInThread) Then
                Application.DoEvents()
            End If
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub lblMail_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblMail.LinkClicked
        Apps.gf_Mail(String.Concat("mailto://", Me.lblMail.Text))
    End Sub

    Private Sub lblWWW_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblWWW.LinkClicked
        ' A False result from Apps.gf_WWWUrlAufrufen is reported to the user in a message box.
        If (Not (Apps.gf_WWWUrlAufrufen(Me.lblWWW.Text))) Then
            MsgBox("Internet nicht verfügbar.")
        End If
    End Sub

    Private Sub OnControlEvent1(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub OnControlEvent2(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub OnControlEvent3(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub OnControlEvent4(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Uses the same mail helper as the mail link, but with a fixed support address.
    ''' </summary>
    Private Sub SendHotlineMail()
        Apps.gf_Mail("mailto://support@vendor.example")
    End Sub

    Private Sub OpenHomepage()
        If (Not (Apps.gf_WWWUrlAufrufen("http://www.vendor.example"))) Then
            MsgBox("Internet nicht verfügbar.")
        End If
    End Sub

    Private Sub ShowTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
    End Sub

    Private Function CreateTextImage(ByVal text As String, Optional ByVal width As Integer = 400, Optional ByVal fontSize As Double = 6, Optional ByVal offset As Integer = 0) As Bitmap
        Return Nothing
    End Function

    Private Sub TimerAutoClose_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
End Class

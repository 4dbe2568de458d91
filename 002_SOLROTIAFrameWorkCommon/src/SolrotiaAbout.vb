' An about dialog that is filled from its constructor arguments and from application-level values:
' the program name, a mail address and a web address. The constructor fixes the window size and
' icon, then fills the labels. It hides the company and product labels when they are blank, and it
' loads HTML into the embedded browser. Both link labels launch their target through StartProcess
' and dispose the returned process at once. The OK button only closes the form.
Imports Microsoft.VisualBasic.ApplicationServices

Friend NotInheritable Class SolrotiaAbout

    ''' <summary>
    ''' Erzeugt ein neues Fenster
    ''' </summary>
    ''' <param name="titel">Anzuzeigender Titel</param>
    ''' <param name="version">Anzuzeigende Versionsnummer</param>
    ''' <param name="copyright">Angabe der Copyrights</param>
    ''' <param name="firma">Name der zuständigen Firma</param>
    ''' <param name="beschreibung">Detailierte Beschreibung</param>
    ''' <param name="produkt">Produkt aus welchen es entstammt</param>
    ''' <param name="marke">Markenname</param>
    ''' <param name="infotextHtml">Infotext als HTML Format</param>
    Public Sub New(ByVal titel As String, _
                   ByVal version As String, _
                   ByVal copyright As String, _
                   ByVal firma As String, _
                   ByVal beschreibung As String, _
                   ByVal produkt As String, _
                   ByVal marke As String, _
                   ByVal infotextHtml As String)


        ' Für InitializeComponent() erforderlich.
        InitializeComponent()


        ' BUG 2307: Fenstergrößen angepasst
        Height = 578
        Width = 466

        ' Smartes Icon (funktioniert aber nur bei "About"-Dialog)
        Icon = My.Application.GetProgIcon(bigIcon:=False, gridDisableHits:=True)

        ' Setze die Eigenschaften
        lblTitel.Text = titel
        lblVersion.Text = version
        lblBeschreibung.Text = beschreibung
        lblCopyright.Text = copyright
        ' firma and produkt must not be Nothing, because Trim is called on them directly; a value
        ' of only spaces hides its label instead of showing an empty line.
        If firma.Trim.Length > 0 Then
            lblFirma.Text = firma
        Else
            lblFirma.Visible = False
        End If

        If produkt.Trim.Length > 0 Then
            lblProdukt.Text = produkt
        Else
            lblProdukt.Visible = False
        End If

        ' A missing or blank brand falls back to the application's program name.
        If marke Is Nothing OrElse marke.Trim.Length = 0 Then
            marke = My.Application.ProgramName
        End If

        lblMarke.Text = marke


        lblEMail.Text = My.Application.sendMailTo
        WebsiteLabel.Text = My.Application.goWebUrl


        ' The string is rendered as an HTML page in the embedded browser, not shown as plain text.
        WebBrowser1.DocumentText = infotextHtml

        ' With docking switched off, the button keeps the Location that CMDOK_DOCK assigns to it.
        cmdOK.Dock = DockStyle.None

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Close()
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' The client area is filled with the form's BackColor before the base painting runs.
        e.Graphics.Clear(BackColor)


        MyBase.OnPaintBackground(e)

    End Sub

    Private Sub CMDOK_DOCK(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' This centers the button horizontally and keeps its Y. For example, with a parent width
        ' of 466 and a button width of 75, (466-75)/2 = 195.5, which converts to the integer 196.
        cmdOK.Location = New Point((cmdOK.Parent.Width - cmdOK.Width) / 2, cmdOK.Location.Y)

    End Sub

    Private Sub CMDOK_SIZECHANGED(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CMDOK_DOCK(sender, e)

    End Sub

    Private Sub lblEMail_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblEMail.LinkClicked
        ' The mailto: prefix makes the system open the default mail handler for the address.
        StartProcess("mailto:" & lblEMail.Text).Dispose()
    End Sub

    Private Sub WebsiteLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles WebsiteLabel.LinkClicked
        StartProcess(WebsiteLabel.Text).Dispose()
    End Sub

    ''' <summary>
    ''' This copies the parameters into a ProcessStartInfo and starts the process; the caller owns
    ''' the returned Process and is responsible for disposing it.
    ''' </summary>
    Private Function StartProcess(ByVal filename As String, Optional ByVal arguments As String = "", Optional ByVal workingDirectory As String = "", Optional ByVal windowStyle As ProcessWindowStyle = ProcessWindowStyle.Normal) As System.Diagnostics.Process
        Dim Process As System.Diagnostics.Process = New System.Diagnostics.Process

        ' Informationsobjekt vorbereiten
        Dim myProcessInfo As New ProcessStartInfo()

        ' Informationsobjekt mit Daten füllen
        myProcessInfo.FileName = filename
        myProcessInfo.Arguments = arguments
        myProcessInfo.WorkingDirectory = workingDirectory
        myProcessInfo.WindowStyle = windowStyle

        ' Weitergabe an Process Objekt
        Process.StartInfo = myProcessInfo

        ' Anwendung starten
        Process.Start()

        Return Process
    End Function

End Class

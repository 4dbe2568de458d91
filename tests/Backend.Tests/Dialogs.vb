Imports System.Windows.Forms

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the modal dialogs a call opens: each handler gets the next new modal form, in turn.
''' </summary>
Friend Module Dialogs

    Public Sub Answer(ParamArray handlers As Action(Of Form)())
        Dim queue As New Queue(Of Action(Of Form))(handlers)
        Dim seen As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 150}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If queue.Count > 0 AndAlso f.Modal AndAlso f.Visible AndAlso seen.Add(f) Then queue.Dequeue()(f)
                                   Next
                                   If queue.Count = 0 Then timer.Stop()
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' The control of that name, or for a message box's buttons, of that text.
    ''' </summary>
    Public Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True).Concat(form.Controls.OfType(Of T)().Where(Function(c) c.Text.Replace("&", "") = name)).First(), T)
    End Function

    ''' <summary>
    ''' The text of a message box, which Mono draws without a label.
    ''' </summary>
    Public Function MessageText(ByVal form As Form) As String
        Return CStr(form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form))
    End Function

    Public Function StartLicenseServer() As Net.HttpListener
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        SOLROTIA.FrameWork.Common.My.MySettings.Default.Item("LicenseServer") = $"http://127.0.0.1:{port}/"
        Return LicenseServerStandIn.LicenseServer.Start(port)
    End Function

End Module

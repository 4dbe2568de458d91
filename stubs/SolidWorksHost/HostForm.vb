' Stands in for SolidWorks as the program that loads the add-in: it registers and connects the
' add-in on the in-memory SolidWorks stand-in, shows the menus and toolbar items the add-in
' created (greyed by their enable methods), runs their callbacks, makes new documents and
' disconnects the add-in when it is closed. The licence server stand-in answers registrations.
Imports GalleLin
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Public Class HostForm
    Inherits Form

    Private Const Cookie As Integer = 1
    Private ReadOnly _app As New SldWorks()
    Private ReadOnly _addin As New SwAddin()
    Private ReadOnly _menu As New MenuStrip()
    Private ReadOnly _toolbar As New ToolStrip()
    Private ReadOnly _status As New StatusStrip()
    Private ReadOnly _timer As New Timer With {.Interval = 300}

    Public Sub New()
        Text = "SolidWorks (stand-in)"
        Size = New Size(800, 500)
        Controls.AddRange({_toolbar, _menu, _status})
        MainMenuStrip = _menu
        Dim file As New ToolStripMenuItem("File")
        file.DropDownItems.Add("New part", Nothing, Sub() NewDocument(_app.NewPart()))
        file.DropDownItems.Add("New assembly", Nothing, Sub() NewAssembly())
        file.DropDownItems.Add("New drawing", Nothing, Sub() NewDocument(_app.NewDrawing()))
        _menu.Items.Add(file)
        _status.Items.Add("No document")
        AddHandler _timer.Tick, Sub() RefreshItems(_toolbar.Items)
        _timer.Start()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        SwAddin.RegisterFunction(GetType(SwAddin))
        If _addin.ConnectToSW(_app, Cookie) Then ShowCommands()
    End Sub

    Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
        _timer.Stop()
        Try
            _addin.DisconnectFromSW()
        Catch ex As ArgumentException
            ' Releasing SolidWorks' COM objects needs COM, which the stand-in has not.
        End Try
        MyBase.OnFormClosed(e)
    End Sub

    ''' <summary>
    ''' One menu per command group, nested where its name has a backslash, and toolbar buttons.
    ''' </summary>
    Private Sub ShowCommands()
        Dim manager = _app.GetCommandManager(Cookie)
        For Each group In manager.Groups
            Dim items = _menu.Items
            Dim menu As ToolStripMenuItem = Nothing
            For Each part In group.Name.Split({"\"c}, StringSplitOptions.RemoveEmptyEntries)
                menu = items.OfType(Of ToolStripMenuItem)().FirstOrDefault(Function(m) m.Text = part)
                If menu Is Nothing Then
                    menu = New ToolStripMenuItem(part)
                    items.Add(menu)
                    AddHandler menu.DropDownOpening, Sub(sender, args) RefreshItems(CType(sender, ToolStripMenuItem).DropDownItems)
                End If
                items = menu.DropDownItems
            Next
            For Each item In group.Items
                If (item.Options And swCommandItemType_e.swMenuItem) <> 0 Then items.Add(CommandItemFor(manager, item))
                If group.HasToolbar AndAlso (item.Options And swCommandItemType_e.swToolbarItem) <> 0 Then _toolbar.Items.Add(CommandItemFor(manager, item))
            Next
        Next
    End Sub

    Private Shared Function CommandItemFor(manager As ICommandManager, item As CommandItem) As ToolStripItem
        If item.Name Is Nothing Then Return New ToolStripSeparator()
        Return New ToolStripMenuItem(item.Name, Nothing, Sub() manager.RunCommand(item)) With {.ToolTipText = item.Hint, .Tag = item}
    End Function

    Private Sub RefreshItems(items As ToolStripItemCollection)
        For Each entry In items.OfType(Of ToolStripItem)().Where(Function(i) TypeOf i.Tag Is CommandItem)
            entry.Enabled = _app.GetCommandManager(Cookie).IsEnabled(CType(entry.Tag, CommandItem))
        Next
    End Sub

    Private Sub NewAssembly()
        Dim assembly = _app.NewAssembly()
        For Each component In {"Bolt", "Nut", "Washer"}
            Dim path = IO.Path.Combine(IO.Path.GetTempPath(), component & ".SLDPRT")
            IO.File.WriteAllText(path, "")
            assembly.AddComponent(path)
        Next
        NewDocument(assembly)
    End Sub

    ''' <summary>
    ''' Gives the document the properties of a template and shows it as the active one.
    ''' </summary>
    Private Sub NewDocument(model As ModelDoc2)
        model.Extension.CustomPropertyManager("").Add3("Description", swCustomInfoType_e.swCustomInfoText, model.GetTitle(), swCustomPropertyAddOption_e.swCustomPropertyReplaceValue)
        model.Extension.CustomPropertyManager("").Add3("Number", swCustomInfoType_e.swCustomInfoText, "1000", swCustomPropertyAddOption_e.swCustomPropertyReplaceValue)
        _status.Items(0).Text = model.GetTitle()
    End Sub

    ''' <summary>
    ''' SolidWorks is no .NET program, so its add-ins run without a managed entry assembly; a
    ''' domain of its own gives the add-in the same.
    ''' </summary>
    <STAThread>
    Shared Sub Main()
        AppDomain.CreateDomain("SolidWorks", Nothing, AppDomain.CurrentDomain.SetupInformation).DoCallBack(AddressOf Run)
    End Sub

    Private Shared Sub Run()
        ' Mono's settings provider reads the entry assembly's configuration file, which this
        ' domain has not; its hook for hosts points it at the domain's own, the host's App.config.
        GetType(Uri).Assembly.GetType("System.Configuration.CustomizableFileSettingsProvider").GetField("webConfigurationFileMapType", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, GetType(DomainConfigurationFileMap))
        LicenseServerStandIn.LicenseServer.Start(8089)
        Application.Run(New HostForm())
    End Sub

    Private Class DomainConfigurationFileMap
        Inherits System.Configuration.ConfigurationFileMap

        Public Sub New()
            MyBase.New(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile)
        End Sub
    End Class

End Class

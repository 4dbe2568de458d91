Imports System.Windows.Forms
Imports GalleLin
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SOLROTIA.FrameWork
Imports SOLROTIA.FrameWork.SolidWorks
Imports SOLROTIAMacroSheet.Configuration
Imports SOLROTIAMacroSheet.MacroSheet
Imports Xunit

''' <summary>
''' The add-in as SolidWorks (the stand-in) loads it; every test starts without saved settings and
''' ends with the MacroSheet engine's instance destroyed.
''' </summary>
Public Class GalleLinTests
    Implements IDisposable

    ''' <summary>
    ''' Captured at construction so that Dispose can put the thread's UI culture back, because
    ''' connecting in a chosen language may change it and later tests on the same thread would
    ''' otherwise inherit that language.
    ''' </summary>
    Private ReadOnly _culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture
    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets its own
    ''' application object and add-in.
    ''' </summary>
    Private ReadOnly _app As New SldWorks()
    Private ReadOnly _addin As New SwAddin()

    Public Sub New()
        ' Deleting the settings file first makes the engine start from its defaults, whatever an
        ' earlier run left behind; File.Delete does nothing when the file is missing.
        IO.File.Delete(LocalSettings.FilePath)
    End Sub

    ''' <summary>
    ''' The engine instance is destroyed first so the next GetInstance builds a fresh one. The two
    ''' registry trees are the ones RegisterClass writes, and the False argument keeps
    ''' DeleteSubKeyTree quiet in tests that never created them.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        MacroSheetMain.GetInstance().DestroyInstance()
        IO.File.Delete(LocalSettings.FilePath)
        Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree("GalleLin.SwAddin", False)
        Microsoft.Win32.Registry.ClassesRoot.DeleteSubKeyTree("CLSID\" & ClassId, False)
        Threading.Thread.CurrentThread.CurrentUICulture = _culture
    End Sub

    ''' <summary>
    ''' Language and admin flag go into the engine's settings before ConnectToSW, because the menus
    ''' are built while connecting and take their text and admin items from these values. The result
    ''' is whether the add-in agreed to load.
    ''' </summary>
    Private Function Connect(Optional language As String = "de", Optional isAdmin As Boolean = False) As Boolean
        MacroSheetMain.GetInstance().Settings.LocalSettings.Language = language
        MacroSheetMain.GetInstance().Settings.LocalSettings.IsAdmin = isAdmin
        Return _addin.ConnectToSW(_app, 7)
    End Function

    Private Function Group() As CommandGroup
        ' Returns Nothing when the add-in created no main group, which LoadingChecksTheVersion
        ' relies on for refused loads.
        Return _app.GetCommandManager(7).Groups.FirstOrDefault(Function(g) g.UserID = SwAddin.mainCmdGroupID)
    End Function

    Private Shared Function Grid(form As Form) As DataGridView
        Return Find(Of DataGridView)(form, "Grid")
    End Function

    ''' <summary>
    ''' Reads from the document-level property manager (empty configuration name). Get4 writes the
    ''' value through its ByRef argument, and its status result is ignored.
    ''' </summary>
    Private Shared Function Cell(model As ModelDoc2, name As String) As String
        Dim value As String = Nothing
        model.Extension.CustomPropertyManager("").Get4(name, False, Nothing, value)
        Return value
    End Function

    <Fact>
    Public Sub RegisterAndUnregisterWriteAndRemoveTheKeys()
        ' Both keys use the same GUID as ClassId: the add-in entry lives under LocalMachine and
        ' the startup flag under CurrentUser.
        Dim addinKey = "SOFTWARE\SolidWorks\Addins\{718dfb69-9e24-44e9-9e2e-ca29a6eb7840}"
        Dim startupKey = "Software\SolidWorks\AddInsStartup\{718dfb69-9e24-44e9-9e2e-ca29a6eb7840}"
        SwAddin.RegisterFunction(GetType(SwAddin))
        Using key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(addinKey)
            Assert.Equal("MacroSheet", key.GetValue("Title"))
        End Using
        Using key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(startupKey)
            Assert.Equal(1, key.GetValue(Nothing))
        End Using
        ' OpenSubKey returns Nothing for a missing key, so these assertions prove that
        ' unregistering removed both keys.
        SwAddin.UnregisterFunction(GetType(SwAddin))
        Assert.Null(Microsoft.Win32.Registry.LocalMachine.OpenSubKey(addinKey))
        Assert.Null(Microsoft.Win32.Registry.CurrentUser.OpenSubKey(startupKey))
    End Sub

    ''' <summary>
    ''' Connect defaults to German, so the expected fragments are German. 25.3.0 is refused as older
    ''' and 34.0.0 as newer. 33.-2.0 loads but warns of a beta version, and 26.0.0 loads without any
    ''' dialog.
    ''' </summary>
    <Theory>
    <InlineData("25.3.0", False, "älter")>
    <InlineData("34.0.0", False, "neuer")>
    <InlineData("33.-2.0", True, "Beta-Version")>
    <InlineData("26.0.0", True, Nothing)>
    Public Sub LoadingChecksTheVersion(revision As String, loads As Boolean, message As String)
        _app.Revision = revision
        Dim shown As String = Nothing
        ' A dialog answer is queued only when a message is expected, so the silent case shows that
        ' no dialog appeared.
        If message IsNot Nothing Then
            Answer(Sub(f)
                       shown = MessageText(f)
                       f.Close()
                   End Sub)
        End If
        Assert.Equal(loads, Connect())
        ' A refused load must also leave no main command group behind.
        Assert.Equal(loads, Group() IsNot Nothing)
        If message IsNot Nothing Then Assert.Contains(message, shown)
    End Sub

    ''' <summary>
    ''' The admin case expects two more items (7 against 5), one of them calling OpenOptions. The
    ''' first item's caption shows that the chosen language reached the menus.
    ''' </summary>
    <Theory>
    <InlineData("en", False, "Load sheet", 5)>
    <InlineData("pl", True, "Wczytaj arkusz", 7)>
    Public Sub MenusAreBuiltInTheChosenLanguageWithAdminItemsForAdmins(language As String, isAdmin As Boolean, loadSheet As String, count As Integer)
        Assert.True(Connect(language, isAdmin))
        Assert.Equal(loadSheet, Group().Items(0).Name)
        Assert.Equal(count, Group().Items.Count)
        Assert.Equal(isAdmin, Group().Items.Any(Function(i) i.Callback = "OpenOptions"))
        Assert.True(Group().HasToolbar AndAlso Group().Active)
        ' The second group must hold exactly one item, because Single throws otherwise.
        Assert.Equal("ShowRegisterFullWindow", _app.GetCommandManager(7).Groups(1).Items.Single().Callback)
    End Sub

    ''' <summary>
    ''' Load sheet starts disabled with no document open. It is enabled for a part or an assembly
    ''' and disabled again for a drawing, checked both through the command manager and through
    ''' MenuEnable's integer result.
    ''' </summary>
    <Fact>
    Public Sub MenuEnableOnlyForPartsAndAssemblies()
        Connect()
        Dim loadSheet = Group().Items(0)
        Assert.False(_app.GetCommandManager(7).IsEnabled(loadSheet))
        _app.NewPart()
        Assert.Equal(CInt(VisStates.Enabled), _addin.MenuEnable())
        _app.NewAssembly()
        Assert.True(_app.GetCommandManager(7).IsEnabled(loadSheet))
        _app.NewDrawing()
        Assert.Equal(CInt(VisStates.Disabled), _addin.MenuEnable())
    End Sub

    ''' <summary>
    ''' The dialog answer changes row 0, column 1 from 100 to 250 and confirms. The assertions then
    ''' expect the property to hold 250 and exactly one rebuild.
    ''' </summary>
    <Fact>
    Public Sub LoadSheetEditsTheValuesAndRebuilds()
        Connect()
        Dim part = _app.NewPart()
        part.Extension.CustomPropertyManager("").Add3("Length", swCustomInfoType_e.swCustomInfoText, "100", swCustomPropertyAddOption_e.swCustomPropertyReplaceValue)
        Answer(Sub(f)
                   Grid(f).Rows(0).Cells(1).Value = "250"
                   Find(Of Button)(f, "cmdOK").PerformClick()
               End Sub)
        ' Running the menu item goes through the callback wiring set up in Connect instead of
        ' calling the add-in method directly.
        _app.GetCommandManager(7).RunCommand(Group().Items(0))
        Assert.Equal("250", Cell(part, "Length"))
        Assert.Equal(1, part.RebuildCount)
    End Sub

    ''' <summary>
    ''' A non-admin only gets a message naming the administrator. After IsAdmin is switched on in
    ''' the live settings, without reconnecting, removing the Old row and adding New must leave New
    ''' as the only property.
    ''' </summary>
    <Fact>
    Public Sub AdministrationShowsErrorsAndLetsAdminsAddAndRemoveCells()
        Connect()
        Dim part = _app.NewPart()
        part.Extension.CustomPropertyManager("").Add3("Old", swCustomInfoType_e.swCustomInfoText, "1", swCustomPropertyAddOption_e.swCustomPropertyReplaceValue)
        Dim message As String = Nothing
        Answer(Sub(f)
                   message = MessageText(f)
                   f.Close()
               End Sub)
        _addin.LoadAdministraton()
        Assert.Contains("Administrator", message)

        MacroSheetMain.GetInstance().Settings.LocalSettings.IsAdmin = True
        Answer(Sub(f)
                   Grid(f).Rows.RemoveAt(0)
                   Grid(f).Rows.Add("New", "2")
                   Find(Of Button)(f, "cmdOK").PerformClick()
               End Sub)
        _addin.LoadAdministraton()
        Assert.Equal({"New"}, CType(part.Extension.CustomPropertyManager("").GetNames(), String()))
    End Sub

    ''' <summary>
    ''' The part files are written empty so that their paths exist on disk when the components are
    ''' added and exchanged.
    ''' </summary>
    <Fact>
    Public Sub ExchangeComponentsReplacesThePickedComponent()
        Connect()
        Dim files = {"Bolt.SLDPRT", "Nut.SLDPRT", "Screw.SLDPRT"}.Select(Function(n) IO.Path.Combine(IO.Path.GetTempPath(), n)).ToArray()
        Array.ForEach(files, Sub(f) IO.File.WriteAllText(f, ""))
        Dim assembly = _app.NewAssembly()
        Dim bolt = assembly.AddComponent(files(0))
        Dim nut = assembly.AddComponent(files(1))
        Answer(Sub(f)
                   ' Row 1 is the second component added, the nut. Only its path changes, so the
                   ' bolt keeps Bolt.SLDPRT and the nut is renamed from its new file to Screw-1.
                   Grid(f).Rows(1).Cells(1).Value = files(2)
                   Find(Of Button)(f, "cmdOK").PerformClick()
               End Sub)
        _addin.ExchangeComponents()
        Assert.Equal(files(0), bolt.GetPathName())
        Assert.Equal(files(2), nut.GetPathName())
        Assert.Equal("Screw-1", nut.Name2)
    End Sub

    <Fact>
    Public Sub OptionsAreEditedAndSaved()
        Connect(isAdmin:=True)
        Answer(Sub(f)
                   ' The Language row is found by its name in column 0; Single fails if there is
                   ' not exactly one such row.
                   Grid(f).Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = "Language").Cells(1).Value = "pl"
                   Find(Of Button)(f, "cmdOK").PerformClick()
               End Sub)
        _addin.OpenOptions()
        ' LocalSettings.Load reads the file again, so this shows the option was saved to disk and
        ' not only changed in memory.
        Assert.Equal("pl", LocalSettings.Load().Language)
    End Sub

    ''' <summary>
    ''' Under Mono, with no viewer registered, the manual is started as a program: this one
    ''' leaves a mark when it is opened.
    ''' </summary>
    <Fact>
    Public Sub HelpOpensTheManualBesideTheAddinWhereThereIsOne()
        Connect()
        ' The first ShowHelp call runs with no manual present and must return without throwing.
        ' The script written next stands in the manual's place and creates the mark file when it
        ' is started.
        Dim manual = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(SwAddin).Assembly.Location), "Manual.pdf")
        Dim mark = manual & ".opened"
        _addin.ShowHelp()
        IO.File.WriteAllText(manual, "#!/bin/sh" & vbLf & "touch """ & mark & """" & vbLf)
        Process.Start("chmod", "+x """ & manual & """").WaitForExit()
        Try
            _addin.ShowHelp()
            ' The started process runs on its own, so the test polls up to 50 times at 100 ms,
            ' waiting at most about 5 seconds.
            For attempt = 1 To 50
                If IO.File.Exists(mark) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.True(IO.File.Exists(mark))
        Finally
            ' Removing both files lets the first ShowHelp call of a later run find no manual
            ' again.
            IO.File.Delete(manual)
            IO.File.Delete(mark)
        End Try
    End Sub

    <Fact>
    Public Sub InfoShowsTheAboutBox()
        Connect()
        Dim title As String = Nothing
        Answer(Sub(f)
                   title = Find(Of Label)(f, "lblTitel").Text
                   f.Close()
               End Sub)
        _addin.ShowAddinInfo()
        Assert.Equal("MacroSheet", title)
    End Sub

    <Fact>
    Public Sub RegisterFullVersionSavesNoKeyWhenTheServerRefuses()
        Dim server = StartLicenseServer()
        Connect()
        ' The first handler enters a key, asks the server and confirms. The second handler closes
        ' the next form that appears. Afterwards the key must still be empty and no settings file
        ' may exist.
        Answer(Sub(f)
                   Find(Of TextBox)(f, "txtKey1").Text = "KEY-9"
                   Find(Of Button)(f, "cmdRegisterOnline").PerformClick()
                   Find(Of Button)(f, "cmdOK").PerformClick()
               End Sub,
               Sub(f) f.Close())
        _addin.ShowRegisterFullWindow()
        server.Stop()
        Assert.Equal("", MacroSheetMain.GetInstance().Settings.LocalSettings.LicenseKey)
        Assert.False(IO.File.Exists(LocalSettings.FilePath))
    End Sub

    Private Const ClassId As String = "{718dfb69-9e24-44e9-9e2e-ca29a6eb7840}"

    ''' <summary>
    ''' Writes the ProgID-to-CLSID mapping and the assembly location as a file URI under
    ''' InprocServer32; Dispose removes both trees.
    ''' </summary>
    Private Shared Sub RegisterClass()
        Using key = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("GalleLin.SwAddin\CLSID")
            key.SetValue(Nothing, ClassId)
        End Using
        Using key = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("CLSID\" & ClassId & "\InprocServer32")
            key.SetValue("CodeBase", New Uri(GetType(SwAddin).Assembly.Location).AbsoluteUri)
        End Using
    End Sub

    ''' <summary>
    ''' GetGuidFromProgId accepts either the ProgID or the GUID itself. GetPathToAddinDll turns the
    ''' CodeBase URI back into a file path. A second GetAddin reports AddinAlreadyLoaded, while an
    ''' unknown name gives Nothing with RegistrationError.
    ''' </summary>
    <Fact>
    Public Sub AddinLookUpsFindTheRegisteredAddinAndLoadItOnce()
        RegisterClass()
        Assert.Equal(ClassId, Addin.GetGuidFromProgId("GalleLin.SwAddin"))
        Assert.Equal(ClassId, Addin.GetGuidFromProgId(ClassId))
        Assert.Null(Addin.GetGuidFromProgId("GalleLin.Unknown"))
        Assert.Equal(GetType(SwAddin).Assembly.Location, Addin.GetPathToAddinDll("GalleLin.SwAddin"))
        Assert.False(Addin.IsAddinActive("GalleLin.SwAddin", _app))
        Dim loaded As Addin.LoadAddinError
        Assert.IsType(Of SwAddin)(Addin.GetAddin("GalleLin.SwAddin", _app, loaded))
        Assert.Equal(Addin.LoadAddinError.Success, loaded)
        Assert.True(Addin.IsAddinActive(ClassId, _app))
        Assert.IsType(Of SwAddin)(Addin.GetAddin(ClassId, _app, loaded))
        Assert.Equal(Addin.LoadAddinError.AddinAlreadyLoaded, loaded)
        Assert.Null(Addin.GetAddin("GalleLin.Unknown", _app, loaded))
        Assert.Equal(Addin.LoadAddinError.RegistrationError, loaded)
    End Sub

    <Fact>
    Public Sub OtherProgramsCallTheAddinThatSolidWorksGivesThem()
        RegisterClass()
        Dim files = {"Frame.SLDPRT", "Frame2.SLDPRT"}.Select(Function(n) IO.Path.Combine(IO.Path.GetTempPath(), n)).ToArray()
        Array.ForEach(files, Sub(f) IO.File.WriteAllText(f, ""))
        Dim assembly = _app.NewAssembly()
        Dim frame = assembly.AddComponent(files(0))
        ' Held As Object, so the following calls are late-bound, the way an outside program
        ' without a reference to the add-in's types would call it.
        Dim swAddin As Object = Addin.GetAddin(ClassId, _app)
        Assert.IsType(Of SwAddin)(swAddin)
        _app.CommandInProgress = True
        ' Keys are component names such as Frame-1, mapped to the new file. RefreshModel must
        ' rebuild once, and ReplaceComponents then applies the new path.
        swAddin.WriteValuesToMacroSheet(New Dictionary(Of String, String) From {{"Frame-1", files(1)}})
        swAddin.RefreshModel()
        Assert.Equal(1, assembly.RebuildCount)
        swAddin.ReplaceComponents()
        Assert.Equal(files(1), frame.GetPathName())
        ' The calls must leave CommandInProgress as they found it.
        Assert.True(_app.CommandInProgress)
    End Sub

    <Fact>
    Public Sub UnloadingRemovesTheMenusAndStopsAtReleasingComObjects()
        Connect()
        Dim engine = MacroSheetMain.GetInstance()
        ' DisconnectFromSW ends in an ArgumentException. Even so, the command groups are gone and
        ' GetInstance returns a new engine, so both steps run before the point where it throws.
        Assert.Throws(Of ArgumentException)(Function() _addin.DisconnectFromSW())
        Assert.Empty(_app.GetCommandManager(7).Groups)
        Assert.NotSame(engine, MacroSheetMain.GetInstance())
    End Sub

End Class

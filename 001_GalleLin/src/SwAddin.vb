' Registers this class as a SolidWorks add-in and, once SolidWorks loads it, checks the running
' SolidWorks version against an allowed range. It then builds a localized command group whose menu
' and toolbar items call back into this class by method name. ConnectToSW stores the application
' and cookie and runs the version check while a temporary assembly resolver is attached. It then
' gets the object from MacroSheetMain.GetInstance and only after that calls AddCommandMgr, which
' reads that object's settings for language and admin rights. Most callbacks forward to that
' object, enable callbacks return VisStates values, and DisconnectFromSW tears everything down and
' releases the COM references.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swpublished
Imports SOLROTIAMacroSheet.MacroSheet
Imports SOLROTIA.FrameWork
Imports SOLROTIA.FrameWork.SolidWorks
Imports SolidWorksTools
Imports SolidWorksTools.File
Imports System.Windows.Forms
Imports System.Threading

<ComVisible(True), Guid("718dfb69-9e24-44e9-9e2e-ca29a6eb7840")> <SwAddinAttribute(Description:="Caldarex PLM MacroSheet", Title:="MacroSheet", LoadAtStartup:=True)> _
Partial Public Class SwAddin
   Implements SolidWorks.Interop.swpublished.SwAddin

#Region "Variables"

    Private WithEvents _swApp As SldWorks
    Private WithEvents _swPart As PartDoc
    Private WithEvents _swAssy As AssemblyDoc
    Private WithEvents _swDrw As DrawingDoc
    ''' <summary>
    ''' Set by ProcessSwxVersionValidation during ConnectToSW; when False, ConnectToSW returns
    ''' before any menu is built.
    ''' </summary>
    Private _versionOk As Boolean
    ''' <summary>
    ''' Lower bound of the accepted range, passed to the validator; the year taken from its enum
    ''' name is also shown in the rejection messages.
    ''' </summary>
    Private Const MinimumAllowedSwxVersion As SwxVersions = SwxVersions.SolidWorks2018
    ''' <summary>
    ''' Upper bound of the accepted range, used the same way as the minimum.
    ''' </summary>
    Private Const MaximumAllowedSwxVersion As SwxVersions = SwxVersions.SolidWorks2025
    ''' <summary>
    ''' Obtained from SolidWorks with the add-in cookie in ConnectToSW and released in
    ''' DisconnectFromSW after the command groups are removed.
    ''' </summary>
    Dim iCmdMgr As ICommandManager
    Dim addinID As Integer
    Dim openDocs As Hashtable
    Dim SwEventPtr As SldWorks
    Dim iBmp As BitmapHandler
    ''' <summary>
    ''' Set in ConnectToSW only after the version check passes; every UI callback and AddCommandMgr
    ''' depend on it being set.
    ''' </summary>
    Dim _ms As MacroSheetMain
    Private ReadOnly _title As String
    ''' <summary>
    ''' Starts as the menu hint in the initial UI culture and is overwritten in AddCommandMgr after
    ''' the culture switch, so the About dialog shows it in the configured language.
    ''' </summary>
    Private _description As String
    Private ReadOnly _version, _copyright, _produktname, _trademark As String

    ''' <summary>
    ''' Group ID used with the registry check, CreateCommandGroup2 and RemoveCommandGroup; it must
    ''' stay stable across sessions, or the stored toolbar layout no longer matches.
    ''' </summary>
    Public Const mainCmdGroupID As Integer = 0
    Public Const mainCmdGroupRegisterID As Integer = 1
    ''' <summary>
    ''' Item IDs given to AddCommandItem2; the set actually added must match knownIDs in
    ''' AddCommandMgr, or saved toolbar data is discarded on every start.
    ''' </summary>
    Public Const mainItemID0 As Integer = 0
    Public Const mainItemID1 As Integer = 1
    Public Const mainItemID2 As Integer = 2
    Public Const mainItemID3 As Integer = 3
    Public Const mainItemID4 As Integer = 4
    Public Const mainItemID5 As Integer = 5
    Public Const mainItemID6 As Integer = 6
    Public Const mainItemID7 As Integer = 7
    ''' <summary>
    ''' Only passed to RemoveFlyoutGroup in RemoveCommandMgr.
    ''' </summary>
    Public Const flyoutGroupID As Integer = 91

    Public ReadOnly Property SwApp() As SldWorks
        Get
            Return _swApp
        End Get
    End Property
    Public ReadOnly Property CmdMgr() As ICommandManager
        Get
            Return iCmdMgr
        End Get
    End Property
    Public ReadOnly Property OpenDocumentsTable() As Hashtable
        Get
            Return openDocs
        End Get
    End Property

#End Region


#Region "SolidWorks Registration"

    ''' <summary>
    ''' Called by COM registration with the add-in type; t.GUID is the class Guid attribute, which
    ''' names both registry keys.
    ''' </summary>
    <ComRegisterFunction()> _
    Public Shared Sub RegisterFunction(ByVal t As System.Type)
        Dim saAttributes As Object()
        Dim swAttrib As SwAddinAttribute = Nothing

        saAttributes = System.Attribute.GetCustomAttributes(GetType(SwAddin), GetType(SwAddinAttribute))

        ' With no SwAddinAttribute found, swAttrib stays Nothing and the first SetValue that reads
        ' it throws, which lands in the NullReferenceException handler.
        If saAttributes.Length > 0 Then
            swAttrib = DirectCast(saAttributes(0), SwAddinAttribute)
        End If

        Try
            Dim rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
            Dim rk2 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
            Dim keyName As String = "SOFTWARE\SolidWorks\Addins\{" & t.GUID.ToString() & "}"
            Dim addinkey As Microsoft.Win32.RegistryKey = rk.CreateSubKey(keyName)
            ' The HKLM Addins key gets a default value of 0 plus the Description and Title from
            ' the attribute; the HKCU AddInsStartup key gets LoadAtStartup stored as a DWord.
            addinkey.SetValue(Nothing, 0)
            addinkey.SetValue("Description", swAttrib.Description)
            addinkey.SetValue("Title", swAttrib.Title)

            keyName = "Software\SolidWorks\AddInsStartup\{" & t.GUID.ToString() & "}"
            addinkey = rk2.CreateSubKey(keyName)
            addinkey.SetValue(Nothing, swAttrib.LoadAtStartup, Microsoft.Win32.RegistryValueKind.DWord)
        Catch nl As NullReferenceException
            Console.WriteLine("There was a problem registering this dll: SWattr is null.\n " & nl.Message)
            System.Windows.Forms.MessageBox.Show("There was a problem registering this dll: SWattr is null.\n" & nl.Message)
        Catch ex As Exception
            Console.WriteLine("There was a problem registering this dll: " & ex.Message)
            System.Windows.Forms.MessageBox.Show("There was a problem registering this dll: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the same two keys that RegisterFunction creates. DeleteSubKey throws when a key is
    ''' absent, so a missing HKLM key stops the HKCU deletion, and the error is reported by the
    ''' general handler.
    ''' </summary>
    <ComUnregisterFunction()> _
    Public Shared Sub UnregisterFunction(ByVal t As System.Type)
        Try
            Dim rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
            Dim rk2 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
            Dim keyName As String = "SOFTWARE\SolidWorks\Addins\{" & t.GUID.ToString() & "}"

            rk.DeleteSubKey(keyName)

            keyName = "Software\SolidWorks\AddInsStartup\{" & t.GUID.ToString() & "}"
            rk2.DeleteSubKey(keyName)
        Catch ke As NullReferenceException
            Console.WriteLine("There was a problem unregistering this dll: SWattr is null.\n " & ke.Message)
            System.Windows.Forms.MessageBox.Show("There was a problem unregistering this dll: SWattr is null.\n" & ke.Message)
        Catch ex As Exception
            Console.WriteLine("There was a problem unregistering this dll: " & ex.Message)
            System.Windows.Forms.MessageBox.Show("There was a problem unregistering this dll: " & ex.Message)
        End Try
    End Sub

#End Region

#Region "SolidWorks Addin Loading"

    ''' <summary>
    ''' Captures assembly metadata once; these read-only values are later passed to the About dialog
    ''' in ShowAddinInfo.
    ''' </summary>
    Public Sub New()
        _title = My.Application.Info.Title
        _description = My.Resources.Language.MenuHint
        _version = My.Application.Info.Version.ToString()
        _copyright = My.Application.Info.Copyright
        _produktname = My.Application.Info.ProductName
        _trademark = My.Application.Info.Trademark
    End Sub

    ''' <summary>
    ''' The AssemblyResolve handler is attached only for the duration of the version check and
    ''' removed afterwards, so it does not affect assembly loading for the rest of the session.
    ''' </summary>
    Private Sub PrepareAppDomainAndCallSolrotiaFramework()
        ' additional chance to resolve assemblies
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf OnAssemblyResolve

        DoFrameworkCall()

        RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf OnAssemblyResolve
    End Sub

    Private Sub DoFrameworkCall()
        _versionOk = ProcessSwxVersionValidation()
    End Sub

    ''' <summary>
    ''' A request with a full display name, such as one carrying Version and PublicKeyToken parts,
    ''' has a simple Name that differs from args.Name. It is retried by simple name only, ignoring
    ''' version. A request that is already a simple name returns Nothing, so resolution fails as it
    ''' would without the handler.
    ''' </summary>
    Private Function OnAssemblyResolve(sender As Object, args As ResolveEventArgs) As Assembly
        Dim resolvedAssembly As Assembly = Nothing

        Dim requestedAssemblyName As AssemblyName = New AssemblyName(args.Name)
        If Not requestedAssemblyName.Name = args.Name Then
            resolvedAssembly = CType(sender, AppDomain).Load(requestedAssemblyName.Name)
        End If

        Return resolvedAssembly
    End Function

    ''' <summary>
    ''' Returns True only for an accepted version; rejected versions show an error dialog whose text
    ''' includes the installed year, this add-in's version and the allowed year range.
    ''' </summary>
    Private Function ProcessSwxVersionValidation() As Boolean
        Dim resultValue As Boolean = False

        Dim swxVersion As String = String.Empty
        ' The final argument and swxVersion are passed to the validator, which fills swxVersion
        ' with the running version string used for the year below.
        Dim versionValidationState As VersionNumberValidationStates = SwxVersionValidator.ValidateVersion(_swApp, MinimumAllowedSwxVersion, MaximumAllowedSwxVersion, True, swxVersion)

        ' The major number of the version string is offset by 1992, for example "26.1.0" gives
        ' 1992 + 26 = 2018.
        Dim installedYear As String = (1992 + CInt(Split(swxVersion, ".")(0))).ToString()
        ' The last four characters of the enum name give the year, e.g. "SolidWorks2018" gives
        ' "2018".
        Dim minSwxVersion As String = Right(MinimumAllowedSwxVersion.ToString(), 4)
        Dim maxSwxVersion As String = Right(MaximumAllowedSwxVersion.ToString(), 4)

        ' Only an accepted version, beta or not, returns True; a beta shows a warning first, and
        ' both rejected states show an error and return False.
        Select Case versionValidationState
            Case VersionNumberValidationStates.IsAcceptedVersion
                resultValue = True

            Case VersionNumberValidationStates.IsAcceptedBetaVersion
                MessageBox.Show(My.Resources.Language.VersionValidation_BetaVersionMsg, My.Resources.Language.VersionValidation_BetaVersionTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                resultValue = True

            Case VersionNumberValidationStates.IsSmallerVersion
                MessageBox.Show(String.Format(My.Resources.Language.VersionValidation_SmallerVersionMsg, installedYear, _version, minSwxVersion, maxSwxVersion), My.Resources.Language.VersionValidation_SmallerVersionTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Case VersionNumberValidationStates.IsGreaterVersion
                MessageBox.Show(String.Format(My.Resources.Language.VersionValidation_GreaterVersionMsg, installedYear, _version, minSwxVersion, maxSwxVersion), My.Resources.Language.VersionValidation_GreaterVersionTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        Return resultValue
    End Function

    ''' <summary>
    ''' SolidWorks starts the add-in here: it keeps the application and cookie, registers the
    ''' add-in for callbacks, checks the version and builds the menus. Outside the allowed
    ''' versions the add-in is not loaded.
    ''' </summary>
    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW
        ' SetAddinCallbackInfo2 registers this object as the target of the string-named callbacks,
        ' so it must run before AddCommandMgr adds items naming "LoadSheet", "MenuEnable" and the
        ' others.
        _swApp = CType(ThisSW, SldWorks)
        addinID = Cookie
        _swApp.SetAddinCallbackInfo2(0, Me, addinID)
        iCmdMgr = _swApp.GetCommandManager(addinID)
        PrepareAppDomainAndCallSolrotiaFramework()
        If Not _versionOk Then Return False
        ' The MacroSheetMain object must exist before AddCommandMgr, which reads its Settings for
        ' language and admin rights.
        _ms = MacroSheetMain.GetInstance()
        _ms.SwApp = _swApp
        AddCommandMgr()
        Return True
    End Function

    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW
        ' Release order matters: the MacroSheetMain object is destroyed, then command groups are
        ' removed while iCmdMgr is still valid, then the command manager and application COM
        ' references are released.
        _ms.DestroyInstance()
        _ms = Nothing
        RemoveCommandMgr()
        Marshal.ReleaseComObject(iCmdMgr)
        iCmdMgr = Nothing

        Marshal.ReleaseComObject(_swApp)
        _swApp = Nothing

        'The addin _must_ call GC.Collect here in order to retrieve all managed code pointers 
        GC.Collect()
        GC.WaitForPendingFinalizers()

        ' A second collect-and-wait pass finalizes objects that became unreachable only when the
        ' first pass's finalizers ran.
        GC.Collect()
        GC.WaitForPendingFinalizers()

        Return True
    End Function

#End Region

#Region "UI Methods"
    Public Sub AddCommandMgr()
        ' The bitmap handler is created once and disposed in RemoveCommandMgr.
        If iBmp Is Nothing Then
            iBmp = New BitmapHandler()
        End If

        Dim cmdGroup As ICommandGroup
        Dim thisAssembly As Assembly = System.Reflection.Assembly.GetAssembly(Me.GetType())
        Dim cmdGroupErr As Integer = 0
        Dim ignorePrevious As Boolean = False

        ' Check if the IDs have changed
        Dim registryIDs As Object = Nothing
        Dim getDataResult As Boolean = iCmdMgr.GetGroupDataFromRegistry(mainCmdGroupID, registryIDs)
        ' The IDs of the items the main group gets below; admin and options only for an admin.
        Dim knownIDs As Integer() = If(_ms.Settings.LocalSettings.IsAdmin, New Integer() {mainItemID0, mainItemID1, mainItemID2, mainItemID3, mainItemID4, mainItemID5}, New Integer() {mainItemID0, mainItemID2, mainItemID4, mainItemID5})
        ' Only when SolidWorks has stored data for this group and the stored IDs differ from the
        ' current set is ignorePrevious True, which makes CreateCommandGroup2 discard the saved
        ' toolbar layout and rebuild it. An admin toggle changes the set and triggers this.
        If getDataResult AndAlso Not CompareIDs(CType(registryIDs, Integer()), knownIDs) Then
            ignorePrevious = True
        End If

        Dim menuToolbarOption As Integer
        Dim menuOnlyOption As Integer

        ' The UI culture is set before any My.Resources.Language string is read below, so menu
        ' names, hints and the About description come out in the configured language; any unlisted
        ' language falls back to German.
        Try
            Select Case _ms.Settings.LocalSettings.Language
                Case "en"
                    Thread.CurrentThread.CurrentUICulture = System.Globalization.CultureInfo.CreateSpecificCulture("en")
                Case "de"
                    Thread.CurrentThread.CurrentUICulture = System.Globalization.CultureInfo.CreateSpecificCulture("de")
                Case "pl"
                    Thread.CurrentThread.CurrentUICulture = System.Globalization.CultureInfo.CreateSpecificCulture("pl")
                Case Else
                    Thread.CurrentThread.CurrentUICulture = System.Globalization.CultureInfo.CreateSpecificCulture("de")
            End Select
        Catch ex As Exception
            ' A culture failure is appended to Start.txt under the common application data folder,
            ' and menu creation continues in the current culture.
            System.IO.File.AppendAllText(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "SOLROTIA Software", "MacroSheet", "Start.txt"), "32" & vbCrLf & ex.ToString() & vbCrLf)
        End Try

        ' Command group baue
        cmdGroup = iCmdMgr.CreateCommandGroup2(mainCmdGroupID, My.Resources.Language.Menu, My.Resources.Language.Menu, My.Resources.Language.MenuHint, 5, ignorePrevious, cmdGroupErr)

        ' Both values must exist before icons and items are attached; otherwise a
        ' NullReferenceException is raised to the caller, ConnectToSW.
        If (cmdGroup Is Nothing Or thisAssembly Is Nothing) Then
            Throw New NullReferenceException
        End If

        _description = My.Resources.Language.MenuHint

        ' The same strip bitmap serves large and small icon lists; the image index passed to each
        ' AddCommandItem2 call selects a tile from it.
        cmdGroup.LargeIconList = iBmp.CreateFileFromResourceBitmap("GalleLin.MacroSheetIcons.bmp", thisAssembly)
        cmdGroup.SmallIconList = iBmp.CreateFileFromResourceBitmap("GalleLin.MacroSheetIcons.bmp", thisAssembly)
        cmdGroup.LargeMainIcon = iBmp.CreateFileFromResourceBitmap("GalleLin.MacroSheetIcon_Large.bmp", thisAssembly)
        cmdGroup.SmallMainIcon = iBmp.CreateFileFromResourceBitmap("GalleLin.MacroSheetIcon_Small.bmp", thisAssembly)

        menuToolbarOption = swCommandItemType_e.swMenuItem Or swCommandItemType_e.swToolbarItem
        menuOnlyOption = swCommandItemType_e.swMenuItem

        ' AddCommandItem2 arguments are name, position, hint, tooltip, image index, callback name,
        ' enable-callback name, user ID and menu/toolbar option. The callback and enable names
        ' must match public methods of this class exactly, including the spelling
        ' "LoadAdministraton".
        cmdGroup.AddCommandItem2(My.Resources.Language.LoadSheet, 0, My.Resources.Language.LoadSheetHint, My.Resources.Language.LoadSheet, 0, "LoadSheet", "MenuEnable", mainItemID0, menuToolbarOption)

        ' Administration and options items are added only for admins, matching the admin set in
        ' knownIDs.
        If MacroSheetMain.GetInstance().Settings.LocalSettings.IsAdmin Then
            cmdGroup.AddCommandItem2(My.Resources.Language.LoadAdministration, 1, My.Resources.Language.LoadAdministrationHint, My.Resources.Language.LoadAdministration, 1, "LoadAdministraton", "MenuEnable", mainItemID1, menuToolbarOption)
            cmdGroup.AddCommandItem2(My.Resources.Language.LoadOptions, 4, My.Resources.Language.LoadOptionsHint, My.Resources.Language.LoadOptions, 3, "OpenOptions", "OptionsEnable", mainItemID3, menuToolbarOption)
        End If

        cmdGroup.AddCommandItem2(My.Resources.Language.ExchangeComponents, 2, My.Resources.Language.ExchangeComponentsHint, My.Resources.Language.ExchangeComponents, 2, "ExchangeComponents", "MenuEnable", mainItemID2, menuToolbarOption)

        cmdGroup.AddSpacer2(3, menuOnlyOption)

        ' Help has no image (index -1) and appears only in the menu, so it needs no toolbar tile.
        cmdGroup.AddCommandItem2(My.Resources.Language.LoadHelp, 5, "", "", -1, "ShowHelp", "HelpEnable", mainItemID5, menuOnlyOption)

        cmdGroup.AddCommandItem2(My.Resources.Language.LoadInfo, 6, My.Resources.Language.LoadInfoHint, My.Resources.Language.LoadInfo, 4, "ShowAddinInfo", "OptionsEnable", mainItemID4, menuOnlyOption)

        cmdGroup.HasToolbar = True
        cmdGroup.HasMenu = True
        cmdGroup.Activate()

        ' The submenu title is built from the main group's name so the register group nests under
        ' the main menu. It always passes True for ignorePrevious, so its layout is rebuilt on
        ' every load.
        Dim registerSubGroup As CommandGroup = iCmdMgr.CreateCommandGroup2(mainCmdGroupRegisterID, cmdGroup.Name + "\\" + My.Resources.Language.RegisterSubMenuTitle, My.Resources.Language.RegisterSubMenuTitle, My.Resources.Language.RegisterSubMenuTitle, -1, True, cmdGroupErr)
        registerSubGroup.AddCommandItem2(My.Resources.Language.RegisterFullVersion, -1, My.Resources.Language.RegisterFullVersionHint, My.Resources.Language.RegisterFullVersionHint, -1, "ShowRegisterFullWindow", "OptionsEnable", mainItemID7, menuOnlyOption)
        registerSubGroup.HasToolbar = False
        registerSubGroup.HasMenu = True
        registerSubGroup.Activate()
        thisAssembly = Nothing
    End Sub

    ''' <summary>
    ''' Any exception is swallowed, so DisconnectFromSW still goes on to release the COM references.
    ''' </summary>
    Public Sub RemoveCommandMgr()
        Try
            iBmp.Dispose()
            iCmdMgr.RemoveCommandGroup(mainCmdGroupID)
            iCmdMgr.RemoveCommandGroup(mainCmdGroupRegisterID)
            iCmdMgr.RemoveFlyoutGroup(flyoutGroupID)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Compares the two ID sets regardless of order by sorting copies. For example, stored {5, 0,
    ''' 2, 4} and current {0, 2, 4, 5} both sort to {0, 2, 4, 5} and match. Duplicates count, so {0,
    ''' 0, 2} does not match {0, 2}.
    ''' </summary>
    Public Function CompareIDs(ByVal storedIDs() As Integer, ByVal addinIDs() As Integer) As Boolean
        Dim storeList As New List(Of Integer)(storedIDs)
        Dim addinList As New List(Of Integer)(addinIDs)

        addinList.Sort()
        storeList.Sort()

        If addinList.Count <> storeList.Count Then
            Return False
        Else

            For i As Integer = 0 To addinList.Count - 1 Step 1
                If addinList(i) <> storeList(i) Then
                    Return False
                End If
            Next i

            Return True
        End If

    End Function
#End Region

#Region "UI Callbacks"

    Public Sub LoadSheet()
        _ms.RunUserUi()
    End Sub

    ''' <summary>
    ''' Errors from the admin UI are shown in a German message box instead of propagating back to
    ''' SolidWorks.
    ''' </summary>
    Public Sub LoadAdministraton()
        Try
            _ms.RunAdminUi()
        Catch ex As Exception
            MessageBox.Show(ex.Message & Environment.NewLine & "Der Vorgang wird abgebrochen", "Ein Fehler trat auf", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub ExchangeComponents()
        _ms.RunPartExchangeUi()
    End Sub

    Public Sub OpenOptions()
        _ms.RunOptionsUi()
    End Sub

    Public Sub ShowHelp()
        ' Opens Manual.pdf from the add-in's install folder with its associated program; if the
        ' file is absent, nothing happens.
        Dim f As New FileInfo(Path.Combine(My.Application.Info.DirectoryPath, "Manual.pdf"))
        If f.Exists Then
            Process.Start(f.FullName)
        End If
    End Sub

    Public Sub ShowAddinInfo()
        Common.About.Show(_title, _description, _version, _copyright, _produktname, _trademark, Common.About.Html.StandardHtml(Common.AboutHtml.StandardHtmlType.EmptyBopdy), _ms.License, Thread.CurrentThread.CurrentUICulture, Me)
    End Sub

    Public Sub ShowRegisterTestWindow()
        ShowRegisterWindow(_ms.Settings.LocalSettings.ApplicationIdTest)
    End Sub

    Public Sub ShowRegisterFullWindow()
        ShowRegisterWindow(_ms.Settings.LocalSettings.ApplicationIdFull)
    End Sub

    ''' <summary>
    ''' The license key is stored and the local settings saved only when registration succeeds; the
    ''' application ID is set on the license first because Register uses it.
    ''' </summary>
    Public Sub ShowRegisterWindow(appId As String)
        _ms.License.ApplicationId = appId
        If _ms.License.Register(Thread.CurrentThread.CurrentUICulture, Me) Then
            _ms.Settings.LocalSettings.LicenseKey = _ms.License.Sn
            _ms.Settings.LocalSettings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Enable callback: disabled when the license mode is Original, enabled otherwise.
    ''' </summary>
    Public Function EnableRegisterTestWindow() As Integer
        If _ms.Settings.LocalSettings.LicenseMode = SOLROTIAMacroSheet.Configuration.LocalSettings.LicenseModeEnum.Original Then
            Return CInt(VisStates.Disabled)
        Else
            Return CInt(VisStates.Enabled)
        End If
    End Function

    ''' <summary>
    ''' Enable callback polled by SolidWorks: enabled only when the active document is a part or an
    ''' assembly. Drawings and the no-document case stay disabled.
    ''' </summary>
    Public Function MenuEnable() As Integer

        Dim swModel As ModelDoc2
        swModel = CType(_swApp.ActiveDoc, ModelDoc2)
        Dim enabled As Integer = CInt(VisStates.Disabled)

        If Not swModel Is Nothing Then
            Select Case swModel.GetType
                Case swDocumentTypes_e.swDocASSEMBLY, swDocumentTypes_e.swDocPART
                    enabled = CInt(VisStates.Enabled)
            End Select
        End If

        Return enabled
    End Function

    Public Function OptionsEnable() As Integer
        Return CInt(VisStates.Enabled)
    End Function

    Public Function HelpEnable() As Integer
        Return CInt(VisStates.Enabled)
    End Function

    Public Sub WriteValuesToMacroSheet(cellsAndValues As Dictionary(Of String, String))
        _ms.WriteValuesToMacroSheet(cellsAndValues)
    End Sub

    ''' <summary>
    ''' Runs MacroSheetMain.RefreshModel on an STA worker thread with the configured culture and
    ''' blocks on Join, so the call is synchronous for the caller. CommandInProgress is restored to
    ''' its prior value in Finally, even when the worker setup throws.
    ''' </summary>
    Public Sub RefreshModel()
        Dim commandInProgressCurrently As Boolean = _swApp.CommandInProgress
        _swApp.CommandInProgress = True
        Try
            ' Both the calling thread and the worker get the culture from the settings, so the
            ' dialogs and messages raised during the refresh use the configured language.
            Dim culture As System.Globalization.CultureInfo = New System.Globalization.CultureInfo(_ms.Settings.LocalSettings.Language)
            System.Threading.Thread.CurrentThread.CurrentUICulture = culture
            Dim workerThread As System.Threading.Thread = New System.Threading.Thread(AddressOf Refresh)
            workerThread.CurrentUICulture = culture
            workerThread.SetApartmentState(System.Threading.ApartmentState.STA)
            workerThread.Start(_ms)
            workerThread.Join()
        Catch ex As Exception
            Throw ex
        Finally
            _swApp.CommandInProgress = commandInProgressCurrently
        End Try
    End Sub

    Private Sub Refresh(macroSheetAddin As MacroSheetMain)
        macroSheetAddin.RefreshModel()
    End Sub

    ''' <summary>
    ''' Same thread pattern as RefreshModel, but runs ReplaceComponentsExternal on the
    ''' MacroSheetMain object.
    ''' </summary>
    Public Sub ReplaceComponents()
        Dim commandInProgressCurrently As Boolean = _swApp.CommandInProgress
        _swApp.CommandInProgress = True
        Try
            Dim culture As System.Globalization.CultureInfo = New System.Globalization.CultureInfo(_ms.Settings.LocalSettings.Language)
            System.Threading.Thread.CurrentThread.CurrentUICulture = culture
            Dim workerThread As System.Threading.Thread = New System.Threading.Thread(AddressOf ReplaceComps)
            workerThread.CurrentUICulture = culture
            workerThread.SetApartmentState(System.Threading.ApartmentState.STA)
            workerThread.Start(_ms)
            workerThread.Join()
        Catch ex As Exception
            Throw ex
        Finally
            _swApp.CommandInProgress = commandInProgressCurrently
        End Try
    End Sub

    Private Sub ReplaceComps(macroSheetAddin As MacroSheetMain)
        macroSheetAddin.ReplaceComponentsExternal()
    End Sub

#End Region

End Class

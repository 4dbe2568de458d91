Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SOLROTIA.FrameWork
Imports SOLROTIA.FrameWork.SolidWorks
Imports Xunit

''' <summary>
''' xUnit creates a fresh SldWorks for each test. PartWithExtrusion builds a part with an extrusion
''' that holds Sketch1, plus a second top-level feature also named Sketch1.
''' </summary>
Public Class DocumentTests

    Private ReadOnly _app As New SldWorks()

    Private Function PartWithExtrusion() As Document
        Dim part = _app.NewPart()
        ' This Sketch1 is a sub-feature of Extrude1, so it appears only in lists that include
        ' sub-features.
        part.AddFeature("Extrude1", "Extrusion").AddSubFeature("Sketch1", "ProfileFeature")
        part.AddFeature("Sketch1", "ProfileFeature")
        Return New Document(_app, part)
    End Function

    <Fact>
    Public Sub FeatureListsFollowLevelTypeAndName()
        Dim doc = PartWithExtrusion()
        ' True limits the list to top-level features, giving six names. False walks sub-features
        ' too and gives seven, with Sketch1 twice.
        Assert.Equal({"Front Plane", "Top Plane", "Right Plane", "Origin", "Extrude1", "Sketch1"}, doc.GetFeatureNameList(True))
        Assert.Equal({"Front Plane", "Top Plane", "Right Plane", "Origin", "Extrude1", "Sketch1", "Sketch1"}, doc.GetFeatureNameList(False))
        ' The type filter keeps only ProfileFeature entries, here both sketches.
        Assert.Equal({"Sketch1", "Sketch1"}, doc.GetFeatureNameList(False, "ProfileFeature"))
        Assert.Equal(1, doc.GetFeaturesByName("Sketch1", True).Length)
        Assert.Equal(2, doc.GetFeaturesByName("Sketch1", False).Length)
        ' An unknown name yields an empty array rather than Nothing.
        Assert.Empty(doc.GetFeaturesByName("Cut1", False))
    End Sub

    <Fact>
    Public Sub CenterOfMassTransformUsesTheModelConfigurationAndRestoresTheActiveOne()
        Dim doc = PartWithExtrusion()
        ' The active configuration gets a different centre of mass, to show that it is not the one
        ' used.
        doc.SwModel.ConfigurationManager.ActiveConfiguration.CenterOfMass = {9, 9, 9}
        doc.SwModel.AddConfiguration("Model").CenterOfMass = {0.1, 0.2, 0.3}
        Dim data = CType(doc.GetCenterOfMassTransformation().ArrayData, Double())
        ' The sixteen values are: a rotation that keeps X and flips Y and Z; then the translation
        ' 0.1, 0.2, 0.3 from the Model configuration; then scale 1 and three zeros.
        Assert.Equal({1.0, 0, 0, 0, -1, 0, 0, 0, -1, 0.1, 0.2, 0.3, 1, 0, 0, 0}, data)
        ' The method switches configurations, so it must switch back to the one that was active
        ' before.
        Assert.Equal("Default", doc.SwModel.ConfigurationManager.ActiveConfiguration.Name)
        ' The normal (0, 0, -1) is the flipped Z axis of that rotation.
        Assert.Equal({0.0, 0, -1}, CType(doc.GetCenterOfMassNormalVector().ArrayData, Double()))
    End Sub

    <Fact>
    Public Sub CustomPropertiesAreCopiedAllWithIgnoreListOrOne()
        Dim doc = PartWithExtrusion()
        Dim source = doc.SwModel.Extension.CustomPropertyManager("Default")
        source.Add3("Material", swCustomInfoType_e.swCustomInfoText, "Steel", swCustomPropertyAddOption_e.swCustomPropertyReplaceValue)
        source.Add3("Weight", swCustomInfoType_e.swCustomInfoText, "12", swCustomPropertyAddOption_e.swCustomPropertyReplaceValue)
        Dim target = _app.NewPart()
        target.Extension.CustomPropertyManager("").Add3("Weight", swCustomInfoType_e.swCustomInfoText, "1", swCustomPropertyAddOption_e.swCustomPropertyReplaceValue)
        ' With the ignore list, Weight keeps the target's value 1, and Material is added after the
        ' existing names.
        Assert.True(doc.CopyCustomProperties("Default", target, "", New List(Of String) From {"Weight"}))
        Assert.Equal({"Weight", "Material"}, CType(target.Extension.CustomPropertyManager("").GetNames(), String()))
        Dim value As String = Nothing
        target.Extension.CustomPropertyManager("").Get4("Weight", False, Nothing, value)
        Assert.Equal("1", value)
        ' Without the list, the same copy overwrites Weight with 12.
        doc.CopyCustomProperties("Default", target, "")
        target.Extension.CustomPropertyManager("").Get4("Weight", False, Nothing, value)
        Assert.Equal("12", value)
        ' CopyCustomProperty writes the given type and value straight into the named configuration
        ' of the target.
        doc.CopyCustomProperty("Default", "Finish", swCustomInfoType_e.swCustomInfoText, "Painted", target, "Default")
        target.Extension.CustomPropertyManager("Default").Get4("Finish", False, Nothing, value)
        Assert.Equal("Painted", value)
        ' A configuration without properties still counts as a successful copy.
        Assert.True(doc.CopyCustomProperties("Empty", target, ""))
    End Sub

End Class

Public Class VersionValidationTests

    <Theory>
    <InlineData("25.3.0", True, VersionNumberValidationStates.IsSmallerVersion)>
    <InlineData("34.0.0", True, VersionNumberValidationStates.IsGreaterVersion)>
    <InlineData("26.0.0", True, VersionNumberValidationStates.IsAcceptedVersion)>
    <InlineData("33.5.1", True, VersionNumberValidationStates.IsAcceptedVersion)>
    <InlineData("33.-3.0", True, VersionNumberValidationStates.IsAcceptedBetaVersion)>
    <InlineData("33.-3.0", False, VersionNumberValidationStates.IsSmallerVersion)>
    Public Sub TheMajorRevisionIsComparedWithTheRange(revision As String, allowBeta As Boolean, expected As VersionNumberValidationStates)
        ' version is ByRef and receives the revision string read from the application.
        Dim version As String = Nothing
        Dim app As New SldWorks With {.Revision = revision}
        ' The major part is compared with the range, and the cases show 26 through 33 inside it,
        ' with 25 and 34 outside. A negative second part marks a beta. It is accepted only when
        ' allowBeta is True and is otherwise reported as smaller.
        Assert.Equal(expected, SwxVersionValidator.ValidateVersion(app, SwxVersions.SolidWorks2018, SwxVersions.SolidWorks2025, allowBeta, version))
        Assert.Equal(revision, version)
    End Sub

End Class

Public Class ApplicationTests

    ''' <summary>
    ''' A process ended but not yet reaped (state Z) has stopped running.
    ''' </summary>
    Private Shared Function Running(id As Integer) As Boolean
        ' The process name in stat sits in parentheses and may contain spaces. So the text after
        ' the last closing parenthesis is split, and its second item is the state letter.
        Dim stat = $"/proc/{id}/stat"
        Return IO.File.Exists(stat) AndAlso IO.File.ReadAllText(stat).Split(")"c).Last().Split(" "c)(1) <> "Z"
    End Function

    Private Shared Function SubprocessOf(app As SldWorks) As Process
        ' The search polls up to 50 times at 100 ms, about five seconds, before giving up.
        For attempt = 1 To 50
            ' In the same split, the third item is the parent process id, so this finds a sleep
            ' process started by the application's process.
            Dim found = Process.GetProcessesByName("sleep").FirstOrDefault(Function(p) IO.File.ReadAllText($"/proc/{p.Id}/stat").Split(")"c).Last().Split(" "c)(2) = app.GetProcessID().ToString())
            If found IsNot Nothing Then Return found
            Threading.Thread.Sleep(100)
        Next
        Throw New TimeoutException("no subprocess")
    End Function

    <Fact>
    Public Sub StartShowsSolidWorksAndStopSingleEndsItWithItsSubprocesses()
        ' Start without a version returns an application that is already visible.
        Dim app = CType(Application.Start(), SldWorks)
        Assert.True(app.Visible)
        Dim id = app.GetProcessID()
        Dim child = SubprocessOf(app)
        ' With True, StopSingleSwx ends the application and also its subprocesses.
        Assert.True(Application.StopSingleSwx(app, 5, True))
        Assert.False(Running(id))
        ' The pause gives the child time to end before it is checked.
        Threading.Thread.Sleep(200)
        Assert.False(Running(child.Id))
        Dim versioned = CType(Application.Start(33), SldWorks)
        ' Start with a major version returns an application of that revision. For 99, where none
        ' is available, it returns Nothing.
        Assert.Equal("33.1.0", versioned.RevisionNumber())
        SubprocessOf(versioned)
        Assert.True(Application.StopSingleSwx(versioned, 5, True))
        Assert.Null(Application.Start(99))
    End Sub

    <Fact>
    Public Sub StopAllEndsEveryRunningSolidWorksButNotItsSubprocesses()
        Dim app = CType(Application.Start(), SldWorks)
        Dim id = app.GetProcessID()
        Dim child = SubprocessOf(app)
        ' StopAllSwx ends every running application but leaves their subprocesses, so the child is
        ' killed by hand at the end.
        Assert.True(Application.StopAllSwx(1))
        Assert.False(Running(id))
        Assert.True(Running(child.Id))
        child.Kill()
    End Sub

    <Fact>
    Public Sub StopSwxQuitsAndLetsGo()
        Dim app = CType(Application.Start(), SldWorks)
        Dim id = app.GetProcessID()
        Dim child = SubprocessOf(app)
        ' StopSWX takes the variable by reference and sets it to Nothing once the application has
        ' quit.
        Application.StopSWX(app)
        Assert.Null(app)
        Assert.False(Running(id))
        ' The subprocess outlives StopSWX, so it is ended here.
        child.Kill()
    End Sub

End Class

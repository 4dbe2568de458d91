Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SOLROTIA.FrameWork
Imports SOLROTIA.FrameWork.SolidWorks

''' <summary>
''' Starts SolidWorks (the stand-in) through the FrameWork, works on two parts and stops it.
''' </summary>
Module Program

    Sub Main()
        Dim swApp = CType(Application.Start(), SldWorks)
        Console.WriteLine($"SolidWorks started, process {swApp.GetProcessID()}")

        Dim swxVersion As String = Nothing
        ' With SolidWorks2018 = 26 and SolidWorks2025 = 33, a revision "33.1.0" gives
        ' IsAcceptedVersion, "33.-3.0" gives IsAcceptedBetaVersion because allowBeta is True, and
        ' "34.0.0" gives IsGreaterVersion.
        Dim state = SwxVersionValidator.ValidateVersion(swApp, SwxVersions.SolidWorks2018, SwxVersions.SolidWorks2025, True, swxVersion)
        Console.WriteLine($"Version {swxVersion}: {state}")

        Dim part = swApp.NewPart()
        part.AddFeature("Boss-Extrude1", "Extrusion").AddSubFeature("Sketch1", "ProfileFeature")
        part.AddConfiguration("Model").CenterOfMass = {0.01, 0.02, 0.03}
        ' Both properties go to configuration "Default", which CopyCustomProperties reads below;
        ' the replace option overwrites a value already stored under that name.
        part.Extension.CustomPropertyManager("Default").Add3("Material", swCustomInfoType_e.swCustomInfoText, "Steel", swCustomPropertyAddOption_e.swCustomPropertyReplaceValue)
        part.Extension.CustomPropertyManager("Default").Add3("Designer", swCustomInfoType_e.swCustomInfoText, "SOLROTIA", swCustomPropertyAddOption_e.swCustomPropertyReplaceValue)

        Dim doc As New Document(swApp, part)
        Console.WriteLine("Features: " & String.Join(", ", doc.GetFeatureNameList(False)))
        ' ArrayData is typed as Object, so it is cast to Double() before joining.
        Console.WriteLine("Center-of-mass transform: " & String.Join(" ", CType(doc.GetCenterOfMassTransformation().ArrayData, Double())))

        Dim second = swApp.NewPart()
        ' The target configuration "" is the one whose names are read back after the copy.
        doc.CopyCustomProperties("Default", second, "")
        Console.WriteLine($"Copied to {second.GetTitle()}: " & String.Join(", ", CType(second.Extension.CustomPropertyManager("").GetNames(), String())))

        Console.WriteLine("SolidWorks stopped: " & Application.StopSingleSwx(swApp, 5, True))
    End Sub

End Module

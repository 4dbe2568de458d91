' Replacement for the MacroSheet engine's local settings: kept in a file in the common
' application data folder, under "SOLROTIA Software\MacroSheet".
Imports System.IO
Imports System.Xml.Serialization

Namespace SOLROTIAMacroSheet.Configuration

    Public Class LocalSettings

        Public Enum LicenseModeEnum
            Test
            Original
        End Enum

        ''' <summary>
        ''' "de", "en" or "pl".
        ''' </summary>
        Public Property Language As String = "de"
        Public Property IsAdmin As Boolean
        Public Property ApplicationIdTest As String = "MacroSheet.Test"
        Public Property ApplicationIdFull As String = "MacroSheet.Full"
        Public Property LicenseKey As String = ""
        Public Property LicenseMode As LicenseModeEnum

        Public Shared ReadOnly Property FilePath As String
            Get
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "SOLROTIA Software", "MacroSheet", "LocalSettings.xml")
            End Get
        End Property

        Public Shared Function Load() As LocalSettings
            If Not File.Exists(FilePath) Then Return New LocalSettings()
            Using reader = File.OpenRead(FilePath)
                Return CType(New XmlSerializer(GetType(LocalSettings)).Deserialize(reader), LocalSettings)
            End Using
        End Function

        Public Sub Save()
            Directory.CreateDirectory(Path.GetDirectoryName(FilePath))
            Using writer = File.Create(FilePath)
                Call New XmlSerializer(GetType(LocalSettings)).Serialize(writer, Me)
            End Using
        End Sub

    End Class

    Public Class Settings
        Public Property LocalSettings As LocalSettings = LocalSettings.Load()
    End Class

End Namespace

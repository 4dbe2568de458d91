' Stand-in for the SolidWorks SDK helper SolidWorksTools.
Namespace SolidWorksTools.File

    ''' <summary>
    ''' Writes bitmaps embedded in an assembly to files, for command groups that take icon paths.
    ''' </summary>
    Public Class BitmapHandler
        Implements IDisposable

        Private ReadOnly _files As New List(Of String)

        ''' <summary>
        ''' Writes the embedded bitmap of that name to a temporary file and gives its path.
        ''' </summary>
        Public Function CreateFileFromResourceBitmap(ByVal fileName As String, ByVal thisAssembly As Reflection.Assembly) As String
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & "_" & fileName)
            Using source = thisAssembly.GetManifestResourceStream(fileName), target = IO.File.Create(path)
                source.CopyTo(target)
            End Using
            _files.Add(path)
            Return path
        End Function

        ''' <summary>
        ''' Removes the files written.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            For Each path In _files
                IO.File.Delete(path)
            Next
            _files.Clear()
        End Sub

    End Class

End Namespace

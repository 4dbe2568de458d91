' Stand-in for the SolidWorks application (SolidWorks.Interop.sldworks): a plain in-memory
' application, made by CreateObject("SldWorks.Application") or ("SldWorks.Application.33"). Shown,
' it runs a child process named SLDWORKS that stands for SolidWorks' own process.
Imports System.Runtime.InteropServices
Imports SolidWorks.Interop.swconst

Namespace SolidWorks.Interop.sldworks

    <ProgId("SldWorks.Application")>
    Public Class SldWorks

        Private ReadOnly _addins As New Dictionary(Of Integer, Object)
        Private ReadOnly _managers As New Dictionary(Of Integer, ICommandManager)
        Private _process As Process
        Private _visible As Boolean
        Private _nextCookie As Integer = 1

        ''' <summary>
        ''' The revision number this application gives (stand-in).
        ''' </summary>
        Public Property Revision As String = "33.1.0"

        ''' <summary>
        ''' The open documents (stand-in).
        ''' </summary>
        Public ReadOnly Property Documents As New List(Of ModelDoc2)

        Public Property ActiveDoc As Object
        Public Property CommandInProgress As Boolean

        ''' <summary>
        ''' Showing the application starts its SLDWORKS process, which runs a subprocess of its own.
        ''' </summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value AndAlso _process Is Nothing Then
                    Dim program As String = IO.Path.Combine(IO.Path.GetTempPath(), "SLDWORKS")
                    If Not IO.File.Exists(program) Then IO.File.Copy("/bin/sh", program)
                    _process = Process.Start(New ProcessStartInfo(program, "-c ""sleep 86400 & wait""") With {.UseShellExecute = False})
                End If
            End Set
        End Property

        Public Function RevisionNumber() As String
            Return Revision
        End Function

        Public Function GetProcessID() As Integer
            Return If(_process Is Nothing, 0, _process.Id)
        End Function

        Public Sub ExitApp()
            If _process IsNot Nothing AndAlso Not _process.HasExited Then
                _process.Kill()
                _process.WaitForExit()
            End If
            _process = Nothing
            _visible = False
            Documents.Clear()
            ActiveDoc = Nothing
        End Sub

        Public Function GetMathUtility() As MathUtility
            Return New MathUtility()
        End Function

#Region "Add-ins"

        Public Function SetAddinCallbackInfo2(ByVal moduleHandle As Long, ByVal addinCallbacks As Object, ByVal cookie As Integer) As Boolean
            _addins(cookie) = addinCallbacks
            Return True
        End Function

        Public Function GetCommandManager(ByVal cookie As Integer) As ICommandManager
            If Not _managers.ContainsKey(cookie) Then _managers(cookie) = New ICommandManager(_addins(cookie))
            Return _managers(cookie)
        End Function

        ''' <summary>
        ''' The loaded add-in whose class has that GUID, or Nothing.
        ''' </summary>
        Public Function GetAddInObject(ByVal clsid As String) As Object
            Dim id As Guid
            If Not Guid.TryParse(clsid, id) Then Return Nothing
            Return _addins.Values.FirstOrDefault(Function(a) a.GetType().GUID = id)
        End Function

        ''' <summary>
        ''' Loads the add-in class of that DLL and connects it: 0 loaded, 1 not loaded, 2 already
        ''' loaded, 3 file not found.
        ''' </summary>
        Public Function LoadAddIn(ByVal fileName As String) As Integer
            If Not IO.File.Exists(fileName) Then Return 3
            Dim addinType As Type = Reflection.Assembly.LoadFrom(fileName).GetTypes().FirstOrDefault(Function(t) GetType(swpublished.SwAddin).IsAssignableFrom(t) AndAlso Not t.IsAbstract)
            If addinType Is Nothing Then Return 1
            If GetAddInObject(addinType.GUID.ToString()) IsNot Nothing Then Return 2
            Dim cookie As Integer = _nextCookie
            _nextCookie += 1
            If CType(Activator.CreateInstance(addinType), swpublished.SwAddin).ConnectToSW(Me, cookie) Then Return 0
            _addins.Remove(cookie)
            Return 1
        End Function

#End Region

#Region "Documents (stand-in)"

        Public Function NewPart() As PartDoc
            Dim part As New PartDoc("Part" & (Documents.OfType(Of PartDoc).Count() + 1))
            For Each plane In {"Front Plane", "Top Plane", "Right Plane"}
                part.AddFeature(plane, "RefPlane")
            Next
            part.AddFeature("Origin", "OriginProfileFeature")
            Return Open(part)
        End Function

        Public Function NewAssembly() As AssemblyDoc
            Return Open(New AssemblyDoc("Assem" & (Documents.OfType(Of AssemblyDoc).Count() + 1)))
        End Function

        Public Function NewDrawing() As DrawingDoc
            Return Open(New DrawingDoc("Draw" & (Documents.OfType(Of DrawingDoc).Count() + 1)))
        End Function

        Private Function Open(Of T As ModelDoc2)(ByVal doc As T) As T
            Documents.Add(doc)
            ActiveDoc = doc
            Return doc
        End Function

#End Region

    End Class

    ''' <summary>
    ''' The same application under the versioned ProgId of its revision, which an installed
    ''' SolidWorks answers as well as the plain one.
    ''' </summary>
    <ProgId("SldWorks.Application.33")>
    Public Class SldWorksVersioned
        Inherits SldWorks
    End Class

End Namespace

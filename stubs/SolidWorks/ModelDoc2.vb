' Stand-in for SolidWorks documents (SolidWorks.Interop.sldworks): features with sub-features,
' configurations with a center of mass each, custom properties per configuration.
Imports SolidWorks.Interop.swconst

Namespace SolidWorks.Interop.sldworks

    Public Class ModelDoc2

        Private ReadOnly _type As swDocumentTypes_e
        Private ReadOnly _features As New List(Of Feature)
        Friend ReadOnly Properties As New Dictionary(Of String, CustomPropertyManager)(StringComparer.OrdinalIgnoreCase)

        Public ReadOnly Property ConfigurationManager As New ConfigurationManager
        Public ReadOnly Property Extension As ModelDocExtension

        ''' <summary>
        ''' How often the model was rebuilt (stand-in).
        ''' </summary>
        Public Property RebuildCount As Integer

        Protected Sub New(ByVal type As swDocumentTypes_e, ByVal title As String)
            _type = type
            Me.Title = title
            Extension = New ModelDocExtension(Me)
            AddConfiguration("Default")
        End Sub

        ''' <summary>
        ''' The document's title (stand-in).
        ''' </summary>
        Public Property Title As String

        Public Function GetTitle() As String
            Return Title
        End Function

        ''' <summary>
        ''' The document type, a swDocumentTypes_e value.
        ''' </summary>
        Public Shadows Function [GetType]() As Integer
            Return _type
        End Function

        Public Function FirstFeature() As Feature
            Return _features.FirstOrDefault()
        End Function

        Public Function ShowConfiguration2(ByVal configurationName As String) As Boolean
            Dim config = ConfigurationManager.All.FirstOrDefault(Function(c) c.Name = configurationName)
            If config Is Nothing Then Return False
            ConfigurationManager.ActiveConfiguration = config
            Return True
        End Function

        Friend ReadOnly SelectedObjects As New List(Of Object)

        Public Sub ClearSelection2(ByVal all As Boolean)
            SelectedObjects.Clear()
        End Sub

        Public Function ForceRebuild() As Boolean
            ' Only counts the call, since the model has no geometry; SolidWorks rebuilds the
            ' model's features when asked.
            RebuildCount += 1
            Return True
        End Function

        ''' <summary>
        ''' Adds a top-level feature (stand-in).
        ''' </summary>
        Public Function AddFeature(ByVal name As String, ByVal typeName As String) As Feature
            Return Feature.AddTo(_features, name, typeName)
        End Function

        ''' <summary>
        ''' Adds a configuration; the first one is active (stand-in).
        ''' </summary>
        Public Function AddConfiguration(ByVal name As String) As Configuration
            Dim config As New Configuration With {.Name = name}
            ConfigurationManager.All.Add(config)
            If ConfigurationManager.ActiveConfiguration Is Nothing Then ConfigurationManager.ActiveConfiguration = config
            Return config
        End Function

    End Class

    Public Class PartDoc
        Inherits ModelDoc2

        Public Sub New(ByVal title As String)
            MyBase.New(swDocumentTypes_e.swDocPART, title)
        End Sub
    End Class

    Public Class AssemblyDoc
        Inherits ModelDoc2

        Private ReadOnly _components As New List(Of Component2)

        Public Sub New(ByVal title As String)
            MyBase.New(swDocumentTypes_e.swDocASSEMBLY, title)
        End Sub

        Public Function GetComponents(ByVal toplevelOnly As Boolean) As Object
            Return _components.ToArray()
        End Function

        ''' <summary>
        ''' Inserts a component of that file, named after the file with its instance number
        ''' (stand-in).
        ''' </summary>
        Public Function AddComponent(ByVal fileName As String) As Component2
            Dim component As New Component2(Me)
            component.Load(fileName)
            _components.Add(component)
            Return component
        End Function

        Friend Function InstanceName(ByVal fileName As String) As String
            Dim baseName As String = IO.Path.GetFileNameWithoutExtension(fileName)
            Dim number As Integer = 1
            Do While _components.Any(Function(c) c.Name2 = baseName & "-" & number)
                number += 1
            Loop
            Return baseName & "-" & number
        End Function

        ''' <summary>
        ''' Replaces the selected components with the given file.
        ''' </summary>
        Public Function ReplaceComponents2(ByVal fileName As String, ByVal configName As String, ByVal replaceAllInstance As Boolean, ByVal useConfigChoice As Integer, ByVal reAttachMates As Boolean) As Boolean
            ' Only components already selected through Select4 are reloaded. configName,
            ' useConfigChoice, reAttachMates and replaceAllInstance are ignored, whereas
            ' SolidWorks replaces every instance of the selected component when replaceAllInstance
            ' is True.
            Dim selected = SelectedObjects.OfType(Of Component2)().ToList()
            If selected.Count = 0 OrElse Not IO.File.Exists(fileName) Then Return False
            For Each component In selected
                component.Load(fileName)
            Next
            Return True
        End Function
    End Class

    Public Class Component2

        Private ReadOnly _assembly As AssemblyDoc
        Private _path As String

        Public Property Name2 As String

        Friend Sub New(ByVal assembly As AssemblyDoc)
            _assembly = assembly
        End Sub

        Friend Sub Load(ByVal fileName As String)
            Name2 = Nothing
            Name2 = _assembly.InstanceName(fileName)
            _path = fileName
        End Sub

        Public Function GetPathName() As String
            Return _path
        End Function

        Public Function Select4(ByVal append As Boolean, ByVal data As Object, ByVal showPopup As Boolean) As Boolean
            If Not append Then _assembly.ClearSelection2(True)
            _assembly.SelectedObjects.Add(Me)
            Return True
        End Function
    End Class

    Public Class DrawingDoc
        Inherits ModelDoc2

        Public Sub New(ByVal title As String)
            MyBase.New(swDocumentTypes_e.swDocDRAWING, title)
        End Sub
    End Class

    Public Class Feature

        Private _siblings As List(Of Feature)
        Private ReadOnly _subFeatures As New List(Of Feature)
        Private _typeName As String

        Public Property Name As String

        Friend Shared Function AddTo(ByVal list As List(Of Feature), ByVal name As String, ByVal typeName As String) As Feature
            Dim feat As New Feature With {.Name = name, ._typeName = typeName, ._siblings = list}
            list.Add(feat)
            Return feat
        End Function

        Public Function GetTypeName2() As String
            Return _typeName
        End Function

        Public Function GetNextFeature() As Feature
            Dim index As Integer = _siblings.IndexOf(Me) + 1
            Return If(index < _siblings.Count, _siblings(index), Nothing)
        End Function

        Public Function GetFirstSubFeature() As Feature
            Return _subFeatures.FirstOrDefault()
        End Function

        Public Function GetNextSubFeature() As Feature
            Return GetNextFeature()
        End Function

        ''' <summary>
        ''' Adds a sub-feature (stand-in).
        ''' </summary>
        Public Function AddSubFeature(ByVal name As String, ByVal typeName As String) As Feature
            Return AddTo(_subFeatures, name, typeName)
        End Function

    End Class

    Public Class ConfigurationManager
        Friend ReadOnly All As New List(Of Configuration)
        Public Property ActiveConfiguration As Configuration
    End Class

    Public Class Configuration
        Public Property Name As String

        ''' <summary>
        ''' The center of mass of the model in this configuration (stand-in).
        ''' </summary>
        Public Property CenterOfMass As Double() = {0, 0, 0}
    End Class

    Public Class ModelDocExtension

        Private ReadOnly _model As ModelDoc2

        Friend Sub New(ByVal model As ModelDoc2)
            _model = model
        End Sub

        Public Function CreateMassProperty() As MassProperty
            ' The center of mass is whatever is stored on the active configuration, not computed
            ' from geometry as SolidWorks does. The clone keeps callers from changing that stored
            ' array.
            Return New MassProperty With {.CenterOfMass = CType(_model.ConfigurationManager.ActiveConfiguration.CenterOfMass.Clone(), Double())}
        End Function

        ''' <summary>
        ''' The custom properties of that configuration; an empty name gives the document's own.
        ''' </summary>
        Public ReadOnly Property CustomPropertyManager(ByVal configName As String) As CustomPropertyManager
            Get
                If Not _model.Properties.ContainsKey(configName) Then _model.Properties(configName) = New CustomPropertyManager()
                Return _model.Properties(configName)
            End Get
        End Property

    End Class

    Public Class MassProperty
        Public Property CenterOfMass As Object
    End Class

    Public Class CustomPropertyManager

        Private ReadOnly _values As New List(Of KeyValuePair(Of String, String))

        ''' <summary>
        ''' The names in the order they were added, or Nothing where there are none.
        ''' </summary>
        Public Function GetNames() As Object
            If _values.Count = 0 Then Return Nothing
            Return _values.Select(Function(v) v.Key).ToArray()
        End Function

        Public Function Get4(ByVal fieldName As String, ByVal useCached As Boolean, ByRef valOut As String, ByRef resolvedValOut As String) As Boolean
            Dim index As Integer = IndexOf(fieldName)
            If index < 0 Then Return False
            valOut = _values(index).Value
            ' The resolved value is a plain copy of the raw text, and useCached is ignored;
            ' SolidWorks evaluates linked values and expressions into resolvedValOut.
            resolvedValOut = valOut
            Return True
        End Function

        ''' <summary>
        ''' Adds or changes a property: 0 when added or changed, 1 when it exists and the option
        ''' keeps it.
        ''' </summary>
        Public Function Add3(ByVal fieldName As String, ByVal fieldType As Integer, ByVal fieldValue As String, ByVal overwriteExisting As Integer) As Integer
            Dim index As Integer = IndexOf(fieldName)
            If index >= 0 AndAlso overwriteExisting = swCustomPropertyAddOption_e.swCustomPropertyOnlyIfNew Then Return 1
            ' fieldType is ignored and every value is kept as text, while SolidWorks records the
            ' type given.
            If index >= 0 Then _values(index) = New KeyValuePair(Of String, String)(_values(index).Key, fieldValue) Else _values.Add(New KeyValuePair(Of String, String)(fieldName, fieldValue))
            Return 0
        End Function

        Public Function Delete2(ByVal fieldName As String) As Integer
            Dim index As Integer = IndexOf(fieldName)
            If index < 0 Then Return 1
            _values.RemoveAt(index)
            Return 0
        End Function

        Private Function IndexOf(ByVal fieldName As String) As Integer
            Return _values.FindIndex(Function(v) String.Equals(v.Key, fieldName, StringComparison.OrdinalIgnoreCase))
        End Function

    End Class

End Namespace

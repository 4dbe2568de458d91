' Wraps a SolidWorks application and model-document pair and provides helpers that act on that
' model: walking the feature tree with an optional type filter, building a transform at the center
' of mass, and copying custom properties into another document. The name and by-name lookups all
' build on the single tree walk in GetFeatureList. The center-of-mass helpers temporarily show the
' configuration named "Model" and then restore the previously active one, so they change document
' state while they run. Both fields are set by the constructor and can be replaced later through
' the properties.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Runtime.InteropServices
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports System.ComponentModel



Namespace SolidWorks
''' <summary>
''' SolidWorks Document level class containing utility methods
''' </summary>
''' <remarks></remarks>
<Guid("E3DCE39D-EECE-4220-8892-047C5968FED6")> _
Public Class Document
    Private m_swModel As ModelDoc2
    Private m_swApp As SldWorks

    Public Sub New(app As SldWorks, model As ModelDoc2)
        Me.m_swApp = app
        Me.m_swModel = model
    End Sub

    Public Property SwModel() As ModelDoc2
        Get
            Return m_swModel
        End Get
        Set(value As ModelDoc2)
            m_swModel = value
        End Set
    End Property
    Public Property SwApp() As SldWorks
        Get
            Return m_swApp
        End Get
        Set(value As SldWorks)
            m_swApp = value
        End Set
    End Property

    Public Function GetFeatureNameList(topLevelOnly As Boolean) As List(Of String)
        Return GetFeatureNameList(topLevelOnly, String.Empty)
    End Function

    ''' <summary>
    ''' Projects the Name of each feature from GetFeatureList, keeping tree order.
    ''' </summary>
    Public Function GetFeatureNameList(topLevelOnly As Boolean, featureFilter As String) As List(Of String)
        Dim features = GetFeatureList(topLevelOnly, featureFilter)
        Return (From feat In features Select feat.Name).ToList()
    End Function

    Public Function GetFeatureList(topLevelOnly As Boolean) As Feature()
        Return GetFeatureList(topLevelOnly, String.Empty)
    End Function

    ''' <summary>
    ''' Walks the top-level features with FirstFeature/GetNextFeature. When topLevelOnly is False it
    ''' also visits each feature's direct sub-features, one level deep. Each sub-feature is added
    ''' right after its parent, so parent P with subs S1 and S2, followed by N, yields P, S1, S2, N.
    ''' An empty filter matches every feature; otherwise the filter must equal GetTypeName2 exactly.
    ''' </summary>
    Public Function GetFeatureList(topLevelOnly As Boolean, featureFilter As String) As Feature()
        Dim list As New List(Of Feature)
        Dim feat = SwModel.FirstFeature()
        Do While feat IsNot Nothing
            If (feat.GetTypeName2() = featureFilter) OrElse featureFilter = String.Empty Then
                list.Add(feat)
            End If
            ' Descent does not depend on the filter result, so a parent that fails the filter
            ' still has its sub-features checked.
            If Not topLevelOnly Then
                Dim subFeat = feat.GetFirstSubFeature()
                Do While subFeat IsNot Nothing
                    If (subFeat.GetTypeName2() = featureFilter) OrElse featureFilter = String.Empty Then
                        list.Add(subFeat)
                    End If
                    subFeat = subFeat.GetNextSubFeature()
                Loop
            End If
            feat = feat.GetNextFeature()
        Loop
        Return list.ToArray()
    End Function
    ''' <summary>
    ''' Uses the unfiltered walk and keeps every exact name match, so the result can be empty or can
    ''' hold several features.
    ''' </summary>
    Public Function GetFeaturesByName(name As String, topLevelOnly As Boolean) As Feature()
        Dim features = GetFeatureList(topLevelOnly)
        Dim output As New List(Of Feature)()
        For Each feat As Feature In features
            If feat.Name = name Then
                output.Add(feat)
            End If
        Next
        Return output.ToArray()
    End Function

    ''' <summary>
    ''' ForceRebuild runs before the mass properties are read, so the center of mass comes from the
    ''' "Model" configuration's rebuilt geometry. The original configuration is shown again before
    ''' the transform is built.
    ''' </summary>
    Public Function GetCenterOfMassTransformation() As MathTransform
        ''get original configuration name, then temporarily activate the model space configuration
        Dim originalConfig As Configuration = SwModel.ConfigurationManager.ActiveConfiguration
        SwModel.ShowConfiguration2("Model")
        SwModel.ForceRebuild()
        ''Get the center of mass for that configuration
        Dim centerOfMass As Double() = SwModel.Extension.CreateMassProperty().CenterOfMass
        ''Re-activate the original configuration
        SwModel.ShowConfiguration2(originalConfig.Name)
        ''Create a transform at the center of mass with a rotation of 180 deg about X
        Dim transform = SwApp.GetMathUtility().CreateTransform(Nothing)
        ' In the 16-element MathTransform array, elements 0-8 are the 3x3 rotation, 9-11 the
        ' translation, 12 the scale and 13-15 unused. Here diag(1,-1,-1) is a 180 degree turn
        ' about X.
        Dim rot180 As Double() = {1, 0, 0, 0, -1, 0, 0, 0, -1, 0, 0, 0, 1, 0, 0, 0}
        ' If no usable center of mass comes back, the translation stays zero and the transform
        ' sits at the origin. For example, a center of mass of (0.01, 0.02, 0.03) fills elements
        ' 9-11 with those values.
        If centerOfMass IsNot Nothing AndAlso centerOfMass.Length >= 3 Then
            rot180(9) = centerOfMass(0)
            rot180(10) = centerOfMass(1)
            rot180(11) = centerOfMass(2)
        End If
        ' Set rotation and translation of transform
        transform.ArrayData = rot180

        Return transform
    End Function
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Function GetCenterOfMassNormalVector() As MathVector
        ''Get the center of mass
        ''transform the COM vector to a part coordinate system
        Dim com As MathTransform = GetCenterOfMassTransformation()

        ''Generate part normal using part coordinate system
        Dim vector As MathVector = SwApp.GetMathUtility().CreateVector(New Double() {0, 0, 1})
        ' The 180 degree turn about X maps the +Z input to -Z.
        Return vector.MultiplyTransform(com)
    End Function

    ''' <summary>
    ''' Reads each property from the source configuration and writes it to the target as text,
    ''' replacing any existing value. Names listed in ignore are skipped using a case-sensitive
    ''' List.Contains. The Add3 results are not checked, so the method returns True whenever it
    ''' finishes.
    ''' </summary>
    Public Function CopyCustomProperties(sourceConfig As String, target As ModelDoc2, targetConfig As String, ignore As List(Of String)) As Boolean
        If ignore Is Nothing Then
            ignore = New List(Of String)()
        End If

        Dim cpm As CustomPropertyManager = SwModel.Extension.CustomPropertyManager(sourceConfig)
        Dim targetCpm As CustomPropertyManager = target.Extension.CustomPropertyManager(targetConfig)

        ' GetNames can return Nothing when there are no properties, in which case the loop is
        ' skipped.
        Dim propNames As String() = DirectCast(cpm.GetNames(), String())
        If propNames IsNot Nothing Then
            For Each propName As String In propNames
                If ignore.Contains(propName) Then
                    Continue For
                End If
                Dim resolve As String = Nothing
                Dim propVal As String = Nothing
                ' Get4's last argument receives the resolved value, so evaluated text rather than
                ' the raw expression is what gets copied.
                cpm.Get4(propName, False, resolve, propVal)

                targetCpm.Add3(propName, CInt(swCustomInfoType_e.swCustomInfoText), propVal,
                               CInt(swCustomPropertyAddOption_e.swCustomPropertyReplaceValue))
            Next
        End If
        Return True
    End Function
    Public Function CopyCustomProperties(sourceConfig As String, target As ModelDoc2, targetConfig As String) As Boolean
        Return CopyCustomProperties(sourceConfig, target, targetConfig, Nothing)
    End Function

    ''' <summary>
    ''' Writes one property with the caller's type code into the target configuration, replacing any
    ''' existing value. The Add3 result is ignored and True is returned.
    ''' </summary>
    Public Function CopyCustomProperty(sourceConfig As String, sourcePropName As String, sourcePropType As Integer, sourcePropValue As String, target As ModelDoc2, targetConfig As String) As Boolean
        Dim targetCpm As CustomPropertyManager = target.Extension.CustomPropertyManager(targetConfig)

        targetCpm.Add3(sourcePropName, sourcePropType, sourcePropValue, CInt(swCustomPropertyAddOption_e.swCustomPropertyReplaceValue))

        Return True
    End Function

End Class

End Namespace

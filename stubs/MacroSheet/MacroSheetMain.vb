' Replacement for the MacroSheet engine (SOLROTIAMacroSheet.MacroSheet.MacroSheetMain), which is
' not in this repository: only the members the add-in calls. The macro sheet of a model is its
' cells, name and value, kept in the model's custom properties.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SOLROTIA.FrameWork.Common
Imports SOLROTIAMacroSheet.Configuration

Namespace SOLROTIAMacroSheet.MacroSheet

    Public Class MacroSheetMain

        Private Shared _instance As MacroSheetMain
        Private _license As License

        Public ReadOnly Property Settings As New Settings

        ''' <summary>
        ''' The SolidWorks application the add-in hands on.
        ''' </summary>
        Public Property SwApp As SldWorks

        ''' <summary>
        ''' The licence of the full version, registered online when first asked for.
        ''' </summary>
        Public ReadOnly Property License As License
            Get
                If _license Is Nothing Then _license = New License(Settings.LocalSettings.LicenseKey, "", Settings.LocalSettings.ApplicationIdFull)
                Return _license
            End Get
        End Property

        Public Shared Function GetInstance() As MacroSheetMain
            If _instance Is Nothing Then _instance = New MacroSheetMain()
            Return _instance
        End Function

        Public Sub DestroyInstance()
            If _instance Is Me Then _instance = Nothing
        End Sub

#Region "Sheet"

        Private Function ActiveModel() As ModelDoc2
            Dim model = TryCast(SwApp.ActiveDoc, ModelDoc2)
            If model Is Nothing Then Throw New InvalidOperationException("Kein Modell geöffnet.")
            Return model
        End Function

        Private Shared Function ReadCells(ByVal model As ModelDoc2) As List(Of String())
            Dim sheet = model.Extension.CustomPropertyManager("")
            Dim names = If(CType(sheet.GetNames(), String()), New String() {})
            Return names.Select(Function(name)
                                    Dim value As String = Nothing
                                    sheet.Get4(name, False, Nothing, value)
                                    Return {name, value}
                                End Function).ToList()
        End Function

        Private Shared Sub WriteCells(ByVal model As ModelDoc2, ByVal cells As IEnumerable(Of KeyValuePair(Of String, String)))
            Dim sheet = model.Extension.CustomPropertyManager("")
            For Each cell In cells
                sheet.Add3(cell.Key, swCustomInfoType_e.swCustomInfoText, cell.Value, swCustomPropertyAddOption_e.swCustomPropertyReplaceValue)
            Next
        End Sub

        ''' <summary>
        ''' Shows the active model's sheet for editing its values and applies them.
        ''' </summary>
        Public Sub RunUserUi()
            Dim model = ActiveModel()
            Dim rows = GridForm.Edit("MacroSheet", {"Cell", "Value"}, ReadCells(model), True, False)
            If rows Is Nothing Then Return
            WriteCells(model, rows.Select(Function(r) New KeyValuePair(Of String, String)(r(0), r(1))))
            model.ForceRebuild()
        End Sub

        ''' <summary>
        ''' Lets an administrator add and remove cells of the active model's sheet.
        ''' </summary>
        Public Sub RunAdminUi()
            If Not Settings.LocalSettings.IsAdmin Then Throw New InvalidOperationException("Nur ein Administrator darf das MacroSheet bearbeiten.")
            Dim model = ActiveModel()
            Dim rows = GridForm.Edit("MacroSheet Administration", {"Cell", "Value"}, ReadCells(model), False, True)
            If rows Is Nothing Then Return
            Dim sheet = model.Extension.CustomPropertyManager("")
            For Each cell In ReadCells(model).Where(Function(c) Not rows.Any(Function(r) r(0) = c(0)))
                sheet.Delete2(cell(0))
            Next
            WriteCells(model, rows.Where(Function(r) r(0) <> "").Select(Function(r) New KeyValuePair(Of String, String)(r(0), r(1))))
        End Sub

        ''' <summary>
        ''' Edits the local settings and saves them.
        ''' </summary>
        Public Sub RunOptionsUi()
            Dim settings = Me.Settings.LocalSettings
            Dim properties = GetType(LocalSettings).GetProperties().Where(Function(p) p.CanWrite).ToList()
            Dim rows = GridForm.Edit("Optionen", {"Setting", "Value"}, properties.Select(Function(p) {p.Name, p.GetValue(settings).ToString()}), True, False)
            If rows Is Nothing Then Return
            For Each prop In properties
                Dim text As String = rows.First(Function(r) r(0) = prop.Name)(1)
                prop.SetValue(settings, If(prop.PropertyType.IsEnum, [Enum].Parse(prop.PropertyType, text), Convert.ChangeType(text, prop.PropertyType)))
            Next
            settings.Save()
        End Sub

        ''' <summary>
        ''' Lists the active assembly's components; a component given another file is replaced by it.
        ''' </summary>
        Public Sub RunPartExchangeUi()
            Dim assembly = TryCast(ActiveModel(), AssemblyDoc)
            If assembly Is Nothing Then Return
            Dim components = CType(assembly.GetComponents(True), Object()).Cast(Of Component2)().ToList()
            Dim rows = GridForm.Edit("Komponenten tauschen", {"Component", "File"}, components.Select(Function(c) {c.Name2, c.GetPathName()}), True, False)
            If rows Is Nothing Then Return
            For i = 0 To components.Count - 1
                If rows(i)(1) <> components(i).GetPathName() Then Replace(assembly, components(i), rows(i)(1))
            Next
        End Sub

        Private Shared Sub Replace(ByVal assembly As AssemblyDoc, ByVal component As Component2, ByVal fileName As String)
            component.Select4(False, Nothing, False)
            assembly.ReplaceComponents2(fileName, "", False, 0, True)
            assembly.ClearSelection2(True)
        End Sub

#End Region

#Region "Calls of other programs"

        Public Sub WriteValuesToMacroSheet(ByVal cellsAndValues As Dictionary(Of String, String))
            WriteCells(ActiveModel(), cellsAndValues)
        End Sub

        ''' <summary>
        ''' Rebuilds the active model with the sheet's values.
        ''' </summary>
        Public Sub RefreshModel()
            ActiveModel().ForceRebuild()
        End Sub

        ''' <summary>
        ''' Replaces the components whose names are cells with the files the cells give.
        ''' </summary>
        Public Sub ReplaceComponentsExternal()
            Dim assembly = TryCast(ActiveModel(), AssemblyDoc)
            If assembly Is Nothing Then Return
            Dim cells = ReadCells(assembly)
            For Each component In CType(assembly.GetComponents(True), Object()).Cast(Of Component2)().ToList()
                Dim cell = cells.FirstOrDefault(Function(c) c(0) = component.Name2)
                If cell IsNot Nothing AndAlso cell(1) <> component.GetPathName() Then Replace(assembly, component, cell(1))
            Next
        End Sub

#End Region

    End Class

End Namespace

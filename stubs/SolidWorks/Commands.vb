' Stand-in for SolidWorks' command manager: it keeps the command groups and items an add-in
' creates, and runs an item's callback and enable method by name on the add-in object, as
' SolidWorks does.
Namespace SolidWorks.Interop.sldworks

    Public Class ICommandManager

        Private Shared ReadOnly _registry As New Dictionary(Of Integer, Integer())
        Private ReadOnly _addin As Object

        ''' <summary>
        ''' The groups in the order they were created (stand-in).
        ''' </summary>
        Public ReadOnly Property Groups As New List(Of CommandGroup)

        Friend Sub New(ByVal addin As Object)
            _addin = addin
        End Sub

        ''' <summary>
        ''' The item IDs a group had when it was last activated.
        ''' </summary>
        Public Function GetGroupDataFromRegistry(ByVal userID As Integer, ByRef idObject As Object) As Boolean
            Dim ids As Integer() = Nothing
            If Not _registry.TryGetValue(userID, ids) Then Return False
            idObject = ids
            Return True
        End Function

        Public Function CreateCommandGroup2(ByVal userID As Integer, ByVal title As String, ByVal toolTip As String, ByVal hint As String, ByVal position As Integer, ByVal ignorePreviousVersion As Boolean, ByRef errors As Integer) As CommandGroup
            RemoveCommandGroup(userID)
            Dim group As New CommandGroup(Me, userID, title, hint)
            Groups.Add(group)
            errors = 0
            Return group
        End Function

        Public Function RemoveCommandGroup(ByVal userID As Integer) As Boolean
            Return Groups.RemoveAll(Function(g) g.UserID = userID) > 0
        End Function

        Public Function RemoveFlyoutGroup(ByVal userID As Integer) As Boolean
            Return False
        End Function

        Friend Sub Remember(ByVal group As CommandGroup)
            _registry(group.UserID) = group.Items.Where(Function(i) i.Name IsNot Nothing).Select(Function(i) i.UserID).ToArray()
        End Sub

        ''' <summary>
        ''' Runs the item's callback on the add-in object (stand-in).
        ''' </summary>
        Public Sub RunCommand(ByVal item As CommandItem)
            CallByName(_addin, item.Callback, CallType.Method)
        End Sub

        ''' <summary>
        ''' What the item's enable method answers: 0 and 2 disable it, 1 and 3 enable it
        ''' (stand-in).
        ''' </summary>
        Public Function IsEnabled(ByVal item As CommandItem) As Boolean
            If String.IsNullOrEmpty(item.EnableMethod) Then Return True
            Return (CInt(CallByName(_addin, item.EnableMethod, CallType.Method)) And 1) = 1
        End Function

    End Class

    Public Class ICommandGroup

        Private ReadOnly _manager As ICommandManager

        Public ReadOnly Property UserID As Integer
        Public ReadOnly Property Name As String
        Public ReadOnly Property Hint As String
        Public ReadOnly Property Items As New List(Of CommandItem)
        Public Property LargeIconList As String
        Public Property SmallIconList As String
        Public Property LargeMainIcon As String
        Public Property SmallMainIcon As String
        Public Property HasToolbar As Boolean
        Public Property HasMenu As Boolean
        Public Property Active As Boolean

        Friend Sub New(ByVal manager As ICommandManager, ByVal userID As Integer, ByVal name As String, ByVal hint As String)
            _manager = manager
            Me.UserID = userID
            Me.Name = name
            Me.Hint = hint
        End Sub

        ''' <summary>
        ''' Adds an item; a position of -1 appends it. Gives the item's index.
        ''' </summary>
        Public Function AddCommandItem2(ByVal name As String, ByVal position As Integer, ByVal hintString As String, ByVal toolTip As String, ByVal imageListIndex As Integer, ByVal callbackFunction As String, ByVal enableMethod As String, ByVal userID As Integer, ByVal menuTBOption As Integer) As Integer
            Dim item As New CommandItem With {.Name = name, .Hint = hintString, .ToolTip = toolTip, .ImageIndex = imageListIndex, .Callback = callbackFunction, .EnableMethod = enableMethod, .UserID = userID, .Options = menuTBOption}
            Items.Insert(If(position < 0 OrElse position > Items.Count, Items.Count, position), item)
            Return Items.IndexOf(item)
        End Function

        Public Function AddSpacer2(ByVal position As Integer, ByVal menuTBOption As Integer) As Boolean
            Items.Insert(If(position < 0 OrElse position > Items.Count, Items.Count, position), New CommandItem With {.Options = menuTBOption})
            Return True
        End Function

        Public Function Activate() As Boolean
            Active = True
            _manager.Remember(Me)
            Return True
        End Function

    End Class

    Public Class CommandGroup
        Inherits ICommandGroup

        Friend Sub New(ByVal manager As ICommandManager, ByVal userID As Integer, ByVal name As String, ByVal hint As String)
            MyBase.New(manager, userID, name, hint)
        End Sub
    End Class

    ''' <summary>
    ''' A command item as the add-in gave it; a spacer has no name (stand-in).
    ''' </summary>
    Public Class CommandItem
        Public Property Name As String
        Public Property Hint As String
        Public Property ToolTip As String
        Public Property ImageIndex As Integer
        Public Property Callback As String
        Public Property EnableMethod As String
        Public Property UserID As Integer
        Public Property Options As Integer
    End Class

End Namespace

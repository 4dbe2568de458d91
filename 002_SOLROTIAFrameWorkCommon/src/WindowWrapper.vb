''' <summary>
''' An owner window for dialogs, made from a plain window handle.
''' </summary>
Friend Class WindowWrapper
    Implements IWin32Window

    Private ReadOnly _handle As IntPtr

    Public Sub New(ByVal handle As IntPtr)
        _handle = handle
    End Sub

    Public ReadOnly Property Handle As IntPtr Implements IWin32Window.Handle
        Get
            Return _handle
        End Get
    End Property

End Class

Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Name shown where no brand is given.
        ''' </summary>
        Public ReadOnly Property ProgramName As String
            Get
                Return Info.ProductName
            End Get
        End Property

        ''' <summary>
        ''' The support mail address.
        ''' </summary>
        Public ReadOnly Property sendMailTo As String
            Get
                Return "support@vendor.example"
            End Get
        End Property

        ''' <summary>
        ''' The home page address.
        ''' </summary>
        Public ReadOnly Property goWebUrl As String
            Get
                Return "http://www.vendor.example"
            End Get
        End Property

        ''' <summary>
        ''' The program symbol as a window icon, 32 pixels when bigIcon is set, else 16.
        ''' gridDisableHits is taken for the caller's sake and changes nothing here.
        ''' </summary>
        Public Function GetProgIcon(ByVal bigIcon As Boolean, ByVal gridDisableHits As Boolean) As Icon
            Dim size As Integer = If(bigIcon, 32, 16)
            Using symbol As New Bitmap(My.Resources.SymbolKlein, size, size)
                Return Icon.FromHandle(symbol.GetHicon())
            End Using
        End Function

    End Class

End Namespace

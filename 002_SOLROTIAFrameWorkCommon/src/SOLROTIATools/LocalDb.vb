' Holds the shared connection settings for a local database: server, database, user, password and
' integrated security, exposed as read-only shared properties. The static constructor sets the
' strings to empty and integrated security to True before any property is read. Standard and its
' nested LocalDb both have private constructors, so neither can be instantiated and everything
' goes through shared members.
Imports System.IO

Namespace SOLROTIATools
   Public NotInheritable Class Standard

      Private Sub New()
      End Sub

   Public NotInheritable Class LocalDb

      Private Shared _server As String
      Private Shared _database As String
      Private Shared _user As String
      Private Shared _password As String
      Private Shared _integratedSecurity As Boolean

#Region "Properties"
    Public Shared ReadOnly Property Server() As String
      Get
        Return _server
      End Get
    End Property

    Public Shared ReadOnly Property Database() As String
      Get
        Return _database
      End Get
    End Property

    Public Shared ReadOnly Property User() As String
      Get
        Return _user
      End Get
    End Property

    Public Shared ReadOnly Property Password() As String
      Get
        Return _password
      End Get
    End Property

    Public Shared ReadOnly Property IntegradedSecurity() As Boolean
      Get
        Return _integratedSecurity
      End Get
    End Property

    Public Shared ReadOnly Property Path() As String
      Get
        Return Nothing
      End Get
    End Property
#End Region
#Region "Constructor"
    ''' <summary>
    ''' Runs once before first use, so the properties return empty strings rather than Nothing. With
    ''' integrated security on, user and password can stay empty.
    ''' </summary>
    Shared Sub New()
      _server = ""
      _database = ""
      _user = ""
      _password = ""
      _integratedSecurity = True
    End Sub

#End Region

#Region "Helper"
      Private Shared Sub CallCmd(parameter As String)
      End Sub
#End Region


      Private Sub New()
      End Sub
   End Class
   End Class
End Namespace

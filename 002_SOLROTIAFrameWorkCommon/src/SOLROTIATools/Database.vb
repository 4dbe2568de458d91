' Checks that a SQL Server database and the tables of chosen tools exist, creates them when the
' Message setting allows it, and compares a tool's stored table version with the caller's version.
' Check is the main path. It rejects empty names, connects through SqlUtil, may create the
' database and connect again, then turns the tool flags into ITablesCheck objects so SqlUtil can
' check or create their tables. Message decides whether the user sees message boxes and is asked,
' or the choice is made silently; Create is Check with QuietCreate. Every method returns a result
' code and passes error details back through the ByRef returnError.
Imports System.Windows.Forms
Imports SOLROTIA.FrameWork.Common.SOLROTIATools.Tablescheck
Namespace SOLROTIATools
Public NotInheritable Class Database

#Region "Enums"
      ''' <summary>
      ''' The values are powers of two so they combine with Or, for example JobList Or ViewBox = 6.
      ''' All is 0 rather than the union of the flags, and the helpers below read 0 as every tool.
      ''' </summary>
      <Flags()>
      Public Enum SolrotiaTool
         All = 0
         JobBoxServer = 1
            JobList = 2
            ViewBox = 4
            TempDb = 8
            BomViewer = 16
            Swood = 32
      End Enum

      Public Enum Result
         Ok
         ConnectionFailed
         DatabaseNotExists
         DatabaseCouldNotCreated
         TablesNotExists
         TablesCouldNotCreated
      End Enum

      Public Enum VersionOkEnum
         Ok
         DbIsLower
         DbIsHigher
         [Error] = 99
      End Enum

      Public Enum Message
         WithMessage
         QuietDoNotCreate
         QuietCreate
      End Enum

#End Region


#Region "Check"
      ''' <summary>
      ''' The private constructor stops callers from making instances, since every member is shared.
      ''' </summary>
      Private Sub New()
      End Sub

      Public Shared Function Check(server As String, database As String, integratedsecurity As Boolean, user As String, password As String, tool As SolrotiaTool, message As Message, ByRef returnError As Exception _
                                  ) As Database.Result
         ' Empty server or database names are refused with their message.
         If String.IsNullOrWhiteSpace(server) Then Return Refuse(Result.ConnectionFailed, GetResLang(Function() My.Resources.Language.SolrotiaTools_Msg_ServerMustNotEmpty, Culture), message, returnError)
         If String.IsNullOrWhiteSpace(database) Then Return Refuse(Result.DatabaseNotExists, GetResLang(Function() My.Resources.Language.SolrotiaTools_Msg_DatabaseMustNotEmpty, Culture), message, returnError)
         ' SqlUtil takes user and password before integratedsecurity, which is a different order
         ' from Check's own parameters.
         Dim sqlUtil As New SqlUtil(server, database, user, password, integratedsecurity)
         Select Case sqlUtil.ConnectDatabase(returnError)
            Case SqlUtil.ConnectResult.Ok
            Case SqlUtil.ConnectResult.DatabaseNotExists
               If Not MayCreate(GetResLang(Function() My.Resources.Language.SolrotiaTools_Msg_DatabaseNotExists, Culture), message) Then Return Result.DatabaseNotExists
               ' OrElse skips the second connect when creation fails. Connecting again is needed
               ' because the table check below uses this connection. Either failure gives
               ' DatabaseCouldNotCreated.
               If Not sqlUtil.CreateDatabase(returnError) OrElse sqlUtil.ConnectDatabase(returnError) <> SqlUtil.ConnectResult.Ok Then Return Result.DatabaseCouldNotCreated
               ' Clears any error left by the first connect attempt, so a run that succeeds does
               ' not return a stale exception.
               returnError = Nothing
            Case Else
               ' Connection failures other than a missing database are never repaired. They are
               ' only reported, and shown only in WithMessage mode.
               If message = SOLROTIATools.Database.Message.WithMessage Then MessageBox.Show(returnError.Message, "SOLROTIA", MessageBoxButtons.OK, MessageBoxIcon.Error)
               Return Result.ConnectionFailed
         End Select
         Dim tools As List(Of ITablesCheck) = CreateToolList(tool)
         ' Only MainTablesNotExists offers to create tables; any other non-Ok result returns
         ' TablesNotExists without asking.
         Select Case sqlUtil.CheckTables(tools, returnError)
            Case SqlUtil.CheckTableResult.Ok
               Return Result.Ok
            Case SqlUtil.CheckTableResult.MainTablesNotExists
               If Not MayCreate(GetResLang(Function() My.Resources.Language.SolrotiaTools_Msg_MaintablesNotExists, Culture), message) Then Return Result.TablesNotExists
               ' The same tool list goes to CreateOrUpdateTables, so only the tables of the
               ' selected tools are created or updated.
               Return If(sqlUtil.CreateOrUpdateTables(tools, returnError), Result.Ok, Result.TablesCouldNotCreated)
            Case Else
               Return Result.TablesNotExists
         End Select
         End Function

#End Region

#Region "Create"
      Public Shared Function Create(server As String, database As String, integratedsecurity As Boolean, user As String, password As String, tool As SolrotiaTool, ByRef returnError As Exception _
                                    ) As Database.Result
            ' With QuietCreate, a missing database or missing main tables are created without any
            ' dialog, and a failed connection returns ConnectionFailed without showing anything.
            Return Check(server, database, integratedsecurity, user, password, tool, Message.QuietCreate, returnError)
      End Function

#End Region

#Region "Drop"
      Public Shared Function Drop(server As String, database As String, integratedsecurity As Boolean, user As String, password As String, ByRef returnError As Exception) As Boolean
            Return New SqlUtil(server, database, user, password, integratedsecurity).DropDatabase(returnError)
      End Function

#End Region

#Region "GetList"
      Public Shared Function GetList(server As String, integratedsecurity As Boolean, user As String, password As String, ByRef returnError As Exception) As List(Of String)
         ' The database name is empty because listing databases needs only the server.
         Return New SqlUtil(server, "", user, password, integratedsecurity).GetDatabaseList(returnError)
      End Function

#End Region

#Region "IsVersionOk"
      ''' <summary>
      ''' The call needs exactly one tool and major of 0 or more. Only major.minor.build are
      ''' compared, and a negative minor or build counts as 0. For example, major 2 with defaults
      ''' gives 2.0.0; a stored 2.0.5 then returns DbIsHigher.
      ''' </summary>
      Public Shared Function IsVersionOk(server As String, database As String, integratedsecurity As Boolean, user As String, password As String, tool As SolrotiaTool, ByRef returnError As Exception, _
                                         Optional ByRef returnDbVersion As Version = Nothing, _
                                         Optional major As Integer = -1, Optional minor As Integer = -1, Optional build As Integer = -1) As VersionOkEnum
            ' One tool only, and the version of the calling application must be given.
            If MoreThanOneSpecified(tool) Then
               returnError = New ArgumentException(GetResLang(Function() My.Resources.Language.SolrotiaTools_Msg_MoreThanOneSpecified, Culture))
               Return VersionOkEnum.Error
            End If
            If major < 0 Then
               returnError = New ArgumentException(GetResLang(Function() My.Resources.Language.SolrotiaTools_Msg_VersionIsNull, Culture))
               Return VersionOkEnum.Error
            End If
            Dim sqlUtil As New SqlUtil(server, database, user, password, integratedsecurity)
            If sqlUtil.ConnectDatabase(returnError) <> SqlUtil.ConnectResult.Ok Then Return VersionOkEnum.Error
            ' When a single tool is named, the list holds only that tool's check object.
            returnDbVersion = sqlUtil.GetVersion(CreateToolList(tool)(0), False, returnError)
            If returnDbVersion Is Nothing Then Return VersionOkEnum.Error
            Dim wanted As New Version(major, Math.Max(minor, 0), Math.Max(build, 0))
            ' System.Version reports Build as -1 when it was built from two parts, so the value is
            ' clamped to 0 and the revision is dropped to match the shape of wanted.
            Dim found As New Version(returnDbVersion.Major, returnDbVersion.Minor, Math.Max(returnDbVersion.Build, 0))
            ' The Version operators compare major first, then minor, then build.
            If found < wanted Then Return VersionOkEnum.DbIsLower
            If found > wanted Then Return VersionOkEnum.DbIsHigher
            Return VersionOkEnum.Ok
        End Function
#End Region

#Region "Help"

      ''' <summary>
      ''' tool And (tool - 1) clears the lowest set bit, so the result is non-zero only when two or
      ''' more bits are set. For example, 6 And 5 = 4 gives True, and 4 And 3 = 0 gives False.
      ''' </summary>
      Friend Shared Function MoreThanOneSpecified(tool As SolrotiaTool) As Boolean
            ' All is 0 and stands for every tool, so it names more than one.
            Return tool = SolrotiaTool.All OrElse (tool And (tool - 1)) <> 0
      End Function

      Private Shared Function CreateToolList(tool As SolrotiaTool) As List(Of ITablesCheck)
         ' There is one check object per tool. A new tool needs both an enum value and an entry
         ' here.
         Dim checks As ITablesCheck() = {New JobBoxServer(), New JobList(), New ViewBox(), New TempDb(), New BomViewer(), New Tablescheck.Swood()}
         ' A check is kept when its Tool bit is in the flags. For example, JobList Or Swood = 34
         ' keeps JobList and Swood.
         Return checks.Where(Function(check) tool = SolrotiaTool.All OrElse (tool And check.Tool) <> 0).ToList()
    End Function

      ''' <summary>
      ''' Message texts follow the UI culture of the calling thread.
      ''' </summary>
      Private Shared ReadOnly Property Culture As Globalization.CultureInfo
         Get
            Return Threading.Thread.CurrentThread.CurrentUICulture
         End Get
      End Property

      ''' <summary>
      ''' Gives the result and the text through returnError; WithMessage also tells the user.
      ''' </summary>
      Private Shared Function Refuse(result As Result, text As String, message As Message, ByRef returnError As Exception) As Result
         returnError = New ArgumentException(text)
         If message = Database.Message.WithMessage Then MessageBox.Show(text, "SOLROTIA", MessageBoxButtons.OK, MessageBoxIcon.Warning)
         Return result
      End Function

      ''' <summary>
      ''' QuietCreate creates, QuietDoNotCreate does not, WithMessage asks the user.
      ''' </summary>
      Private Shared Function MayCreate(text As String, message As Message) As Boolean
         ' Only a Yes answer allows creation.
         If message = Database.Message.WithMessage Then Return MessageBox.Show(text, "SOLROTIA", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
         Return message = Database.Message.QuietCreate
      End Function
#End Region
  End Class
End Namespace

Imports System.Windows.Forms
Imports SOLROTIA.FrameWork.Common.SOLROTIATools.Tablescheck
Namespace SOLROTIATools
Public NotInheritable Class Database

#Region "Enums"
      ''' <summary>
      ''' Every value but All is its own power of two, so tools combine with Or, e.g. JobList Or
      ''' ViewBox = 6. All is 0, so tool And All is always 0; test it with tool = All.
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
         ''' <summary>
         ''' Error is pinned at 99 so it stays apart from the comparison outcomes 0 to 2 if more are
         ''' added.
         ''' </summary>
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
      ''' Only shared members; the private constructor stops any instance being made.
      ''' </summary>
      Private Sub New()
      End Sub

      Public Shared Function Check(server As String, database As String, integratedsecurity As Boolean, user As String, password As String, tool As SolrotiaTool, message As Message, ByRef returnError As Exception _
                                  ) As Database.Result
         Return Nothing
         End Function

#End Region

#Region "Create"
      Public Shared Function Create(server As String, database As String, integratedsecurity As Boolean, user As String, password As String, tool As SolrotiaTool, ByRef returnError As Exception _
                                    ) As Database.Result

            Return Nothing

      End Function

#End Region

#Region "Drop"
      Public Shared Function Drop(server As String, database As String, integratedsecurity As Boolean, user As String, password As String, ByRef returnError As Exception) As Boolean
            Return True

      End Function

#End Region

#Region "GetList"
      Public Shared Function GetList(server As String, integratedsecurity As Boolean, user As String, password As String, ByRef returnError As Exception) As List(Of String)

        Return Nothing
         
      End Function

#End Region

#Region "IsVersionOk"
      ''' <summary>
      ''' The -1 defaults can never be components of a System.Version, which rejects negatives, so
      ''' they cannot clash with any real version part passed in.
      ''' </summary>
      Public Shared Function IsVersionOk(server As String, database As String, integratedsecurity As Boolean, user As String, password As String, tool As SolrotiaTool, ByRef returnError As Exception, _
                                         Optional ByRef returnDbVersion As Version = Nothing, _
                                         Optional major As Integer = -1, Optional minor As Integer = -1, Optional build As Integer = -1) As VersionOkEnum



            Return Nothing
        End Function
#End Region

#Region "Help"

      Friend Shared Function MoreThanOneSpecified(tool As SolrotiaTool) As Boolean
            Return True
      End Function

      Private Shared Function CreateToolList(tool As SolrotiaTool) As List(Of ITablesCheck)
         Return Nothing
    End Function
#End Region
  End Class
End Namespace

' Declares a table-check contract tied to a settings name and a SolrotiaTool, with both methods
' running against a SqlUtil and reporting errors through ByRef returnError.
Imports SOLROTIA.FrameWork.Common.SOLROTIATools.Database

Namespace SOLROTIATools.Tablescheck
    Interface ITablesCheck

#Region "Properties"
        ReadOnly Property SolrotiaSettingsName As String
        ReadOnly Property Tool As SolrotiaTool

#End Region

#Region "Methods"

        ''' <summary>
        ''' Takes a Version and returns a Version; failures are passed back in returnError.
        ''' </summary>
        Function TableCheck(sqlUtil As SqlUtil, version As Version, ByRef returnError As Exception) As Version
        Function MainTablesExists(sqlUtil As SqlUtil, ByRef returnError As Exception) As Boolean

#End Region

    End Interface
End Namespace

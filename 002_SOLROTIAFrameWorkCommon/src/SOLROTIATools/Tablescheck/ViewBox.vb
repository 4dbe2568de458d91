Imports SOLROTIA.FrameWork.Common.SOLROTIATools.Database

Namespace SOLROTIATools.Tablescheck
    ''' <summary>
    ''' Table check for the ViewBox tool; it touches no schema.
    ''' </summary>
    Class ViewBox
        Implements ITablesCheck

        ''' <summary>
        ''' Type of Target Db
        ''' </summary>
        Private _solrotiaSettingsName As String = "ViewBox"

        ''' <summary>
        ''' Type of Target Db
        ''' </summary>
        Public ReadOnly Property SolrotiaSettingsName As String Implements ITablesCheck.SolrotiaSettingsName
            Get
                Return _solrotiaSettingsName
            End Get
        End Property

        ''' <summary>
        ''' Type of Tools
        ''' </summary>
        Private _tooltype As Database.SolrotiaTool = Database.SolrotiaTool.ViewBox

        ''' <summary>
        ''' Type of Tools
        ''' </summary>
        Public ReadOnly Property Tool As Database.SolrotiaTool Implements ITablesCheck.Tool
            Get
                Return _tooltype
            End Get
        End Property


        ''' <summary>
        ''' Always True with no query; sqlUtil is unused and returnError is never assigned.
        ''' </summary>
        Public Function MainTablesExists(ByVal sqlUtil As SqlUtil, ByRef returnError As System.Exception) As Boolean Implements ITablesCheck.MainTablesExists
            Return True
        End Function

        ''' <summary>
        ''' No table is created or upgraded here: the version reached is the one given, 1.0.0 where
        ''' none is.
        ''' </summary>
        Public Function TableCheck(ByVal sqlUtil As SqlUtil, ByVal version As System.Version, ByRef returnError As System.Exception) As System.Version Implements ITablesCheck.TableCheck
            Return If(version, New Version(1, 0, 0))
        End Function
    End Class
End Namespace

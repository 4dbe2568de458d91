Imports System.Windows.Forms

Namespace SOLROTIATools.Tablescheck
   ''' <summary>
   ''' Friend keeps this class inside the assembly; code outside works with Database and its
   ''' SolrotiaTool flags instead.
   ''' </summary>
   Friend Class BomViewer
      Implements ITablesCheck

      Private _solrotiaSettingsName As String = "BomViewer"
      ''' <summary>
      ''' Typed as the SolrotiaTool flags enum, so one value can name a single tool or several
      ''' combined.
      ''' </summary>
      Private _tool As Database.SolrotiaTool = Database.SolrotiaTool.BomViewer

      Private Const MainTable As String = "BomViewer"

#Region "Properties"
    Public ReadOnly Property SolrotiaSettingsName() As String Implements Tablescheck.ITablesCheck.SolrotiaSettingsName
      Get
        Return _solrotiaSettingsName
      End Get
    End Property


    Public ReadOnly Property Tool() As Database.SolrotiaTool Implements Tablescheck.ITablesCheck.Tool
      Get
        Return _tool
      End Get
    End Property
#End Region

#Region "Methods"

    Public Function MainTablesExists(sqlUtil As SqlUtil, ByRef returnError As Exception) As Boolean Implements Tablescheck.ITablesCheck.MainTablesExists
      Return sqlUtil.TablesExists(New List(Of String) From {MainTable}, returnError)
    End Function


    Public Function TableCheck(sqlUtil As SqlUtil, version As Version, ByRef returnError As Exception) As Version Implements Tablescheck.ITablesCheck.TableCheck
        Return sqlUtil.PlainTableCheck(MainTable, version, returnError)
         End Function
#End Region
   End Class
End Namespace

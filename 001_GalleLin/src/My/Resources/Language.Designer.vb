Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class Language
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GalleLin.Language", GetType(Language).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Komponenten tauschen&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property ExchangeComponents() As String
            Get
                Return ResourceManager.GetString("ExchangeComponents", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Tauscht Komponenten der aktiven Baugruppe&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property ExchangeComponentsHint() As String
            Get
                Return ResourceManager.GetString("ExchangeComponentsHint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Administration&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property LoadAdministration() As String
            Get
                Return ResourceManager.GetString("LoadAdministration", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Zellen des MacroSheets verwalten&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property LoadAdministrationHint() As String
            Get
                Return ResourceManager.GetString("LoadAdministrationHint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Hilfe&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property LoadHelp() As String
            Get
                Return ResourceManager.GetString("LoadHelp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Info&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property LoadInfo() As String
            Get
                Return ResourceManager.GetString("LoadInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Informationen zum MacroSheet&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property LoadInfoHint() As String
            Get
                Return ResourceManager.GetString("LoadInfoHint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Optionen&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property LoadOptions() As String
            Get
                Return ResourceManager.GetString("LoadOptions", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Einstellungen bearbeiten&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property LoadOptionsHint() As String
            Get
                Return ResourceManager.GetString("LoadOptionsHint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Sheet laden&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property LoadSheet() As String
            Get
                Return ResourceManager.GetString("LoadSheet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Lädt das MacroSheet des aktiven Modells&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property LoadSheetHint() As String
            Get
                Return ResourceManager.GetString("LoadSheetHint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;MacroSheet&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property Menu() As String
            Get
                Return ResourceManager.GetString("Menu", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;MacroSheet für SolidWorks&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property MenuHint() As String
            Get
                Return ResourceManager.GetString("MenuHint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Vollversion registrieren&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property RegisterFullVersion() As String
            Get
                Return ResourceManager.GetString("RegisterFullVersion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Registriert die Vollversion&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property RegisterFullVersionHint() As String
            Get
                Return ResourceManager.GetString("RegisterFullVersionHint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Registrierung&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property RegisterSubMenuTitle() As String
            Get
                Return ResourceManager.GetString("RegisterSubMenuTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Sie verwenden eine Beta-Version von SolidWorks, für die MacroSheet nicht freigegeben ist.&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property VersionValidation_BetaVersionMsg() As String
            Get
                Return ResourceManager.GetString("VersionValidation_BetaVersionMsg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Beta-Version&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property VersionValidation_BetaVersionTitle() As String
            Get
                Return ResourceManager.GetString("VersionValidation_BetaVersionTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;SolidWorks {0} ist neuer als die Versionen, für die MacroSheet {1} freigegeben ist ({2} bis {3}). Das Add-In wird nicht geladen.&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property VersionValidation_GreaterVersionMsg() As String
            Get
                Return ResourceManager.GetString("VersionValidation_GreaterVersionMsg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;SolidWorks-Version zu neu&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property VersionValidation_GreaterVersionTitle() As String
            Get
                Return ResourceManager.GetString("VersionValidation_GreaterVersionTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;SolidWorks {0} ist älter als die Versionen, für die MacroSheet {1} freigegeben ist ({2} bis {3}). Das Add-In wird nicht geladen.&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property VersionValidation_SmallerVersionMsg() As String
            Get
                Return ResourceManager.GetString("VersionValidation_SmallerVersionMsg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;SolidWorks-Version zu alt&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property VersionValidation_SmallerVersionTitle() As String
            Get
                Return ResourceManager.GetString("VersionValidation_SmallerVersionTitle", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

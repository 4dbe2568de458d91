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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SOLROTIA.FrameWork.Common.Language", GetType(Language).Assembly)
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
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Abbruch&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property Button_Cancel() As String
            Get
                Return ResourceManager.GetString("Button_Cancel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Beenden&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property Button_Close() As String
            Get
                Return ResourceManager.GetString("Button_Close", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;OK&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property Button_OK() As String
            Get
                Return ResourceManager.GetString("Button_OK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Registrieren&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property Button_Register() As String
            Get
                Return ResourceManager.GetString("Button_Register", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;offline Registrieren&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property Button_RegisterOffline() As String
            Get
                Return ResourceManager.GetString("Button_RegisterOffline", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;online per Internet registrieren&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property Button_RegisterOnline() As String
            Get
                Return ResourceManager.GetString("Button_RegisterOnline", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Bitte die Datenbank-Angabe angeben!&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property SolrotiaTools_Msg_DatabaseMustNotEmpty() As String
            Get
                Return ResourceManager.GetString("SolrotiaTools_Msg_DatabaseMustNotEmpty", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Die angegebene Datenbank existiert nicht!&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property SolrotiaTools_Msg_DatabaseNotExists() As String
            Get
                Return ResourceManager.GetString("SolrotiaTools_Msg_DatabaseNotExists", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;In der angegebenen Datenbank scheint es keine gültigen SOLROTIA-Tabellen zu geben!&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property SolrotiaTools_Msg_MaintablesNotExists() As String
            Get
                Return ResourceManager.GetString("SolrotiaTools_Msg_MaintablesNotExists", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Sie können nicht mehr als eine Steuerdatei angeben.&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property SolrotiaTools_Msg_MoreThanOneSpecified() As String
            Get
                Return ResourceManager.GetString("SolrotiaTools_Msg_MoreThanOneSpecified", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Bitte geben Sie eine Server-Angabe an!&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property SolrotiaTools_Msg_ServerMustNotEmpty() As String
            Get
                Return ResourceManager.GetString("SolrotiaTools_Msg_ServerMustNotEmpty", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Die Version der aufrufenden Main-Applikation ist nicht null - dann dürfte es für diese Funktion keine gültige Angabe sein.&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property SolrotiaTools_Msg_VersionIsNull() As String
            Get
                Return ResourceManager.GetString("SolrotiaTools_Msg_VersionIsNull", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Sie verwenden einen falschen SOLROTIA-Tool, der dafür nicht eingesetzt werden kann.&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property SolrotiaTools_Msg_WrongSolrotiaToolEnumeration() As String
            Get
                Return ResourceManager.GetString("SolrotiaTools_Msg_WrongSolrotiaToolEnumeration", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Es wurde keine gültige Registrierung gefunden. Der Lizenz-Schlüssel kann leider nicht verwenden werden. Weder für die Registrierung noch Verlängerung.&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property License_Register_Failed() As String
            Get
                Return ResourceManager.GetString("License_Register_Failed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Diese Lizenz ist gültig und hat noch für einige Zeit Gültigkeit.&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property License_Register_Ok() As String
            Get
                Return ResourceManager.GetString("License_Register_Ok", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Anwendung registrieren&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property Register_Application() As String
            Get
                Return ResourceManager.GetString("Register_Application", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Lizenz registrieren&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property Register_License() As String
            Get
                Return ResourceManager.GetString("Register_License", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Diese Lizenz kann nicht verwendet werden, da auf dieser Domäne bereits zu oft verwendet wurde.&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property Register_LicenseUsed_Domain() As String
            Get
                Return ResourceManager.GetString("Register_LicenseUsed_Domain", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Diese Lizenz wurde leider auf diesem Computer schon benutzt.&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property Register_LicenseUsed_Pc() As String
            Get
                Return ResourceManager.GetString("Register_LicenseUsed_Pc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Die eingegebene Lizenz ist nicht gültig.&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property Register_LicenseUsed_WrongKey() As String
            Get
                Return ResourceManager.GetString("Register_LicenseUsed_WrongKey", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Requestcode:&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property Register_Requestcode() As String
            Get
                Return ResourceManager.GetString("Register_Requestcode", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Lizenzregistrierung&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property Register_Title() As String
            Get
                Return ResourceManager.GetString("Register_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;s&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property SecondsShort() As String
            Get
                Return ResourceManager.GetString("SecondsShort", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Zeichenfolge, die &quot;Version&quot; ähnelt.
        '''</summary>
        Friend Shared ReadOnly Property Version() As String
            Get
                Return ResourceManager.GetString("Version", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

Option Strict On
Option Explicit On

Namespace My

    ' User-scope settings: defaults are the values Button21 restores. updateserver is the folder
    ' the seven databases are downloaded from; cloudscan is the address of the cloud scan.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If

        ''' <summary>
        ''' Mono's settings provider writes a setting that was never read as an empty value. Each
        ''' one is read before a save, so it keeps its default.
        ''' </summary>
        Protected Overrides Sub OnSettingsSaving(sender As Object, e As Global.System.ComponentModel.CancelEventArgs)
            For Each p As Global.System.Configuration.SettingsProperty In Properties
                Me(p.Name) = Me(p.Name)
            Next
            MyBase.OnSettingsSaving(sender, e)
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
#If _MyType = "WindowsForms" Then
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property startup() As Boolean
            Get
                Return CType(Me("startup"), Boolean)
            End Get
            Set(value As Boolean)
                Me("startup") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property rightclickscan() As Boolean
            Get
                Return CType(Me("rightclickscan"), Boolean)
            End Get
            Set(value As Boolean)
                Me("rightclickscan") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property gamemode() As Boolean
            Get
                Return CType(Me("gamemode"), Boolean)
            End Get
            Set(value As Boolean)
                Me("gamemode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property update() As Boolean
            Get
                Return CType(Me("update"), Boolean)
            End Get
            Set(value As Boolean)
                Me("update") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property updatelog() As Boolean
            Get
                Return CType(Me("updatelog"), Boolean)
            End Get
            Set(value As Boolean)
                Me("updatelog") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property passwordset() As Boolean
            Get
                Return CType(Me("passwordset"), Boolean)
            End Get
            Set(value As Boolean)
                Me("passwordset") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property protectupdate() As Boolean
            Get
                Return CType(Me("protectupdate"), Boolean)
            End Get
            Set(value As Boolean)
                Me("protectupdate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property protectscan() As Boolean
            Get
                Return CType(Me("protectscan"), Boolean)
            End Get
            Set(value As Boolean)
                Me("protectscan") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property protecttoolbox() As Boolean
            Get
                Return CType(Me("protecttoolbox"), Boolean)
            End Get
            Set(value As Boolean)
                Me("protecttoolbox") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property protectshields() As Boolean
            Get
                Return CType(Me("protectshields"), Boolean)
            End Get
            Set(value As Boolean)
                Me("protectshields") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property protecthistory() As Boolean
            Get
                Return CType(Me("protecthistory"), Boolean)
            End Get
            Set(value As Boolean)
                Me("protecthistory") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property protectsettings() As Boolean
            Get
                Return CType(Me("protectsettings"), Boolean)
            End Get
            Set(value As Boolean)
                Me("protectsettings") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property cleanauto() As Boolean
            Get
                Return CType(Me("cleanauto"), Boolean)
            End Get
            Set(value As Boolean)
                Me("cleanauto") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property scanpriort() As Boolean
            Get
                Return CType(Me("scanpriort"), Boolean)
            End Get
            Set(value As Boolean)
                Me("scanpriort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property scansizet() As Boolean
            Get
                Return CType(Me("scansizet"), Boolean)
            End Get
            Set(value As Boolean)
                Me("scansizet") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property scanlog() As Boolean
            Get
                Return CType(Me("scanlog"), Boolean)
            End Get
            Set(value As Boolean)
                Me("scanlog") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property scanexe() As Boolean
            Get
                Return CType(Me("scanexe"), Boolean)
            End Get
            Set(value As Boolean)
                Me("scanexe") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property scanheur() As Boolean
            Get
                Return CType(Me("scanheur"), Boolean)
            End Get
            Set(value As Boolean)
                Me("scanheur") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property sche() As Boolean
            Get
                Return CType(Me("sche"), Boolean)
            End Get
            Set(value As Boolean)
                Me("sche") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property fgsound() As Boolean
            Get
                Return CType(Me("fgsound"), Boolean)
            End Get
            Set(value As Boolean)
                Me("fgsound") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property fgsizet() As Boolean
            Get
                Return CType(Me("fgsizet"), Boolean)
            End Get
            Set(value As Boolean)
                Me("fgsizet") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property fgexe() As Boolean
            Get
                Return CType(Me("fgexe"), Boolean)
            End Get
            Set(value As Boolean)
                Me("fgexe") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property fgheur() As Boolean
            Get
                Return CType(Me("fgheur"), Boolean)
            End Get
            Set(value As Boolean)
                Me("fgheur") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property fgaccess() As Boolean
            Get
                Return CType(Me("fgaccess"), Boolean)
            End Get
            Set(value As Boolean)
                Me("fgaccess") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property bgstartup() As Boolean
            Get
                Return CType(Me("bgstartup"), Boolean)
            End Get
            Set(value As Boolean)
                Me("bgstartup") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property bgiprocess() As Boolean
            Get
                Return CType(Me("bgiprocess"), Boolean)
            End Get
            Set(value As Boolean)
                Me("bgiprocess") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property bgscript() As Boolean
            Get
                Return CType(Me("bgscript"), Boolean)
            End Get
            Set(value As Boolean)
                Me("bgscript") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property bgsmart() As Boolean
            Get
                Return CType(Me("bgsmart"), Boolean)
            End Get
            Set(value As Boolean)
                Me("bgsmart") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property bgsound() As Boolean
            Get
                Return CType(Me("bgsound"), Boolean)
            End Get
            Set(value As Boolean)
                Me("bgsound") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property usbautorun() As Boolean
            Get
                Return CType(Me("usbautorun"), Boolean)
            End Get
            Set(value As Boolean)
                Me("usbautorun") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property usbsound() As Boolean
            Get
                Return CType(Me("usbsound"), Boolean)
            End Get
            Set(value As Boolean)
                Me("usbsound") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property first() As Boolean
            Get
                Return CType(Me("first"), Boolean)
            End Get
            Set(value As Boolean)
                Me("first") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property fileguard() As Boolean
            Get
                Return CType(Me("fileguard"), Boolean)
            End Get
            Set(value As Boolean)
                Me("fileguard") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property behguard() As Boolean
            Get
                Return CType(Me("behguard"), Boolean)
            End Get
            Set(value As Boolean)
                Me("behguard") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property usbguard() As Boolean
            Get
                Return CType(Me("usbguard"), Boolean)
            End Get
            Set(value As Boolean)
                Me("usbguard") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property password() As String
            Get
                Return CType(Me("password"), String)
            End Get
            Set(value As String)
                Me("password") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("High Priority")>
        Public Property scanprior() As String
            Get
                Return CType(Me("scanprior"), String)
            End Get
            Set(value As String)
                Me("scanprior") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("10MB")>
        Public Property scansize() As String
            Get
                Return CType(Me("scansize"), String)
            End Get
            Set(value As String)
                Me("scansize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Weekly")>
        Public Property schetime() As String
            Get
                Return CType(Me("schetime"), String)
            End Get
            Set(value As String)
                Me("schetime") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("High")>
        Public Property scanhlevel() As String
            Get
                Return CType(Me("scanhlevel"), String)
            End Get
            Set(value As String)
                Me("scanhlevel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Clean")>
        Public Property fgaction() As String
            Get
                Return CType(Me("fgaction"), String)
            End Get
            Set(value As String)
                Me("fgaction") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("10MB")>
        Public Property fgsize() As String
            Get
                Return CType(Me("fgsize"), String)
            End Get
            Set(value As String)
                Me("fgsize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("High")>
        Public Property fghlevel() As String
            Get
                Return CType(Me("fghlevel"), String)
            End Get
            Set(value As String)
                Me("fghlevel") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("English")>
        Public Property lang() As String
            Get
                Return CType(Me("lang"), String)
            End Get
            Set(value As String)
                Me("lang") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property lastautoscan() As String
            Get
                Return CType(Me("lastautoscan"), String)
            End Get
            Set(value As String)
                Me("lastautoscan") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property company() As String
            Get
                Return CType(Me("company"), String)
            End Get
            Set(value As String)
                Me("company") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.vendor.example/update/")>
        Public Property updateserver() As String
            Get
                Return CType(Me("updateserver"), String)
            End Get
            Set(value As String)
                Me("updateserver") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://203.0.113.10/cloudscan.php")>
        Public Property cloudscan() As String
            Get
                Return CType(Me("cloudscan"), String)
            End Get
            Set(value As String)
                Me("cloudscan") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.Melvera.My.MySettings
            Get
                Return Global.Melvera.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace

Option Strict On
Option Explicit On


Namespace My

    ''' <summary>
    ''' The settings of src/My/Settings.settings. User settings are saved when the application
    ''' shuts down, as MyApplication's SaveMySettingsOnExit asks.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property UserEmailAddr() As String
            Get
                Return CType(Me("UserEmailAddr"), String)
            End Get
            Set(ByVal value As String)
                Me("UserEmailAddr") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property TrialCode() As String
            Get
                Return CType(Me("TrialCode"), String)
            End Get
            Set(ByVal value As String)
                Me("TrialCode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property UnlockCode() As String
            Get
                Return CType(Me("UnlockCode"), String)
            End Get
            Set(ByVal value As String)
                Me("UnlockCode") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property JokersYN() As Boolean
            Get
                Return CType(Me("JokersYN"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("JokersYN") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property JokersWildYN() As Boolean
            Get
                Return CType(Me("JokersWildYN"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("JokersWildYN") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property ShowStatsYN() As Boolean
            Get
                Return CType(Me("ShowStatsYN"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ShowStatsYN") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl), _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8731/Service.asmx")> _
        Public ReadOnly Property Trash_com_solmera_www_Service() As String
            Get
                Return CType(Me("Trash_com_solmera_www_Service"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.Trash.My.MySettings
            Get
                Return Global.Trash.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace

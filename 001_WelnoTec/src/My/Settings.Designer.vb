Namespace My

    'Benutzereinstellungen: Verbindung des gewählten Mandanten, Lizenz und letzte Anmeldung.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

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

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Server() As String
            Get
                Return CType(Me("Server"), String)
            End Get
            Set(ByVal value As String)
                Me("Server") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Port() As String
            Get
                Return CType(Me("Port"), String)
            End Get
            Set(ByVal value As String)
                Me("Port") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property DbUser() As String
            Get
                Return CType(Me("DbUser"), String)
            End Get
            Set(ByVal value As String)
                Me("DbUser") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Passwd() As String
            Get
                Return CType(Me("Passwd"), String)
            End Get
            Set(ByVal value As String)
                Me("Passwd") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property Datab() As String
            Get
                Return CType(Me("Datab"), String)
            End Get
            Set(ByVal value As String)
                Me("Datab") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property license() As String
            Get
                Return CType(Me("license"), String)
            End Get
            Set(ByVal value As String)
                Me("license") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property licensename() As String
            Get
                Return CType(Me("licensename"), String)
            End Get
            Set(ByVal value As String)
                Me("licensename") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property LoginName() As String
            Get
                Return CType(Me("LoginName"), String)
            End Get
            Set(ByVal value As String)
                Me("LoginName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property LoginPasswd() As String
            Get
                Return CType(Me("LoginPasswd"), String)
            End Get
            Set(ByVal value As String)
                Me("LoginPasswd") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property LoginMandant() As String
            Get
                Return CType(Me("LoginMandant"), String)
            End Get
            Set(ByVal value As String)
                Me("LoginMandant") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property LimitJahr() As Integer
            Get
                Return CType(Me("LimitJahr"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("LimitJahr") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property userid() As Integer
            Get
                Return CType(Me("userid"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("userid") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property LoginID() As Long
            Get
                Return CType(Me("LoginID"), Long)
            End Get
            Set(ByVal value As Long)
                Me("LoginID") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.WelnoTec.My.MySettings
            Get
                Return Global.WelnoTec.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace

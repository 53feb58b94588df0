Namespace My
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        ' The settings are saved when the application shuts down, if SaveMySettingsOnExit is set.
        Private Shared addedHandler As Boolean

        Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    addedHandler = True
                    AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property bMinimized() As Boolean
            Get
                Return CType(Me("bMinimized"), Boolean)
            End Get
            Set(value As Boolean)
                Me("bMinimized") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property bShowMore() As Boolean
            Get
                Return CType(Me("bShowMore"), Boolean)
            End Get
            Set(value As Boolean)
                Me("bShowMore") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property bOutlookStart() As Boolean
            Get
                Return CType(Me("bOutlookStart"), Boolean)
            End Get
            Set(value As Boolean)
                Me("bOutlookStart") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property bAutoclose() As Boolean
            Get
                Return CType(Me("bAutoclose"), Boolean)
            End Get
            Set(value As Boolean)
                Me("bAutoclose") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("10")> _
        Public Property intAutocloseSecs() As Integer
            Get
                Return CType(Me("intAutocloseSecs"), Integer)
            End Get
            Set(value As Integer)
                Me("intAutocloseSecs") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property FormSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("FormSize"), Global.System.Drawing.Size)
            End Get
            Set(value As Global.System.Drawing.Size)
                Me("FormSize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property FormLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("FormLocation"), Global.System.Drawing.Point)
            End Get
            Set(value As Global.System.Drawing.Point)
                Me("FormLocation") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.SmartPST.My.MySettings
            Get
                Return Global.SmartPST.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace

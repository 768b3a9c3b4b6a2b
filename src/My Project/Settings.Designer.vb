Namespace My

    ' The program's user-scoped settings, kept by My.Settings.Save() from one start to the next.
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

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Hide_0_words() As String
            Get
                Return CType(Me("Hide_0_words"), String)
            End Get
            Set(ByVal value As String)
                Me("Hide_0_words") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Show_errors() As String
            Get
                Return CType(Me("Show_errors"), String)
            End Get
            Set(ByVal value As String)
                Me("Show_errors") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Count_pdf() As String
            Get
                Return CType(Me("Count_pdf"), String)
            End Get
            Set(ByVal value As String)
                Me("Count_pdf") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Count_txt() As String
            Get
                Return CType(Me("Count_txt"), String)
            End Get
            Set(ByVal value As String)
                Me("Count_txt") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Count_rtf() As String
            Get
                Return CType(Me("Count_rtf"), String)
            End Get
            Set(ByVal value As String)
                Me("Count_rtf") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")> _
        Public Property Not_count_numeric() As String
            Get
                Return CType(Me("Not_count_numeric"), String)
            End Get
            Set(ByVal value As String)
                Me("Not_count_numeric") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("POST")> _
        Public Property reg_method() As String
            Get
                Return CType(Me("reg_method"), String)
            End Get
            Set(ByVal value As String)
                Me("reg_method") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.WindowsApplication1.My.MySettings
            Get
                Return Global.WindowsApplication1.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace


Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        ' Saves the settings when the application shuts down, as SaveMySettingsOnExit asks.
        Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default] As MySettings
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

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("49")>
        Public Property NumberOfButton() As Integer
            Get
                Return CType(Me("NumberOfButton"), Integer)
            End Get
            Set
                Me("NumberOfButton") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()>
        Public Property TabOrder() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("TabOrder"), Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("TabOrder") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("C")>
        Public Property ColorPattern() As String
            Get
                Return CType(Me("ColorPattern"), String)
            End Get
            Set
                Me("ColorPattern") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("5")>
        Public Property FadeTime() As Integer
            Get
                Return CType(Me("FadeTime"), Integer)
            End Get
            Set
                Me("FadeTime") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property UseTimer() As Boolean
            Get
                Return CType(Me("UseTimer"), Boolean)
            End Get
            Set
                Me("UseTimer") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("50")>
        Public Property DownVolume() As Decimal
            Get
                Return CType(Me("DownVolume"), Decimal)
            End Get
            Set
                Me("DownVolume") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property MusicFolder() As String
            Get
                Return CType(Me("MusicFolder"), String)
            End Get
            Set
                Me("MusicFolder") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("c:\")>
        Public Property ResultFile() As String
            Get
                Return CType(Me("ResultFile"), String)
            End Get
            Set
                Me("ResultFile") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property ResultDataFileName() As String
            Get
                Return CType(Me("ResultDataFileName"), String)
            End Get
            Set
                Me("ResultDataFileName") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property V6Servername() As String
            Get
                Return CType(Me("V6Servername"), String)
            End Get
            Set
                Me("V6Servername") = Value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.MusicSelector.My.MySettings
            Get
                Return Global.MusicSelector.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace

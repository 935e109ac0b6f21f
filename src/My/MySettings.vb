Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' ユーザー設定(画面位置)
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the single instance so that its property reads and writes take a
        ''' lock. All callers share this instance through Default.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)
        Private Shared addedHandler As Boolean

        ''' <summary>アプリケーション終了時に保存する(SaveMySettingsOnExit)</summary>
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            ' The user-scoped values are written only when the project's SaveMySettingsOnExit
            ' option is on.
            If My.Application.SaveMySettingsOnExit Then
                defaultInstance.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                ' The Shutdown handler is attached once, on the first read of Default. If Default
                ' is never read, AutoSaveSettings never runs and nothing is saved on exit.
                If Not addedHandler Then
                    addedHandler = True
                    AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                End If
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' User-scoped, so each user keeps a separate value. The default text "0, 0" becomes
        ''' Point(0, 0) until a value has been saved.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("0, 0")> _
        Public Property UserLocation() As Global.System.Drawing.Point
            Get
                Return CType(Me("UserLocation"), Global.System.Drawing.Point)
            End Get
            Set(ByVal value As Global.System.Drawing.Point)
                Me("UserLocation") = value
            End Set
        End Property

    End Class

End Namespace

Namespace My
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "9.0.0.0"), _
 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
Partial Friend NotInheritable Class MySettings
    Inherits Global.System.Configuration.ApplicationSettingsBase

#Region "My.Settings Auto-Save Functionality"
    Private Shared addedHandler As Boolean
#End Region

    ''' <summary>
    ''' Synchronized wraps the instance so that settings access is thread-safe.
    ''' </summary>
    Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

#Region "My.Settings Auto-Save Functionality"
    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        ' Saves only if the application's save-on-exit setting is on.
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End Region

    Public Shared ReadOnly Property [Default]() As MySettings
        Get
            ' Double-checked lock: the Shutdown handler is attached only once, even if several
            ' threads read Default at the same time.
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
End Class

<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module MySettingsProperty

    <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
    Friend ReadOnly Property Settings() As MySettings
        Get
            Return MySettings.Default
        End Get
    End Property
End Module
End Namespace

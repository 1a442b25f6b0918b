' The My.Settings module that Settings.Designer.vb refers to (My.Settings.Save) and that the
' My folder lacks.
Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.AS2012DeleteSavedData.My.MySettings
            Get
                Return Global.AS2012DeleteSavedData.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace

Namespace My

    ' My.Settings: the part's settings class (MySettings.Designer.vb) reached through My.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        ''' <summary>
        ''' The help keyword ties the IDE's help lookup for My.Settings to this property.
        ''' </summary>
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.XGaugeWizard.My.MySettings
            Get
                ' Each access goes through MySettings.Default; this module keeps no settings
                ' instance of its own.
                Return Global.XGaugeWizard.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace

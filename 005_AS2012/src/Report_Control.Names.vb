' Other names callers use for two of the Report panel's controls: Main_UI reads the report's
' station ID as ReportsLocID, and Wx_Config_Control.Metar switches off the sync-to-closest check as
' Auto_Gbv_CheckBox before it opens a report (as Trigger_Lookup does).
Partial Public Class Report_Control
    Friend ReadOnly Property ReportsLocID As System.Windows.Forms.TextBox
        Get
            Return TextBox_ID
        End Get
    End Property
    Friend ReadOnly Property Auto_Gbv_CheckBox As System.Windows.Forms.CheckBox
        Get
            Return CheckBox_Synctoclosest
        End Get
    End Property
End Class

' Handles broadcasts from ASA_AVIONICS_FUEL_KLN89_VC, whose handler takes no bBase2 argument. It
' resets ASAOffset_Timer the same way the GNS430 handler does, shows or hides the control for
' &H1C00 with Value 1 or 0, and validates the single button switch for &H1C01.
Partial Public Class ASA_AVIONICS_FUEL_KLN89
    Private bNeedsOnTimer As Boolean = False

    Private Sub ASA_AVIONICS_FUEL_KLN89_VC_OffsetBroadcast(ByVal LSVar As Long, ByVal ASAPrms As OffsetBroadcastData) Handles ASA_AVIONICS_FUEL_KLN89_VC.OffsetBroadcast
        If ASAOffset_Timer IsNot Nothing Then
            If ASAOffset_Timer.Enabled = True Then ASAOffset_Timer.Enabled = False
            If ASAOffset_Timer.bStarted = True Then ASAOffset_Timer.bStarted = False
            ASAOffset_Timer.bRunning = False
            ASAOffset_Timer.bNeedsStarting = True
            ASAOffset_Timer.TotalTimerInterval = 0
        End If
        Select Case LSVar
            'FUEL
            Case &H1C00
                If ASAPrms.Value = 1 Then
                    Me.ASA_AVIONICS_FUEL_KLN89_VC.Visible = True
                ElseIf ASAPrms.Value = 0 Then
                    Me.ASA_AVIONICS_FUEL_KLN89_VC.Visible = False
                End If
            Case &H1C01
                ValidateSwitch(SW_ASA_AVIONICS_FUEL_KLN89_VC_FUEL_BUTTON1, &H1C01, 0)
        End Select
    End Sub
End Class

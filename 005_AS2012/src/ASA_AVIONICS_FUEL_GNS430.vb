' Handles offset broadcasts raised by ASA_AVIONICS_FUEL_GNS430_VC. Each call first stops
' ASAOffset_Timer and marks it as needing a start, the same reset the fuel display's Load
' performs. &H800 shows the control for Value 1 and hides it for Value 0, leaving other values
' alone. &H802 to &H804 each pass a pair of switch fields to ValidateSwitch, the VC switch first.
' bNeedsOnTimer starts False.
Partial Public Class ASA_AVIONICS_FUEL_GNS430

    Private bNeedsOnTimer As Boolean = False

    Private Sub ASA_AVIONICS_FUEL_GNS430_VC_OffsetBroadcast(ByVal LSVar As Long, ByVal ASAPrms As OffsetBroadcastData, ByVal bBase2 As Boolean) Handles ASA_AVIONICS_FUEL_GNS430_VC.OffsetBroadcast
        If ASAOffset_Timer IsNot Nothing Then
            If ASAOffset_Timer.Enabled = True Then ASAOffset_Timer.Enabled = False
            If ASAOffset_Timer.bStarted = True Then ASAOffset_Timer.bStarted = False
            ASAOffset_Timer.bRunning = False
            ASAOffset_Timer.bNeedsStarting = True
            ASAOffset_Timer.TotalTimerInterval = 0
        End If

        Select Case LSVar
            'FUEL
            Case &H800
                If ASAPrms.Value = 1 Then
                    Me.ASA_AVIONICS_FUEL_GNS430_VC.Visible = True
                ElseIf ASAPrms.Value = 0 Then
                    Me.ASA_AVIONICS_FUEL_GNS430_VC.Visible = False
                End If
            Case &H801
                'Do Not Use Or Validate With A Switch
            Case &H802
                ValidateSwitch(SW_ASA_AVIONICS_FUEL_GNS430_VC_StanbyFuel_IND, &HB03D, 2)
                ValidateSwitch(SW_ASA_AVIONICS_FUEL_GNS430_StanbyFuel_IND, &H802, 1)
            Case &H803
                ValidateSwitch(SW_ASA_AVIONICS_FUEL_GNS430_VC_StanbyFuelInt_BAR, &H803, 0)
                ValidateSwitch(SW_ASA_AVIONICS_FUEL_GNS430_StanbyFuelInt_BAR, &H803, 1)
            Case &H804
                ValidateSwitch(SW_ASA_AVIONICS_FUEL_GNS430_VC_StanbyFuelInt_BAR, &H804, 0)
                ValidateSwitch(SW_ASA_AVIONICS_FUEL_GNS430_StanbyFuelInt_BAR, &H804, 1)
        End Select
    End Sub
End Class

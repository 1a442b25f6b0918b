' Translates a range slider position into a map range, displays it and redraws the map, and
' forwards waypoint, flight-plan and briefing button clicks to other controls; the briefing
' control is created on demand before any waypoint or flight-plan click is passed to it.
Imports System.Math
Imports PeldaTo
Partial Public Class Map_Control
    Inherits System.Windows.Forms.UserControl
    Dim ignorerange As Boolean
    Dim asa_upd As Boolean
    Private Sub Map_Range_ValueChanged(ByVal sender As System.Object, ByVal e As Decimal)
        ' Either flag being set makes slider changes leave the range and map untouched.
        If asa_upd Then Return
        If ignorerange Then Return
        ' Higher slider positions give shorter ranges, e.g. position 7 sets 150; a value outside 0
        ' to 10 keeps the previous range yet still rewrites the text and redraws.
        Select Case Map_Range.Value
            Case 10
                ASA_Data.ASAMapImage.Range = 20
            Case 9
                ASA_Data.ASAMapImage.Range = 50
            Case 8
                ASA_Data.ASAMapImage.Range = 100
            Case 7
                ASA_Data.ASAMapImage.Range = 150
            Case 6
                ASA_Data.ASAMapImage.Range = 200
            Case 5
                ASA_Data.ASAMapImage.Range = 300
            Case 4
                ASA_Data.ASAMapImage.Range = 500
            Case 3
                ASA_Data.ASAMapImage.Range = 1000
            Case 2
                ASA_Data.ASAMapImage.Range = 2000
            Case 1
                ASA_Data.ASAMapImage.Range = 3000
            Case 0
                ASA_Data.ASAMapImage.Range = 5000
        End Select
        Map_Range_Text.Text = ASA_Data.ASAMapImage.Range.ToString("")
        Refresh_Map()
    End Sub
    Private Sub btn_add_waypoint_Click(ByVal e As Object, ByVal m As EventArgs) Handles btn_add_waypoint.Click
        If ASA_Data.mBriefing Is Nothing Then ASA_Engine.LoadBriefingControl()
        ASA_Data.mBriefing.btn_add_waypoint_Click(e, m)
    End Sub
    Private Sub btn_ChangeFlightPlan(ByVal e As Object, ByVal m As EventArgs) Handles btn_change_flight_plan.Click
        If ASA_Data.mBriefing Is Nothing Then ASA_Engine.LoadBriefingControl()
        ASA_Data.mBriefing.btn_ChangeFlightPlan_Click(e, m)
    End Sub
    Private Sub btn_add_waypoint_popup_Click(ByVal e As Object, ByVal m As EventArgs)
        ' Clears the hovered id before running the same path as the toolbar button.
        lasthoveredid = Nothing
        btn_add_waypoint_Click(e, m)
    End Sub
    Private Sub btn_delete_waypoint_Click(ByVal e As Object, ByVal m As EventArgs) Handles btn_delete_waypoint.Click
        If ASA_Data.mBriefing Is Nothing Then ASA_Engine.LoadBriefingControl()
        ASA_Data.mBriefing.btn_delete_waypoint_Click(e, m)
    End Sub
    Private Sub btn_briefing_Click(ByVal e As Object, ByVal m As EventArgs) Handles btn_Briefing.Click
        ' Unlike the other buttons, no briefing control is loaded here first.
        ASA_Data.mMainUI.btn_briefing_Click(e, m)
    End Sub
End Class

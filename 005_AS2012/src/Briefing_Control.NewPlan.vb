' Keeps the briefing panel's flight-plan summary in step with the plan held in tmpFlightPlan, and
' paints the plan grid's column headers. DoFPMessageBox compares that plan with the departure,
' destination, altitude and speed the labels already show, or with a pending forced refresh, to
' decide whether the plan is new, and then copies it into the labels. For a new plan it runs
' Process_Route_Data and points the map at the departure airport, with a winds level chosen from
' the cruise altitude. When the Autoinstall_FPLs option is on, it then asks which weather files to
' install, but stops with a message if a simulator process is found. The two HandleCellPainting
' overloads replace the grid's default header drawing with a coloured fill and the header style's
' text.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Xml.Serialization
Imports System.Diagnostics
Imports System.ComponentModel
Imports PeldaTo
Partial Public Class Briefing_Control
    Inherits System.Windows.Forms.UserControl

#Region " Component Designer generated code "

    Friend WithEvents lbl_FlightPlanAltitude As System.Windows.Forms.Label
    Friend WithEvents lbl_FlightPlanSpeed As System.Windows.Forms.Label
    Friend WithEvents lbl_WindsHeader As System.Windows.Forms.Label
    Friend WithEvents pd_doc As System.Drawing.Printing.PrintDocument
    Friend WithEvents pgd_print As System.Drawing.Printing.PrintDocument
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_WaypointCount As System.Windows.Forms.Label
    Friend WithEvents dg_FlightPlan As System.Windows.Forms.DataGridView
    Friend WithEvents lbl_WeatherHeader As System.Windows.Forms.Label
    Friend WithEvents lbl_FLSummary As System.Windows.Forms.Label
    Friend WithEvents lbl_DepartureICAO As System.Windows.Forms.Label
    Friend WithEvents lbl_DestinationICAO As System.Windows.Forms.Label
    Friend WithEvents lbl_AlternateICAO As System.Windows.Forms.Label
    Friend WithEvents btn_ChangeFlightPlan As HiFiSimControls.HiFiButton
    Friend WithEvents btn_WriteFlightPlanToNav1 As HiFiSimControls.HiFiButton
    Friend WithEvents btn_UpdateFlightLevels As HiFiSimControls.HiFiButton
    Friend WithEvents tmr_FlightPlan As System.Windows.Forms.Timer
    Friend WithEvents tmr_FlightLevels As System.Windows.Forms.Timer
    Friend WithEvents btn_ClearFlightPlan As HiFiSimControls.HiFiButton
    Friend WithEvents btn_SearchChartsDep As HiFiSimControls.HiFiButton
    Friend WithEvents btn_FlightPlanOptions As System.Windows.Forms.CheckBox
    Friend WithEvents SelCJCruiseAlt As HiFiSimControls.HiFiButton
    Friend WithEvents btn_RefreshGPWeather As HiFiSimControls.HiFiButton

#End Region

    ''' <summary>
    ''' Rebuilt on each CreateTooltips call; the previous instance is disposed before a new one
    ''' replaces it.
    ''' </summary>
    Private ButtonToolTip As ToolTip
    Private Sub CreateTooltips()
        If Not ButtonToolTip Is Nothing Then ButtonToolTip.Dispose()
        ButtonToolTip = New ToolTip
        'Create Tooltips
        With ButtonToolTip
            ' Delays are in milliseconds: a tip appears after half a second and stays up for ten
            ' seconds.
            .AutoPopDelay = 10000
            .InitialDelay = 500
            .ReshowDelay = 500
            .ShowAlways = False

            .ShowAlways = True
            ' Kept inactive while the buttons are registered and switched on once all are set.
            .Active = False

            ' The texts are passed as key strings exactly as written; no lookup of them happens
            ' here.
            ButtonToolTip.SetToolTip(Me.btn_ChangeFlightPlan, "tt_btn_ChangeFlightPlan")
            ButtonToolTip.SetToolTip(Me.btn_WriteFlightPlanToNav1, "tt_WriteFlightPlanToNav")
            ButtonToolTip.SetToolTip(Me.btn_UpdateFlightLevels, "tt_btn_UpdateFlightLevels")
            ButtonToolTip.SetToolTip(Me.btn_ClearFlightPlan, "tt_btn_ClearFlightPlan")
            ButtonToolTip.SetToolTip(Me.btn_Refresh, "tt_btn_SearchChartsDep")

            .Active = True
            .ShowAlways = False
            .ShowAlways = True
        End With
    End Sub

    ''' <summary>
    ''' Plan read by DoFPMessageBox; it is compared with what the labels currently show before the
    ''' labels are overwritten from it.
    ''' </summary>
    Private tmpFlightPlan As User_FlightPlan.FlightPlan.FPStruct
    Private Sub DoFPMessageBox()
        ' A cancelled plan is consumed here: the flag is cleared and nothing shown changes.
        If User_FlightPlan.FlightPlan.FlightPlanCancelled = True Then
            User_FlightPlan.FlightPlan.FlightPlanCancelled = False
            Return
        End If

        ' A plan without a departure ICAO is ignored, leaving labels and flags untouched.
        If tmpFlightPlan.Departure.AirportICAO Is Nothing Then Exit Sub

        ' Change detection applies only once both airport labels hold at least two characters, so
        ' the first plan loaded into empty labels is displayed without this block setting
        ' AutoInstallThisPlan.
        If (Not lbl_DepartureICAO.Text Is Nothing) And (Not lbl_DestinationICAO.Text Is Nothing) Then
            If (lbl_DepartureICAO.Text.Length > 1) And (lbl_DestinationICAO.Text.Length > 1) Then
                ' ICAO codes compare case-insensitively and the numbers through Val, e.g. label
                ' "35000" against FPAlt 35000 counts as unchanged; ForceRefresh makes an unchanged
                ' plan count as new.
                If (UCase(tmpFlightPlan.Departure.AirportICAO) <> UCase(lbl_DepartureICAO.Text)) Or (UCase(tmpFlightPlan.Destination.AirportICAO) <> UCase(lbl_DestinationICAO.Text)) Or (tmpFlightPlan.FPAlt <> Val(lbl_FlightPlanAltitude.Text)) Or (tmpFlightPlan.FPSpd <> Val(lbl_FlightPlanSpeed.Text)) Or (User_FlightPlan.FlightPlan.ForceRefresh) Then
                    ' While the install question is open, no new trigger is set and ForceRefresh
                    ' stays set, so a later call picks the refresh up.
                    If (ShowingInstallOption = False) Then
                        AutoInstallThisPlan = True
                        User_FlightPlan.FlightPlan.ForceRefresh = False
                    End If
                End If
            End If
        End If

        ' The labels are overwritten only after the comparison above, because until now they hold
        ' the previous plan's values.
        lbl_DepartureICAO.Text = tmpFlightPlan.Departure.AirportICAO
        lbl_DestinationICAO.Text = tmpFlightPlan.Destination.AirportICAO
        lbl_AlternateICAO.Text = tmpFlightPlan.Alternate.AirportICAO
        lbl_FlightPlanAltitude.Text = tmpFlightPlan.FPAlt.ToString("0")
        lbl_FlightPlanSpeed.Text = tmpFlightPlan.FPSpd.ToString("0")

        If (Not tmpFlightPlan.Waypoints Is Nothing) Then
            ' Two entries are left out of the count: UBound 4 (five entries) shows 2, while UBound
            ' 1 or an empty array clamps to 0.
            Dim Waycount As Integer = UBound(tmpFlightPlan.Waypoints) - 2
            If Waycount < 0 Then Waycount = 0
            lbl_WaypointCount.Text = Waycount.ToString("0")
        End If

        If AutoInstallThisPlan = True Then
            ' Cleared before the work below, so one detected change triggers route processing and
            ' the question once.
            AutoInstallThisPlan = False
            'Pop the Menu of asking the user if they want to Auto Install a WX File for this plan

            Call Process_Route_Data()

            ' Map set-up is skipped when no map window exists, but the install question below can
            ' still be asked.
            If Not ASA_Data.mMap Is Nothing Then
                With User_FlightPlan.FlightPlan.FlightPlanData
                    ' The seek station comes from FlightPlanData, while the reference position and
                    ' search text come from tmpFlightPlan.
                    ASA_Data.SeekStation = .Departure.AirportICAO

                    ASA_Data.ASAMapImage.Range = 1000

                    'Zoom the map up on the departure Airport
                    ASA_Data.ASAMapImage.Toggle_Route = True

                    'Set the Ref LAt/Lon to the Departure Airport
                    ASA_Data.ASAMapImage.RefLat = tmpFlightPlan.Departure.AirportDecimalLat
                    ASA_Data.ASAMapImage.RefLon = tmpFlightPlan.Departure.AirportDecimalLon

                    ASA_Data.mMap.txt_search_ICAO.Text = tmpFlightPlan.Departure.AirportICAO
                    ASA_Data.mMap.chk_Temps.Checked = False

                    'Set the Level for the Wind data
                    'Get the Level to set
                    Dim LvlSel As Integer = 0
                    Dim lvlStr As String = "300"
                    ' Cruise altitude bands map to a winds level index and matching level text;
                    ' e.g. FPAlt 35000 falls in 32001 To 36000, giving index 8 and "5400". Values
                    ' below 0 or above 99999 fall back to index 0 and "300".
                    Select Case tmpFlightPlan.FPAlt
                        Case 0 To 1500
                            LvlSel = 0
                            lvlStr = "300"
                        Case 1501 To 4500
                            LvlSel = 1
                            lvlStr = "600"
                        Case 4501 To 7500
                            LvlSel = 2
                            lvlStr = "900"
                        Case 7501 To 10500
                            LvlSel = 3
                            lvlStr = "1200"
                        Case 10501 To 15000
                            LvlSel = 4
                            lvlStr = "1800"
                        Case 15001 To 21000
                            LvlSel = 5
                            lvlStr = "2400"
                        Case 21001 To 26000
                            LvlSel = 6
                            lvlStr = "3000"
                        Case 26001 To 32000
                            LvlSel = 7
                            lvlStr = "3600"
                        Case 32001 To 36000
                            LvlSel = 8
                            lvlStr = "5400"
                        Case 36001 To 40000
                            LvlSel = 9
                            lvlStr = "6000"
                        Case 40001 To 46000
                            LvlSel = 10
                            lvlStr = "7800"
                        Case 46001 To 99999
                            LvlSel = 11
                            lvlStr = "10000"
                        Case Else
                            LvlSel = 0
                            lvlStr = "300"
                    End Select
                    ' The index never exceeds 11, so it stays within Byte range.
                    ASA_Data.ASAMapImage.WindsLevel = CByte(LvlSel)
                    ASA_Data.mMap.cbo_Level.Text = lvlStr
                End With
            End If
            ' Redraws after every setting above, so the map shows the new station, range and winds
            ' level together.
            If Not ASA_Data.mMap Is Nothing Then ASA_Data.mMap.Refresh_Map()
            ' The install question is only asked when the Autoinstall_FPLs option is true.
            If CBool(ASA_Data.ASAOptions("Autoinstall_FPLs")) Then
                'OK, the Menu is right here people.
                Dim mFP As New PostPlanQuestion
                mFP.StartPosition = FormStartPosition.CenterScreen
                mFP.Text = "MD_Loc4415"
                mFP.TopMost = True
                ' Every exit from this branch, including the simulator-running one, clears this
                ' flag again.
                ShowingInstallOption = True
                mFP.ShowDialog()

                Select Case mFP.mInstallType
                    Case PostPlanQuestion.InstallTypes.None
                        'nothing to do
                    Case Else

                        'Before anything, check to see if the sim is running: 
                        Try
                            Dim mProc() As Process
                            ' SimSelection 0 checks the fs9 process name; any other value checks
                            ' the fsx one.
                            If ASA_Data.SimSelection = 0 Then
                                mProc = Process.GetProcessesByName(fs9Process_Name)
                            Else
                                mProc = Process.GetProcessesByName(fsxProcess_Name)
                            End If
                            ' Finding any matching process shows the message once and leaves
                            ' without installing; only an empty result continues.
                            For Each P As Process In mProc
                                'simulator is running, so stop here.  We dont want to 
                                'dump the files in there while the ASA files are loaded!
                                Dim mMsg As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
                                mMsg.Message = "MD_Loc4417"
                                mMsg.Title = "MD_Loc4416"
                                mMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.Information
                                mMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.RetryCancel
                                mMsg.ShowDialog()
                                mMsg.Dispose() : mMsg = Nothing
                                ShowingInstallOption = False
                                mFP.Dispose() : mFP = Nothing
                                Exit Sub
                            Next
                        Catch Ex As Exception

                        End Try
                        If mFP.mInstallType = PostPlanQuestion.InstallTypes.AS2012 Then

                            'Route files
                            If ASA_Data.fsVersion = "FSX" And btn_RefreshGPWeather.Visible = True Then
                                'Font fix for GePro
                                ASA_Data.bInstallGePro = True
                            End If
                            Call ASA_WxInfluenced.AutoInstallXGraphics(ASA_WxInfluenced.InstallMode.RouteAverage)
                        ElseIf mFP.mInstallType = PostPlanQuestion.InstallTypes.Snapshot Then

                            'AS2004 files
                            Call ASA_WxInfluenced.AutoInstallSnapshot(ASA_WxInfluenced.InstallMode.RouteAverage)
                        End If
                End Select
                ' Reached for every choice, including None, so the dialog is disposed and the flag
                ' cleared either way.
                mFP.Dispose() : mFP = Nothing
                ShowingInstallOption = False
            End If
        End If

    End Sub

    Private Sub HandleCellPainting(ByVal sender As Object, ByVal ex As DataGridViewCellPaintingEventArgs) Handles dg_FlightPlan.CellPainting
        ' Only header cells (row index -1, which includes the top-left corner) are custom-painted;
        ' data cells keep the default painting.
        If ex.RowIndex <> -1 Then Exit Sub

        ' The bitmap is one solid colour, 1 pixel wide and 50 high, so stretching it over the cell
        ' gives a flat fill whatever the cell size.
        If m_GradientBitmapForeColour Is Nothing Then
            ' Create a bitmap filled with the header colour.
            m_GradientBitmapForeColour = New Bitmap(1, 50, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
            Dim RowColour As Color = Color.FromArgb(255, 50, 120, 215)
            For y As Integer = 0 To m_GradientBitmapForeColour.Height - 1
                For x As Integer = 0 To m_GradientBitmapForeColour.Width - 1
                    m_GradientBitmapForeColour.SetPixel(x, y, RowColour)
                Next
            Next
        End If

        ' Paint the background with the bitmap.
        HandleCellPainting(dg_FlightPlan, ex, m_GradientBitmapForeColour)
        ' Disposed right after use, so the bitmap is rebuilt for every header cell painted and the
        ' field holds no image between paints.
        m_GradientBitmapForeColour.Dispose() : m_GradientBitmapForeColour = Nothing
    End Sub

    Private m_GradientBitmapForeColour As Bitmap
    ''' <summary>
    ''' Fills the header back colour, stretches the image over it, draws the value's text in the
    ''' header style's font and colour, and marks the event handled so the grid draws nothing over
    ''' it.
    ''' </summary>
    Private Sub HandleCellPainting(ByVal dataGridView As DataGridView, ByVal ex As DataGridViewCellPaintingEventArgs, ByVal backgroundImage As Image)
        Dim g As Graphics = ex.Graphics

        ' Draw the background with the fixed background color.
        Using backBrush As New SolidBrush(dataGridView.ColumnHeadersDefaultCellStyle.BackColor)
            g.FillRectangle(backBrush, ex.CellBounds)
        End Using

        ' Draw the background image.
        If Not backgroundImage Is Nothing Then
            g.DrawImage(backgroundImage, ex.CellBounds.X, ex.CellBounds.Y, ex.CellBounds.Width, ex.CellBounds.Height)
        End If

        ' If the contents of the cell is empty, then exit.
        If ex.Value Is Nothing Then
            ' An empty header is still marked handled, so it shows only the fill.
            ex.Handled = True : Exit Sub
        End If

        ' Determine the text alignment.
        Using stringFormat As New StringFormat
            With stringFormat
                ' Top/Middle/Bottom map to LineAlignment Near/Center/Far and Left/Center/Right to
                ' Alignment Near/Center/Far; NotSet matches no case and keeps StringFormat's
                ' default Near/Near.
                Select Case dataGridView.ColumnHeadersDefaultCellStyle.Alignment
                    Case DataGridViewContentAlignment.BottomCenter
                        .Alignment = StringAlignment.Center : .LineAlignment = StringAlignment.Far
                    Case DataGridViewContentAlignment.BottomLeft
                        .Alignment = StringAlignment.Near : .LineAlignment = StringAlignment.Far
                    Case DataGridViewContentAlignment.BottomRight
                        .Alignment = StringAlignment.Far : .LineAlignment = StringAlignment.Far
                    Case DataGridViewContentAlignment.MiddleCenter
                        .Alignment = StringAlignment.Center : .LineAlignment = StringAlignment.Center
                    Case DataGridViewContentAlignment.MiddleLeft
                        .Alignment = StringAlignment.Near : .LineAlignment = StringAlignment.Center
                    Case DataGridViewContentAlignment.MiddleRight
                        .Alignment = StringAlignment.Far : .LineAlignment = StringAlignment.Center
                    Case DataGridViewContentAlignment.TopCenter
                        .Alignment = StringAlignment.Center : .LineAlignment = StringAlignment.Near
                    Case DataGridViewContentAlignment.TopLeft
                        .Alignment = StringAlignment.Near : .LineAlignment = StringAlignment.Near
                    Case DataGridViewContentAlignment.TopRight
                        .Alignment = StringAlignment.Far : .LineAlignment = StringAlignment.Near
                End Select

                ' An '&' in header text is drawn literally rather than as a hotkey marker, and
                ' overlong text is not ended with an ellipsis.
                .HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
                .Trimming = StringTrimming.None

            End With

            ' Draw the cell contents.
            With dataGridView.ColumnHeadersDefaultCellStyle
                Using textBrush As New SolidBrush(.ForeColor)
                    g.DrawString(ex.Value.ToString, .Font, textBrush, ex.CellBounds, stringFormat)
                End Using
            End With

        End Using

        ' Prevent the normal painting from being done.
        ex.Handled = True
    End Sub

End Class

' Handles the map control's user input: dropping onto the map, pan buttons, layer toggles, range
' and wind-level steps, the legends window and a recurring handler that rebuilds the displayed map
' background. A drag starts in DragEnter_Event by setting mousedragging, DragOver_Event then moves
' the waypoint-list selection under the cursor, and DragDrop_Event inserts a user waypoint at that
' row and clears the flag. Most handlers write a setting into ASAMapImage, reset SelectedItemIndex
' to -1 and call Refresh_Map. Animate_Clicked turns each finished render into PictureBox1's
' background and, while the nav lock is checked, asks for a new render when the FS position or
' heading has moved far enough.
Option Explicit On

#Region "Options and Imports"

Imports System.IO
Imports System.Threading
Imports AvMath
Imports PeldaTo
Imports NorroVia.SysInfo
Imports System.Drawing.Imaging
Imports WorldData
Imports User_FlightPlan
Imports ZalnoBex

#End Region

Partial Public Class Map_Control
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Replaced by a new LegendsForm in Legends_Form_GotFocus once the previous instance has been
    ''' disposed.
    ''' </summary>
    Dim legendsFrm As LegendsForm
    ''' <summary>
    ''' Drag enter and drop do nothing until this is True.
    ''' </summary>
    Dim MapOpenedOnce As Boolean
    ''' <summary>
    ''' Pixel position that DragDrop_Event converts to latitude and longitude for the dropped
    ''' waypoint.
    ''' </summary>
    Dim ClickX, ClickY As Integer
    ''' <summary>
    ''' One-shot flag: while True, the next NavLockTog_Changed copies the lock checkbox into
    ''' InitLockTog and then clears it.
    ''' </summary>
    Dim picOptionLabelUpdate As Boolean
    ''' <summary>
    ''' While True, NavLockTog_Changed leaves the nav lock checked even when no FS position is
    ''' available.
    ''' </summary>
    Dim RefLatLonMenuOn As Boolean
    ''' <summary>
    ''' Stamped with the time and heading each time a background is built; Animate_Clicked forces a
    ''' new render after more than 30 seconds or more than 10 degrees of heading change.
    ''' </summary>
    Dim lastrefreshtime As DateTime
    Dim lastreffheading As Integer
    ''' <summary>
    ''' Bitmap currently shown as PictureBox1.BackgroundImage; the one it replaces is disposed only
    ''' after the new one is assigned.
    ''' </summary>
    Dim backgroundmap As Bitmap
    ''' <summary>
    ''' While True, the layer toggle handlers ignore checkbox changes, so checkboxes can be set in
    ''' code without a redraw for each one.
    ''' </summary>
    Dim ZOIGIndexChanging As Boolean
    ''' <summary>
    ''' Set by DragEnter_Event and cleared by DragLeave_Event and DragDrop_Event; DragOver_Event
    ''' only tracks rows while it is True.
    ''' </summary>
    Dim mousedragging As Boolean
    ''' <summary>
    ''' Stepped by Range_Increase and Range_Decrease before ApplyZoomLevel is called.
    ''' </summary>
    Dim ms_curzoomlevel As Integer
    ''' <summary>
    ''' Row index of the current drop target, written by DragOver_Event and by both insert branches
    ''' of DragDrop_Event.
    ''' </summary>
    Dim routemovedtoID As Integer
    ''' <summary>
    ''' True only while a range handler is writing zm_OOFInt.Value; every exit path clears it again
    ''' before returning or redrawing.
    ''' </summary>
    Dim RangeOOFAction As Boolean
#Region "Drag n Drop"
    ''' <summary>
    ''' Accepts only string data, shown as a copy effect; any other payload gets no drop effect so
    ''' it cannot be dropped.
    ''' </summary>
    Private Sub DragEnter_Event(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If MapOpenedOnce Then
            mousedragging = True
            If (e.Data.GetDataPresent(DataFormats.StringFormat)) Then 'Make sure its the correct format, must be the string
                e.Effect = DragDropEffects.Copy 'Depending on what is being dragged, it makes the Mouse enter icon
            Else
                e.Effect = DragDropEffects.None 'just in case something that's not normally dragged is, it prevents the cursor from showing
            End If
        End If
    End Sub

    Private Sub DragLeave_Event(ByVal sender As Object, ByVal e As System.EventArgs)

        mousedragging = False

    End Sub

    Private Sub DragDrop_Event(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' Acts only when a waypoint row is selected, because the insertion point comes from that
        ' row.
        If MapOpenedOnce And Not lvw_Waypoints.SelectedRows Is Nothing AndAlso lvw_Waypoints.SelectedRows.Count > 0 Then 'make sure there is a selected row before dropping into updating it
            Dim TempLLCoords As AvMath.LLFuncs.LLCoords = ASAMapImage.Get_Coords_From_Clickspot(ClickX, ClickY, PictureBox1.Width, PictureBox1.Height) ' Get lat,lon
            ' Stays -1 when the first cell is empty or neither "End" nor a number, and no waypoint
            ' is inserted then.
            Dim insloc As Integer = -1 'start with this value so if its not found it's known 
            If ASA_Data.mMap.lvw_Waypoints.SelectedRows(0).Cells(0).Value IsNot Nothing Then
                ' For the "End" row the index is the upper bound of the waypoint array, so with
                ' five waypoints (0 to 4) insloc is 4.
                If ASA_Data.mMap.lvw_Waypoints.SelectedRows(0).Cells(0).Value = "End" Then 'if selected row is the end wp- insert before it
                    insloc = UBound(FlightPlan.FlightPlanData.Waypoints)
                ElseIf IsNumeric(ASA_Data.mMap.lvw_Waypoints.SelectedRows(0).Cells(0).Value) Then 'if selected row is any other wp- insert at that row's index value
                    insloc = CInt(ASA_Data.mMap.lvw_Waypoints.SelectedRows(0).Cells(0).Value)
                Else : insloc = -1
                End If
            End If
            If insloc >= 0 Then
                Dim wp As New FlightPlan.Waypoint
                ' Both branches build the same custom user waypoint at the drop position. They
                ' differ only in the ICAO: the last hovered ID here, or a generated name below.
                ' The counter is incremented in both branches.
                If lasthoveredid IsNot Nothing Then 'check if the mouse hovering the map when let go had an airport depicted there
                    wp.DecLat = TempLLCoords.latitude
                    wp.DecLon = TempLLCoords.longitude
                    wp.ICAO = lasthoveredid 'assign it whatever is the closest airport ID it was hovering over
                    FlightPlan.CustomWaypointCounter += 1
                    wp.wpElev = 0.0!
                    wp.wpRouteType = FlightPlan.WPRouteTypes.Custom
                    wp.wpType = FlightPlan.WPTypes.User
                    routemovedtoID = insloc
                    ASA_Data.mBriefing.Insert_Waypoint(wp, insloc, False) 'insert user wp here
                Else 'otherwise drop a waypoint 
                    wp.DecLat = TempLLCoords.latitude
                    wp.DecLon = TempLLCoords.longitude
                    ' Format "000#" pads to four digits, so a counter of 7 gives "!UW-0007" and
                    ' then becomes 8; values of five or more digits are written in full.
                    wp.ICAO = "!UW-" & FlightPlan.CustomWaypointCounter.ToString("000#")
                    FlightPlan.CustomWaypointCounter += 1
                    wp.wpElev = 0.0!
                    wp.wpRouteType = FlightPlan.WPRouteTypes.Custom
                    wp.wpType = FlightPlan.WPTypes.User
                    routemovedtoID = insloc
                    ASA_Data.mBriefing.Insert_Waypoint(wp, insloc, False) 'insert user wp here
                End If
            End If
        End If
        ' Cleared whether or not a waypoint was inserted, so DragOver_Event stops moving the
        ' selection.
        mousedragging = False
        'Turn mousedrag insert off
    End Sub
    ''' <summary>
    ''' Turns the cursor's vertical position into a waypoint-list row, so the row that will receive
    ''' the drop follows the cursor.
    ''' </summary>
    Private Sub DragOver_Event(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If mousedragging Then
            If Not (lvw_Waypoints.SelectedRows Is Nothing) AndAlso lvw_Waypoints.SelectedRows.Count > 0 Then 'Adjust the selected row
                Dim rowHeight As Integer = lvw_Waypoints.Rows.Item(0).Height
                ' Subtracts the Y offsets of PictureBox1, the map control and the main window, and
                ' 1.25 header heights, adds the list's scroll offset and divides by the row
                ' height; with 20-pixel rows a remainder of 95 gives 4.75, which CInt rounds to
                ' row 5.
                Dim selectrow As Integer = CInt((((e.Y - PictureBox1.Location.Y) - ASA_Data.mMap.Location.Y) - ASA_Data.mMainUI.Location.Y - (lvw_Waypoints.ColumnHeadersHeight * 1.25) + lvw_Waypoints.VerticalScrollingOffset) / rowHeight)
                ' Clamps the row to 0 through Rows.Count - 1. Rows.Item(0) above is safe to read
                ' because a selected row implies at least one row exists.
                If selectrow < 0 Then
                    selectrow = 0
                End If
                If selectrow > lvw_Waypoints.Rows.Count - 1 Then
                    selectrow = lvw_Waypoints.Rows.Count - 1
                End If
                ' Reselects only when the row changes, so a stationary cursor causes no repeated
                ' selection changes.
                If selectrow <> lvw_Waypoints.SelectedRows.Item(0).Index Then
                    lvw_Waypoints.Rows.Item(selectrow).Selected = True
                End If
                routemovedtoID = selectrow
            End If
        End If
    End Sub
#End Region
#Region "PIC Buttons Click Handlers"
    ''' <summary>
    ''' Each pan button first clears the nav lock, since a checked lock lets Animate_Clicked
    ''' re-centre on the FS position. It then moves the reference position by steps of 0.25 in the
    ''' letters given, clears both selection indices and redraws. This button pans west only.
    ''' </summary>
    Private Sub btn_gotohome_Click(sender As Object, e As EventArgs)
        If chkbx_InitLock.Checked Then chkbx_InitLock.Checked = False 'unlock map
        ASAMapImage.PanReferencePosition("W", 0.25!)
        ASAMapImage.SelectedItemIndex = -1
        ASAMapImage.SelectedLIndex = -1
        Refresh_Map()
    End Sub
    Private Sub btn_gotonorth_Click(sender As Object, e As EventArgs)
        If chkbx_InitLock.Checked Then chkbx_InitLock.Checked = False 'unlock map
        ' Two steps, west then north.
        ASAMapImage.PanReferencePosition("W", 0.25!)
        ASAMapImage.PanReferencePosition("N", 0.25!)
        ASAMapImage.SelectedItemIndex = -1
        ASAMapImage.SelectedLIndex = -1
        Refresh_Map()
    End Sub
    Private Sub btn_gotosoouth_Click(sender As Object, e As EventArgs)
        If chkbx_InitLock.Checked Then chkbx_InitLock.Checked = False 'unlock map
        ' Pans north, whatever the button name says.
        ASAMapImage.PanReferencePosition("N", 0.25!)
        ASAMapImage.SelectedItemIndex = -1
        ASAMapImage.SelectedLIndex = -1
        Refresh_Map()
    End Sub
    Private Sub btn_gotoeast_Click(sender As Object, e As EventArgs)
        If chkbx_InitLock.Checked Then chkbx_InitLock.Checked = False 'unlock map
        ' Two steps, east then north.
        ASAMapImage.PanReferencePosition("E", 0.25!)
        ASAMapImage.PanReferencePosition("N", 0.25!)
        ASAMapImage.SelectedItemIndex = -1
        ASAMapImage.SelectedLIndex = -1
        Refresh_Map()
    End Sub
    Private Sub btn_gotoeaast_Click(sender As Object, e As EventArgs)
        If chkbx_InitLock.Checked Then chkbx_InitLock.Checked = False 'unlock map
        ASAMapImage.PanReferencePosition("E", 0.25!)
        ASAMapImage.SelectedItemIndex = -1
        ASAMapImage.SelectedLIndex = -1
        Refresh_Map()
    End Sub
    Private Sub btn_gotoSouthEast_Click(sender As Object, e As EventArgs)
        If chkbx_InitLock.Checked Then chkbx_InitLock.Checked = False 'unlock map
        ' Two steps, east then south.
        ASAMapImage.PanReferencePosition("E", 0.25!)
        ASAMapImage.PanReferencePosition("S", 0.25!)
        ASAMapImage.SelectedItemIndex = -1
        ASAMapImage.SelectedLIndex = -1
        Refresh_Map()
    End Sub
    Private Sub btn_gotoSouth_Click(sender As Object, e As EventArgs)
        If chkbx_InitLock.Checked Then chkbx_InitLock.Checked = False 'unlock map
        ASAMapImage.PanReferencePosition("S", 0.25!)
        ASAMapImage.SelectedItemIndex = -1
        ASAMapImage.SelectedLIndex = -1
        Refresh_Map()
    End Sub
    Private Sub btn_gotoSouthWest_Click(sender As Object, e As EventArgs)
        If chkbx_InitLock.Checked Then chkbx_InitLock.Checked = False 'unlock map
        ' Two steps, west then south.
        ASAMapImage.PanReferencePosition("W", 0.25!)
        ASAMapImage.PanReferencePosition("S", 0.25!)
        ASAMapImage.SelectedItemIndex = -1
        ASAMapImage.SelectedLIndex = -1
        Refresh_Map()
    End Sub

    Private Sub Btn_RefLoc_Menu_Click(sender As Object, e As EventArgs)
        ' Does nothing unless mConnect exists and FS_Connected is True. Otherwise it centres on
        ' the FS position and checks the nav lock so the map keeps following it.
        If Not (mConnect Is Nothing) AndAlso Not (FS_Connected = False) Then
            ASAMapImage.RefLat = CSng(FS_Latitude)
            ASAMapImage.RefLon = CSng(FS_Longitude)
            chkbx_InitLock.Checked = True
            ASAMapImage.SelectedItemIndex = -1
            ASAMapImage.SelectedLIndex = -1
            Refresh_Map()
        End If
    End Sub
#End Region
#Region "Changed Handlers"

#Region "Layers ChangedHandlers"
    Private Sub TogAirports_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Each layer handler copies its checkbox into the matching ASAMapImage toggle and redraws,
        ' unless ZOIGIndexChanging is set.
        If Not ZOIGIndexChanging Then
            ASAMapImage.Toggle_Airports = chkbx_ShowAirports.Checked
            Refresh_Map()
        End If
    End Sub
    Private Sub TogStations_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not ZOIGIndexChanging Then
            ASAMapImage.Toggle_Stations = checkbox_showstations.Checked
            Refresh_Map()
        End If
    End Sub
    Private Sub TogVORNDBs_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not ZOIGIndexChanging Then
            ASAMapImage.Toggle_VORNDBs = checkbox_showvorndbs.Checked
            Refresh_Map()
        End If
    End Sub
    Private Sub TogMETREPs_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not ZOIGIndexChanging Then
            ASAMapImage.Toggle_METREPs = checkbox_showmetreports.Checked
            Refresh_Map()
        End If
    End Sub
    Private Sub TogClouds_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not ZOIGIndexChanging Then
            ASAMapImage.Toggle_Clouds = chkbx_ShowClouds.Checked
            Refresh_Map()
        End If
    End Sub
    Private Sub TogPrecip_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not ZOIGIndexChanging Then
            ASAMapImage.Toggle_Precip = chkbx_showprecip.Checked
            Refresh_Map()
        End If
    End Sub
    Private Sub TogRoute_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not ZOIGIndexChanging Then
            ASAMapImage.Toggle_Route = chkbx_ShowRoute.Checked
            Refresh_Map()
        End If
    End Sub
    Private Sub TogVis_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not ZOIGIndexChanging Then
            ASAMapImage.Toggle_Vis = ck_show_vis.Checked
            Refresh_Map()
        End If
    End Sub
    Private Sub TogWinds_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not ZOIGIndexChanging Then
            ASAMapImage.Toggle_Winds = chkbx_ShowWinds.Checked
            Refresh_Map()
        End If
    End Sub
    Private Sub NavLockTog_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        If picOptionLabelUpdate Then
            picOptionLabelUpdate = False '' reset this variable once the settings load 
            InitLockTog = chkbx_InitLock.Checked
        End If
        ' True when no FS position is available, because mConnect is missing or not connected;
        ' with a position, the reference is moved to it instead.
        Dim DoWithout As Boolean = False
        If Not (mConnect Is Nothing) Then
            If FS_Connected Then
                ASAMapImage.RefLat = CSng(FS_Latitude)
                ASAMapImage.RefLon = CSng(FS_Longitude)
            Else : DoWithout = True
            End If
        Else : DoWithout = True
        End If
        'turn off nav lock if we don't have a valid position
        If DoWithout And Not RefLatLonMenuOn And chkbx_InitLock.Checked Then
            chkbx_InitLock.Checked = False
        End If
        Refresh_Map()
    End Sub
#End Region

#Region "Range Changed Handlers"
    ''' <summary>
    ''' Steps the range down to the next lower value of the ladder 5, 10, 20, 30, 50, 75, 100, 150,
    ''' 200, 300, 500, 1000, 2000, 3000 and sets zm_OOFInt from the band the old range was in; for
    ''' example, 120 becomes 100 with zm_OOFInt 7.
    ''' </summary>
    Private Sub Range_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        ASAMapImage.SelectedItemIndex = -1
        RangeOOFAction = True
        Dim TempRange As Integer = ASAMapImage.Range
        ' 5 is the lower end of the ladder: only zm_OOFInt is set, and the handler leaves without
        ' changing the range or redrawing.
        If TempRange = 5 Then
            zm_OOFInt.Value = 10
            RangeOOFAction = False
            Exit Sub
        ElseIf TempRange >= 6 AndAlso TempRange <= 10 Then
            ASAMapImage.Range = 5
            zm_OOFInt.Value = 10
        ElseIf TempRange >= 11 AndAlso TempRange <= 20 Then
            ASAMapImage.Range = 10
            zm_OOFInt.Value = 10
        ElseIf TempRange >= 21 AndAlso TempRange <= 30 Then
            ASAMapImage.Range = 20
            zm_OOFInt.Value = 9
        ElseIf TempRange >= 31 AndAlso TempRange <= 50 Then
            ASAMapImage.Range = 30
            zm_OOFInt.Value = 9
        ElseIf TempRange >= 51 AndAlso TempRange <= 75 Then
            ASAMapImage.Range = 50
            zm_OOFInt.Value = 9
        ElseIf TempRange >= 76 AndAlso TempRange <= 100 Then
            ASAMapImage.Range = 75
            zm_OOFInt.Value = 8
        ElseIf TempRange >= 101 AndAlso TempRange <= 150 Then
            ASAMapImage.Range = 100
            zm_OOFInt.Value = 7
        ElseIf TempRange >= 151 AndAlso TempRange <= 200 Then
            ASAMapImage.Range = 150
            zm_OOFInt.Value = 6
        ElseIf TempRange >= 201 AndAlso TempRange <= 300 Then
            ASAMapImage.Range = 200
            zm_OOFInt.Value = 5
        ElseIf TempRange >= 301 AndAlso TempRange <= 500 Then
            ASAMapImage.Range = 300
            zm_OOFInt.Value = 4
        ElseIf TempRange >= 501 AndAlso TempRange <= 1000 Then
            ASAMapImage.Range = 500
            zm_OOFInt.Value = 3
        ElseIf TempRange >= 1001 AndAlso TempRange <= 2000 Then
            ASAMapImage.Range = 1000
            zm_OOFInt.Value = 2
        ElseIf TempRange >= 2001 AndAlso TempRange <= 3000 Then
            ASAMapImage.Range = 2000
            zm_OOFInt.Value = 1
        ElseIf TempRange >= 3001 And TempRange <= 5000 Then
            ASAMapImage.Range = 3000
            zm_OOFInt.Value = 0
        Else
            ASAMapImage.Range = 100
        End If
        ' "####0" writes the range as a plain integer with no separators.
        tb_range.Text = ASAMapImage.Range.ToString("####0")
        RangeOOFAction = False
        Refresh_Map()
    End Sub
    ''' <summary>
    ''' Steps the range up to the next higher ladder value, ending at 5000, and sets zm_OOFInt from
    ''' the starting band; for example, 75 becomes 100 with zm_OOFInt 8, and anything from 0 to 4
    ''' becomes 5.
    ''' </summary>
    Private Sub Range_Changed_Up(ByVal sender As Object, ByVal e As System.EventArgs)
        ASAMapImage.SelectedItemIndex = -1
        RangeOOFAction = True
        Dim TempRange As Integer = ASAMapImage.Range
        If TempRange >= 0 AndAlso TempRange <= 4 Then
            ASAMapImage.Range = 5
            zm_OOFInt.Value = 10
        ElseIf TempRange >= 5 AndAlso TempRange <= 9 Then
            ASAMapImage.Range = 10
            zm_OOFInt.Value = 10
        ElseIf TempRange >= 10 AndAlso TempRange <= 19 Then
            ASAMapImage.Range = 20
            zm_OOFInt.Value = 10
        ElseIf TempRange >= 20 AndAlso TempRange <= 29 Then
            ASAMapImage.Range = 30
            zm_OOFInt.Value = 9
        ElseIf TempRange >= 30 AndAlso TempRange <= 49 Then
            ASAMapImage.Range = 50
            zm_OOFInt.Value = 9
        ElseIf TempRange >= 50 AndAlso TempRange <= 74 Then
            ASAMapImage.Range = 75
            zm_OOFInt.Value = 9
        ElseIf TempRange >= 75 AndAlso TempRange <= 99 Then
            ASAMapImage.Range = 100
            zm_OOFInt.Value = 8
        ElseIf TempRange >= 100 AndAlso TempRange <= 149 Then
            ASAMapImage.Range = 150
            zm_OOFInt.Value = 7
        ElseIf TempRange >= 150 AndAlso TempRange <= 199 Then
            ASAMapImage.Range = 200
            zm_OOFInt.Value = 6
        ElseIf TempRange >= 200 AndAlso TempRange <= 299 Then
            ASAMapImage.Range = 300
            zm_OOFInt.Value = 5
        ElseIf TempRange >= 300 AndAlso TempRange <= 499 Then
            ASAMapImage.Range = 500
            zm_OOFInt.Value = 4
        ElseIf TempRange >= 500 AndAlso TempRange <= 999 Then
            ASAMapImage.Range = 1000
            zm_OOFInt.Value = 3
        ElseIf TempRange >= 1000 AndAlso TempRange <= 1999 Then
            ASAMapImage.Range = 2000
            zm_OOFInt.Value = 2
        ElseIf TempRange >= 2000 AndAlso TempRange <= 2999 Then
            ASAMapImage.Range = 3000
            zm_OOFInt.Value = 1
        ElseIf TempRange >= 3000 AndAlso TempRange <= 4999 Then
            ASAMapImage.Range = 5000
            zm_OOFInt.Value = 0
        Else
            ' 5000 is the upper end: only zm_OOFInt is set, and the handler leaves without a
            ' redraw; negatives and values above 5000 fall through to reset to 100.
            If TempRange = 5000 Then
                zm_OOFInt.Value = 0
                RangeOOFAction = False
                Exit Sub
            End If
            ASAMapImage.Range = 100
        End If
        tb_range.Text = ASAMapImage.Range.ToString("####0")
        RangeOOFAction = False
        Refresh_Map()
    End Sub
#End Region

    Private Sub WindAlt_Up(ByVal sender As Object, ByVal e As System.EventArgs)
        ' WindsLevel is a Byte kept within 0 to 11, so the step is skipped at each end rather than
        ' running past it.
        If ASAMapImage.WindsLevel <> 11 Then ASAMapImage.WindsLevel += CByte(1)
        ShowWindAlt()
        ASAMapImage.SelectedItemIndex = -1
        ' The label is updated in every case, but the map is redrawn only when the wind layer is
        ' shown.
        If ASAMapImage.Toggle_Winds Then Refresh_Map()
    End Sub
    Private Sub WindAlt_Down(ByVal sender As Object, ByVal e As System.EventArgs)
        If ASAMapImage.WindsLevel <> 0 Then ASAMapImage.WindsLevel -= CByte(1)
        ShowWindAlt()
        ASAMapImage.SelectedItemIndex = -1
        If ASAMapImage.Toggle_Winds Then Refresh_Map()
    End Sub
    Private Sub Legends_Form_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A disposed form cannot be shown again, so a fresh instance replaces it.
        If legendsFrm.IsDisposed Then 'make sure to create new instance if the previous one was disposed
            legendsFrm = New LegendsForm
        End If
        legendsFrm.StartPosition = FormStartPosition.CenterScreen

        Dim sPath As String = ASAAppPath & "ASLegend.htm"
        ' Both replacements act on every match in the path, so "...\AS\bin\Debug\ASLegend.htm"
        ' becomes "...\ASsup\images\ASLegend.htm".
        sPath = Replace(sPath, "bin\Debug", "images")
        sPath = Replace(sPath, "AS\", "ASsup\")
        legendsFrm.WebBrowser1.Navigate("file://" & sPath)
        ' ShowDialog blocks until the user closes the legend window; Close then releases it.
        legendsFrm.ShowDialog()
        legendsFrm.Close()
    End Sub
#End Region
    ''' <summary>
    ''' Publishes a finished render as a darkened background, then checks whether a follow-up render
    ''' is needed. It skips all of this while the main window is hidden, not in the normal state, or
    ''' the control is hidden; the DrawAirplane sync at the end runs in every case.
    ''' </summary>
    Private Sub Animate_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        ' One-shot restore of the saved nav-lock state from InitLockTog.
        If gotoinitlock Then
            gotoinitlock = False '' reset this variable once the settings load
            chkbx_InitLock.Checked = InitLockTog
        End If
        If ASAMapImage.DrawAirplane And Not chkbx_InitLock.Checked Then
            chkbx_InitLock.Checked = True 'if nav lock off, turn it on
        End If
        If ASA_Data.mMainUI.Visible And ASA_Data.mMainUI.WindowState = FormWindowState.Normal And Me.Visible Then
            If ASAMapImage.RequestComplete Then
                Try
                    'create a blank bitmap the same size as original
                    If ImBuilding = False Then
                        HiFi_Logging.LogMessage(ASAAppData, "Building Darkened Map Background....", "Darkenmapbackground", False, True)
                        lastrefreshtime = Now()
                        lastreffheading = CInt(FS_True_Heading)
                        ' The old bitmap is kept until the new one is assigned to PictureBox1, so
                        ' the control never shows a disposed image.
                        Dim oldmap As Bitmap = backgroundmap
                        backgroundmap = New Bitmap(ASAMapImage.ThisImage.Width, ASAMapImage.ThisImage.Height)
                        'define other variables
                        Dim mapdarkensetting As Single = CSng(tracbar_MapIntensity.Value * 0.025)
                        'create a color matrix object
                        Dim matrix As New ColorMatrix(New Single()() _
                            {New Single() {1, 0, 0, 0, 0}, _
                             New Single() {0, 1, 0, 0, 0}, _
                             New Single() {0, 0, 1, 0, 0}, _
                             New Single() {0, 0, 0, 1, 0}, _
                             New Single() {mapdarkensetting, mapdarkensetting, mapdarkensetting, 0, 1}})
                        'colormatrix contains the oplacity, image attributes assigns it to the image
                        Dim attributes As New ImageAttributes
                        ' The last matrix row adds the same offset to red, green and blue on a
                        ' 0-to-1 scale, so 0.25 shifts each channel by a quarter and a negative
                        ' value shifts it down; alpha is unchanged.
                        attributes.SetColorMatrix(matrix)
                        'set rectangle size the same as the original
                        Dim rect As New Rectangle(0, 0, backgroundmap.Width, backgroundmap.Height)
                        'create a graphic object and draw the original image
                        Dim g As Graphics = Graphics.FromImage(backgroundmap)
                        g.DrawImage(ASAMapImage.ThisImage, rect, 0, 0, backgroundmap.Width, backgroundmap.Height, System.Drawing.GraphicsUnit.Pixel, attributes)
                        ' Alpha 175 of 255 black bands frame the map, sized in autoScaleSize
                        ' units: 30 at the top, 35 at the bottom, 30 wide on the left, and 30 wide
                        ' starting 40 from the right edge. At scale 1 on an 800×600 image the
                        ' right band spans x 760 to 790.
                        Dim shadowBrush As New SolidBrush(Color.FromArgb(175, 0, 0, 0))
                        g.FillRectangle(shadowBrush, New Rectangle(0, 0, backgroundmap.Width, CInt(30.0! * autoScaleSize)))
                        g.FillRectangle(shadowBrush, New Rectangle(0, CInt(backgroundmap.Height - 35.0! * autoScaleSize), backgroundmap.Width, backgroundmap.Height))
                        g.FillRectangle(shadowBrush, New Rectangle(0, CInt(30.0! * autoScaleSize), CInt(30.0! * autoScaleSize), CInt(backgroundmap.Height - 65.0! * autoScaleSize))) 'left
                        g.FillRectangle(shadowBrush, New Rectangle(CInt(backgroundmap.Width - 40.0! * autoScaleSize), CInt(30.0! * autoScaleSize), CInt(30.0! * autoScaleSize), CInt(backgroundmap.Height - 65.0! * autoScaleSize))) 'right
                        g.Dispose()
                        g = Nothing
                        shadowBrush.Dispose()
                        attributes.Dispose()


                        PictureBox1.BackgroundImage = backgroundmap
                        If oldmap IsNot Nothing Then oldmap.Dispose()
                        Me.PictureBox1.Update()
                        ' Cleared so the same render is not rebuilt on the next call.
                        ASAMapImage.RequestComplete = False
                        Cursor.Current = Cursors.Default
                        Me.Cursor = Cursors.Default
                        Me.PictureBox1.Cursor = Cursors.Hand
                        UpdateMapLabels()
                    Else
                        HiFi_Logging.LogMessage(ASAAppData, "Map build suppressed, image building already in progress", "Darkenmapbackground", False, True)
                        ASAMapImage.RequestComplete = True
                    End If
                Catch Ex As Exception
                    HiFi_Logging.LogMessage(ASAAppData, "Building Darkened Map Background failed: " & Ex.Message, "Darkenmapbackground", False, True)
                    ' After a failed build the render is dropped rather than retried.
                    ASAMapImage.RequestComplete = False
                End Try
            End If
            If Not (mConnect Is Nothing) AndAlso FS_Connected = True Then
                ' Re-centring waits until no render is pending and no build is running, so
                ' requests are not stacked.
                If Me.chkbx_InitLock.Checked And Not ASAMapImage.RequestPending And ImBuilding = False Then
                    ' 1/60 of a degree is one arc minute: a reference latitude of 45.000 against
                    ' an FS latitude of 45.020 differs by 0.020, more than 0.0167, so a slow
                    ' render is requested. A heading change above 10 degrees or more than 30
                    ' seconds since the last build does the same.
                    If (Math.Abs(ASAMapImage.RefLat - FS_Latitude) > 1.0 / 60.0 Or Math.Abs(ASAMapImage.RefLon - FS_Longitude) > 1.0 / 60.0) Or DirectionFuncs.HeadingDiff(CInt(FS_True_Heading), lastreffheading) > 10 Or DateDiff(DateInterval.Second, lastrefreshtime, Now()) > 30 Then
                        HiFi_Logging.LogMessage(ASAAppData, "Map forced refresh due to lat/lon pos change at place", "Darkenmapbackground", False, True)
                        ASAMapImage.RefLat = CSng(FS_Latitude)
                        ASAMapImage.RefLon = CSng(FS_Longitude)
                        ASAMapImage.DoItSlow = True
                        ASAMapImage.RequestPending = True
                        ' Leaves at once, skipping the startup check and the DrawAirplane sync
                        ' below until a later call.
                        Exit Sub
                    End If
                End If
            End If
            ' Runs once. When the airplane is drawn, it waits until
            ' Weather.IndexedPointData(104).PointData exists, then centres on the FS position if
            ' connected and redraws.
            If Not startedflag Then
                If ASAMapImage.DrawAirplane Then
                    If Weather.IndexedPointData(104).PointData IsNot Nothing Then
                        startedflag = True
                        If Not (mConnect Is Nothing) AndAlso FS_Connected = True Then
                            HiFi_Logging.LogMessage(ASAAppData, "Map forced refresh due to Sim connect and flying", "Darkenmapbackground", False, True)
                            ASAMapImage.RefLat = CSng(FS_Latitude)
                            ASAMapImage.RefLon = CSng(FS_Longitude)
                        End If
                        Refresh_Map()
                    End If
                Else
                    startedflag = True
                    Refresh_Map()
                End If
            End If
        End If
        ' DrawAirplane follows the lock state, and slow rendering is switched off whenever the map
        ' is not locked.
        ASAMapImage.DrawAirplane = chkbx_InitLock.Checked
        If Not chkbx_InitLock.Checked Then ASAMapImage.DoItSlow = False
    End Sub

#Region "KeyHandlers"
    ''' <summary>
    ''' Entering an ID unlocks the map and clears the selection before Go_ID moves the view.
    ''' </summary>
    Private Sub TextBox_GoID_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        chkbx_InitLock.Checked = False
        ASAMapImage.SelectedItemIndex = -1
        Go_ID()
    End Sub
    Private Sub Range_ValueChanged(sender As Object, e As Decimal)
        Refresh_Map()
    End Sub
    Private Sub Range_GotEnter(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Enter is marked handled and runs the same path as validating the ID box; other keys pass
        ' through.
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            TextBox_GoID_Validated(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Steps ms_curzoomlevel up: below 5 goes to 5, 5–25 adds 5, 30–90 adds 10, 100–900 adds 100,
    ''' above 900 adds 500, so 25→30, 90→100, 900→1000, 1000→1500. Values between bands, such as 27
    ''' or 95, are left unchanged.
    ''' </summary>
    Private Sub Range_Increase(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim TempRange As Integer = ms_curzoomlevel
        If TempRange < 5 Then
            ms_curzoomlevel = 5
        ElseIf TempRange >= 5 AndAlso TempRange <= 25 Then
            ms_curzoomlevel += 5
        ElseIf TempRange >= 30 AndAlso TempRange <= 90 Then
            ms_curzoomlevel += 10
        ElseIf TempRange >= 100 AndAlso TempRange <= 900 Then
            ms_curzoomlevel += 100
        ElseIf TempRange > 900 Then
            ms_curzoomlevel += 500
        End If
        ApplyZoomLevel()
    End Sub
    ''' <summary>
    ''' Mirrors Range_Increase so each step up reverses exactly: 30→25, 100→90, 1000→900, 1500→1000.
    ''' From 5 the level drops to 0, and the next call resets it to 5. Values between bands, such as
    ''' 32 or 105, are left unchanged.
    ''' </summary>
    Private Sub Range_Decrease(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim TempRange As Integer = ms_curzoomlevel
        If TempRange < 5 Then
            ms_curzoomlevel = 5
        ElseIf TempRange >= 5 AndAlso TempRange <= 30 Then
            ms_curzoomlevel -= 5
        ElseIf TempRange >= 35 AndAlso TempRange <= 100 Then
            ms_curzoomlevel -= 10
        ElseIf TempRange >= 110 AndAlso TempRange <= 1000 Then
            ms_curzoomlevel -= 100
        ElseIf TempRange > 1000 Then
            ms_curzoomlevel -= 500
        End If
        ApplyZoomLevel()
    End Sub
#End Region

End Class

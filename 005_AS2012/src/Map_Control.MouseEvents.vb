' Handles mouse, drag-and-drop and startup work for the map control. It copies the shared
' ASA_Data.ASAMapImage settings into the layer checks and range slider, recenters on a typed
' station, and turns clicks into map panning, station selection or flight-plan waypoint edits.
' Clicks are hit-tested against the rendered-position lists (route, VOR, NDB, airport, active
' station) that the map render fills, so a click can only match what was last drawn.
' DGVDep_MouseDown stores the press point and hovered ID, and the right-click branch of
' MapImage_MouseUp reads them, so the press must come first. DGVDep_MouseUp instead re-tests at
' its own release point.
Imports System.Math
Imports AvMath.LLFuncs
Imports User_FlightPlan

Partial Public Class Map_Control
    Inherits System.Windows.Forms.UserControl

#Region "Project Specific"
    ''' <summary>
    ''' Set by a mouse-down on rtbairport or DGVDep. A drag starts from rtbairport only on the first
    ''' mouse move while this is True, because the move handler clears it.
    ''' </summary>
    Private mrtbStation_DragDropFlag As Boolean
    ''' <summary>
    ''' Set by a mouse-down on rtbairport; the DGVDep drag-enter and drop handlers act only while it
    ''' is True.
    ''' </summary>
    Private ASAAirportFavDragFlag As Boolean
    Private flag As Boolean

    ''' <summary>
    ''' Pixel point of the last DGVDep mouse-down or drop, with drop points shifted into map space.
    ''' The right-click insert in MapImage_MouseUp converts this point to coordinates rather than
    ''' using its own event point.
    ''' </summary>
    Private lastmousex As Integer
    Private lastmousey As Integer
    ''' <summary>
    ''' Set at load when a cached map image exists and its airplane drawing option is on.
    ''' </summary>
    Private drawairplaneflag As Boolean
    ''' <summary>
    ''' True only while WeatherMap_UI_Loadit copies the saved layer toggles into the menu checks and
    ''' updates the wind label.
    ''' </summary>
    Private weathermaploading As Boolean
    ''' <summary>
    ''' Set when a DGVDep mouse-down lands on a rendered route waypoint; cleared by every DGVDep
    ''' mouse-up and on Leave.
    ''' </summary>
    Private delwpmoveflag As Boolean
    ''' <summary>
    ''' When True, DGVDep_MouseUp moves the selected waypoint to the release point and
    ''' MapImage_MouseUp returns at once. It is cleared at the end of DGVDep_MouseUp and on Leave.
    ''' </summary>
    Private doubleclickhandle As Boolean
    ''' <summary>
    ''' Manual altitude text and number; Set_Altitude keeps the number in range and the text in step
    ''' with it.
    ''' </summary>
    Private mChoice_Altitude_str As String
    Private mChoice_Altitude As Integer
    Private oContextMenuPopUp As MapPopUp_Dialog
    ''' <summary>
    ''' Last grid row or waypoint index at which a waypoint was matched or inserted.
    ''' </summary>
    Private plotinsertindex As Integer

    '12/12/2013 - New method to properly develop range on scroll event
    Private range_filter As Boolean
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Brings the control in line with the saved map settings. The layer toggles, wind label and
    ''' station box are restored first, then the optional seek, and the range slider last. Pass
    ''' noseek True to keep the current center rather than recentering on ASA_Data.SeekStation.
    ''' </summary>
    Public Sub WeatherMap_UI_Loadit(Optional ByVal noseek As Boolean = False)
        ' Rotate is checked only when a cached image exists and its airplane option is on.
        If ASA_Data.ASAMapImage.ThisImage IsNot Nothing AndAlso ASA_Data.ASAMapImage.DrawAirplane Then
            drawairplaneflag = True
            mcontextrotate.Checked = True
        End If
        ' Stores the control's current image width on the shared settings before any refresh reads
        ' it.
        ASA_Data.ASAMapImage.ImageWidth = MapImage.Width

        startedflag = False

        weathermaploading = True
        mchkshowairports.Checked = ASA_Data.ASAMapImage.Toggle_Airports
        mchkshowclouds.Checked = ASA_Data.ASAMapImage.Toggle_Clouds
        mchkshowprecip.Checked = ASA_Data.ASAMapImage.Toggle_Precip
        mchkshowroutes.Checked = ASA_Data.ASAMapImage.Toggle_Route
        mchkshowstations.Checked = ASA_Data.ASAMapImage.Toggle_Stations
        mchkshowvis.Checked = ASA_Data.ASAMapImage.Toggle_Vis
        mchkshowwinds.Checked = ASA_Data.ASAMapImage.Toggle_Winds
        mchkVORNDBs.Checked = ASA_Data.ASAMapImage.Toggle_VORNDBs
        mchkshowMETREPs.Checked = ASA_Data.ASAMapImage.Toggle_METREPs
        Update_Winds_Level()
        weathermaploading = False

        mTimer.Enabled = True

        ' The station box is filled before Go_ID, which reads its text.
        txtstationentry.Text = ASA_Data.SeekStation
        If noseek = False Then
            Go_ID()
        End If

        'This code simply filters for each range toggle and negates a map refresh because it scrolls every time you click a range menu
        range_filter = True
        ' Maps the saved range to a slider notch, with larger ranges getting lower notches. For
        ' example, a range of 250 falls in 201 To 300 and sets notch 5, while any range from 5
        ' through 20 sets notch 10.
        Dim tempvalue As Integer = ASA_Data.ASAMapImage.Range
        Select Case tempvalue
            ' A range of exactly 5 also takes notch 10 but leaves early, so range_filter has to be
            ' cleared here or it would stay True.
            Case 5
                trackerrange.Value = 10
                range_filter = False
                Exit Sub
            Case 6 To 10
                trackerrange.Value = 10
            Case 11 To 20
                trackerrange.Value = 10
            Case 21 To 30
                trackerrange.Value = 9
            Case 31 To 50
                trackerrange.Value = 9
            Case 51 To 75
                trackerrange.Value = 9
            Case 76 To 100
                trackerrange.Value = 8
            Case 101 To 150
                trackerrange.Value = 7
            Case 151 To 200
                trackerrange.Value = 6
            Case 201 To 300
                trackerrange.Value = 5
            Case 301 To 500
                trackerrange.Value = 4
            Case 501 To 1000
                trackerrange.Value = 3
            Case 1001 To 2000
                trackerrange.Value = 2
            Case 2001 To 3000
                trackerrange.Value = 1
            Case 3001 To 5000
                trackerrange.Value = 0
            ' Ranges outside 5 through 5000, such as 0 or 6000, are reset to 100 without moving
            ' the slider.
            Case Else
                ASA_Data.ASAMapImage.Range = 100
        End Select
        range_filter = False
    End Sub
#End Region

#Region "Go Send ID To Data File"
    ''' <summary>
    ''' Needs at least three characters in txtstationentry, and upper-cases the entry both for the
    ''' lookup and for ASA_Data.SeekStation. An unknown station, signalled by a Nothing ICAOID,
    ''' leaves the center and the saved station unchanged and skips the refresh.
    ''' </summary>
    Public Sub Go_ID()
        If txtstationentry.Text.Length < 3 Then Exit Sub
        Dim tStation As WorldData.Station.StationStruct
        tStation = WorldData.Station.StationLookup(UCase(txtstationentry.Text), True)
        If tStation.ICAOID IsNot Nothing Then
            ASA_Data.ASAMapImage.RefLat = tStation.Latitude
            ASA_Data.ASAMapImage.RefLon = tStation.Longitude
            ASA_Data.SeekStation = UCase(txtstationentry.Text)
            Refresh_Map()
        End If
    End Sub
#End Region

#Region "Update Winds Menu"
    ''' <summary>
    ''' Sets the wind label for WindsLevel 0 through 11; any other value leaves the label as it was.
    ''' </summary>
    Private Sub Update_Winds_Level()
        Select Case ASA_Data.ASAMapImage.WindsLevel
            Case = 0
                mWind_Label.Text = LangRes.M056
            Case = 1
                mWind_Label.Text = LangRes.M057
            Case = 2
                mWind_Label.Text = LangRes.M058
            Case = 3
                mWind_Label.Text = LangRes.M059
            Case = 4
                mWind_Label.Text = LangRes.M060
            Case = 5
                mWind_Label.Text = LangRes.M061
            Case = 6
                mWind_Label.Text = LangRes.M062
            Case = 7
                mWind_Label.Text = LangRes.M063
            Case = 8
                mWind_Label.Text = LangRes.M064
            Case = 9
                mWind_Label.Text = LangRes.M065
            Case = 10
                mWind_Label.Text = LangRes.M066
            Case = 11
                mWind_Label.Text = LangRes.M067
        End Select
    End Sub
#End Region

#Region "Manually Set Altitude"
    ''' <summary>
    ''' Clamps mChoice_Altitude and rebuilds its text. Values below 5 become 5, values above 5000
    ''' become 5500 with the LangRes.M068 text, and values from 5 through 5000 are shown as numbers.
    ''' For example, 6000 becomes 5500, while 5000 stays 5000.
    ''' </summary>
    Private Sub Set_Altitude()
        ' Keeps the previous text so the notice below appears only when the value first moves into
        ' the top band, not on every call while it stays there.
        Dim temp As String = mChoice_Altitude_str
        Select Case mChoice_Altitude
            Case < 5
                mChoice_Altitude = 5
                mChoice_Altitude_str = mChoice_Altitude.ToString
            Case > 5000
                mChoice_Altitude = 5500
                mChoice_Altitude_str = LangRes.M068
            Case Else
                mChoice_Altitude_str = mChoice_Altitude.ToString
        End Select

        If temp <> LangRes.M068 AndAlso mChoice_Altitude_str = LangRes.M068 Then
            Dim LiMsg As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            LiMsg.Message = LangRes.M069
            LiMsg.Message &= LangRes.M070
            LiMsg.Message &= LangRes.M071
            LiMsg.Title = LangRes.M072
            LiMsg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.Custom_OK
            LiMsg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Custom_Icon1
            LiMsg.ShowDialog()
        End If

        ' The text box always receives the clamped text, even when the notice was shown.
        txtmanualente.Text = mChoice_Altitude_str
    End Sub
#End Region

#Region "Mouse And Drag-Drop Events"
    Private Sub rtbairport_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        rtbairport.Focus()
    End Sub
    ''' <summary>
    ''' Sets both drag flags and selects the node under the pointer. That node is Nothing when the
    ''' press misses every node.
    ''' </summary>
    Private Sub rtbairport_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ASAAirportFavDragFlag = True
        mrtbStation_DragDropFlag = True
        rtbairport.SelectedNode = rtbairport.GetNodeAt(e.X, e.Y)
    End Sub
    ''' <summary>
    ''' Starts a copy drag of the selected node's Tag string on the first move after a press. A node
    ''' with a Nothing Tag starts nothing, and the exception raised when no node is selected is
    ''' caught and ignored. The flag is cleared after every move, so further moves with the button
    ''' held do not start another drag.
    ''' </summary>
    Private Sub rtbairport_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If mrtbStation_DragDropFlag Then
            Try
                If rtbairport.SelectedNode.Tag IsNot Nothing Then
                    Dim temp As String = rtbairport.SelectedNode.Tag
                    rtbairport.DoDragDrop(temp, DragDropEffects.Copy)
                End If
            Catch ex As Exception

            End Try
        End If
        mrtbStation_DragDropFlag = False
    End Sub
    Private Sub DGVDep_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        DGVDep.Focus()
    End Sub
    ''' <summary>
    ''' Accepts only drags that began in rtbairport, and passes the dropped string with the event to
    ''' ProcessDroppedWxFile.
    ''' </summary>
    Private Sub DGVDep_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If ASAAirportFavDragFlag Then
            Dim droppedItem As String = e.Data.GetData(DataFormats.StringFormat)
            ' Shifts the drop point, given in screen coordinates, by the summed Location offsets
            ' of mMainUI, mMap and MapImage. The dropped weather file is applied there, and the
            ' point stays stored for the right-click waypoint insert in MapImage_MouseUp.
            lastmousex = e.X - (mMap.Location.X + MapImage.Location.X + mMainUI.Location.X)
            lastmousey = e.Y - (mMap.Location.Y + MapImage.Location.Y + mMainUI.Location.Y)
            ProcessDroppedWxFile(droppedItem, e)
        End If
    End Sub
    ''' <summary>
    ''' Allows a copy when the drag came from rtbairport and carries text; otherwise Effect is left
    ''' as it was.
    ''' </summary>
    Private Sub DGVDep_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If ASAAirportFavDragFlag Then
            If e.Data.GetDataPresent(DataFormats.StringFormat) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub
    ''' <summary>
    ''' Records the press point and sets lasthoveredid to whatever was pressed on. Route waypoints
    ''' are tested first and select their grid row. Only when none matched are VORs, NDBs, airports
    ''' and then weather stations tried, and the first hit ends the search. lasthoveredid stays
    ''' Nothing when nothing lies under the point.
    ''' </summary>
    Private Sub DGVDep_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'In case someone does a right-click
        flag = True
        mrtbStation_DragDropFlag = True
        lastmousex = e.X
        lastmousey = e.Y
        lasthoveredid = Nothing 'This will tell our downstream routine
        Dim x, s As Integer
        Dim d As DataGridViewRow
        With FlightPlan.FlightPlanData
            If .Departure.AirportICAO IsNot Nothing Then
                If ASA_Data.ASAMapImage.ROUTEDTL.Items IsNot Nothing Then 'Has not been rendered yet? - fix for some viewers
                    ' A hit means the click lies within ClickSize.Width horizontally and
                    ' ClickSize.Height vertically of the rendered point. For example, with a width
                    ' of 6, a waypoint drawn at X 100 matches clicks from X 94 to 106.
                    For x = 0 To UBound(ASA_Data.ASAMapImage.ROUTEDTL.Items)
                        If Abs(ASA_Data.ASAMapImage.ROUTEDTL.Items(x).RenderedPosition.X - e.X) <= ASA_Data.ASAMapImage.ROUTEDTL.ClickSize.Width And _
                            Abs(ASA_Data.ASAMapImage.ROUTEDTL.Items(x).RenderedPosition.Y - e.Y) <= ASA_Data.ASAMapImage.ROUTEDTL.ClickSize.Height Then

                            'Changed to allow use of similar ID stations in a route - either SBIL --> SBIL or VOBL --> VOBL etc.
                            s = 0
                            ' Selects the first grid row whose ID column equals the waypoint label
                            ' and records its row number s. Exit For leaves only this row loop, so
                            ' a later waypoint that is also under the point can still replace the
                            ' match.
                            For Each d In DGVDep.Rows
                                If Not d Is Nothing Then
                                    If Not d.Cells.Item(1).Value Is Nothing Then
                                        If d.Cells.Item(1).Value.ToString = ASA_Data.ASAMapImage.ROUTEDTL.Items(x).Label Then
                                            plotinsertindex = s
                                            DGVDep.Rows(s).Selected = True
                                            mrtbStation_DragDropFlag = True
                                            delwpmoveflag = True
                                            lasthoveredid = ASA_Data.ASAMapImage.ROUTEDTL.Items(x).Label
                                            Exit For
                                        End If
                                    End If
                                End If
                                s += 1
                            Next
                        End If
                    Next
                End If
            End If
        End With

        'Make sure we are not choosing a particular airport in a route
        If lasthoveredid Is Nothing Then

            'Otherwise lets see if we can use the normal map locations to extract a station
            Dim i As Integer
            If ASA_Data.ASAMapImage.VORDTL.Items IsNot Nothing Then 'Has not been rendered yet?
                For i = 0 To UBound(ASA_Data.ASAMapImage.VORDTL.Items)
                    If Abs(ASA_Data.ASAMapImage.VORDTL.Items(i).RenderedPosition.X - e.X) <= ASA_Data.ASAMapImage.VORDTL.ClickSize.Width And _
                        Abs(ASA_Data.ASAMapImage.VORDTL.Items(i).RenderedPosition.Y - e.Y) <= ASA_Data.ASAMapImage.VORDTL.ClickSize.Height Then
                        lasthoveredid = ASA_Data.ASAMapImage.VORDTL.Items(i).Label
                        Exit Sub
                    End If
                Next
            End If

            If ASA_Data.ASAMapImage.NDBDTL.Items IsNot Nothing Then 'Has not been rendered yet?
                For i = 0 To UBound(ASA_Data.ASAMapImage.NDBDTL.Items)
                    If Abs(ASA_Data.ASAMapImage.NDBDTL.Items(i).RenderedPosition.X - e.X) <= ASA_Data.ASAMapImage.NDBDTL.ClickSize.Width And _
                        Abs(ASA_Data.ASAMapImage.NDBDTL.Items(i).RenderedPosition.Y - e.Y) <= ASA_Data.ASAMapImage.NDBDTL.ClickSize.Height Then
                        lasthoveredid = ASA_Data.ASAMapImage.NDBDTL.Items(i).Label
                        Exit Sub
                    End If
                Next
            End If

            If ASA_Data.ASAMapImage.AirportDTL.Items IsNot Nothing Then 'Has not been rendered yet?
                For i = 0 To UBound(ASA_Data.ASAMapImage.AirportDTL.Items)
                    If Abs(ASA_Data.ASAMapImage.AirportDTL.Items(i).RenderedPosition.X - e.X) <= ASA_Data.ASAMapImage.AirportDTL.ClickSize.Width And _
                        Abs(ASA_Data.ASAMapImage.AirportDTL.Items(i).RenderedPosition.Y - e.Y) <= ASA_Data.ASAMapImage.AirportDTL.ClickSize.Height Then
                        lasthoveredid = ASA_Data.ASAMapImage.AirportDTL.Items(i).Label
                        Exit Sub
                    End If
                Next
            End If

            'Check if we are clicked a station - for adding as a waypoint
            If ASA_Data.ASAMapImage.Toggle_Stations And ASA_Data.ASAMapImage.Range < 5000 Then
                ' Reached only when station display is on and the range is under 5000.
                If ASA_Data.ASAMapImage.ActiveDTL.Items IsNot Nothing Then
                    For i = 0 To UBound(ASA_Data.ASAMapImage.ActiveDTL.Items)
                        If Abs(ASA_Data.ASAMapImage.ActiveDTL.Items(i).RenderedPosition.X - e.X) <= ASA_Data.ASAMapImage.ActiveDTL.ClickSize.Width And _
                            Abs(ASA_Data.ASAMapImage.ActiveDTL.Items(i).RenderedPosition.Y - e.Y) <= ASA_Data.ASAMapImage.ActiveDTL.ClickSize.Height Then
                            lasthoveredid = ASA_Data.ASAMapImage.ActiveDTL.Items(i).Label
                            Exit Sub
                        End If
                    Next
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs the double-click waypoint move. The selected grid row gives the waypoint number from a
    ''' numeric column 0, but a row whose column 1 holds LangRes.M073, M074 or M075 gives -1. The
    ''' release point is re-tested against the visible layers. With a number of 1 or more, that
    ''' waypoint is deleted and a new one is inserted at the same number at the release point. Both
    ''' mode flags are cleared on every release.
    ''' </summary>
    Private Sub DGVDep_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If doubleclickhandle Then
            ' Coordinates come from the release point, not from the stored press point.
            Dim tcoords As LLCoords = ASA_Data.ASAMapImage.Get_Coords_From_Clickspot(e.X, e.Y, MapImage.Width, MapImage.Height)
            Dim ttvale As String = DGVDep.SelectedRows(0).Cells(0).Value
            Dim waypointnumber As Integer = -1
            If ttvale IsNot Nothing AndAlso IsNumeric(ttvale) Then
                waypointnumber = Val(ttvale)
            End If

            'The follow will basically address additional waypoint loading stations using A or B
            Dim id As String = DGVDep.SelectedRows(0).Cells(1).Value
            If id IsNot Nothing AndAlso id.Length > 1 Then
                If id = LangRes.M073 Or id = LangRes.M074 Or id = LangRes.M075 Then
                    waypointnumber = -1
                End If
            End If

            'Add the waypoint
            Dim i As Integer
            ' Unlike DGVDep_MouseDown, no test here stops at a hit, so the last match wins.
            ' Stations override airports, airports override NDBs and NDBs override VORs, and each
            ' layer is tested only while it is shown.
            lasthoveredid = Nothing 'Set this so we can make a decision downstream
            'Determine whether the user clicked on a station ID or not - in the case of an airport, VOR or NDB, set lasthoveredid as appropriately...
            If ASA_Data.ASAMapImage.VORDTL.Items IsNot Nothing And ASA_Data.ASAMapImage.Toggle_VORNDBs Then
                For i = 0 To UBound(ASA_Data.ASAMapImage.VORDTL.Items)
                    If Abs(ASA_Data.ASAMapImage.VORDTL.Items(i).RenderedPosition.X - e.X) <= ASA_Data.ASAMapImage.VORDTL.ClickSize.Width And _
                        Abs(ASA_Data.ASAMapImage.VORDTL.Items(i).RenderedPosition.Y - e.Y) <= ASA_Data.ASAMapImage.VORDTL.ClickSize.Height Then
                        lasthoveredid = ASA_Data.ASAMapImage.VORDTL.Items(i).Label
                    End If
                Next
            End If

            If ASA_Data.ASAMapImage.NDBDTL.Items IsNot Nothing And ASA_Data.ASAMapImage.Toggle_VORNDBs Then
                For i = 0 To UBound(ASA_Data.ASAMapImage.NDBDTL.Items)
                    If Abs(ASA_Data.ASAMapImage.NDBDTL.Items(i).RenderedPosition.X - e.X) <= ASA_Data.ASAMapImage.NDBDTL.ClickSize.Width And _
                        Abs(ASA_Data.ASAMapImage.NDBDTL.Items(i).RenderedPosition.Y - e.Y) <= ASA_Data.ASAMapImage.NDBDTL.ClickSize.Height Then
                        lasthoveredid = ASA_Data.ASAMapImage.NDBDTL.Items(i).Label
                    End If
                Next
            End If

            If ASA_Data.ASAMapImage.AirportDTL.Items IsNot Nothing And ASA_Data.ASAMapImage.Toggle_Airports Then
                For i = 0 To UBound(ASA_Data.ASAMapImage.AirportDTL.Items)
                    If Abs(ASA_Data.ASAMapImage.AirportDTL.Items(i).RenderedPosition.X - e.X) <= ASA_Data.ASAMapImage.AirportDTL.ClickSize.Width And _
                        Abs(ASA_Data.ASAMapImage.AirportDTL.Items(i).RenderedPosition.Y - e.Y) <= ASA_Data.ASAMapImage.AirportDTL.ClickSize.Height Then
                        lasthoveredid = ASA_Data.ASAMapImage.AirportDTL.Items(i).Label
                    End If
                Next
            End If

            If ASA_Data.ASAMapImage.Toggle_Stations AndAlso ASA_Data.ASAMapImage.ActiveDTL.Items IsNot Nothing Then
                For i = 0 To UBound(ASA_Data.ASAMapImage.ActiveDTL.Items)
                    If Abs(ASA_Data.ASAMapImage.ActiveDTL.Items(i).RenderedPosition.X - e.X) <= ASA_Data.ASAMapImage.ActiveDTL.ClickSize.Width And _
                        Abs(ASA_Data.ASAMapImage.ActiveDTL.Items(i).RenderedPosition.Y - e.Y) <= ASA_Data.ASAMapImage.ActiveDTL.ClickSize.Height Then
                        lasthoveredid = ASA_Data.ASAMapImage.ActiveDTL.Items(i).Label
                    End If
                Next
            End If

            ' Numbers below 1, including -1 for a non-numeric or labelled row, skip the edit and
            ' only reset the cursor.
            If waypointnumber >= 1 Then
                mBriefing.del_waypoint(waypointnumber, True)
                Dim tWaypoint As New FlightPlan.Waypoint
                ' A matched ID names the new waypoint; otherwise it gets a generated LOC name.
                ' CustomWaypointCounter is incremented in both branches.
                If lasthoveredid IsNot Nothing Then

                    tWaypoint.DecLat = tcoords.latitude
                    tWaypoint.DecLon = tcoords.longitude
                    tWaypoint.ICAO = lasthoveredid
                    FlightPlan.CustomWaypointCounter += 1
                    tWaypoint.wpElev = 0
                    tWaypoint.wpRouteType = FlightPlan.WPRouteTypes.Direct
                    tWaypoint.wpType = FlightPlan.WPTypes.IntCityROUTEWPT
                    plotinsertindex = waypointnumber
                    mBriefing.Insert_Waypoint(tWaypoint, waypointnumber, True)
                Else
                    tWaypoint.DecLat = tcoords.latitude
                    tWaypoint.DecLon = tcoords.longitude
                    ' D03 pads the counter to at least three digits, so 7 gives LOC007 and 1234
                    ' gives LOC1234.
                    tWaypoint.ICAO = "LOC" & FlightPlan.CustomWaypointCounter.ToString("D03")
                    FlightPlan.CustomWaypointCounter += 1
                    tWaypoint.wpElev = 0
                    tWaypoint.wpRouteType = FlightPlan.WPRouteTypes.Direct
                    tWaypoint.wpType = FlightPlan.WPTypes.IntCityROUTEWPT
                    plotinsertindex = waypointnumber
                    mBriefing.Insert_Waypoint(tWaypoint, waypointnumber, True)
                End If
                mBriefing.Process_Route_Data()
                Refresh_Map()
            End If
            Cursor = Cursors.Default
        End If
        delwpmoveflag = False
        doubleclickhandle = False
    End Sub
    ''' <summary>
    ''' Handles three cases in order: it does nothing while a double-click move is pending, inserts
    ''' a waypoint on right-click, and on left-click selects a station or recenters the map.
    ''' </summary>
    Private Sub MapImage_MouseUp(ByVal sender As Object, ByVal e As Windows.Forms.MouseEventArgs)
        If doubleclickhandle = True Then Exit Sub

        If e.Button = MouseButtons.Right Then

            ' Right-click inserts at the point and ID stored by the preceding DGVDep_MouseDown,
            ' and needs a departure airport.
            Dim tFPData As FlightPlan.FPStruct = FlightPlan.FlightPlanData
            With tFPData
                If .Departure.AirportICAO IsNot Nothing Then

                    'Determine the point clicked on the map
                    Dim tcoords As LLCoords = ASA_Data.ASAMapImage.Get_Coords_From_Clickspot(lastmousex, lastmousey, MapImage.Width, MapImage.Height)

                    'Determine what needs to be inserted - or if the value is in an editable list, the last list value + 1
                    Dim insertndx As Integer = -1
                    ' Column 0 of the selected row picks the slot. The LangRes.M073 row maps to
                    ' UBound of the waypoint array and a number is used as it stands. Anything
                    ' else, or an empty cell, leaves -1, which cancels the insert.
                    If mMap.DGVDep.SelectedRows(0).Cells(0).Value IsNot Nothing Then
                        If mMap.DGVDep.SelectedRows(0).Cells(0).Value = LangRes.M073 Then
                            Dim TFly As FlightPlan.FPStruct = FlightPlan.FlightPlanData
                            insertndx = UBound(TFly.Waypoints)
                        ElseIf ((IsNumeric(mMap.DGVDep.SelectedRows(0).Cells(0).Value))) Then
                            insertndx = CInt(mMap.DGVDep.SelectedRows(0).Cells(0).Value)
                        Else
                            insertndx = -1
                        End If
                    End If

                    'Need to clarify the use of ID in the route data system.
                    If insertndx < 0 Then
                        Exit Sub
                    Else
                        ' Passes False as the last Insert_Waypoint argument where the double-click
                        ' path passes True; neither Process_Route_Data nor Refresh_Map is called
                        ' on this path.
                        Dim tWaypoint As New FlightPlan.Waypoint
                        If lasthoveredid IsNot Nothing Then
                            tWaypoint.DecLat = tcoords.latitude
                            tWaypoint.DecLon = tcoords.longitude
                            tWaypoint.ICAO = lasthoveredid
                            FlightPlan.CustomWaypointCounter += 1
                            tWaypoint.wpElev = 0
                            tWaypoint.wpRouteType = FlightPlan.WPRouteTypes.Direct
                            tWaypoint.wpType = FlightPlan.WPTypes.IntCityROUTEWPT
                            plotinsertindex = insertndx
                            mBriefing.Insert_Waypoint(tWaypoint, insertndx, False)
                        Else
                            tWaypoint.DecLat = tcoords.latitude
                            tWaypoint.DecLon = tcoords.longitude
                            tWaypoint.ICAO = "LOC" & FlightPlan.CustomWaypointCounter.ToString("D03")
                            FlightPlan.CustomWaypointCounter += 1
                            tWaypoint.wpElev = 0
                            tWaypoint.wpRouteType = FlightPlan.WPRouteTypes.Direct
                            tWaypoint.wpType = FlightPlan.WPTypes.IntCityROUTEWPT
                            plotinsertindex = insertndx
                            mBriefing.Insert_Waypoint(tWaypoint, insertndx, False)
                        End If
                    End If
                Else
                    ' Without a departure, the notice is shown modally, then closed and disposed.
                    Dim newprompt As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                    newprompt.Message = "You must have a departure airport in place before working with additional routing waypoints."
                    newprompt.Title = "Setup Route"
                    newprompt.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.Custom_OK
                    newprompt.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Custom_Icon1
                    newprompt.ShowDialog()
                    newprompt.Close()
                    newprompt.Dispose()
                End If
            End With
            Exit Sub
        End If

        ' On left-click, the first active station under the point is selected and the map centers
        ' on it. Clicking the station that is already selected also opens its report, loading the
        ' reports control first if it is absent.
        Dim i As Integer
        If ASA_Data.ASAMapImage.ActiveDTL.Items IsNot Nothing Then
            For i = 0 To UBound(ASA_Data.ASAMapImage.ActiveDTL.Items)
                If Abs(ASA_Data.ASAMapImage.ActiveDTL.Items(i).RenderedPosition.X - e.X) <= ASA_Data.ASAMapImage.ActiveDTL.ClickSize.Width And _
                    Abs(ASA_Data.ASAMapImage.ActiveDTL.Items(i).RenderedPosition.Y - e.Y) <= ASA_Data.ASAMapImage.ActiveDTL.ClickSize.Height Then
                    'Lets handle only WX activities.
                    If ASA_Data.ASAMapImage.SelectedItemIndex = ASA_Data.ASAMapImage.ActiveDTL.Items(i).StationDataIndex And
                        ASA_Data.ASAMapImage.SelectedLIndex = ASA_Data.ASAMapImage.ActiveDTL.Items(i).StationLIndex Then
                        'Find our report and lets pop it open, so that the user can double-click it
                        'If weather is not loaded - we need to load it.
                        If ASA_Data.mReports Is Nothing Then
                            ASA_Engine.LoadReportsControl()
                        End If
                        ' Looks up the station by its list index and data index to get the ICAO ID
                        ' passed to the reports control.
                        ASA_Data.mReports.Trigger_Lookup(WorldData.Station.IndexedStationData(ASA_Data.ASAMapImage.ActiveDTL.Items(i).StationLIndex).StationData(ASA_Data.ASAMapImage.ActiveDTL.Items(i).StationDataIndex).ICAOID)

                        ASA_Engine.HideControls(1)
                        mMainUI.EnableButtons(1)
                        ' These resets are overwritten just below, so the station stays selected
                        ' after its report opens.
                        ASA_Data.ASAMapImage.SelectedItemIndex = -1
                        ASA_Data.ASAMapImage.SelectedLIndex = -1
                    End If
                    ASA_Data.ASAMapImage.SelectedItemIndex = ASA_Data.ASAMapImage.ActiveDTL.Items(i).StationDataIndex
                    ASA_Data.ASAMapImage.SelectedLIndex = ASA_Data.ASAMapImage.ActiveDTL.Items(i).StationLIndex
                    ASA_Data.ASAMapImage.RefLat = ASA_Data.ASAMapImage.ActiveDTL.Items(i).Lat
                    ASA_Data.ASAMapImage.RefLon = ASA_Data.ASAMapImage.ActiveDTL.Items(i).Lon
                    Refresh_Map()
                    Exit Sub
                End If
            Next
        End If

        ' A click on open map recenters there. Range / 60 is taken as the degrees the image spans,
        ' and latscale and lonscale as pixels per degree. For example, a range of 300 spans 5
        ' degrees, so on a 500-pixel-high image latscale is 100. A click at Y 100 then gives
        ' 100/100 - 2.5 = -1.5, and the new latitude is RefLat + 1.5, north of the old center.
        Dim tx, ty, latscale, lonscale As Single
        tx = 0
        ty = 0
        latscale = ASA_Data.ASAMapImage.ThisImage.Height / (ASA_Data.ASAMapImage.Range / 60)
        lonscale = ASA_Data.ASAMapImage.ThisImage.Width / (ASA_Data.ASAMapImage.Range / 60)
        tx = ASA_Data.ASAMapImage.RefLat - ((e.Y / latscale) - (ASA_Data.ASAMapImage.Range / 60 / 2))
        ' Latitude at or beyond ±90 is shifted by 180, so 91 becomes -89.
        If tx <= -90 Then tx += 180 'Keep our values within the bounds
        If tx >= 90 Then tx -= 180 'Keep our values within the bounds

        ty = ASA_Data.ASAMapImage.RefLon + ((e.X / lonscale) - (ASA_Data.ASAMapImage.Range / 60 / 2))
        ' Longitude at or beyond ±180 is shifted by 360, so 181 becomes -179.
        If ty <= -180 Then ty += 360 'Keep our values within the bounds
        If ty >= 180 Then ty -= 360  'Keep our values within the bounds

        ASA_Data.ASAMapImage.RefLat = tx
        ASA_Data.ASAMapImage.RefLon = ty

        ' A manual recenter turns off the rotate option.
        If mcontextrotate.Checked = True Then
            mcontextrotate.Checked = False
        End If

        ' Clicking open map clears any station selection.
        ASA_Data.ASAMapImage.SelectedItemIndex = -1
        ASA_Data.ASAMapImage.SelectedLIndex = -1

        Refresh_Map()
    End Sub
    ''' <summary>
    ''' Turns wheel travel into slider steps: Delta / 120 is rounded by CInt, and each negative
    ''' notch is one decrement and each positive notch one increment. A Delta of -240 gives two
    ''' decrements. A Delta of 60 gives 0.5, which CInt rounds to 0, so nothing happens; 180 gives
    ''' 1.5, which rounds to 2.
    ''' </summary>
    Private Sub MapImage_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim mousemovecount As Integer
        mousemovecount = CInt(e.Delta / 120)
        Do While mousemovecount > 0 Or mousemovecount < 0
            If mousemovecount < 0 Then
                Tracker_Bar_Decrement(Me, e)
                mousemovecount += 1
            Else
                Tracker_Bar_Increment(Me, e)
                mousemovecount -= 1
            End If
        Loop
    End Sub
#End Region

#Region "Range Menu Handling"
    ''' <summary>
    ''' Losing focus hides the popup and clears the waypoint-move and double-click modes so they
    ''' cannot carry into a later click.
    ''' </summary>
    Private Sub mMap_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        oContextMenuPopUp.Hide()
        delwpmoveflag = False
        doubleclickhandle = False
    End Sub
#End Region


End Class

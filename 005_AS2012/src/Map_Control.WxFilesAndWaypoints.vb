' Feeds weather file text onto stations and drives the waypoint grid shown beside the map. Weather
' files are listed in a tree built from the weather-files folder. A dropped file's text becomes a
' METAR-style string for each station near the drop point, which is decoded, synthesized and
' written back into WorldData.Weather.IndexedPointData. Refresh_Map rebuilds the waypoint grid
' from the briefing's waypoint grid and reselects the row stored in op. Clicking a row recenters
' the map, and double-clicking also opens the reports view on the nearest station with a METAR.
Partial Public Class Map_Control
    Inherits UserControl

    Private nv As Integer
    Private nw As Integer
    ''' <summary>
    ''' Holds the header bitmap built in DataGridView_Waypoints_CellPainting; it is disposed and set
    ''' back to Nothing after every header paint.
    ''' </summary>
    Private oh As Drawing.Bitmap
    Private oj As WorldData.Weather.WeatherType
    ''' <summary>
    ''' Read by ApplyWxDataToStations either as the whole-database marker or as an integer giving
    ''' the station scan index and the range limit in NM.
    ''' </summary>
    Private ok As String
    ''' <summary>
    ''' Grid row index set by both click handlers and reselected by Refresh_Map; an index past the
    ''' rebuilt grid's rows makes Refresh_Map log an error instead of selecting.
    ''' </summary>
    Private op As Integer

    ''' <summary>
    ''' Lists only top-level files of ASA_Data.ASAWxFilesPath whose names end with the
    ''' gs(1018900731) suffix; EndsWith here is case- and culture-sensitive, so a differently cased
    ''' suffix is skipped. When the folder is missing, the tree keeps whatever nodes it already had.
    ''' </summary>
    Private Sub Load_WxFilesTree()
        If IO.Directory.Exists(ASA_Data.ASAWxFilesPath) = True Then
            Dim oContainerDir As New IO.DirectoryInfo(ASA_Data.ASAWxFilesPath)
            Dim ChildNode As TreeNode

            TreeView_ASAWxFiles.Nodes.Clear()
            With TreeView_ASAWxFiles
                ' A single root node is keyed by the trimmed folder name and uses image index 0.
                ' Files hang under it with image index 1 and carry their full path in Tag, so a
                ' handler can open them without rebuilding the path.
                Dim oParentNode As TreeNode = .Nodes.Add(oContainerDir.Name.Trim(), oContainerDir.Name, 0, 0)
                For Each iFile As IO.FileInfo In oContainerDir.GetFiles
                    If iFile.Name.EndsWith(gs(1018900731)) = True Then
                        ChildNode = oParentNode.Nodes.Add(iFile.Name, iFile.Name, 1, 1)
                        ChildNode.Tag = iFile.FullName
                    End If
                Next
                .ExpandAll()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Applies the raw text of a weather file to the stations around a point.
    ''' ScanClosestDataStations returns stations ordered from closest outward. Each accepted station
    ''' gets a new METAR source string built from the text, is decoded and synthesized again, and
    ''' the result is stored back at the same IndexedPointData indices it was read from.
    ''' </summary>
    Private Sub ApplyWxDataToStations(ByVal iLat As Single, ByVal iLon As Single, ByVal sRange As String)
        Dim bSearchWholeDatabase As Boolean
        Dim bDoInsert As Boolean
        Dim oPointData As WorldData.Weather.WeatherType = Nothing
        Dim locDecode As WorldData.Weather.WeatherType
        Dim m As Integer
        Dim l As Integer
        Dim oStringArray As String()
        Dim sMetarString As String
        Dim sMatch_SIndex As Integer
        Dim oClosestStation As New WorldData.Station.ClosestStationStruct
        Dim sTimeStamp As DateTime = Now

        bSearchWholeDatabase = False
        bDoInsert = False

        'decode weather from downloaded sources...
        ASA_Data.mMainUI.lbl_debug.Text = gs(1018900673)
        ASA_Data.mMainUI.lbl_debug.Refresh()


        ' ok holds either the gs(1018900536) marker, meaning every returned station is updated, or
        ' a number that is both passed to the scan and used as the maximum RangeNM. Any other
        ' non-numeric value makes CType throw.
        If ok = gs(1018900536) Then
            bSearchWholeDatabase = True
            sMatch_SIndex = 0
        Else
            bSearchWholeDatabase = False
            sMatch_SIndex = CType(ok, Integer)
        End If

        oClosestStation = WorldData.Station.ScanClosestDataStations(iLat, iLon, sMatch_SIndex, 0)

        ' An empty WithinRange array has UBound -1, so the loop body never runs and only the
        ' timestamp changes.
        For m = 0 To UBound(oClosestStation.WithinRange) 'From closest station to last, see if WX data exists for the selected WX Type
            locDecode = WorldData.Weather.IndexedPointData(oClosestStation.WithinRange(m).StationLIndex).PointData(oClosestStation.WithinRange(m).PointDataIndex)

            If bSearchWholeDatabase Then
                bDoInsert = True
            Else
                ' Example: with ok = "50", a station at 42 NM is updated, while one at 63 NM is
                ' skipped because bDoInsert stays False for it.
                If oClosestStation.WithinRange(m).RangeNM <= sMatch_SIndex Then
                    bDoInsert = True
                End If
            End If

            If bDoInsert = True Then
                'decode strings and put into METAR string...
                oPointData = locDecode

                'Set up the strings...
                sMetarString = String.Empty
                ' The first space-separated token of the file text is replaced by this station's
                ' ICAOID, and each later token is appended followed by the gs(1018828199)
                ' separator. For "A B C" the result is ICAOID, separator, "B", separator, "C",
                ' separator. Runs of spaces give empty tokens that still add a separator, and line
                ' breaks stay inside tokens.
                oStringArray = sRange.Split(" "c)
                For l = 0 To UBound(oStringArray)
                    If l = 0 Then
                        sMetarString = oPointData.ICAOID & gs(1018828199)
                    Else
                        sMetarString = sMetarString & oStringArray(l) & gs(1018828199)
                    End If
                Next

                oPointData.SourceStrings.METAR = sMetarString  'provide decoder with the entire string needed in METAR source
                ' Decoding runs before PostDecodeSynthesis, so synthesis sees the freshly decoded
                ' fields. LastSynthesisUpdate is stamped per station at the moment that station
                ' finishes.
                oPointData = ASA_Decoding.DecodeFromSourceStrings(oPointData)
                oPointData = ASA_Synthesis.PostDecodeSynthesis(oPointData, True)
                oPointData.LastSynthesisUpdate = Now

                WorldData.Weather.IndexedPointData(oClosestStation.WithinRange(m).StationLIndex).PointData(oClosestStation.WithinRange(m).PointDataIndex) = oPointData

                ' Without this reset, an out-of-range station would inherit True from the
                ' previously accepted station.
                bDoInsert = False 'reset for next loop.

                ' Refresh repaints the label at once; the loop keeps the UI thread busy, so a
                ' queued paint would only show after it ends.
                ASA_Data.mMainUI.lbl_debug.Text = gs(1018900491) & oPointData.ICAOID & gs(1018900579)
                ASA_Data.mMainUI.lbl_debug.Refresh()
            End If
        Next

        ASA_Data.mMainUI.lbl_debug.Text = String.Empty
        ASA_Data.mMainUI.lbl_debug.Refresh()

        ' Uses the time captured on entry, so LastUpdate reflects when the run began rather than
        ' when the last station finished.
        WorldData.Weather.LastUpdate = sTimeStamp
    End Sub

    ''' <summary>
    ''' A missing file does nothing. The drop point comes from lastmousex/lastmousey converted
    ''' through the current picture box size, so those must hold the drop position before this runs.
    ''' </summary>
    Private Sub ProcessDroppedWxFile(ByVal sFileName As String, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim sRange As String

        If IO.File.Exists(sFileName) Then
            sRange = IO.File.ReadAllText(sFileName)

            Dim Lat As Single
            Dim Lon As Single

            Dim Coords As AvMath.LLFuncs.LLCoords

            ' The drop position, together with the current map box size, gives the coordinates.
            Coords = ASA_Data.ASAMapImage.Get_Coords_From_Clickspot(lastmousex, lastmousey, Me.PictureBox_Map.Width, Me.PictureBox_Map.Height)
            Lat = Coords.latitude
            Lon = Coords.longitude

            ApplyWxDataToStations(Lat, Lon, sRange)

            Dim iMsg As New PeldaTo.DraroFen_Util_Msg(ASA_Data.autoScaleSize)

            ' Automatic downloads are switched off both in the saved options and on the options
            ' checkbox, keeping the two in step.
            ASA_Data.ASAOptions.SetOption(gs(1018831407), False)
            ASA_Data.mOptions.chk_automatic_downloads.Checked = False

            iMsg.Message = gs(1018900603)
            iMsg.Message = iMsg.Message & gs(1018901472)
            iMsg.Title = gs(1018901249)
            iMsg.ButtonStyle = PeldaTo.DraroFen_Util_Msg.eButtonStyle.OK
            iMsg.MessageIcon = PeldaTo.DraroFen_Util_Msg.eMessageIcon.Information
            iMsg.ShowDialog()

            ' When the aircraft icon is drawn, the map center is left as it is. Otherwise the map
            ' is recentered on the drop point and a redraw is requested through RequestPending.
            If ASA_Data.ASAMapImage.DrawAirplane = False Then
                ASA_Data.ASAMapImage.RefLat = Lat
                ASA_Data.ASAMapImage.RefLon = Lon
                ASA_Data.ASAMapImage.RequestPending = True
            End If

            oj = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Only the column header row (RowIndex -1) is custom painted; data cells keep default
    ''' painting. The bitmap is 1x50 pixels filled with one opaque color (50,120,215) by a 50-pass
    ''' SetPixel loop. PaintGridHeaderCell stretches it over the cell, and because it is freed right
    ''' after, it is rebuilt on every header paint.
    ''' </summary>
    Private Sub DataGridView_Waypoints_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs)
        Dim r As Integer
        Dim c As Integer

        If e.RowIndex = -1 Then
            If oh Is Nothing Then
                oh = New Bitmap(1, 50, Imaging.PixelFormat.Format32bppPArgb)

                Dim oGradientColor As Drawing.Color

                Dim Opacity As Byte
                Dim Red As Byte
                Dim Green As Byte
                Dim Blue As Byte

                Opacity = 255

                Red = 50
                Green = 120
                Blue = 215
                oGradientColor = Drawing.Color.FromArgb(CInt(Opacity), CInt(Red), CInt(Green), CInt(Blue))

                For r = 0 To oh.Height - 1
                    For c = 0 To oh.Width - 1
                        oh.SetPixel(c, r, oGradientColor)
                    Next
                Next
            End If

            PaintGridHeaderCell(Me.DataGridView_Waypoints, e, oh)
            oh.Dispose()
            oh = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Paints a header cell completely and sets e.Handled, so the grid skips its own painting. The
    ''' back color goes first, then the image stretched to the cell bounds, then the value text. A
    ''' Nothing value still marks the cell handled, leaving just the background and image.
    ''' </summary>
    Private Sub PaintGridHeaderCell(ByVal grid As System.Windows.Forms.DataGridView, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs, ByVal ColorBmp As Drawing.Image)
        Dim g As Drawing.Graphics = e.Graphics

        'fill the header cell:
        Using sBrush As New Drawing.SolidBrush(grid.ColumnHeadersDefaultCellStyle.BackColor)
            g.FillRectangle(sBrush, e.CellBounds)
        End Using

        'fill the header cell with the gradient / background image:
        If ColorBmp IsNot Nothing Then
            g.DrawImage(ColorBmp, e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width, e.CellBounds.Height)
        End If

        If e.Value Is Nothing Then
            e.Handled = True
            Exit Sub
        End If
        'draw the text in the header cell with the header alignment:
        Using oFormat As New Drawing.StringFormat()
            With oFormat
                ' Maps the header's content alignment to horizontal (Alignment) and vertical
                ' (LineAlignment) StringAlignment. NotSet or any unlisted value leaves the
                ' StringFormat defaults of Near/Near, which is top-left.
                Select Case grid.ColumnHeadersDefaultCellStyle.Alignment
                    Case System.Windows.Forms.DataGridViewContentAlignment.BottomCenter
                        .Alignment = Drawing.StringAlignment.Center
                        .LineAlignment = Drawing.StringAlignment.Far
                    Case System.Windows.Forms.DataGridViewContentAlignment.BottomLeft
                        .Alignment = Drawing.StringAlignment.Near
                        .LineAlignment = Drawing.StringAlignment.Far
                    Case System.Windows.Forms.DataGridViewContentAlignment.BottomRight
                        .Alignment = Drawing.StringAlignment.Far
                        .LineAlignment = Drawing.StringAlignment.Far
                    Case System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                        .Alignment = Drawing.StringAlignment.Center
                        .LineAlignment = Drawing.StringAlignment.Center
                    Case System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                        .Alignment = Drawing.StringAlignment.Near
                        .LineAlignment = Drawing.StringAlignment.Center
                    Case System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                        .Alignment = Drawing.StringAlignment.Far
                        .LineAlignment = Drawing.StringAlignment.Center
                    Case System.Windows.Forms.DataGridViewContentAlignment.TopCenter
                        .Alignment = Drawing.StringAlignment.Center
                        .LineAlignment = Drawing.StringAlignment.Near
                    Case System.Windows.Forms.DataGridViewContentAlignment.TopLeft
                        .Alignment = Drawing.StringAlignment.Near
                        .LineAlignment = Drawing.StringAlignment.Near
                    Case System.Windows.Forms.DataGridViewContentAlignment.TopRight
                        .Alignment = Drawing.StringAlignment.Far
                        .LineAlignment = Drawing.StringAlignment.Near
                End Select

                ' With no hotkey prefix, an ampersand in header text is drawn literally instead of
                ' underlining the next character; with no trimming, long text gets no ellipsis.
                .HotkeyPrefix = Drawing.Text.HotkeyPrefix.None
                .Trimming = Drawing.StringTrimming.None
            End With

            With grid.ColumnHeadersDefaultCellStyle
                Using tBrush As New Drawing.SolidBrush(.ForeColor)
                    g.DrawString(e.Value.ToString, .Font, _
                                 tBrush, e.CellBounds, _
                                 oFormat)
                End Using
            End With

        End Using
        e.Handled = True

    End Sub

    ''' <summary>
    ''' Runs only while the flight plan has a departure airport. The selected row's first cell names
    ''' the target: the departure, destination and alternate labels map to fixed waypoint indices,
    ''' and anything else is read with Val. So "3" gives index 3, and text without leading digits
    ''' gives 0.
    ''' </summary>
    Private Sub DataGridView_Waypoints_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim FlightPlanData As User_FlightPlan.FlightPlan.FPStruct

        FlightPlanData = User_FlightPlan.FlightPlan.FlightPlanData

        If FlightPlanData.Departure.AirportICAO IsNot Nothing Then
            Dim sSelection As String
            Dim sWaypointIndex As Integer = 0
            Dim sLat As Single
            Dim sLon As Single

            sSelection = CType(DataGridView_Waypoints.SelectedRows(0).Cells(0).Value, String)

            ' An empty cell exits without moving the map, while a Nothing cell falls through with
            ' index 0, the departure.
            If sSelection IsNot Nothing Then
                If sSelection.Length > 0 Then

                    If sSelection = gs(1018876085) Then 'points focus to the Departure Airport
                        sWaypointIndex = 0

                    ElseIf sSelection = gs(1018876059) Then 'points focus to the Destination Airport
                        FlightPlanData = User_FlightPlan.FlightPlan.FlightPlanData
                        sWaypointIndex = UBound(FlightPlanData.Waypoints)

                    ElseIf sSelection = gs(1018876035) Then 'points focus to the Alternate Airport
                        FlightPlanData = User_FlightPlan.FlightPlan.FlightPlanData
                        ' With no alternate, the alternate label resolves to the last waypoint,
                        ' the same as the destination. With one, it resolves to the second to
                        ' last; for example, UBound 7 gives index 6.
                        If FlightPlanData.Alternate.AirportICAO Is Nothing Then
                            FlightPlanData = User_FlightPlan.FlightPlan.FlightPlanData
                            sWaypointIndex = UBound(FlightPlanData.Waypoints)
                        Else
                            FlightPlanData = User_FlightPlan.FlightPlan.FlightPlanData
                            sWaypointIndex = UBound(FlightPlanData.Waypoints) - 1
                        End If

                    Else
                        sWaypointIndex = CInt(Val(sSelection))
                    End If
                Else
                    Exit Sub
                End If
            End If

            FlightPlanData = User_FlightPlan.FlightPlan.FlightPlanData
            sLat = FlightPlanData.Waypoints(sWaypointIndex).DecLat

            FlightPlanData = User_FlightPlan.FlightPlan.FlightPlanData
            sLon = FlightPlanData.Waypoints(sWaypointIndex).DecLon

            ASA_Data.ASAMapImage.RefLat = sLat
            ASA_Data.ASAMapImage.RefLon = sLon

            ' The row is stored in op before Refresh_Map, which clears and rebuilds the grid and
            ' then reselects row op, so the selection survives the rebuild.
            op = Me.DataGridView_Waypoints.SelectedRows(0).Index
            Refresh_Map()
        End If
    End Sub

    ''' <summary>
    ''' Resolves the row to a waypoint like the click handler, except that numbered rows use the
    ''' grid row index itself as the waypoint index. It then finds the nearest station with a METAR
    ''' and opens the reports view on it.
    ''' </summary>
    Private Sub DataGridView_Waypoints_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sRow As Integer

        Dim FlightPlanData As User_FlightPlan.FlightPlan.FPStruct

        FlightPlanData = User_FlightPlan.FlightPlan.FlightPlanData
        If FlightPlanData.Departure.AirportICAO IsNot Nothing Then
            sRow = Me.DataGridView_Waypoints.SelectedRows(0).Index
            If (Me.DataGridView_Waypoints.Rows(sRow).Cells(0).Value IsNot Nothing Or sRow = 0) AndAlso (Me.DataGridView_Waypoints.Rows(sRow).Cells(0).Value.ToString.Length > 0 Or sRow = 0) Then
                If Me.DataGridView_Waypoints.Rows(sRow).Cells(0).Value = gs(1018876085) Then sRow = 0
                If Me.DataGridView_Waypoints.Rows(sRow).Cells(0).Value = gs(1018876035) Then
                    FlightPlanData = User_FlightPlan.FlightPlan.FlightPlanData
                    If FlightPlanData.Alternate.AirportICAO Is Nothing Then
                        sRow = UBound(User_FlightPlan.FlightPlan.FlightPlanData.Waypoints)
                    Else
                        sRow = UBound(User_FlightPlan.FlightPlan.FlightPlanData.Waypoints) - 1
                    End If
                End If
                If Me.DataGridView_Waypoints.Rows(sRow).Cells(0).Value = gs(1018876059) Then sRow = UBound(User_FlightPlan.FlightPlan.FlightPlanData.Waypoints)

                Dim sTarget_Lat As Single = User_FlightPlan.FlightPlan.FlightPlanData.Waypoints(sRow).DecLat
                Dim sTarget_Lon As Single = User_FlightPlan.FlightPlan.FlightPlanData.Waypoints(sRow).DecLon

                Dim sMatch_LIndex As Integer = 0
                Dim sMatch_SIndex As Integer = 0
                Dim sMatch_Lat As Single = 0
                Dim sMatch_Lon As Single = 0
                Dim sMatch_ICAOID As String = gs(1018862600)
                ' 99999 is the starting distance, so any station closer than that can become the
                ' match. If none qualifies, sMatch_ICAOID keeps its gs(1018862600) default, and
                ' that value is what gets looked up.
                Dim sMinDistance As Single = 99999

                If WorldData.Weather.IndexedPointData IsNot Nothing Then
                    Dim I As Integer
                    Dim J As Integer
                    Dim sNodeText As String
                    Dim sDistance As Single

                    For I = 0 To UBound(WorldData.Weather.IndexedPointData)
                        If WorldData.Weather.IndexedPointData(I).PointData IsNot Nothing Then
                            For J = 0 To UBound(WorldData.Weather.IndexedPointData(I).PointData)
                                sNodeText = WorldData.Weather.IndexedPointData(I).PointData(J).ICAOID
                                ' Every point data entry is scanned. IDs starting with either gs
                                ' prefix are skipped, the ID must resolve through StationLookup,
                                ' and distance is measured to the station addressed by the entry's
                                ' LIndex/SIndex. A closer station only wins when its METAR text is
                                ' longer than one character, so stations without a report never
                                ' become the match.
                                If sNodeText.StartsWith(gs(1018843028)) = False And sNodeText.StartsWith(gs(1018841859)) = False Then
                                    If WorldData.Station.StationLookup(sNodeText, False).ICAOID IsNot Nothing Then
                                        sDistance = AvMath.LLFuncs.Calculate_Distance(sTarget_Lat, sTarget_Lon, WorldData.Station.IndexedStationData(WorldData.Weather.IndexedPointData(I).PointData(J).LIndex).StationData(WorldData.Weather.IndexedPointData(I).PointData(J).SIndex).Latitude, WorldData.Station.IndexedStationData(WorldData.Weather.IndexedPointData(I).PointData(J).LIndex).StationData(WorldData.Weather.IndexedPointData(I).PointData(J).SIndex).Longitude)
                                        If sDistance < sMinDistance Then 'find the closest station with a METAR
                                            If WorldData.Weather.IndexedPointData(I).PointData(J).SourceStrings.METAR IsNot Nothing Then
                                                If WorldData.Weather.IndexedPointData(I).PointData(J).SourceStrings.METAR.Length > 1 Then
                                                    sMinDistance = sDistance
                                                    sMatch_SIndex = J
                                                    sMatch_LIndex = I
                                                    sMatch_Lat = WorldData.Station.IndexedStationData(WorldData.Weather.IndexedPointData(I).PointData(J).LIndex).StationData(WorldData.Weather.IndexedPointData(I).PointData(J).SIndex).Latitude
                                                    sMatch_Lon = WorldData.Station.IndexedStationData(WorldData.Weather.IndexedPointData(I).PointData(J).LIndex).StationData(WorldData.Weather.IndexedPointData(I).PointData(J).SIndex).Longitude
                                                    sMatch_ICAOID = WorldData.Weather.IndexedPointData(I).PointData(J).ICAOID
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next

                End If
                ASA_Data.ASAMapImage.RefLat = sTarget_Lat
                ASA_Data.ASAMapImage.RefLon = sTarget_Lon

                op = Me.DataGridView_Waypoints.SelectedRows(0).Index

                ' The reports control is created on first use, since Trigger_Lookup is called on
                ' ASA_Data.mReports right after.
                If ASA_Data.mReports Is Nothing Then
                    ASA_Engine.LoadReportsControl()
                End If
                ASA_Data.mReports.Trigger_Lookup(sMatch_ICAOID)

                ASA_Engine.HideControls(1)
                ASA_Data.mMainUI.EnableButtons(1)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the waypoint grid from ASA_Data.mBriefing.ASA_WaypointGrid and requests a map
    ''' redraw. The map part only updates the labels, sets RequestPending and shows a wait cursor.
    ''' Any exception in either part is logged, not raised.
    ''' </summary>
    Public Sub Refresh_Map()
        Try
            If ASA_Data.ASAMapImage IsNot Nothing Then
                Update_MapInfoLabels()
                ASA_Data.ASAMapImage.RequestPending = True
                Cursor.Current = Cursors.WaitCursor
                Me.PictureBox_Map.Cursor = Cursors.WaitCursor
                Me.Cursor = Cursors.WaitCursor
            End If

            If ASA_Data.mBriefing IsNot Nothing Then
                If ASA_Data.mBriefing.ASA_WaypointGrid IsNot Nothing Then
                    If ASA_Data.mBriefing.ASA_WaypointGrid.RowCount > 0 Then
                        Dim oStyle As DataGridViewCellStyle
                        ' Clearing the selection, columns and rows makes each call start from an
                        ' empty grid, with no selection pointing at a removed row.
                        DataGridView_Waypoints.SelectAll()
                        DataGridView_Waypoints.ClearSelection()
                        DataGridView_Waypoints.Columns.Clear()
                        DataGridView_Waypoints.Rows.Clear()

                        '   set a bunch of properties...
                        DataGridView_Waypoints.AllowUserToAddRows = False
                        DataGridView_Waypoints.AllowUserToDeleteRows = False
                        DataGridView_Waypoints.AllowUserToOrderColumns = False
                        DataGridView_Waypoints.AllowUserToResizeColumns = False
                        DataGridView_Waypoints.AllowUserToResizeRows = False
                        DataGridView_Waypoints.ReadOnly = True
                        oStyle = DataGridView_Waypoints.ColumnHeadersDefaultCellStyle
                        oStyle.ForeColor = Drawing.Color.White
                        DataGridView_Waypoints.ColumnHeadersDefaultCellStyle = oStyle
                        DataGridView_Waypoints.ColumnHeadersHeight = 30
                        DataGridView_Waypoints.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                        DataGridView_Waypoints.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                        DataGridView_Waypoints.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
                        DataGridView_Waypoints.MultiSelect = False
                        DataGridView_Waypoints.RowHeadersVisible = False

                        '   setup the columns to mimic the layout of the Plate Bay... but remove some columns to allow for everything to fit in one smooth datagrid...
                        DataGridView_Waypoints.Columns.Add(gs(1018876352), gs(1018876352))
                        ' Five fixed columns have widths scaled by ASA_Data.autoScaleSize; a scale
                        ' of 2 makes column 0 70 pixels wide. Sorting is disabled so the built row
                        ' order is kept.
                        DataGridView_Waypoints.Columns(0).Width = 35 * ASA_Data.autoScaleSize
                        DataGridView_Waypoints.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
                        DataGridView_Waypoints.Columns.Add(gs(1018876383), gs(1018876383))
                        DataGridView_Waypoints.Columns(1).Width = 50 * ASA_Data.autoScaleSize
                        DataGridView_Waypoints.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
                        DataGridView_Waypoints.Columns.Add(gs(1018876198), gs(1018876198))
                        DataGridView_Waypoints.Columns(2).Width = 41 * ASA_Data.autoScaleSize
                        DataGridView_Waypoints.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
                        DataGridView_Waypoints.Columns.Add(gs(1018901275), gs(1018901275))
                        DataGridView_Waypoints.Columns(3).Width = 41 * ASA_Data.autoScaleSize
                        DataGridView_Waypoints.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
                        DataGridView_Waypoints.Columns.Add(gs(1018876079), gs(1018876079))
                        DataGridView_Waypoints.Columns(4).Width = 45 * ASA_Data.autoScaleSize
                        DataGridView_Waypoints.Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable

                        ' After the first row, source rows alternate roles: odd indices carry
                        ' weather in cells 2, 10 and 11, and even indices carry the waypoint in
                        ' cells 0 and 1. The flag flips every pass. A weather row is only buffered
                        ' in sWxInfo, and the next waypoint row is added together with that
                        ' buffer. Example: source rows 0 to 4 give grid rows departure, row 2 with
                        ' row 1's weather, and row 4 with row 3's weather.
                        Dim iDoubleRowAdd As Boolean  'Used in the Wx Filling... adds 2 rows per 1 row of wx data.

                        iDoubleRowAdd = False

                        Dim m As Integer
                        Dim sWxInfo(4) As String

                        For m = 0 To ASA_Data.mBriefing.ASA_WaypointGrid.Rows.Count - 1
                            Dim Row(4) As String

                            ' Row 0 is added with cells 0 and 1 and empty weather columns.
                            If m = 0 Then
                                Row(0) = ASA_Data.mBriefing.ASA_WaypointGrid.Rows(m).Cells(0).Value.ToString
                                Row(1) = ASA_Data.mBriefing.ASA_WaypointGrid.Rows(m).Cells(1).Value.ToString
                                Row(2) = String.Empty
                                Row(3) = String.Empty
                                Row(4) = String.Empty

                            Else
                                If iDoubleRowAdd = True Then
                                    sWxInfo(0) = String.Empty
                                    sWxInfo(1) = String.Empty
                                    sWxInfo(2) = ASA_Data.mBriefing.ASA_WaypointGrid.Rows(m).Cells(2).Value.ToString
                                    sWxInfo(3) = ASA_Data.mBriefing.ASA_WaypointGrid.Rows(m).Cells(10).Value.ToString
                                    sWxInfo(4) = ASA_Data.mBriefing.ASA_WaypointGrid.Rows(m).Cells(11).Value.ToString
                                Else
                                    ' A waypoint row whose second cell, upper-cased, equals the
                                    ' gs(1018901345) marker ends the numbered list. A bold marker
                                    ' row is added, then the destination from source row m + 2 if
                                    ' that row exists and carries the destination label, and the
                                    ' loop exits. These last rows skip the height setting at the
                                    ' bottom of the loop.
                                    If ASA_Data.mBriefing.ASA_WaypointGrid.Rows(m).Cells(1).Value IsNot Nothing AndAlso ASA_Data.mBriefing.ASA_WaypointGrid.Rows(m).Cells(1).Value.ToString.ToUpper = gs(1018901345) Then
                                        Row = New String(4) {}
                                        Row = New String(4) {}
                                        Row(0) = String.Empty
                                        Row(1) = gs(1018876040)  'row mode flag for the grid.
                                        Row(2) = ASA_Data.mBriefing.ASA_WaypointGrid.Rows(m).Cells(2).Value.ToString
                                        Row(3) = String.Empty
                                        Row(4) = ASA_Data.mBriefing.ASA_WaypointGrid.Rows(m).Cells(11).Value.ToString 'In the case of alternates, we just want the Type... AIRP, VOR, NDB, INT, FIX, etc.
                                        DataGridView_Waypoints.Rows.Add(Row)
                                        DataGridView_Waypoints.Rows(DataGridView_Waypoints.Rows.Count - 1).DefaultCellStyle.Font = New Drawing.Font(gs(1018835022), 9, Drawing.FontStyle.Bold)
                                        DataGridView_Waypoints.Rows(DataGridView_Waypoints.Rows.Count - 1).DefaultCellStyle.ForeColor = Drawing.Color.White
                                        DataGridView_Waypoints.Rows(DataGridView_Waypoints.Rows.Count - 1).DefaultCellStyle.BackColor = Drawing.Color.FromArgb(255, 60, 70, 80)
                                        ' The destination row is read only when m + 2 is not past the
                                        ' last source index. Otherwise the loop ends with just the
                                        ' marker row.
                                        If ASA_Data.mBriefing.ASA_WaypointGrid.Rows.Count - 1 < m + 2 Then Exit For 'do nothing more...
                                        If ASA_Data.mBriefing.ASA_WaypointGrid.Rows(m + 2).Cells(0).Value.ToString.ToUpper = gs(1018876059) Then
                                            Row = New String(4) {}
                                            Row(0) = gs(1018876059)  'row mode flag for the grid.
                                            Row(1) = ASA_Data.mBriefing.ASA_WaypointGrid.Rows(m + 2).Cells(1).Value.ToString
                                            Row(2) = ASA_Data.mBriefing.ASA_WaypointGrid.Rows(m + 2).Cells(2).Value.ToString
                                            Row(3) = ASA_Data.mBriefing.ASA_WaypointGrid.Rows(m + 2).Cells(10).Value.ToString
                                            Row(4) = ASA_Data.mBriefing.ASA_WaypointGrid.Rows(m + 2).Cells(11).Value.ToString
                                            DataGridView_Waypoints.Rows.Add(Row)
                                            DataGridView_Waypoints.Rows(DataGridView_Waypoints.Rows.Count - 1).DefaultCellStyle.ForeColor = Drawing.Color.White
                                            DataGridView_Waypoints.Rows(DataGridView_Waypoints.Rows.Count - 1).DefaultCellStyle.BackColor = Drawing.Color.FromArgb(255, 40, 50, 60)
                                        End If
                                        Exit For 'exit the FOR loop... we are done numbering the points for the FPL... next rows are for Alternate and Destination.
                                    Else
                                        Row(0) = ASA_Data.mBriefing.ASA_WaypointGrid.Rows(m).Cells(0).Value.ToString
                                        Row(1) = ASA_Data.mBriefing.ASA_WaypointGrid.Rows(m).Cells(1).Value.ToString
                                        Row(2) = sWxInfo(2)
                                        Row(3) = sWxInfo(3)
                                        Row(4) = sWxInfo(4)
                                        ' The buffer is replaced after use, so each waypoint row
                                        ' only ever gets the weather buffered on the pass just
                                        ' before it.
                                        sWxInfo = New String(4) {}
                                    End If
                                End If
                            End If

                            If iDoubleRowAdd = False Then DataGridView_Waypoints.Rows.Add(Row)
                            ' On a weather pass no row is added, so these lines restyle the row
                            ' added on the previous pass.
                            DataGridView_Waypoints.Rows(DataGridView_Waypoints.Rows.Count - 1).DefaultCellStyle.ForeColor = Drawing.Color.White
                            DataGridView_Waypoints.Rows(DataGridView_Waypoints.Rows.Count - 1).DefaultCellStyle.BackColor = Drawing.Color.FromArgb(255, 40, 50, 60)
                            DataGridView_Waypoints.Rows(DataGridView_Waypoints.Rows.Count - 1).Height = 20 * ASA_Data.autoScaleSize


                            If iDoubleRowAdd = False Then 'Used in the Wx Filling... adds 2 rows per 1 row of wx data.
                                iDoubleRowAdd = True
                            Else
                                iDoubleRowAdd = False
                            End If
                        Next

                        ' Reselects the row stored in op and scrolls so up to four rows show above
                        ' it. For example, op 10 puts row 6 at the top, and op 2 is clamped to row
                        ' 0.
                        DataGridView_Waypoints.Rows(op).Selected = True
                        Dim iFirstRow As Integer = op - 4
                        If iFirstRow < 0 Then iFirstRow = 0
                        DataGridView_Waypoints.FirstDisplayedScrollingRowIndex = iFirstRow

                    End If
                End If
            End If
        Catch ex As Exception
            PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, gs(1018901356) & ex.Message, gs(1018827939), False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the aircraft-icon checkbox into the map image, then fills the range and flight plan
    ''' labels. The altitude is divided by 100 before formatting, so 8500 becomes 85.
    ''' </summary>
    Private Sub Update_MapInfoLabels()
        ASA_Data.ASAMapImage.DrawAirplane = Me.CheckBox_AcftIcon.Checked
        Me.Label_Range.Text = ASA_Data.ASAMapImage.Range.ToString(gs(1018823603))

        Dim FlightPlanData As User_FlightPlan.FlightPlan.FPStruct

        FlightPlanData = User_FlightPlan.FlightPlan.FlightPlanData

        If FlightPlanData.Departure.AirportICAO IsNot Nothing Then
            Me.Label_FPInfo.Text = gs(1018901331) & (User_FlightPlan.FlightPlan.FlightPlanData.FPAlt / 100).ToString(gs(1018824514)) & gs(1018877505) & User_FlightPlan.FlightPlan.FlightPlanData.FPSpd.ToString(gs(1018823603)) & gs(1018901155)
        Else
            Me.Label_FPInfo.Text = gs(1018900618)
        End If
    End Sub

End Class

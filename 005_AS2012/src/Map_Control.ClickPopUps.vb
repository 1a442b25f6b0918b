' Handles clicks on the map by hit-testing the click point against the rendered symbols of each
' map layer in a fixed order (weather stations, route points, airports, VORs, NDBs, PIREPs, then
' AIRMET/SIGMET areas) and filling one shared popup dialog with the text of the item hit. The
' first layer with a hit decides the outcome and the handler returns at once. A click on an item
' while the popup is open only hides it, and only when the popup belongs to a different item. A
' click that hits nothing hides the popup and may start a drag if the pointer moved more than 5
' pixels from the stored press point. Area hits use an even-odd point-in-polygon test over the
' rendered positions of each area's items.
Imports AvionicsSystems
Imports WorldData
Imports System.Math
Imports System.Drawing.Drawing2D
Imports HiFi_Utils.Lat_Lon_Time
Imports HiFi_Utils
Imports HiFi_Utils.Drawing_Support
Imports AviationFormsNET
Partial Public Class Map_Control

    ''' <summary>
    ''' Set while a press is pending; the click handler clears it once a drag or drag mode has been
    ''' started, so that happens at most once per press.
    ''' </summary>
    Dim mMouseDown As Boolean
    ''' <summary>
    ''' Press position in control coordinates; the click handler measures movement from this point
    ''' and from mDownY to tell a drag from a click.
    ''' </summary>
    Dim mDownX As Integer
    Dim mDownY As Integer
    ''' <summary>
    ''' Chooses what a moved click does: when False it starts an OLE drag-drop, when True it
    ''' switches to drag mode by setting BeginDragging and a cross cursor.
    ''' </summary>
    Dim mDragging As Boolean
    Dim BeginDragging As Boolean
    ''' <summary>
    ''' The single popup reused for every layer; its Visible flag decides whether a hit fills and
    ''' shows it or only compares and possibly hides it.
    ''' </summary>
    Dim PopUpDialog As MapPopUp_Dialog

    ''' <summary>
    ''' Walks the layers in order and exits on the first hit, so the drag code after the Try block
    ''' runs only when nothing was hit or an exception ended the search. Each branch has the same
    ''' shape: compute a placement offset, fill IDString, METARString and DecodedString plus label
    ''' colours, then position and show the dialog.
    ''' </summary>
    Private Sub Map_Control_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim OffsetX As Integer
        Dim OffsetY As Integer
        Dim Wx As WorldData.Weather.WeatherType
        Dim ClickCoords As AvMath.LLFuncs.LLCoords
        Dim RouteLabel As String
        Dim NavAid As WorldData.Station.VORNDBStruct
        Dim Pirep As ASA_Air_and_Sigmets.PirepStruct
        Dim ItemLabel As String
        Dim ShownLabel As String
        Dim MetIndex As Integer
        Dim MetFound As Boolean
        Dim Polygon() As Point
        Dim Met As ASA_Air_and_Sigmets.MetsStruct
        Dim i As Integer
        Dim k As Integer

        ' Any exception raised while searching or filling the popup is absorbed here, and
        ' execution continues to the Hide and drag logic below as if nothing had been hit.
        Try
            '*********** WEATHER STATIONS ************************
            If Not ASA_Data.ASAMapImage.ActiveDTL.Items Is Nothing And Not ASA_Data.ASAMapImage.RequestPending AndAlso ASA_Data.ASAMapImage.Toggle_Stations Then
                ' Station symbols are searched only when the list exists, no request is pending
                ' and the stations toggle is on. The other point layers below check only that
                ' their item list exists.
                For i = 0 To UBound(ASA_Data.ASAMapImage.ActiveDTL.Items)
                    ' Box hit test: the click counts when it lies within ClickSize.Width
                    ' horizontally and ClickSize.Height vertically of the symbol's rendered
                    ' centre. For example, with a symbol at (100,50) and ClickSize 6x6, a click at
                    ' (105,44) hits, since dx=5 and dy=6, while a click at (107,50) misses.
                    If Abs(ASA_Data.ASAMapImage.ActiveDTL.Items(i).RenderedPosition.X - e.X) <= ASA_Data.ASAMapImage.ActiveDTL.ClickSize.Width And Abs(ASA_Data.ASAMapImage.ActiveDTL.Items(i).RenderedPosition.Y - e.Y) <= ASA_Data.ASAMapImage.ActiveDTL.ClickSize.Height Then
                        If Not PopUpDialog.Visible Then
                            ' The offset keeps the popup toward the centre of the map. A click in
                            ' the right half shifts it further left, and a click in the top half
                            ' gives a negative Y offset that puts it below the pointer. With
                            ' autoScaleSize 1.5, a click in the upper-right quadrant gives
                            ' OffsetX=525 and OffsetY=-150.
                            If e.X >= Me.Width / 2 Then
                                OffsetX = CInt(350 * ASA_Data.autoScaleSize)
                            Else
                                OffsetX = CInt(150 * ASA_Data.autoScaleSize)
                            End If
                            If e.Y >= Me.Height / 2 Then
                                OffsetY = CInt(220 * ASA_Data.autoScaleSize)
                            Else
                                OffsetY = CInt(-100 * ASA_Data.autoScaleSize)
                            End If
                            ' Weather is fetched for the station's own latitude and longitude
                            ' together with its ICAO id, which is looked up through the two
                            ' indexes stored on the rendered item.
                            Wx = ASA_Interpolation.GetInterpolatedWx(ASA_Data.ASAMapImage.ActiveDTL.Items(i).Lat, ASA_Data.ASAMapImage.ActiveDTL.Items(i).Lon, 0, False, WorldData.Station.IndexedStationData(ASA_Data.ASAMapImage.ActiveDTL.Items(i).StationLIndex).StationData(ASA_Data.ASAMapImage.ActiveDTL.Items(i).StationDataIndex).ICAOID, False, True, False)
                            PopUpDialog.Label_Decoded.ForeColor = Color.WhiteSmoke
                            PopUpDialog.Label_Name.ForeColor = Color.Yellow
                            PopUpDialog.Label_METAR.ForeColor = Color.Silver
                            ' IDString starts with the ICAO id. The visible-popup branch relies on
                            ' that prefix to decide whether a later click is on the same station.
                            PopUpDialog.IDString = WorldData.Station.IndexedStationData(ASA_Data.ASAMapImage.ActiveDTL.Items(i).StationLIndex).StationData(ASA_Data.ASAMapImage.ActiveDTL.Items(i).StationDataIndex).ICAOID & "" & WorldData.Station.IndexedStationData(ASA_Data.ASAMapImage.ActiveDTL.Items(i).StationLIndex).StationData(ASA_Data.ASAMapImage.ActiveDTL.Items(i).StationDataIndex).Name
                            ' A result with no Layers is treated as no observation, so both text
                            ' fields are blanked rather than left holding a previous station's
                            ' text.
                            If Wx.Layers Is Nothing Then
                                PopUpDialog.METARString = ""
                                PopUpDialog.DecodedString = String.Empty
                            Else
                                PopUpDialog.METARString = Wx.SourceStrings.METAR
                                PopUpDialog.DecodedString = ASA_Decoding.DecodedTextString(Wx, False)
                            End If
                            ' Manual start position is needed so the Location set next is honoured
                            ' instead of a default placement.
                            PopUpDialog.StartPosition = FormStartPosition.Manual
                            ' Adds the main UI and control locations to the control-relative click
                            ' point, then subtracts the offset. For example, a click at (400,100)
                            ' with the UI at (50,30), the control at (10,60) and offsets
                            ' (525,-150) places the dialog at (-65,340).
                            PopUpDialog.Location = New Point(e.X + ASA_Data.mMainUI.Location.X + Me.Location.X - OffsetX, e.Y + ASA_Data.mMainUI.Location.Y + Me.Location.Y - OffsetY)
                            PopUpDialog.ShowInTaskbar = False
                            ' Update is called before Show so the newly assigned text is painted
                            ' as the dialog appears.
                            PopUpDialog.Update()
                            PopUpDialog.Show()
                        Else
                            ' A click on the station already shown leaves the popup open; a click
                            ' on any other station hides it without showing the new one, so a
                            ' second click is needed to open it.
                            If Not PopUpDialog.IDString.StartsWith(WorldData.Station.IndexedStationData(ASA_Data.ASAMapImage.ActiveDTL.Items(i).StationLIndex).StationData(ASA_Data.ASAMapImage.ActiveDTL.Items(i).StationDataIndex).ICAOID) Then
                                PopUpDialog.Hide()
                            End If
                        End If
                        ' Returning here keeps later layers and the drag logic from acting on a
                        ' click that already hit a station.
                        Exit Sub
                    End If
                Next i
            End If

            '*********** ROUTE ************************
            If ASA_Data.ASAMapImage.ROUTEDTL.Items IsNot Nothing Then
                ' Route points use the item Label as the popup id, and the StartsWith test in the
                ' visible branch compares against that same label.
                For i = 0 To UBound(ASA_Data.ASAMapImage.ROUTEDTL.Items)
                    If Abs(ASA_Data.ASAMapImage.ROUTEDTL.Items(i).RenderedPosition.X - e.X) <= ASA_Data.ASAMapImage.ROUTEDTL.ClickSize.Width And Abs(ASA_Data.ASAMapImage.ROUTEDTL.Items(i).RenderedPosition.Y - e.Y) <= ASA_Data.ASAMapImage.ROUTEDTL.ClickSize.Height Then
                        If Not PopUpDialog.Visible Then
                            If e.X >= Me.Width / 2 Then
                                OffsetX = CInt(350 * ASA_Data.autoScaleSize)
                            Else
                                OffsetX = CInt(150 * ASA_Data.autoScaleSize)
                            End If
                            If e.Y >= Me.Height / 2 Then
                                OffsetY = CInt(220 * ASA_Data.autoScaleSize)
                            Else
                                OffsetY = CInt(-100 * ASA_Data.autoScaleSize)
                            End If
                            RouteLabel = ASA_Data.ASAMapImage.ROUTEDTL.Items(i).Label
                            PopUpDialog.Label_Decoded.ForeColor = Color.WhiteSmoke
                            PopUpDialog.Label_Name.ForeColor = Color.LightGreen
                            PopUpDialog.Label_METAR.ForeColor = Color.Silver
                            ' With no label, the three text fields keep whatever a previous popup
                            ' left in them, and only the colours and position change.
                            If RouteLabel IsNot Nothing Then
                                PopUpDialog.IDString = RouteLabel
                                PopUpDialog.METARString = ""
                                PopUpDialog.DecodedString = ""
                            End If
                            PopUpDialog.StartPosition = FormStartPosition.Manual
                            PopUpDialog.Location = New Point(e.X + ASA_Data.mMainUI.Location.X + Me.Location.X - OffsetX, e.Y + ASA_Data.mMainUI.Location.Y + Me.Location.Y - OffsetY)
                            PopUpDialog.ShowInTaskbar = False
                            PopUpDialog.Update()
                            PopUpDialog.Show()
                        Else
                            If Not PopUpDialog.IDString.StartsWith(ASA_Data.ASAMapImage.ROUTEDTL.Items(i).Label) Then
                                PopUpDialog.Hide()
                            End If
                        End If
                        Exit Sub
                    End If
                Next i
            End If

            '*********** AIRPORTS ************************
            If ASA_Data.ASAMapImage.AirportDTL.Items IsNot Nothing Then
                ' Airports resolve their data through IndexedAirportData rather than the station
                ' index, but follow the same show-or-compare pattern as stations.
                For i = 0 To UBound(ASA_Data.ASAMapImage.AirportDTL.Items)
                    If Abs(ASA_Data.ASAMapImage.AirportDTL.Items(i).RenderedPosition.X - e.X) <= ASA_Data.ASAMapImage.AirportDTL.ClickSize.Width And Abs(ASA_Data.ASAMapImage.AirportDTL.Items(i).RenderedPosition.Y - e.Y) <= ASA_Data.ASAMapImage.AirportDTL.ClickSize.Height Then
                        If Not PopUpDialog.Visible Then
                            If e.X >= Me.Width / 2 Then
                                OffsetX = CInt(350 * ASA_Data.autoScaleSize)
                            Else
                                OffsetX = CInt(150 * ASA_Data.autoScaleSize)
                            End If
                            If e.Y >= Me.Height / 2 Then
                                OffsetY = CInt(220 * ASA_Data.autoScaleSize)
                            Else
                                OffsetY = CInt(-100 * ASA_Data.autoScaleSize)
                            End If
                            PopUpDialog.IDString = WorldData.Station.IndexedAirportData(ASA_Data.ASAMapImage.AirportDTL.Items(i).StationLIndex).StationData(ASA_Data.ASAMapImage.AirportDTL.Items(i).StationDataIndex).ICAOID & "" & WorldData.Station.IndexedAirportData(ASA_Data.ASAMapImage.AirportDTL.Items(i).StationLIndex).StationData(ASA_Data.ASAMapImage.AirportDTL.Items(i).StationDataIndex).Name
                            ' Airport weather is looked up by the airport's own position and ICAO
                            ' id; the name colour changes to orange only when a report with layers
                            ' comes back.
                            Wx = ASA_Interpolation.GetInterpolatedWx(ASA_Data.ASAMapImage.AirportDTL.Items(i).Lat, ASA_Data.ASAMapImage.AirportDTL.Items(i).Lon, 0, False, WorldData.Station.IndexedAirportData(ASA_Data.ASAMapImage.AirportDTL.Items(i).StationLIndex).StationData(ASA_Data.ASAMapImage.AirportDTL.Items(i).StationDataIndex).ICAOID, False, True, False)
                            If Wx.Layers Is Nothing Then
                                PopUpDialog.METARString = ""
                                PopUpDialog.DecodedString = String.Empty
                            Else
                                PopUpDialog.Label_Name.ForeColor = Color.Orange
                                PopUpDialog.Label_METAR.ForeColor = Color.Silver
                                PopUpDialog.IDString = WorldData.Station.IndexedAirportData(ASA_Data.ASAMapImage.AirportDTL.Items(i).StationLIndex).StationData(ASA_Data.ASAMapImage.AirportDTL.Items(i).StationDataIndex).ICAOID & "" & WorldData.Station.IndexedAirportData(ASA_Data.ASAMapImage.AirportDTL.Items(i).StationLIndex).StationData(ASA_Data.ASAMapImage.AirportDTL.Items(i).StationDataIndex).Name
                                PopUpDialog.METARString = Wx.SourceStrings.METAR
                                PopUpDialog.DecodedString = ASA_Decoding.DecodedTextString(Wx, False)
                            End If
                            PopUpDialog.StartPosition = FormStartPosition.Manual
                            PopUpDialog.Location = New Point(e.X + ASA_Data.mMainUI.Location.X + Me.Location.X - OffsetX, e.Y + ASA_Data.mMainUI.Location.Y + Me.Location.Y - OffsetY)
                            PopUpDialog.ShowInTaskbar = False
                            PopUpDialog.Update()
                            PopUpDialog.Show()
                        Else
                            If Not PopUpDialog.IDString.StartsWith(WorldData.Station.IndexedAirportData(ASA_Data.ASAMapImage.AirportDTL.Items(i).StationLIndex).StationData(ASA_Data.ASAMapImage.AirportDTL.Items(i).StationDataIndex).ICAOID) Then
                                PopUpDialog.Hide()
                            End If
                        End If
                        Exit Sub
                    End If
                Next i
            End If

            '*********** VORS ************************
            If ASA_Data.ASAMapImage.VORDTL.Items IsNot Nothing Then
                For i = 0 To UBound(ASA_Data.ASAMapImage.VORDTL.Items)
                    If Abs(ASA_Data.ASAMapImage.VORDTL.Items(i).RenderedPosition.X - e.X) <= ASA_Data.ASAMapImage.VORDTL.ClickSize.Width And Abs(ASA_Data.ASAMapImage.VORDTL.Items(i).RenderedPosition.Y - e.Y) <= ASA_Data.ASAMapImage.VORDTL.ClickSize.Height Then
                        If Not PopUpDialog.Visible Then
                            ' The clicked point is converted to latitude and longitude and passed
                            ' to the lookup along with the symbol label, so the search has a
                            ' nearby position as well as the ident.
                            ClickCoords = ASA_Data.ASAMapImage.Get_Coords_From_Clickspot(e.X, e.Y, Me.Width, Me.Height)
                            If e.X >= Me.Width / 2 Then
                                OffsetX = CInt(350 * ASA_Data.autoScaleSize)
                            Else
                                OffsetX = CInt(150 * ASA_Data.autoScaleSize)
                            End If
                            If e.Y >= Me.Height / 2 Then
                                OffsetY = CInt(220 * ASA_Data.autoScaleSize)
                            Else
                                OffsetY = CInt(-100 * ASA_Data.autoScaleSize)
                            End If
                            ' The popup is filled only when the lookup returns a record with an
                            ' Ident, and the coordinates are formatted through ConvertFromDecimal
                            ' for display.
                            NavAid = WorldData.Station.VORLookup(ASA_Data.ASAMapImage.VORDTL.Items(i).Label, True, ClickCoords.latitude, ClickCoords.longitude)
                            PopUpDialog.Label_Decoded.ForeColor = Color.WhiteSmoke
                            PopUpDialog.Label_Name.ForeColor = Color.White
                            PopUpDialog.Label_METAR.ForeColor = Color.Silver
                            If NavAid.Ident IsNot Nothing Then
                                PopUpDialog.IDString = NavAid.Ident & "" & NavAid.Freq.ToString("") & ""
                                PopUpDialog.METARString = "" & StrConv(NavAid.Name, VbStrConv.ProperCase) & ""
                                PopUpDialog.METARString &= "" & NavAid.Elev.ToString("") & ""
                                PopUpDialog.DecodedString = "" & AvMath.LLFuncs.ConvertFromDecimal(NavAid.Lat, "", False) & "" & AvMath.LLFuncs.ConvertFromDecimal(NavAid.Lon, "", False)
                            End If
                            PopUpDialog.StartPosition = FormStartPosition.Manual
                            PopUpDialog.Location = New Point(e.X + ASA_Data.mMainUI.Location.X + Me.Location.X - OffsetX, e.Y + ASA_Data.mMainUI.Location.Y + Me.Location.Y - OffsetY)
                            PopUpDialog.ShowInTaskbar = False
                            PopUpDialog.Update()
                            PopUpDialog.Show()
                        Else
                            ' VOR popups are matched by label, so IDString, which starts with
                            ' NavAid.Ident, must begin with the same text as the rendered label
                            ' for a repeat click to keep the popup open.
                            If Not PopUpDialog.IDString.StartsWith(ASA_Data.ASAMapImage.VORDTL.Items(i).Label) Then
                                PopUpDialog.Hide()
                            End If
                        End If
                        Exit Sub
                    End If
                Next i
            End If

            '*********** NDBS ************************
            If ASA_Data.ASAMapImage.NDBDTL.Items IsNot Nothing Then
                For i = 0 To UBound(ASA_Data.ASAMapImage.NDBDTL.Items)
                    If Abs(ASA_Data.ASAMapImage.NDBDTL.Items(i).RenderedPosition.X - e.X) <= ASA_Data.ASAMapImage.NDBDTL.ClickSize.Width And Abs(ASA_Data.ASAMapImage.NDBDTL.Items(i).RenderedPosition.Y - e.Y) <= ASA_Data.ASAMapImage.NDBDTL.ClickSize.Height Then
                        If Not PopUpDialog.Visible Then
                            ' NDBs repeat the VOR path, using NDBLookup and a green name colour.
                            ClickCoords = ASA_Data.ASAMapImage.Get_Coords_From_Clickspot(e.X, e.Y, Me.Width, Me.Height)
                            If e.X >= Me.Width / 2 Then
                                OffsetX = CInt(350 * ASA_Data.autoScaleSize)
                            Else
                                OffsetX = CInt(150 * ASA_Data.autoScaleSize)
                            End If
                            If e.Y >= Me.Height / 2 Then
                                OffsetY = CInt(220 * ASA_Data.autoScaleSize)
                            Else
                                OffsetY = CInt(-100 * ASA_Data.autoScaleSize)
                            End If
                            ' The record returned for the label and clicked position supplies
                            ' ident, frequency, name, elevation and position; nothing is shown
                            ' from it when its Ident is Nothing.
                            NavAid = WorldData.Station.NDBLookup(ASA_Data.ASAMapImage.NDBDTL.Items(i).Label, True, ClickCoords.latitude, ClickCoords.longitude)
                            PopUpDialog.Label_Decoded.ForeColor = Color.WhiteSmoke
                            PopUpDialog.Label_Name.ForeColor = Color.LightGreen
                            PopUpDialog.Label_METAR.ForeColor = Color.Silver
                            If NavAid.Ident IsNot Nothing Then
                                PopUpDialog.IDString = NavAid.Ident & "" & NavAid.Freq.ToString("") & ""
                                PopUpDialog.METARString = "" & StrConv(NavAid.Name, VbStrConv.ProperCase) & ""
                                PopUpDialog.METARString &= "" & NavAid.Elev.ToString("") & ""
                                PopUpDialog.DecodedString = "" & AvMath.LLFuncs.ConvertFromDecimal(NavAid.Lat, "", False) & "" & AvMath.LLFuncs.ConvertFromDecimal(NavAid.Lon, "", False)
                            End If
                            PopUpDialog.StartPosition = FormStartPosition.Manual
                            PopUpDialog.Location = New Point(e.X + ASA_Data.mMainUI.Location.X + Me.Location.X - OffsetX, e.Y + ASA_Data.mMainUI.Location.Y + Me.Location.Y - OffsetY)
                            PopUpDialog.ShowInTaskbar = False
                            PopUpDialog.Update()
                            PopUpDialog.Show()
                        Else
                            If Not PopUpDialog.IDString.StartsWith(ASA_Data.ASAMapImage.NDBDTL.Items(i).Label) Then
                                PopUpDialog.Hide()
                            End If
                        End If
                        Exit Sub
                    End If
                Next i
            End If

            '*********** PIREPS ************************
            If ASA_Data.ASAMapImage.PIREPDTL.Items IsNot Nothing Then
                ' PIREP items carry an index into PirepsList in StationDataIndex instead of a
                ' station reference.
                For i = 0 To UBound(ASA_Data.ASAMapImage.PIREPDTL.Items)
                    If Abs(ASA_Data.ASAMapImage.PIREPDTL.Items(i).RenderedPosition.X - e.X) <= ASA_Data.ASAMapImage.PIREPDTL.ClickSize.Width And Abs(ASA_Data.ASAMapImage.PIREPDTL.Items(i).RenderedPosition.Y - e.Y) <= ASA_Data.ASAMapImage.PIREPDTL.ClickSize.Height Then
                        If Not PopUpDialog.Visible Then
                            If e.X >= Me.Width / 2 Then
                                OffsetX = CInt(350 * ASA_Data.autoScaleSize)
                            Else
                                OffsetX = CInt(150 * ASA_Data.autoScaleSize)
                            End If
                            If e.Y >= Me.Height / 2 Then
                                OffsetY = CInt(220 * ASA_Data.autoScaleSize)
                            Else
                                OffsetY = CInt(-100 * ASA_Data.autoScaleSize)
                            End If
                            Pirep = ASA_Air_and_Sigmets.PirepsList(ASA_Data.ASAMapImage.PIREPDTL.Items(i).StationDataIndex)
                            PopUpDialog.Label_Decoded.ForeColor = Color.WhiteSmoke
                            PopUpDialog.Label_Name.ForeColor = Color.LightGreen
                            PopUpDialog.Label_METAR.ForeColor = Color.Silver
                            ' A report with no PirepString leaves the text fields as they were
                            ' before the popup is shown.
                            If Pirep.PirepString IsNot Nothing Then
                                PopUpDialog.IDString = "" & Pirep.UpdateDate.ToString() & "" & Pirep.AicraftType
                                PopUpDialog.METARString = "" & Pirep.LocationText & ""
                                PopUpDialog.DecodedString = "" & Pirep.PirepString
                            End If
                            PopUpDialog.StartPosition = FormStartPosition.Manual
                            PopUpDialog.Location = New Point(e.X + ASA_Data.mMainUI.Location.X + Me.Location.X - OffsetX, e.Y + ASA_Data.mMainUI.Location.Y + Me.Location.Y - OffsetY)
                            PopUpDialog.ShowInTaskbar = False
                            PopUpDialog.Update()
                            PopUpDialog.Show()
                        Else
                            ' Sameness is judged on the decoded text rather than the id. The item
                            ' label and the shown text, after skipping its first 8 characters, are
                            ' each cut to at most 10 characters and compared. For example, the
                            ' label "ABCDEFGHIJKL" is reduced to "ABCDEFGHIJ" before the
                            ' comparison.
                            ItemLabel = ASA_Data.ASAMapImage.PIREPDTL.Items(i).Label
                            If ItemLabel.Length > 10 Then
                                ItemLabel = ItemLabel.Substring(0, 10)
                            End If
                            ' If the shown text is shorter than 8 characters, Substring throws;
                            ' the Catch absorbs it, and control falls through to the Hide below.
                            ShownLabel = PopUpDialog.DecodedString.Substring(8)
                            If ShownLabel.Length > 10 Then
                                ShownLabel = ShownLabel.Substring(0, 10)
                            End If
                            If ItemLabel <> ShownLabel Then
                                PopUpDialog.Hide()
                            End If
                        End If
                        Exit Sub
                    End If
                Next i
            End If

            '*********** AIRMETS / SIGMETS ************************
            If Not ASA_Data.ASAMapImage.MetDTLs Is Nothing And ASA_Data.ASAMapImage.Toggle_METREPs Then
                MetFound = False
                MetIndex = 0
                ' Every area is tested and the loop does not stop on a hit, so when areas overlap
                ' the one with the highest index is the one reported.
                For i = 0 To UBound(ASA_Data.ASAMapImage.MetDTLs)
                    If ASA_Data.ASAMapImage.MetDTLs(i).Items IsNot Nothing Then
                        Polygon = Nothing
                        ' The polygon grows by one slot per item through ReDim Preserve, keeping
                        ' the items' rendered positions in their stored order as the vertex list.
                        For k = 0 To UBound(ASA_Data.ASAMapImage.MetDTLs(i).Items)
                            If Polygon Is Nothing Then
                                ReDim Polygon(0)
                            Else
                                ReDim Preserve Polygon(UBound(Polygon) + 1)
                            End If
                            Polygon(UBound(Polygon)) = ASA_Data.ASAMapImage.MetDTLs(i).Items(k).RenderedPosition
                        Next k
                        ' IsPointInPolygon returns -1 for inside and 0 for outside, so any
                        ' non-zero value counts as a hit.
                        If Polygon IsNot Nothing AndAlso IsPointInPolygon(e.X, e.Y, Polygon) <> 0 Then
                            MetFound = True
                            MetIndex = i
                        End If
                    End If
                Next i

                If MetFound Then
                    If Not PopUpDialog.Visible Then
                        If e.X >= Me.Width / 2 Then
                            OffsetX = CInt(350 * ASA_Data.autoScaleSize)
                        Else
                            OffsetX = CInt(150 * ASA_Data.autoScaleSize)
                        End If
                        If e.Y >= Me.Height / 2 Then
                            OffsetY = CInt(220 * ASA_Data.autoScaleSize)
                        Else
                            OffsetY = CInt(-100 * ASA_Data.autoScaleSize)
                        End If
                        ' The area's first item supplies both the index into MetsList and the
                        ' label used for the id and the colour choice.
                        Met = ASA_Air_and_Sigmets.MetsList(ASA_Data.ASAMapImage.MetDTLs(MetIndex).Items(0).StationDataIndex)
                        ' The name colour follows the first item's label: specific labels map to
                        ' green, white or yellow; any other label is red when it passes the prefix
                        ' test and aqua otherwise.
                        Select Case ASA_Data.ASAMapImage.MetDTLs(MetIndex).Items(0).Label
                            Case ""
                                PopUpDialog.Label_Name.ForeColor = Color.LightGreen
                            Case ""
                                PopUpDialog.Label_Name.ForeColor = Color.White
                            Case ""
                                PopUpDialog.Label_Name.ForeColor = Color.Yellow
                            Case Else
                                If ASA_Data.ASAMapImage.MetDTLs(MetIndex).Items(0).Label.StartsWith("") Then
                                    PopUpDialog.Label_Name.ForeColor = Color.Red
                                Else
                                    PopUpDialog.Label_Name.ForeColor = Color.Aqua
                                End If
                        End Select
                        PopUpDialog.Label_Decoded.ForeColor = Color.WhiteSmoke
                        PopUpDialog.Label_METAR.ForeColor = Color.Silver
                        PopUpDialog.IDString = ASA_Data.ASAMapImage.MetDTLs(MetIndex).Items(0).Label
                        PopUpDialog.DecodedString = Met.MetText
                        PopUpDialog.METARString = String.Empty
                        ' The boundary reference strings are joined in order, with a separator
                        ' added between entries but not after the last one.
                        For k = 0 To UBound(Met.Boundaries)
                            PopUpDialog.METARString &= Met.Boundaries(k).RefString
                            If k <> UBound(Met.Boundaries) Then
                                PopUpDialog.METARString &= ""
                            End If
                        Next k
                        PopUpDialog.StartPosition = FormStartPosition.Manual
                        PopUpDialog.Location = New Point(e.X + ASA_Data.mMainUI.Location.X + Me.Location.X - OffsetX, e.Y + ASA_Data.mMainUI.Location.Y + Me.Location.Y - OffsetY)
                        PopUpDialog.ShowInTaskbar = False
                        PopUpDialog.Update()
                        PopUpDialog.Show()
                    Else
                        ' As with point items, an open popup stays open on a repeat click in the
                        ' same area and is hidden when the click is inside a different one.
                        If Not PopUpDialog.IDString.StartsWith(ASA_Data.ASAMapImage.MetDTLs(MetIndex).Items(0).Label) Then
                            PopUpDialog.Hide()
                        End If
                    End If
                    Exit Sub
                End If
            End If
        Catch ex As Exception
        End Try

        ' Reached when no layer reported a hit or an exception ended the search, so clicking empty
        ' map always closes the popup.
        PopUpDialog.Hide()

        ' Movement is measured from the stored press point; more than 5 pixels on either axis
        ' counts as a drag. For example, a press at (100,100) and a release at (104,107) gives
        ' deltas 4 and 7, which is a drag.
        Dim MMFDelta_X As Integer = Abs(e.X - mDownX)
        Dim MMFDelta_Y As Integer = Abs(e.Y - mDownY)

        If (MMFDelta_X > 5) Or (MMFDelta_Y > 5) Then
            If mMouseDown Then
                If Not mDragging Then
                    ' Starts an OLE drag carrying an empty string with the Copy effect; this call
                    ' does not return until the drag operation ends.
                    Me.DoDragDrop(String.Empty, DragDropEffects.Copy)
                Else
                    ' In drag mode no OLE drag is started; the flag and cross cursor signal that
                    ' dragging has begun.
                    BeginDragging = True
                    Me.Cursor = Cursors.Cross
                End If
                ' Clearing the press flag keeps a further event from the same press from starting
                ' a second drag.
                mMouseDown = False
            End If
        End If
    End Sub

    Private Sub Map_Control_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Taking focus on mouse entry lets the control receive keyboard input without a click
        ' first.
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Even-odd ray test: counts how many polygon edges cross a horizontal ray running from (x,y)
    ''' toward increasing X. An odd count means inside and returns -1; an even count returns 0. Only
    ''' edges from p(I) to p(I+1) are tested, so the shape is closed only when its last point
    ''' repeats the first, and a single-point array always returns 0.
    ''' </summary>
    Private Function IsPointInPolygon(ByVal x As Integer, ByVal y As Integer, ByVal p() As Point) As Integer
        Dim c As Integer
        Dim I As Integer
        Dim Vertex As Single

        c = 0
        For I = 0 To UBound(p) - 1
            ' An edge is used only when its endpoints straddle the ray's Y, with the lower bound
            ' inclusive and the upper exclusive. This counts a vertex lying exactly on the ray
            ' once rather than twice, and guarantees the two Y values differ so the division below
            ' is never by zero.
            If (p(I).Y <= y AndAlso p(I + 1).Y > y) OrElse (p(I).Y > y AndAlso p(I + 1).Y <= y) Then
                ' Vertex is the fraction of the way along the edge where it reaches height y, and
                ' the test below interpolates the crossing X from it. Take the square
                ' (0,0),(10,0),(10,10),(0,10),(0,0) and the point (5,5). The right edge crosses at
                ' X=10, which is greater than 5, and counts. The left edge crosses at X=0, which
                ' is not, and is skipped. That leaves c=1, so the result is inside.
                Vertex = CSng(y - p(I).Y) / CSng(p(I + 1).Y - p(I).Y)
                If (x < p(I).X + Vertex * (p(I + 1).X - p(I).X)) Then c = c + 1
            End If
        Next I

        ' Only the lowest bit is kept, reducing the crossing count to its parity.
        c = c And 1
        If (c = 1) Then
            IsPointInPolygon = -1
        Else
            IsPointInPolygon = 0
        End If

    End Function

End Class

' Builds the route briefing for the current flight plan. It gathers METAR and TAF text for the
' departure, the filtered enroute waypoints, the destination and the alternate, and computes a
' component-averaged wind at the cruise layer. It then builds a node list of legs holding
' distance, courses, variation, wind, ground speed, heading and time. When the plan asks for it,
' top-of-climb and top-of-descent nodes are spliced into that list. The list fills
' FP_Route_Data_Grid, with leg rows interleaved between waypoint rows and summary rows below, and
' the weather text goes into the notes box.
#Region "Imports"
Imports System.ComponentModel
Imports AS2012.Common.SimVars
Imports AS2012.Common
Imports PeldaTo
Imports AvMath
Imports User_FlightPlan
Imports WorldData
Imports WeatherData = WorldData.Weather

#End Region


Partial Public Class Briefing_Control
    Inherits System.Windows.Forms.UserControl

#Region "Private Types"

    ''' <summary>
    ''' One node of the route table. For every node after the first, Dist, the courses, GS, MHTF,
    ''' ETE and HW describe the leg arriving from the previous node. WindDir, WindSpeed and Temp are
    ''' the conditions at the node itself; the main loop uses them for the leg leaving it.
    ''' </summary>
    Private Structure NLType
        ''' <summary>
        ''' Holds an ICAO ident, or the literal "TOC" or "TOD" for inserted nodes. The grid labels
        ''' and every alternate-exclusion check compare against this string, not against the node's
        ''' position.
        ''' </summary>
        Dim ID As String
        Dim Lat As Single
        Dim Lon As Single
        ''' <summary>
        ''' Length of the leg from the previous node as returned by Calculate_Distance, held as an
        ''' Integer. It is never set on the departure node, so it stays 0 there, which the backward
        ''' TOD search relies on.
        ''' </summary>
        Dim Dist As Integer
        Dim TrueCourse As Integer 'True Course
        Dim MagCourse As Integer
        ''' <summary>
        ''' Magnetic variation at this node, from the WMM data. It is subtracted from the true
        ''' course and the true heading to give MagCourse and MHTF.
        ''' </summary>
        Dim MagVar As Single
        ''' <summary>
        ''' Wind direction in degrees true, copied from a layer's DirectionT. Which layer supplies
        ''' it depends on LayerNum and the averaging checkbox.
        ''' </summary>
        Dim WindDir As Integer
        Dim WindSpeed As Integer
        Dim Temp As Integer
        Dim TAS As Integer 'True Air Speed
        Dim GS As Integer 'Ground Speed
        Dim MHTF As Integer 'Magnetic Heading To Fly
        ''' <summary>
        ''' Whole minutes, floored from distance over ground speed. Most computed legs are raised to
        ''' at least 1.
        ''' </summary>
        Dim ETE As Integer
        ''' <summary>
        ''' Worked out from the previous node's wind and this leg's true course. It is summed over
        ''' the legs, excluding the alternate, to give the Avg row.
        ''' </summary>
        Dim HW As Integer 'Head Wind (Positive = Headwind, Negative = Tailwind)
    End Structure

#End Region

#Region "Process Route Data and Populate Route Info Tab"

    ''' <summary>
    ''' Reads the flight plan, assembles the weather text, builds and optionally extends the node
    ''' list, then rebuilds the grid from scratch. Columns and rows are cleared on every call, so
    ''' calling it again replaces the table rather than appending to it.
    ''' </summary>
    Public Sub Process_Route_Data()

        ' The wait cursor and Update force a repaint before the long run of weather lookups. Both
        ' the normal end of the Try and the Catch put the default cursor back.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Me.Update()

        ' Any exception in this block jumps straight to the Catch and the rest is skipped. Once
        ' the grid has been cleared further down, a failure leaves it empty or half filled.
        Try
            ' These strings receive the averaged wind direction and speed that are later shown in
            ' the Net row.
            Dim FPMagDegS, FPMagDegD As String

            gg = FlightPlan.FlightPlanData
            ' A zero speed or rate would break the later ground-speed, ETE and climb or descent
            ' divisions. Each zero is therefore replaced on gg before use: 300 for speed and 1500
            ' for both the climb rate and the descent rate.
            If gg.FPSpd = 0 Then gg.FPSpd = 300
            If gg.FPClimbRate = 0 Then gg.FPClimbRate = 1500
            If gg.FPDescentRate = 0 Then gg.FPDescentRate = 1500

            ' Marks the start of processing in the nav-data log. A matching message is written
            ' once the node list is ready, or an error message is written from the Catch.
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Processing Route Data...", cNAVDATA, False, True)

            'Build Departure Wx
            Dim FPDepWx As String = "METAR: " & gg.Departure.AirportICAO & " ------------------------------" & vbNewLine & _
                                    GetInterpolatedWx(gg.Departure.AirportDecimalLat, gg.Departure.AirportDecimalLon, 0, False, gg.Departure.AirportICAO, False, False, False).SourceStrings.METAR & vbNewLine & vbNewLine & _
                                    "TAF: " & gg.Departure.AirportICAO & " ------------------------------" & vbNewLine & _
                                    GetInterpolatedWx(gg.Departure.AirportDecimalLat, gg.Departure.AirportDecimalLon, 0, False, gg.Departure.AirportICAO, False, False, False).SourceStrings.TAF & vbNewLine & vbNewLine

            'Build Enroute Wx
            Dim FPEnRteMet As String = "ENROUTE: " & "--------------------------------------" & vbNewLine

            ' Counts the enroute waypoints that produced a weather block. If it stays 0, the
            ' single line "No enroute weather" is written instead.
            Dim wps_With_WX As Integer = 0
            ' Only indices 1 to UBound-1 of gg.Waypoints are visited, so the first and last
            ' entries are skipped and the list needs at least three entries. The weather text, the
            ' wind table and the node list repeat this same range and filter, which keeps the
            ' three in step.
            If gg.Waypoints IsNot Nothing Then
                If UBound(gg.Waypoints) > 1 Then
                    For Counter = 1 To UBound(gg.Waypoints) - 1
                        ' A waypoint is used only if it has an ICAO ident and its route type is
                        ' neither SUARTE_RNAV nor AIRWAY. The non-short-circuit And evaluates all
                        ' three tests every time.
                        If gg.Waypoints(Counter).ICAO IsNot Nothing And gg.Waypoints(Counter).wpRouteType <> FlightPlan.WPRouteTypes.SUARTE_RNAV And gg.Waypoints(Counter).wpRouteType <> FlightPlan.WPRouteTypes.AIRWAY Then
                            wps_With_WX += 1
                            FPEnRteMet = FPEnRteMet & gg.Waypoints(Counter).ICAO & " -------------------------------" & vbNewLine

                            'Find closest METAR
                            Dim closestMETAR_dist As Single = 99999
                            ' If no station qualifies, these defaults survive. The METAR request
                            ' at 111 is then made at latitude 0, longitude 0 with the ident
                            ' "----".
                            Dim closestMETAR_L As Integer = 0
                            Dim closestMETAR_S As Integer = 0
                            Dim closestMETAR_Lat As Single = 0
                            Dim closestMETAR_Lon As Single = 0
                            Dim FP_enroute_ICAO As String = "----"

                            ' Scans every entry of the two-level weather point array, outer index
                            ' L and inner index S, to find the station nearest to this waypoint.
                            If WeatherData.IndexedPointData IsNot Nothing Then
                                For L As Integer = 0 To UBound(WeatherData.IndexedPointData)
                                    If WeatherData.IndexedPointData(L).PointData IsNot Nothing Then
                                        For S As Integer = 0 To UBound(WeatherData.IndexedPointData(L).PointData)
                                            Dim nnnn As String = WeatherData.IndexedPointData(L).PointData(S).ICAOID
                                            ' Idents beginning with "$" or "!" are skipped before
                                            ' the station lookup is attempted.
                                            If Not (nnnn.StartsWith("$") Or nnnn.StartsWith("!")) Then
                                                ' A result with no ICAOID means the lookup found
                                                ' nothing, so that point is ignored.
                                                Dim this_Station As Station.StationStruct = Station.StationLookup(nnnn, False)
                                                If this_Station.ICAOID IsNot Nothing Then
                                                    ' The station position is not stored on the weather
                                                    ' point. It is read from Station.IndexedStationData
                                                    ' through the point's LIndex and SIndex, and the
                                                    ' distance is measured from the waypoint to it.
                                                    Dim met_Dist As Single = Calculate_Distance(gg.Waypoints(Counter).DecLat, _
                                                                                                gg.Waypoints(Counter).DecLon, _
                                                                                                Station.IndexedStationData(WeatherData.IndexedPointData(L).PointData(S).LIndex).StationData(WeatherData.IndexedPointData(L).PointData(S).SIndex).Latitude, _
                                                                                                Station.IndexedStationData(WeatherData.IndexedPointData(L).PointData(S).LIndex).StationData(WeatherData.IndexedPointData(L).PointData(S).SIndex).Longitude)
                                                    If met_Dist < closestMETAR_dist Then
                                                        ' A nearer station whose METAR is missing or at most
                                                        ' one character long is passed over through
                                                        ' Skip_Metar, and the previous best is kept. Farther
                                                        ' stations never reach this check, because it sits
                                                        ' inside the nearer-than test.
                                                        If WeatherData.IndexedPointData(L).PointData(S).SourceStrings.METAR Is Nothing OrElse WeatherData.IndexedPointData(L).PointData(S).SourceStrings.METAR.Length <= 1 Then GoTo Skip_Metar
                                                        ' Records the new best distance, its indices, its
                                                        ' coordinates and its ident. The later METAR request
                                                        ' is made at this station's position rather than at
                                                        ' the waypoint.
                                                        closestMETAR_dist = met_Dist
                                                        closestMETAR_S = S
                                                        closestMETAR_L = L
                                                        closestMETAR_Lat = Station.IndexedStationData(WeatherData.IndexedPointData(L).PointData(S).LIndex).StationData(WeatherData.IndexedPointData(L).PointData(S).SIndex).Latitude
                                                        closestMETAR_Lon = Station.IndexedStationData(WeatherData.IndexedPointData(L).PointData(S).LIndex).StationData(WeatherData.IndexedPointData(L).PointData(S).SIndex).Longitude
                                                        FP_enroute_ICAO = WeatherData.IndexedPointData(L).PointData(S).ICAOID
                                                    End If
                                                End If
                                            End If
' The label sits at the end of the inner loop body, so the jump simply moves on to the next S.
Skip_Metar:
                                        Next
                                    End If
                                Next
                            End If

                            ' The METAR comes from the nearest usable station found above. The TAF
                            ' on the next line is requested at the waypoint's own position with
                            ' the waypoint's ident.
                            FPEnRteMet = FPEnRteMet & GetInterpolatedWx(closestMETAR_Lat, closestMETAR_Lon, 0, False, FP_enroute_ICAO, False, False, False).SourceStrings.METAR & vbNewLine & vbNewLine
                            FPEnRteMet = FPEnRteMet & GetInterpolatedWx(gg.Waypoints(Counter).DecLat, gg.Waypoints(Counter).DecLon, 0, False, gg.Waypoints(Counter).ICAO, False, False, False).SourceStrings.TAF & vbNewLine & vbNewLine
                        End If
                    Next
                End If
            End If

            ' A blank line is always appended, so the destination block below starts separated
            ' from the enroute text.
            If wps_With_WX = 0 Then FPEnRteMet = FPEnRteMet & "No enroute weather" & vbNewLine
            FPEnRteMet = FPEnRteMet & vbNewLine

            'Build Destination Wx
            Dim FPArrWx As String = "METAR: " & gg.Destination.AirportICAO & " ------------------------------" & vbNewLine & _
                                    GetInterpolatedWx(gg.Destination.AirportDecimalLat, gg.Destination.AirportDecimalLon, 0, False, gg.Destination.AirportICAO, False, False, False).SourceStrings.METAR & vbNewLine & vbNewLine & _
                                    "TAF: " & gg.Destination.AirportICAO & " ------------------------------" & vbNewLine & _
                                    GetInterpolatedWx(gg.Destination.AirportDecimalLat, gg.Destination.AirportDecimalLon, 0, False, gg.Destination.AirportICAO, False, False, False).SourceStrings.TAF & vbNewLine & vbNewLine

            'Build Alternate Wx
            Dim FPAltWx As String = ""
            ' An alternate counts as selected only when its ident is set. Otherwise a placeholder
            ' line is written, and the node list and grid skip it too.
            If gg.Alternate.AirportICAO IsNot Nothing Then
                FPAltWx = FPAltWx & "ALTERNATE: " & gg.Alternate.AirportICAO & " ----------------------------" & vbNewLine & _
                          GetInterpolatedWx(gg.Alternate.AirportDecimalLat, gg.Alternate.AirportDecimalLon, 0, False, gg.Alternate.AirportICAO, False, False, False).SourceStrings.METAR & vbNewLine & vbNewLine & _
                          "TAF: " & gg.Alternate.AirportICAO & " ------------------------------" & vbNewLine & _
                          GetInterpolatedWx(gg.Alternate.AirportDecimalLat, gg.Alternate.AirportDecimalLon, 0, False, gg.Alternate.AirportICAO, False, False, False).SourceStrings.TAF & vbNewLine & vbNewLine
            Else
                FPAltWx = FPAltWx & "ALTERNATE: " & vbNewLine & "No Alternate Selected" & vbNewLine & vbNewLine
            End If

            'Build Mid Flight Wx
            Dim LayerNum As Integer = 0

            ' Maps the planned altitude to an index into wx.Layers for cruise-level wind. For
            ' example, FPAlt 8000 falls in 7501 to 10500 and gives layer 3, while 35000 gives 8.
            ' Negative values fall to Case Else and layer 0.
            Select Case gg.FPAlt
                Case 0 To 1500
                    LayerNum = 0
                Case 1501 To 4500
                    LayerNum = 1
                Case 4501 To 7500
                    LayerNum = 2
                Case 7501 To 10500
                    LayerNum = 3
                Case 10501 To 15000
                    LayerNum = 4
                Case 15001 To 21000
                    LayerNum = 5
                Case 21001 To 26000
                    LayerNum = 6
                Case 26001 To 32000
                    LayerNum = 7
                Case 32001 To 36000
                    LayerNum = 8
                Case 36001 To 40000
                    LayerNum = 9
                Case 40001 To 46000
                    LayerNum = 10
                ' Any altitude above 46000 uses the top layer, 11.
                Case Is > 46000
                    LayerNum = 11
                Case Else
                    LayerNum = 0
            End Select

            'Calculate Average Speed & Direction
            Dim wx As WeatherData.WeatherType

            ' Holds one east-west and one north-south component per point. The two lists are
            ' averaged separately, so the mean is taken per component before it is turned back
            ' into a direction and speed.
            Dim Ucoord As New ArrayList, Vcoord As New ArrayList

            ' Starts the wind and temperature table. It has one header line followed by an ident
            ' line and two lines of layers for each point.
            Dim FPMidWx As String = ""
            FPMidWx = FPMidWx & vbNewLine
            FPMidWx = FPMidWx & "WIND AND TEMP: " & "-------------------------" & vbNewLine
            FPMidWx = FPMidWx & "Alt:" & vbNewLine 'Loop through all waypoints
            'Add Departure
            wx = GetInterpolatedWx(gg.Departure.AirportDecimalLat, gg.Departure.AirportDecimalLon, 0, False, Nothing, False, False, False)
            ' When the averaging box is checked, the departure direction is taken from Layers(0)
            ' while the speed still comes from Layers(LayerNum). Otherwise both come from the
            ' cruise layer.
            If chkAverageTotalWindandTemp.Checked Then
                Ucoord.Add(DirectionSpeed_to_UVector(wx.Layers(0).DirectionT, wx.Layers(LayerNum).SpeedKT))
                Vcoord.Add(DirectionSpeed_to_VVector(wx.Layers(0).DirectionT, wx.Layers(LayerNum).SpeedKT))
            Else
                Ucoord.Add(DirectionSpeed_to_UVector(wx.Layers(LayerNum).DirectionT, wx.Layers(LayerNum).SpeedKT))
                Vcoord.Add(DirectionSpeed_to_VVector(wx.Layers(LayerNum).DirectionT, wx.Layers(LayerNum).SpeedKT))
            End If

            ' The departure ident heads its block of layers in the table.
            FPMidWx = FPMidWx & gg.Departure.AirportICAO & vbNewLine

            ' Prints layers 2 to 11 as "DDD/SSSkt|TTC". For example, 270, 35 and -5 give
            ' "270/035kt|-05C". Layers 2 to 6 go on the first line with commas, the break comes
            ' after layer 6, and no comma follows layer 11.
            For Counter = 2 To 11
                FPMidWx = FPMidWx & wx.Layers(Counter).DirectionT.ToString("000") & "/" & wx.Layers(Counter).SpeedKT.ToString("000") & "kt|" & wx.Layers(Counter).Temperature.ToString("00") & "C "
                If Counter = 6 Then
                    FPMidWx = FPMidWx & vbNewLine 'Line Break after 6th layer
                ElseIf Counter <> 11 Then
                    FPMidWx = FPMidWx & ", "
                End If
            Next
            ' Ends the departure block.
            FPMidWx = FPMidWx & vbNewLine

            'Add intermediate waypoints (if any) (should be none)
            If gg.Waypoints IsNot Nothing Then
                If UBound(gg.Waypoints) > 1 Then
                    ' Intermediate points always contribute their cruise-layer wind to the
                    ' average, whatever the checkbox says. They also get the same ten-layer
                    ' printout.
                    For Counter = 1 To UBound(gg.Waypoints) - 1
                        If gg.Waypoints(Counter).ICAO IsNot Nothing And gg.Waypoints(Counter).wpRouteType <> FlightPlan.WPRouteTypes.SUARTE_RNAV And gg.Waypoints(Counter).wpRouteType <> FlightPlan.WPRouteTypes.AIRWAY Then
                            ' The ident argument is Nothing here, unlike the METAR and TAF
                            ' requests, which pass the waypoint's ident.
                            wx = GetInterpolatedWx(gg.Waypoints(Counter).DecLat, gg.Waypoints(Counter).DecLon, 0, False, Nothing, False, False, False)
                            Ucoord.Add(DirectionSpeed_to_UVector(wx.Layers(LayerNum).DirectionT, wx.Layers(LayerNum).SpeedKT))
                            Vcoord.Add(DirectionSpeed_to_VVector(wx.Layers(LayerNum).DirectionT, wx.Layers(LayerNum).SpeedKT))
                            FPMidWx = FPMidWx & gg.Waypoints(Counter).ICAO & vbNewLine
                            For LayerCounter = 2 To 11
                                FPMidWx = FPMidWx & wx.Layers(LayerCounter).DirectionT.ToString("000") & "/" & wx.Layers(LayerCounter).SpeedKT.ToString("000") & "kt|" & wx.Layers(LayerCounter).Temperature.ToString("00") & "C "
                                If LayerCounter = 6 Then
                                    FPMidWx = FPMidWx & vbNewLine 'Line Break after 6th layer
                                ElseIf LayerCounter <> 11 Then
                                    FPMidWx = FPMidWx & ", "
                                End If
                            Next
                            FPMidWx = FPMidWx & vbNewLine
                        End If
                    Next
                End If
            End If

            'Add Destination
            wx = GetInterpolatedWx(gg.Destination.AirportDecimalLat, gg.Destination.AirportDecimalLon, 0, False, Nothing, False, False, False)
            ' The destination follows the same checkbox rule as the departure: Layers(0) direction
            ' with the cruise-layer speed when checked, and the cruise layer for both otherwise.
            If chkAverageTotalWindandTemp.Checked Then
                Ucoord.Add(DirectionSpeed_to_UVector(wx.Layers(0).DirectionT, wx.Layers(LayerNum).SpeedKT))
                Vcoord.Add(DirectionSpeed_to_VVector(wx.Layers(0).DirectionT, wx.Layers(LayerNum).SpeedKT))
            Else
                Ucoord.Add(DirectionSpeed_to_UVector(wx.Layers(LayerNum).DirectionT, wx.Layers(LayerNum).SpeedKT))
                Vcoord.Add(DirectionSpeed_to_VVector(wx.Layers(LayerNum).DirectionT, wx.Layers(LayerNum).SpeedKT))
            End If

            FPMidWx = FPMidWx & gg.Destination.AirportICAO & vbNewLine
            ' Prints the destination's layers in the same two-line format as the departure and the
            ' waypoints.
            For Counter = 2 To 11
                FPMidWx = FPMidWx & wx.Layers(Counter).DirectionT.ToString("000") & "/" & wx.Layers(Counter).SpeedKT.ToString("000") & "kt|" & wx.Layers(Counter).Temperature.ToString("00") & "C "
                If Counter = 6 Then
                    FPMidWx = FPMidWx & vbNewLine 'Line Break after 6th layer
                ElseIf Counter <> 11 Then
                    FPMidWx = FPMidWx & ", "
                End If
            Next
            FPMidWx = FPMidWx & vbNewLine

            'Calculate Layer Average
            Dim LayerWindSpeedUTotal As Double = 0, LayerWindSpeedVTotal As Double = 0
            ' The ArrayList elements are Objects, so the addition is late bound. Both lists get
            ' exactly one entry per point, so their counts match.
            For Counter = 1 To Ucoord.Count
                LayerWindSpeedUTotal += Ucoord(Counter - 1)
            Next

            For Counter = 1 To Vcoord.Count
                LayerWindSpeedVTotal += Vcoord(Counter - 1)
            Next

            ' Each list always holds at least the departure and destination entries, so the count
            ' is never zero here.
            LayerWindSpeedUTotal = LayerWindSpeedUTotal / Ucoord.Count
            LayerWindSpeedVTotal = LayerWindSpeedVTotal / Vcoord.Count

            ' UV_to_DirSpeedString returns one "direction/speed" string. Splitting at "/" gives
            ' the two parts, so the string must contain exactly that separator.
            Dim LayerAverageDirSpeed As String = UV_to_DirSpeedString(LayerWindSpeedUTotal, LayerWindSpeedVTotal)
            Dim LayerAverageDirection As String = Split(LayerAverageDirSpeed, "/")(0)
            Dim LayerAverageWindSpeed As String = Split(LayerAverageDirSpeed, "/")(1)

            FPMidWx = FPMidWx & vbNewLine
            ' Prints the mean wind at the planned altitude, for example "Avg. Wind(9000'): "
            ' followed by the two averaged parts.
            FPMidWx = FPMidWx & "Avg. Wind(" & gg.FPAlt.ToString & "'): " & LayerAverageDirection & "/" & LayerAverageWindSpeed & vbNewLine

            'Save for navigo list
            FPMagDegS = LayerAverageDirection
            FPMagDegD = LayerAverageWindSpeed

            FPMidWx = FPMidWx & vbNewLine

            'Weather Info retrieved from WX Control needs to be added to the readout (if any)
            'If so:
            Dim wxAreasReturned As Integer = 0
            ' Collects the area reports. It stays empty when both the SIGMET/AIRMET list and the
            ' PIREP list are Nothing.
            Dim FPAreaSigmetString As String = String.Empty

            'Build AIRMETS/SIGMETS
            If ASA_Air_and_Sigmets.MetsList IsNot Nothing Then
                FPAreaSigmetString = FPAreaSigmetString & vbNewLine
                FPAreaSigmetString = FPAreaSigmetString & "SIGMETS/AIRMETS:" & vbNewLine
                FPAreaSigmetString = FPAreaSigmetString & vbNewLine
                For Each met In ASA_Air_and_Sigmets.MetsList
                    ' Each report is headed AIRMET or SIGMET according to IsAirmet, followed by
                    ' its name and issue time.
                    If met.IsAirmet Then
                        FPAreaSigmetString = FPAreaSigmetString & "AIRMET " & met.MetName & " issued at " & met.IssuedTime.ToString & vbNewLine
                    Else
                        FPAreaSigmetString = FPAreaSigmetString & "SIGMET " & met.MetName & " issued at " & met.IssuedTime.ToString & vbNewLine
                    End If

                    If met.Boundaries IsNot Nothing Then
                        ' Boundary points are joined with " - ", with no separator after the last
                        ' one. A report without boundaries gets no boundary line.
                        For i As Integer = 0 To UBound(met.Boundaries)
                            FPAreaSigmetString = FPAreaSigmetString & met.Boundaries(i).RefString
                            If i <> UBound(met.Boundaries) Then
                                FPAreaSigmetString = FPAreaSigmetString & " - "
                            End If
                        Next
                        FPAreaSigmetString = FPAreaSigmetString & vbNewLine
                    End If
                    ' The report body is followed by a line of "=" characters that separates it
                    ' from the next report.
                    FPAreaSigmetString = FPAreaSigmetString & met.MetText & "================================================================================" & vbNewLine
                Next
            End If

            'Build Pireps
            If ASA_Air_and_Sigmets.PirepsList IsNot Nothing Then
                FPAreaSigmetString = FPAreaSigmetString & vbNewLine
                FPAreaSigmetString = FPAreaSigmetString & "PIREPS: " & vbNewLine
                FPAreaSigmetString = FPAreaSigmetString & vbNewLine
                ' Writes one line per PIREP with its update time, aircraft type, location and
                ' report text, then a blank line.
                For Each piRep In ASA_Air_and_Sigmets.PirepsList
                    FPAreaSigmetString = FPAreaSigmetString & piRep.UpdateDate.ToString & " Aircraft Type:" & piRep.AicraftType & " Location: " & piRep.LocationText & " PIREP: " & piRep.PirepString & vbNewLine
                    FPAreaSigmetString = FPAreaSigmetString & vbNewLine
                Next
            End If

            ' The weather sections are joined in route order, followed by the wind table and the
            ' area reports. The result is written to the notes box only after the grid has been
            ' built.
            Dim Metstr As String = FPDepWx & FPEnRteMet & FPArrWx & FPAltWx & FPMidWx & FPAreaSigmetString

            'Create Navigo Node List
            Dim wp(-1) As NLType

            'Add Mid Flight Wx
            LayerNum = 0

            ' Recomputes LayerNum with the same bands as before, except that the top band is 46001
            ' to 99999. Anything above 99999 falls to Case Else and uses layer 0.
            Select Case gg.FPAlt
                Case 0 To 1500
                    LayerNum = 0
                Case 1501 To 4500
                    LayerNum = 1
                Case 4501 To 7500
                    LayerNum = 2
                Case 7501 To 10500
                    LayerNum = 3
                Case 10501 To 15000
                    LayerNum = 4
                Case 15001 To 21000
                    LayerNum = 5
                Case 21001 To 26000
                    LayerNum = 6
                Case 26001 To 32000
                    LayerNum = 7
                Case 32001 To 36000
                    LayerNum = 8
                Case 36001 To 40000
                    LayerNum = 9
                Case 40001 To 46000
                    LayerNum = 10
                Case 46001 To 99999
                    LayerNum = 11
                Case Else
                    LayerNum = 0
            End Select

            'Add Departure
            ReDim Preserve wp(0)
            ' The departure is node 0. Its wind and temperature are filled in after the other
            ' nodes, and its leg fields stay at their defaults.
            wp(0).ID = gg.Departure.AirportICAO
            wp(0).Lat = gg.Departure.AirportDecimalLat
            wp(0).Lon = gg.Departure.AirportDecimalLon

            'Add intermediate waypoints (if any) (should not be any)
            If gg.Waypoints IsNot Nothing Then
                If UBound(gg.Waypoints) > 1 Then
                    For Counter = 1 To UBound(gg.Waypoints) - 1
                        If gg.Waypoints(Counter).ICAO IsNot Nothing And gg.Waypoints(Counter).wpRouteType <> FlightPlan.WPRouteTypes.SUARTE_RNAV And gg.Waypoints(Counter).wpRouteType <> FlightPlan.WPRouteTypes.AIRWAY Then
                            ' Each accepted waypoint grows the array by one with ReDim Preserve.
                            ' The filter matches the weather loops, so the table rows follow the
                            ' same waypoints.
                            ReDim Preserve wp(UBound(wp) + 1)
                            wp(UBound(wp)).ID = gg.Waypoints(Counter).ICAO
                            wp(UBound(wp)).Lat = gg.Waypoints(Counter).DecLat
                            wp(UBound(wp)).Lon = gg.Waypoints(Counter).DecLon
                            ' Intermediate nodes always take the cruise layer with no ident. The
                            ' checkbox affects only the departure, destination and alternate
                            ' nodes.
                            wp(UBound(wp)).WindDir = GetInterpolatedWx(gg.Waypoints(Counter).DecLat, gg.Waypoints(Counter).DecLon, 0, False, Nothing, False, False, False).Layers(LayerNum).DirectionT
                            wp(UBound(wp)).WindSpeed = GetInterpolatedWx(gg.Waypoints(Counter).DecLat, gg.Waypoints(Counter).DecLon, 0, False, Nothing, False, False, False).Layers(LayerNum).SpeedKT
                            wp(UBound(wp)).Temp = GetInterpolatedWx(gg.Waypoints(Counter).DecLat, gg.Waypoints(Counter).DecLon, 0, False, Nothing, False, False, False).Layers(LayerNum).Temperature
                        End If
                    Next
                End If
            End If

            'Add Destination
            ReDim Preserve wp(UBound(wp) + 1)
            ' The destination is appended after the waypoints, so it sits at UBound(wp) until an
            ' alternate is added.
            wp(UBound(wp)).ID = gg.Destination.AirportICAO
            wp(UBound(wp)).Lat = gg.Destination.AirportDecimalLat
            wp(UBound(wp)).Lon = gg.Destination.AirportDecimalLon
            ' When checked, the destination's wind and temperature come from Layers(0) with its
            ' ident passed. Otherwise they come from the cruise layer with no ident.
            If chkAverageTotalWindandTemp.Checked Then
                wp(UBound(wp)).WindDir = GetInterpolatedWx(gg.Destination.AirportDecimalLat, gg.Destination.AirportDecimalLon, 0, False, gg.Destination.AirportICAO, False, False, False).Layers(0).DirectionT
                wp(UBound(wp)).WindSpeed = GetInterpolatedWx(gg.Destination.AirportDecimalLat, gg.Destination.AirportDecimalLon, 0, False, gg.Destination.AirportICAO, False, False, False).Layers(0).SpeedKT
                wp(UBound(wp)).Temp = GetInterpolatedWx(gg.Destination.AirportDecimalLat, gg.Destination.AirportDecimalLon, 0, False, gg.Destination.AirportICAO, False, False, False).Layers(0).Temperature
            Else 'Default
                wp(UBound(wp)).WindDir = GetInterpolatedWx(gg.Destination.AirportDecimalLat, gg.Destination.AirportDecimalLon, 0, False, Nothing, False, False, False).Layers(LayerNum).DirectionT
                wp(UBound(wp)).WindSpeed = GetInterpolatedWx(gg.Destination.AirportDecimalLat, gg.Destination.AirportDecimalLon, 0, False, Nothing, False, False, False).Layers(LayerNum).SpeedKT
                wp(UBound(wp)).Temp = GetInterpolatedWx(gg.Destination.AirportDecimalLat, gg.Destination.AirportDecimalLon, 0, False, Nothing, False, False, False).Layers(LayerNum).Temperature
            End If

            'Add Alternate If There Is One
            If gg.Alternate.AirportICAO IsNot Nothing Then
                ' The alternate is always appended last when present. Later exclusions rely on
                ' this, because they test only whether the last node's ID equals the alternate's
                ' ident.
                ReDim Preserve wp(UBound(wp) + 1)
                wp(UBound(wp)).ID = gg.Alternate.AirportICAO
                wp(UBound(wp)).Lat = gg.Alternate.AirportDecimalLat
                wp(UBound(wp)).Lon = gg.Alternate.AirportDecimalLon
                If chkAverageTotalWindandTemp.Checked Then
                    wp(UBound(wp)).WindDir = GetInterpolatedWx(gg.Alternate.AirportDecimalLat, gg.Alternate.AirportDecimalLon, 0, False, gg.Alternate.AirportICAO, False, False, False).Layers(0).DirectionT
                    wp(UBound(wp)).WindSpeed = GetInterpolatedWx(gg.Alternate.AirportDecimalLat, gg.Alternate.AirportDecimalLon, 0, False, gg.Alternate.AirportICAO, False, False, False).Layers(0).SpeedKT
                    wp(UBound(wp)).Temp = GetInterpolatedWx(gg.Alternate.AirportDecimalLat, gg.Alternate.AirportDecimalLon, 0, False, gg.Alternate.AirportICAO, False, False, False).Layers(0).Temperature
                Else 'Default
                    wp(UBound(wp)).WindDir = GetInterpolatedWx(gg.Alternate.AirportDecimalLat, gg.Alternate.AirportDecimalLon, 0, False, Nothing, False, False, False).Layers(LayerNum).DirectionT
                    wp(UBound(wp)).WindSpeed = GetInterpolatedWx(gg.Alternate.AirportDecimalLat, gg.Alternate.AirportDecimalLon, 0, False, Nothing, False, False, False).Layers(LayerNum).SpeedKT
                    wp(UBound(wp)).Temp = GetInterpolatedWx(gg.Alternate.AirportDecimalLat, gg.Alternate.AirportDecimalLon, 0, False, Nothing, False, False, False).Layers(LayerNum).Temperature
                End If
            End If

            'Insert figure in the departure wind
            If chkAverageTotalWindandTemp.Checked Then
                ' The departure wind is filled in now. It is used by the first leg's ground speed,
                ' heading and head-wind calculations in the loop below.
                wp(0).WindDir = GetInterpolatedWx(gg.Departure.AirportDecimalLat, gg.Departure.AirportDecimalLon, 0, False, gg.Departure.AirportICAO, False, False, False).Layers(0).DirectionT
                wp(0).WindSpeed = GetInterpolatedWx(gg.Departure.AirportDecimalLat, gg.Departure.AirportDecimalLon, 0, False, gg.Departure.AirportICAO, False, False, False).Layers(0).SpeedKT
                wp(0).Temp = GetInterpolatedWx(gg.Departure.AirportDecimalLat, gg.Departure.AirportDecimalLon, 0, False, gg.Departure.AirportICAO, False, False, False).Layers(0).Temperature
            Else 'Default
                wp(0).WindDir = GetInterpolatedWx(gg.Departure.AirportDecimalLat, gg.Departure.AirportDecimalLon, 0, False, Nothing, False, False, False).Layers(LayerNum).DirectionT
                wp(0).WindSpeed = GetInterpolatedWx(gg.Departure.AirportDecimalLat, gg.Departure.AirportDecimalLon, 0, False, Nothing, False, False, False).Layers(LayerNum).SpeedKT
                wp(0).Temp = GetInterpolatedWx(gg.Departure.AirportDecimalLat, gg.Departure.AirportDecimalLon, 0, False, Nothing, False, False, False).Layers(LayerNum).Temperature
            End If

            'Calculate Other Data Required For Node List
            Dim TotalHW As Integer = 0, TotalTemp As Single = 0

            ' Works out every leg from node Counter-1 to node Counter. Legs that reach the
            ' alternate are included here and excluded only from the totals.
            For Counter = 1 To UBound(wp)
                ' Distance and true course run from the previous node to this one. Both are stored
                ' as Integers on the node.
                wp(Counter).Dist = Calculate_Distance(wp(Counter - 1).Lat, wp(Counter - 1).Lon, wp(Counter).Lat, wp(Counter).Lon)
                wp(Counter).TrueCourse = Calculate_Bearing(wp(Counter - 1).Lat, wp(Counter - 1).Lon, wp(Counter).Lat, wp(Counter).Lon)
                ' Variation is taken at the node that ends the leg, from the WMM line data held in
                ' ASA_Data.
                wp(Counter).MagVar = MagVarClass.getMagVar(wp(Counter).Lat, wp(Counter).Lon, ASA_Data.WMMObject.LineArray, ASA_Data.ASAAppData)
                ' Magnetic course is true course minus variation, then wrapped into 0 to 359. For
                ' example, 10 minus 15 gives -5, which becomes 355, and 358 minus -4 gives 362,
                ' which becomes 2.
                wp(Counter).MagCourse = CInt(wp(Counter).TrueCourse - wp(Counter).MagVar)

                'Ensure -ve MagCourse converted to +ve
                If wp(Counter).MagCourse < 0 Then wp(Counter).MagCourse += 360
                If wp(Counter).MagCourse > 359 Then wp(Counter).MagCourse -= 360

                ' Every leg first uses the cruise speed as TAS. Legs in the climb or descent get
                ' reduced speeds later if TOC and TOD are calculated.
                Dim TAS As Single = gg.FPSpd
                wp(Counter).TAS = TAS
                ' Ground speed and heading use the wind at the node where the leg starts, which is
                ' the previous node.
                wp(Counter).GS = Calculate_GroundSpeed(wp(Counter).TrueCourse, wp(Counter).TAS, wp(Counter - 1).WindDir, wp(Counter - 1).WindSpeed)
                ' Heading to fly is worked out as a true value and then turned magnetic by
                ' subtracting this node's variation, with the same wrap into 0 to 359.
                wp(Counter).MHTF = CInt(Calculate_HTF(wp(Counter).TrueCourse, wp(Counter).TAS, wp(Counter - 1).WindDir, wp(Counter - 1).WindSpeed) - wp(Counter).MagVar)

                'Ensure -ve MHTF converted to +ve
                If wp(Counter).MHTF < 0 Then wp(Counter).MHTF += 360
                If wp(Counter).MHTF > 359 Then wp(Counter).MHTF -= 360

                'Work out head/tailwind
                Dim CourseBer As Integer, WindBer As Integer, WindDiff As Integer
                Dim WindDiffr As Single, CoursediffR As Single, LWindHWr As Single

                ' The +500 offsets cancel in the difference, so WindDiff is simply the absolute
                ' gap between course and wind direction. The cosine treats gaps such as 30 and 330
                ' alike.
                CourseBer = wp(Counter).TrueCourse + 500
                WindBer = wp(Counter - 1).WindDir + 500
                WindDiff = Math.Abs(CourseBer - WindBer)

                'Convert to radians
                CoursediffR = AvMath.Conversion.LLDecimalToRadians(WindDiff)
                ' The wind speed goes through the same radian conversion and back at 453. The
                ' cosine of the course-to-wind gap sets the sign: a gap of 0 gives a full
                ' headwind, 180 gives a full tailwind as a negative value, and 90 gives about 0.
                WindDiffr = AvMath.Conversion.LLDecimalToRadians(wp(Counter - 1).WindSpeed)

                'Work out head/tailwind
                LWindHWr = CSng(Math.Cos(CoursediffR) * WindDiffr)

                'Convert back to decimal
                Dim WindHW As Single = AvMath.Conversion.LLRadiansToDecimal(LWindHWr)
                ' The along-course wind component is rounded to a whole number.
                wp(Counter).HW = CInt(WindHW)

                ' The leg to the alternate is kept out of the head-wind and temperature sums. The
                ' test is a match on ID, so any node carrying the alternate's ident is excluded.
                Dim IncludeCalc As Boolean = True

                If gg.Alternate.AirportICAO IsNot Nothing Then
                    If wp(Counter).ID = gg.Alternate.AirportICAO Then
                        IncludeCalc = False
                    End If
                End If

                If IncludeCalc = True Then
                    TotalHW += wp(Counter).HW
                    TotalTemp += wp(Counter).Temp
                End If

                ' Minutes equal distance over ground speed times 60, floored. For example, 120 at
                ' 240 gives 30, and 2 at 300 gives 0.4, which floors to 0 and is raised to 1. A
                ' ground speed of 0 makes the quotient infinite or NaN, and CInt then throws into
                ' the Catch.
                wp(Counter).ETE = CInt(Int(wp(Counter).Dist / wp(Counter).GS * 60))
                If wp(Counter).ETE = 0 Then wp(Counter).ETE = 1
            Next

            ' Counter2 becomes the divisor for the Net temperature and Avg head-wind rows. It
            ' equals the number of legs excluding the alternate leg. For example, departure, one
            ' waypoint, destination and alternate give UBound 3 and Counter2 2.
            Dim Counter2 As Integer

            'Exclude Alternate From Average
            Counter2 = UBound(wp)

            If gg.Alternate.AirportICAO IsNot Nothing Then
                If wp(Counter2).ID = gg.Alternate.AirportICAO Then Counter2 -= 1
            End If

            'Exculde Alternate From TOC Calcs
            Dim Counter3 As Integer = UBound(wp)

            ' Counter3 is the index of the last node that is not the alternate. It bounds the TOC
            ' and TOD searches and sets the size of the rebuilt arrays.
            If gg.Alternate.AirportICAO IsNot Nothing Then
                If wp(Counter3).ID = gg.Alternate.AirportICAO Then Counter3 -= 1
            End If

            'TOC/TOD and Ground Speed (average TAS * 0.6) calcs
            Dim SegmentTAS As Integer
            Dim SegmentMinutes As Integer
            Dim ClimbFPM As Integer, DescentFPM As Integer
            Dim TOCptr As Integer, TODptr As Integer
            ' CurrentDistance holds the length of the leg that the TOD splits. The Segment values
            ' are reused first for the climb and then for the descent.
            Dim CurrentDistance As Single, SegmentDistance As Single

            ' Everything up to the end of this If splices TOC and TOD into wp. When the flag is
            ' off, the node list from the main loop is used as it stands.
            If gg.CalcTOCTOD Then

                ClimbFPM = gg.FPClimbRate
                ' The climb speed is 60% of cruise, stored as an Integer, so 300 becomes 180.
                SegmentTAS = gg.FPSpd * 0.6
                ' Minutes to climb equal the planned altitude minus the departure elevation (in
                ' metres, converted to feet), divided by the climb rate. The result is held as an
                ' Integer. For example, 10000 ft from about 1000 ft at 1500 fpm gives 6. A planned
                ' altitude below the field gives a negative value.
                SegmentMinutes = (gg.FPAlt - AvMath.Conversion.MetersToFeet(gg.Departure.AirportElev)) / ClimbFPM

                ' Minutes times knots, divided by 60, give the climb distance in nm. Example: 6 min
                ' at 180 kt gives 1080 / 60 = 18 nm.
                SegmentDistance = SegmentMinutes * SegmentTAS / 60

                'Find start of climb segment (TOC)
                TOCptr = 1
                Dim CD As Single = 0
                ' Accumulates leg distances until the total passes the climb distance. For
                ' example, legs of 10, 15 and 20 against 18 give a total of 25 at node 2, so
                ' TOCptr becomes 2 and CD goes back to 10. If the climb never ends within the
                ' route, TOCptr stays 1 and CD keeps the full total.
                For CounterT = 1 To Counter3
                    CD += wp(CounterT).Dist
                    If CD > SegmentDistance Then
                        TOCptr = CounterT
                        CD -= wp(CounterT).Dist
                        Exit For
                    End If
                Next

                'Create new array with TOC added
                Dim wp2(Counter3 + 1) As NLType

                'Copy nodes before toc start into new array
                For CounterT = 0 To TOCptr - 1
                    ' Nodes before the TOC are copied across. Legs 1 to TOCptr-1 lie entirely in
                    ' the climb, so their TAS drops to the climb speed and their ground speed,
                    ' heading and ETE are recalculated. Node 0 is left as it is.
                    wp2(CounterT) = wp(CounterT)

                    If CounterT > 0 Then
                        wp2(CounterT).TAS = SegmentTAS
                        wp2(CounterT).GS = Calculate_GroundSpeed(wp2(CounterT).TrueCourse, wp2(CounterT).TAS, wp2(CounterT - 1).WindDir, wp2(CounterT - 1).WindSpeed)
                        wp2(CounterT).MHTF = CInt(Calculate_HTF(wp2(CounterT).TrueCourse, wp2(CounterT).TAS, wp2(CounterT - 1).WindDir, wp2(CounterT - 1).WindSpeed) - wp2(CounterT).MagVar)

                        'Ensure -ve MHTF converted to +ve
                        If wp2(CounterT).MHTF < 0 Then wp2(CounterT).MHTF += 360
                        If wp2(CounterT).MHTF > 359 Then wp2(CounterT).MHTF -= 360

                        wp2(CounterT).ETE = CInt(Int(wp2(CounterT).Dist / wp2(CounterT).GS * 60))
                        If wp2(CounterT).ETE < 1 Then wp2(CounterT).ETE = 1
                    End If
                Next

                'Add TOC
                'Make its distance the remaining climb distance from the previous node
                wp2(TOCptr).Dist = SegmentDistance - CD
                ' The TOC leg covers the rest of the climb, which is 8 in the example above, at
                ' climb speed with the previous node's wind. Its ETE is not raised to 1, so a very
                ' short TOC leg can show 0.
                wp2(TOCptr).GS = Calculate_GroundSpeed(wp(TOCptr).TrueCourse, SegmentTAS, wp(TOCptr - 1).WindDir, wp(TOCptr - 1).WindSpeed)
                wp2(TOCptr).ETE = CInt(Int(wp2(TOCptr).Dist / wp2(TOCptr).GS * 60))
                wp2(TOCptr).HW = wp(TOCptr).HW
                wp2(TOCptr).ID = "TOC"

                ' The TOC position is projected from the previous node along the leg's true course
                ' by the remaining climb distance.
                Dim TOCpoint As LLFuncs.LLCoords = Calculate_RNAVCoords(wp(TOCptr - 1).Lat, wp(TOCptr - 1).Lon, SegmentDistance - CD, wp(TOCptr).TrueCourse)
                wp2(TOCptr).Lat = TOCpoint.latitude
                wp2(TOCptr).Lon = TOCpoint.longitude
                wp2(TOCptr).MagCourse = wp(TOCptr).MagCourse
                wp2(TOCptr).TrueCourse = wp(TOCptr).TrueCourse
                wp2(TOCptr).TAS = SegmentTAS
                wp2(TOCptr).MagVar = wp(TOCptr).MagVar
                ' The TOC borrows the wind and temperature of the node it precedes, along with
                ' that leg's course and variation.
                wp2(TOCptr).WindDir = wp(TOCptr).WindDir
                wp2(TOCptr).WindSpeed = wp(TOCptr).WindSpeed
                wp2(TOCptr).Temp = wp(TOCptr).Temp
                wp2(TOCptr).MHTF = CInt(Calculate_HTF(wp2(TOCptr).TrueCourse, wp2(TOCptr).TAS, wp(TOCptr - 1).WindDir, wp(TOCptr - 1).WindSpeed) - wp2(TOCptr).MagVar)

                'Ensure -ve MHTF converted to +ve
                If wp2(TOCptr).MHTF < 0 Then wp2(TOCptr).MHTF += 360
                If wp2(TOCptr).MHTF > 359 Then wp2(TOCptr).MHTF -= 360

                'Copy nodes after toc start into new array
                For CounterT = TOCptr + 1 To UBound(wp2)
                    ' Nodes from the TOC onwards shift up one slot. The loop stops at UBound(wp2),
                    ' which is Counter3 + 1, so it copies only up to wp(Counter3) and leaves the
                    ' alternate out.
                    wp2(CounterT) = wp(CounterT - 1)

                    If CounterT = TOCptr + 1 Then
                        ' The leg after the TOC loses the part already flown to the TOC. In the
                        ' example, 15 minus 8 gives 7. Its ETE is recalculated with the cruise
                        ' ground speed it already carries.
                        wp2(CounterT).Dist = wp2(CounterT).Dist - wp2(CounterT - 1).Dist
                        wp2(CounterT).ETE = CInt(Int(wp2(CounterT).Dist / wp2(CounterT).GS * 60))
                        If wp2(CounterT).ETE < 1 Then wp2(CounterT).ETE = 1
                    End If
                Next

                'Add last waypoint (alternate) if not in array
                If Counter3 <> UBound(wp) Then
                    ReDim Preserve wp2(UBound(wp2) + 1)
                    wp2(UBound(wp2)) = wp(UBound(wp))
                End If

                ' The TOC insertion moved the last non-alternate node up one index. Counter3 is
                ' bumped to point at it again, which keeps the TOD search, the wp3 size and the
                ' check at 658 consistent.
                Counter3 += 1 'Fudgy workaround

                ' From here on, wp is the list with the TOC included. The TOD steps below read
                ' from it.
                wp = wp2

                'Calc TOD point
                DescentFPM = gg.FPDescentRate
                ' Descent uses 66% of cruise speed. The same chain as the climb turns minutes to
                ' descend to destination elevation into SegmentDistance, the descent distance in nm.
                SegmentTAS = gg.FPSpd * 0.66
                ' The descent speed is 66% of cruise, for example 300 becomes 198. The minutes are
                ' worked out from the planned altitude down to the destination elevation at the
                ' descent rate.
                SegmentMinutes = (gg.FPAlt - AvMath.Conversion.MetersToFeet(gg.Destination.AirportElev)) / DescentFPM

                SegmentDistance = SegmentMinutes * SegmentTAS / 60

                'Find start of descent segment (TOD)
                TODptr = 1
                Dim CD2 As Single = 0
                ' Walks backwards from the destination adding each leg distance. For example, legs
                ' of 10, 8, 7 and 20 against 24 give 20 and then 27 at node 3, so TODptr becomes 3
                ' and CD2 is 20. Node 0 has no distance, so reaching it adds nothing.
                For CounterT = Counter3 To 0 Step -1
                    CD2 += wp(CounterT).Dist
                    If CD2 > SegmentDistance Then
                        TODptr = CounterT
                        CD2 -= wp(CounterT).Dist
                        Exit For
                    End If
                Next

                'Create new array with TOD added
                Dim wp3(Counter3 + 1) As NLType

                ' Nodes before the TOD are copied unchanged, since their legs are all flown before
                ' the descent starts.
                For CounterT = 0 To TODptr - 1
                    wp3(CounterT) = wp(CounterT)
                Next

                'Add TOD
                'Make its distance the distance from the previous node
                CurrentDistance = wp(TODptr).Dist
                ' The TOD splits the leg ending at TODptr at the point where descent begins. In
                ' the example, 7 minus (24 minus 20) gives 3 from node 2.
                wp3(TODptr).Dist = CurrentDistance - (SegmentDistance - CD2)
                ' The leg up to the TOD is still flown at full cruise speed, so its ground speed
                ' and heading use gg.FPSpd.
                wp3(TODptr).GS = Calculate_GroundSpeed(wp(TODptr).TrueCourse, gg.FPSpd, wp(TODptr - 1).WindDir, wp(TODptr - 1).WindSpeed)
                wp3(TODptr).ETE = CInt(Int(wp3(TODptr).Dist / wp3(TODptr).GS * 60))
                wp3(TODptr).HW = wp(TODptr).HW
                wp3(TODptr).ID = "TOD"

                Dim TODpoint As LLFuncs.LLCoords = Calculate_RNAVCoords(wp(TODptr - 1).Lat, wp(TODptr - 1).Lon, CurrentDistance - (SegmentDistance - CD2), wp(TODptr).TrueCourse)
                wp3(TODptr).Lat = TODpoint.latitude
                wp3(TODptr).Lon = TODpoint.longitude
                wp3(TODptr).MagCourse = wp(TODptr).MagCourse
                wp3(TODptr).TrueCourse = wp(TODptr).TrueCourse
                wp3(TODptr).TAS = gg.FPSpd
                wp3(TODptr).MagVar = wp(TODptr).MagVar
                ' Unlike the TOC, the TOD takes its wind and temperature from the node before it.
                wp3(TODptr).WindDir = wp(TODptr - 1).WindDir
                wp3(TODptr).WindSpeed = wp(TODptr - 1).WindSpeed
                wp3(TODptr).Temp = wp(TODptr - 1).Temp
                wp3(TODptr).MHTF = CInt(Calculate_HTF(wp3(TODptr).TrueCourse, gg.FPSpd, wp3(TODptr).WindDir, wp3(TODptr).WindSpeed) - wp3(TODptr).MagVar)

                'Ensure -ve MHTF converted to +ve
                If wp3(TODptr).MHTF < 0 Then wp3(TODptr).MHTF += 360
                If wp3(TODptr).MHTF > 359 Then wp3(TODptr).MHTF -= 360

                'Copy nodes after tod start into new array
                For CounterT = TODptr + 1 To UBound(wp3)
                    ' Nodes from the TOD onwards shift up one slot. The first of them gets the
                    ' remaining part of the split leg, which is 4 in the example.
                    wp3(CounterT) = wp(CounterT - 1)

                    If CounterT = TODptr + 1 Then
                        wp3(CounterT).Dist = SegmentDistance - CD2
                    End If

                    ' Every node after the TOD is flown at descent speed. Its ground speed and
                    ' heading use that node's own wind instead of the previous node's.
                    wp3(CounterT).TAS = SegmentTAS
                    wp3(CounterT).GS = Calculate_GroundSpeed(wp3(CounterT).TrueCourse, wp3(CounterT).TAS, wp3(CounterT).WindDir, wp3(CounterT).WindSpeed)
                    wp3(CounterT).MHTF = CInt(Calculate_HTF(wp3(CounterT).TrueCourse, wp3(CounterT).TAS, wp3(CounterT).WindDir, wp3(CounterT).WindSpeed) - wp3(CounterT).MagVar)

                    'Ensure -ve MHTF converted to +ve
                    If wp3(CounterT).MHTF < 0 Then wp3(CounterT).MHTF += 360
                    If wp3(CounterT).MHTF > 359 Then wp3(CounterT).MHTF -= 360

                    ' Descent legs use the same floored-minutes rule and are raised to at least 1.
                    wp3(CounterT).ETE = CInt(Int(wp3(CounterT).Dist / wp3(CounterT).GS * 60))
                    If wp3(CounterT).ETE < 1 Then wp3(CounterT).ETE = 1
                Next

                'Add last waypoint (alternate) if not in array
                If Counter3 <> UBound(wp) Then
                    ReDim Preserve wp3(UBound(wp3) + 1)
                    wp3(UBound(wp3)) = wp(UBound(wp))
                End If

                ' wp now holds departure, climb, TOC, cruise, TOD, descent, destination and, when
                ' set, the alternate.
                wp = wp3

            End If

            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Navigation data retrieved", cNAVDATA, False, True)

            'Add data to table HERE
            ' 1) Clear Existing Rows & Columns

            FP_Route_Data_Grid.SelectAll()
            ' Clearing the selection, columns and rows makes each call rebuild the table from
            ' nothing.
            FP_Route_Data_Grid.ClearSelection()
            FP_Route_Data_Grid.Columns.Clear()
            FP_Route_Data_Grid.Rows.Clear()

            ' There are twelve columns, indexed 0 to 11, each scaled by autoScaleSize. Sorting is
            ' turned off because the row order carries the route, with legs between waypoints.
            FP_Route_Data_Grid.Columns.Add("ID", "ID")
            FP_Route_Data_Grid.Columns(0).Width = 45 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable

            FP_Route_Data_Grid.Columns.Add("WP", "WP")
            FP_Route_Data_Grid.Columns(1).Width = 125 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable

            FP_Route_Data_Grid.Columns.Add("DIS", "DIS")
            FP_Route_Data_Grid.Columns(2).Width = 60 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

            FP_Route_Data_Grid.Columns.Add("TC", "TC")
            FP_Route_Data_Grid.Columns(3).Width = 50 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable

            FP_Route_Data_Grid.Columns.Add("MVAR", "MVAR")
            FP_Route_Data_Grid.Columns(4).Width = 50 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable

            ' WSD and WSS receive wind direction and wind speed; TMP, GS, TAS, MHTF and ETE follow
            ' in the order filled below.
            FP_Route_Data_Grid.Columns.Add("WSD", "WSD")
            FP_Route_Data_Grid.Columns(5).Width = 50 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Columns(5).SortMode = DataGridViewColumnSortMode.NotSortable

            FP_Route_Data_Grid.Columns.Add("WSS", "WSS")
            FP_Route_Data_Grid.Columns(6).Width = 50 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Columns(6).SortMode = DataGridViewColumnSortMode.NotSortable

            FP_Route_Data_Grid.Columns.Add("TMP", "TMP")
            FP_Route_Data_Grid.Columns(7).Width = 50 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Columns(7).SortMode = DataGridViewColumnSortMode.NotSortable

            FP_Route_Data_Grid.Columns.Add("GS", "GS")
            FP_Route_Data_Grid.Columns(8).Width = 50 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Columns(8).SortMode = DataGridViewColumnSortMode.NotSortable

            FP_Route_Data_Grid.Columns.Add("TAS", "TAS")
            FP_Route_Data_Grid.Columns(9).Width = 50 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Columns(9).SortMode = DataGridViewColumnSortMode.NotSortable

            FP_Route_Data_Grid.Columns.Add("MHTF", "MHTF")
            FP_Route_Data_Grid.Columns(10).Width = 50 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Columns(10).SortMode = DataGridViewColumnSortMode.NotSortable

            FP_Route_Data_Grid.Columns.Add("ETE", "ETE")
            FP_Route_Data_Grid.Columns(11).Width = 87 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Columns(11).SortMode = DataGridViewColumnSortMode.NotSortable

            'Set properties for Route Data Grid
            FP_Route_Data_Grid.AllowUserToAddRows = False
            FP_Route_Data_Grid.AllowUserToDeleteRows = False
            FP_Route_Data_Grid.AllowUserToOrderColumns = False
            FP_Route_Data_Grid.AllowUserToResizeColumns = False
            FP_Route_Data_Grid.AllowUserToResizeRows = False
            FP_Route_Data_Grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            FP_Route_Data_Grid.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            FP_Route_Data_Grid.ColumnHeadersHeight = 30 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.MultiSelect = True
            FP_Route_Data_Grid.ColumnHeadersDefaultCellStyle.ForeColor = Color.LightGray
            FP_Route_Data_Grid.ColumnHeadersDefaultCellStyle.Font = New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Bold)
            FP_Route_Data_Grid.RowHeadersVisible = False

            ' Read-only, so the grid only displays the computed plan.
            FP_Route_Data_Grid.ReadOnly = True

            'Create array for empty rows
            Dim row(11) As String
            ' An all-empty row used for the spacer rows below.
            For Counter = 0 To 11
                row(Counter) = String.Empty
            Next

            '' 2) Loop through waypoints and add data to grid

            Dim WindTotal As Integer = 0, TempTotal As Integer = 0
            ' WindTotal sums leg distances for the DIS cell of the Totals row despite its name,
            ' and ETETotal sums minutes for the ETE cell.
            Dim ETETotal As Integer = 0

            ' The alternate is left out here and shown in its own ALT row after the totals.
            Dim j2 As Integer = UBound(wp)

            'Exclude Alternate From Average
            If gg.Alternate.AirportICAO IsNot Nothing Then
                If wp(j2).ID = gg.Alternate.AirportICAO Then j2 -= 1
            End If

            ' Numbers the ordinary waypoints 001, 002 and so on, in the order they appear.
            Dim wp_Count As Integer = 1

            ' One row per node. Node 0 has no inbound leg, so its distance, course, variation,
            ' speed, heading and time cells stay empty.
            For Counter = 0 To j2
                Dim rowStr(11) As String

                'ICAOID
                If wp(Counter).ID = gg.Departure.AirportICAO Then
                    ' Labels are chosen by matching the ID against the departure and destination
                    ' idents, not by position. TOC and TOD get no label, and everything else gets
                    ' the next number.
                    rowStr(0) = "DEP"
                ElseIf wp(Counter).ID = gg.Destination.AirportICAO Then
                    rowStr(0) = "DES"
                ElseIf wp(Counter).ID = "TOC" Or wp(Counter).ID = "TOD" Then
                    rowStr(0) = String.Empty
                Else
                    rowStr(0) = wp_Count.ToString("000")
                    wp_Count += 1
                End If

                'Waypoint
                rowStr(1) = wp(Counter).ID

                'Distance
                If Counter <> 0 Then rowStr(2) = wp(Counter).Dist.ToString("000")
                ' Keeps a final alternate leg out of both totals. The same test guards the ETE sum
                ' at 811.
                If Not (Counter = UBound(wp) And wp(Counter).ID = gg.Alternate.AirportICAO) Then
                    WindTotal += wp(Counter).Dist
                End If

                'True Course
                If Counter <> 0 Then rowStr(3) = wp(Counter).TrueCourse.ToString("000")

                'Magnetic Variation
                If Counter <> 0 Then rowStr(4) = wp(Counter).MagVar.ToString("00.0")

                'Wind Direction
                rowStr(5) = wp(Counter).WindDir.ToString("000")

                'Wind Speed
                rowStr(6) = wp(Counter).WindSpeed.ToString("000")

                'Temperature
                rowStr(7) = wp(Counter).Temp.ToString("00.0")

                'Ground Speed
                If Counter <> 0 Then rowStr(8) = wp(Counter).GS.ToString("000")

                'True Air Speed
                If Counter = 0 Then rowStr(9) = String.Empty Else rowStr(9) = wp(Counter).TAS.ToString("000")

                'Magnetic Heading To Fly
                If Counter <> 0 Then rowStr(10) = wp(Counter).MHTF.ToString("000")

                'Estimated Enroute Time
                If Counter <> 0 Then rowStr(11) = wp(Counter).ETE.ToString("000")
                If Not (Counter = UBound(wp) And wp(Counter).ID = gg.Alternate.AirportICAO) Then
                    ETETotal += wp(Counter).ETE
                End If

                ' Waypoint rows use white text on the lighter background and a fixed scaled
                ' height.
                FP_Route_Data_Grid.Rows.Add(rowStr)
                FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).Height = 15 * ASA_Data.autoScaleSize
                FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
                FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.FromArgb(&HFF, 40, 50, 60)
            Next

            Dim newRow As String()

            ' Moves each leg's figures onto their own row between the two nodes. The upper bound
            ' is read once before the loop starts. For example, rows DEP, A and DES give two
            ' passes, producing DEP, leg, A, leg, DES.
            For Counter = 0 To FP_Route_Data_Grid.Rows.Count - 2
                newRow = New String(11) {}
                ' Each earlier pass inserted one row, so the next unprocessed node is at
                ' Counter*2+1. Node 0 is never read, so its empty cells are never read here.
                newRow(2) = FP_Route_Data_Grid.Rows(Counter * 2 + 1).Cells(2).Value.ToString
                newRow(3) = FP_Route_Data_Grid.Rows(Counter * 2 + 1).Cells(3).Value.ToString
                newRow(4) = FP_Route_Data_Grid.Rows(Counter * 2 + 1).Cells(4).Value.ToString
                newRow(8) = FP_Route_Data_Grid.Rows(Counter * 2 + 1).Cells(8).Value.ToString
                newRow(9) = FP_Route_Data_Grid.Rows(Counter * 2 + 1).Cells(9).Value.ToString
                newRow(10) = FP_Route_Data_Grid.Rows(Counter * 2 + 1).Cells(10).Value.ToString
                newRow(11) = FP_Route_Data_Grid.Rows(Counter * 2 + 1).Cells(11).Value.ToString
                ' The leg columns are cleared in the node row, which keeps only its label, ident,
                ' wind and temperature.
                FP_Route_Data_Grid.Rows(Counter * 2 + 1).Cells(2).Value = String.Empty
                FP_Route_Data_Grid.Rows(Counter * 2 + 1).Cells(3).Value = String.Empty
                FP_Route_Data_Grid.Rows(Counter * 2 + 1).Cells(4).Value = String.Empty
                FP_Route_Data_Grid.Rows(Counter * 2 + 1).Cells(8).Value = String.Empty
                FP_Route_Data_Grid.Rows(Counter * 2 + 1).Cells(9).Value = String.Empty
                FP_Route_Data_Grid.Rows(Counter * 2 + 1).Cells(10).Value = String.Empty
                FP_Route_Data_Grid.Rows(Counter * 2 + 1).Cells(11).Value = String.Empty
                ' The new leg row goes directly above the node it leads to and is drawn in dimmer
                ' colours.
                FP_Route_Data_Grid.Rows.Insert(Counter * 2 + 1, newRow)
                FP_Route_Data_Grid.Rows(Counter * 2 + 1).Height = 15 * ASA_Data.autoScaleSize
                FP_Route_Data_Grid.Rows(Counter * 2 + 1).DefaultCellStyle.ForeColor = Color.LightGray
                FP_Route_Data_Grid.Rows(Counter * 2 + 1).DefaultCellStyle.BackColor = Color.FromArgb(&HFF, 20, 30, 40)
            Next

            'Add Empty Row
            FP_Route_Data_Grid.Rows.Add(row)
            ' Spacer rows use the dim style.
            FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).Height = 15 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.LightGray
            FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.FromArgb(&HFF, 20, 30, 40)

            'Add Overall Total Row
            Dim rowTot(11) As String

            rowTot(0) = String.Empty
            rowTot(1) = "Totals: "
            ' Total distance and total minutes, both formatted to three digits. For example, legs
            ' of 10, 15 and 20 give "045".
            rowTot(2) = WindTotal.ToString("000")
            rowTot(3) = String.Empty
            rowTot(4) = String.Empty
            rowTot(5) = String.Empty
            rowTot(6) = String.Empty
            rowTot(7) = String.Empty
            rowTot(8) = String.Empty
            rowTot(9) = String.Empty
            rowTot(10) = String.Empty
            rowTot(11) = ETETotal.ToString("000")

            FP_Route_Data_Grid.Rows.Add(rowTot)
            FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).Height = 15 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
            FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.FromArgb(&HFF, 40, 50, 60)

            'Make test for NA font colour
            Dim fFont As New FontFamily("Microsoft Sans Serif")
            ' A bold 10-point font applied only to the Totals row.
            Dim style As FontStyle = FontStyle.Bold
            Dim newFont As New Drawing.Font(fFont, 10, style)

            FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.Font = newFont

            'Add Empty Row
            FP_Route_Data_Grid.Rows.Add(row)
            ' Spacer between the Totals row and the alternate or summary rows.
            FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).Height = 15 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.LightGray
            FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.FromArgb(&HFF, 20, 30, 40)

            'Add Alt->Dest
            If gg.Alternate.AirportICAO IsNot Nothing Then

                ' The alternate row shows the last node, which is the leg from the destination to
                ' the alternate as computed in the main loop and carried through any TOC and TOD
                ' rebuild.
                Dim lastRowID As Integer = UBound(wp)

                Dim rowStr2(11) As String
                ' The fixed label "ALT" replaces the numbering used for waypoint rows.
                rowStr2(0) = "ALT"
                rowStr2(1) = wp(lastRowID).ID

                'Distance
                If lastRowID <> 0 Then rowStr2(2) = wp(lastRowID).Dist.ToString("000")
                ' For the alternate this test is always false, so the leg is not added. The Totals
                ' row is already in the grid at this point either way.
                If Not (lastRowID = UBound(wp) And wp(lastRowID).ID = gg.Alternate.AirportICAO) Then
                    WindTotal += wp(lastRowID).Dist
                End If

                'True Course
                If lastRowID <> 0 Then rowStr2(3) = wp(lastRowID).TrueCourse.ToString("000")

                'Magnetic Variation
                If lastRowID <> 0 Then rowStr2(4) = wp(lastRowID).MagVar.ToString("00.0")

                'Wind Direction
                rowStr2(5) = wp(lastRowID).WindDir.ToString("000")

                'Wind Speed
                rowStr2(6) = wp(lastRowID).WindSpeed.ToString("000")

                'Temperature
                rowStr2(7) = wp(lastRowID).Temp.ToString("00.0")

                'Ground Speed
                If lastRowID <> 0 Then rowStr2(8) = wp(lastRowID).GS.ToString("000")

                'True Air Speed
                If lastRowID = 0 Then rowStr2(9) = String.Empty Else rowStr2(9) = gg.FPSpd.ToString("000")

                'Magnetic Heading To Fly
                If lastRowID <> 0 Then rowStr2(10) = wp(lastRowID).MHTF.ToString("000")

                'Estimated Enroute Time
                If lastRowID <> 0 Then rowStr2(11) = wp(lastRowID).ETE.ToString("000")
                If Not (lastRowID = UBound(wp) And wp(lastRowID).ID = gg.Alternate.AirportICAO) Then
                    ETETotal += wp(lastRowID).ETE
                End If

                ' The alternate row uses the bright waypoint style, with its leg data on the same
                ' row.
                FP_Route_Data_Grid.Rows.Add(rowStr2)
                FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).Height = 15 * ASA_Data.autoScaleSize
                FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
                FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.FromArgb(&HFF, 40, 50, 60)

                'Add Empty Row
                FP_Route_Data_Grid.Rows.Add(row)
                FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).Height = 15 * ASA_Data.autoScaleSize
                FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.LightGray
                FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.FromArgb(&HFF, 20, 30, 40)
            End If

            ' Counter2 is decremented again only if the node at that index in the current list is
            ' the alternate.
            If gg.Alternate.AirportICAO IsNot Nothing Then
                If wp(Counter2).ID = gg.Alternate.AirportICAO Then Counter2 -= 1
            End If

            'Add Net row
            rowTot(0) = String.Empty
            ' The Net row shows the component-averaged wind strings, and the average temperature
            ' is TotalTemp over Counter2. For example, 30 over 3 gives "10.0".
            rowTot(1) = "Net: "
            rowTot(2) = String.Empty
            rowTot(3) = String.Empty
            rowTot(4) = String.Empty
            rowTot(5) = FPMagDegS
            rowTot(6) = FPMagDegD
            rowTot(7) = (TotalTemp / Counter2).ToString("00.0")
            rowTot(8) = String.Empty
            rowTot(9) = String.Empty
            rowTot(10) = String.Empty
            rowTot(11) = String.Empty

            'Set properties for Route Data Grid Row (on last blank)
            FP_Route_Data_Grid.Rows.Add(rowTot)
            ' The summary rows are taller, at 20 scaled units.
            FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).Height = 20 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
            FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.FromArgb(&HFF, 20, 30, 40)

            'Average headwind
            rowTot(0) = String.Empty
            rowTot(1) = "Avg: "
            rowTot(2) = String.Empty
            rowTot(3) = String.Empty
            rowTot(4) = String.Empty
            rowTot(5) = String.Empty
            ' Average head wind is TotalHW over Counter2 in three digits. For example, 12, 8 and
            ' -2 give 6, shown as "006". A net tailwind shows with a leading minus.
            rowTot(6) = (TotalHW / Counter2).ToString("000")
            rowTot(7) = String.Empty
            rowTot(8) = String.Empty
            rowTot(9) = String.Empty
            rowTot(10) = String.Empty
            rowTot(11) = String.Empty

            FP_Route_Data_Grid.Rows.Add(rowTot)
            FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).Height = 20 * ASA_Data.autoScaleSize
            FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.White
            FP_Route_Data_Grid.Rows(FP_Route_Data_Grid.Rows.Count - 1).DefaultCellStyle.BackColor = Color.FromArgb(&HFF, 20, 30, 40)

            'Reload met data here
            Public_Flight_Planning_Notes_RichTextBox.Text = Metstr

            ' Restores the cursor once the grid and the notes text are complete.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Me.Update()

        Catch ex As Exception
            ' The Catch restores the cursor, logs the error and shows a modal message. It does not
            ' rethrow, so the caller carries on with whatever the grid holds.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Me.Update()
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Error Processing Route Data", cNAVDATA, False, True)
            Dim oFMUmsg As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
            oFMUmsg.Message = "Error Processing Route Data. Please try again."
            oFMUmsg.Title = "Error"
            oFMUmsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OK
            oFMUmsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.Question
            oFMUmsg.ShowDialog()
        End Try

    End Sub
#End Region

End Class

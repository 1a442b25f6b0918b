' Loads a text flight plan file into a Shared FlightPlan.FPStruct record, which callers then read
' through FlightPlanDataStruct. getFP stores the application path used for logging and calls
' ExtractFP. ExtractFP reads the file line by line and keeps key and value pairs in locals. It
' then passes them to three airport parsers and a route parser, which fill the departure,
' destination, alternate and waypoint parts of the record. Every helper writes into the same
' Shared buffers, so loads must not run at the same time. Any exception during a load is logged
' and leaves the record empty.
Option Strict On
Option Explicit On

''' <summary>
''' Has only Shared members and no instance state, so a call to getFP followed by a read of
''' FlightPlanDataStruct is the whole public use.
''' </summary>
Public Class Fs9FlightPlanLoader
#Region "Declarations"

    ''' <summary>
    ''' All loader state is Shared; the record is cleared at the start of each load, while fields of
    ''' the airport and waypoint buffers that a later load does not set keep values from an earlier one.
    ''' </summary>
    Private Shared strcFP As FlightPlan.FPStruct
    ''' <summary>
    ''' A single waypoint buffer that ParseRouteData fills again for each route line and then stores
    ''' into the record.
    ''' </summary>
    Private Shared strcWP As FlightPlan.Waypoint
    Private Shared strcDeptInfo As FlightPlan.GenericStruct
    Private Shared strcDestInfo As FlightPlan.GenericStruct
    Private Shared strcAltInfo As FlightPlan.GenericStruct
    ''' <summary>
    ''' Kept from the last getFP call so that both catch blocks can pass it to the logger.
    ''' </summary>
    Private Shared _appPath As String

#End Region


    ''' <summary>
    ''' Entry point for a load. The catch here handles errors that escape ExtractFP's own handler,
    ''' such as one raised by the Dir check before its Try begins.
    ''' </summary>
    Public Shared Sub getFP(ByVal FlightPlanName As String, ByVal AppPath As String)
        _appPath = AppPath
        Try
            ExtractFP(FlightPlanName)
        Catch ex As System.Exception

            PeldaTo.HiFi_Logging.LogMessage(_appPath, ex.Message & StringLookup.ao(-797036247), StringLookup.ao(-797036195), False, True)
        End Try
    End Sub


    ''' <summary>
    ''' Collects the recognised keys from the file into locals first, so the order of lines in the
    ''' file does not matter except for route lines. It then builds the record in a fixed order:
    ''' departure, destination, alternate, speed, altitude, rules, then waypoints.
    ''' </summary>
    Private Shared Sub ExtractFP(ByVal FPName As String)
        Dim sOrgIcao As String, sOrgRwy As String, sDestRwy As String
        Dim sOrgAlt As String, sDestAlt As String, sOrgSID As String, sDestSTAR As String
        Dim sCruiseAlt As String, iRouteCount As Integer
        Dim sAlternate As String, sFPRules As String
        ' Stays Nothing when the file has no usable route lines, and ParseRouteData then stores no
        ' waypoints.
        Dim sDepart As String, sArrival As String, saRoutes() As String = Nothing

        sAlternate = Nothing
        sFPRules = Nothing
        sCruiseAlt = Nothing
        sDepart = Nothing
        sArrival = Nothing
        sOrgIcao = Nothing
        sOrgRwy = Nothing
        sDestRwy = Nothing
        sOrgAlt = Nothing
        sDestAlt = Nothing
        sOrgSID = Nothing
        sDestSTAR = Nothing

        ' The reset comes before the existence check, so a missing file or a Nothing name gives an
        ' empty record rather than the previous plan.
        strcFP = New FlightPlan.FPStruct()
        ' Dir returns an empty string when no matching file exists, which ends the load with the
        ' empty record.
        If FPName Is Nothing OrElse Dir(FPName, FileAttribute.Normal) = String.Empty Then Exit Sub

        Try
            ' Start reading flight plan file
            Dim iFP As Integer = FreeFile()
            ' FreeFile supplies an unused file number, and the shared read mode lets the file be
            ' read while another process has it open.
            FileOpen(iFP, FPName, OpenMode.Input, OpenAccess.Read, OpenShare.Shared, -1)

            ' loop through plan file
            Dim strCurrentLine As String = Nothing
            Do While Not EOF(iFP)
                strCurrentLine = LineInput(iFP)
                ' determine if line is valid
                If CBool(strCurrentLine.Length > 1) And CBool(Not strCurrentLine.StartsWith(StringLookup.ao(-797036192))) And Not strCurrentLine.StartsWith(StringLookup.ao(-797036281)) Then

                    ' split currenty line into an array
                    If CBool(InStr(strCurrentLine, StringLookup.ao(-797036165))) Then
                        Dim sa0 As String() = Nothing
                        ' Splits the line on the key separator. Lines without the separator were
                        ' already skipped by the InStr test above.
                        sa0 = Split(strCurrentLine, StringLookup.ao(-797036165))

                        If Not sa0 Is Nothing Then
                            ' Only a line with exactly one separator is used. If a value contains
                            ' the separator itself, the split gives three parts and the whole line
                            ' is ignored.
                            If CBool(UBound(sa0) = 1) Then
                                Dim sVar As String = Trim(sa0(0)), sVal As String = Trim(sa0(1))

                                If CBool((Not sVar Is Nothing) And (Not sVal Is Nothing)) Then
                                    ' Keys are compared in lower case, so key case in the file
                                    ' does not matter. Values keep their case.
                                    Dim s0 As String = sVar.ToLower()
                                    If s0 = StringLookup.ao(-797036173) Then
                                        sCruiseAlt = sVal
                                    ElseIf s0 = StringLookup.ao(-797036145) Then
                                        sOrgIcao = sVal
                                    ElseIf s0 = StringLookup.ao(-797036143) Then
                                        sFPRules = sVal
                                    ElseIf s0 = StringLookup.ao(-797036118) Then
                                        sAlternate = sVal
                                    ElseIf s0 = StringLookup.ao(-797036102) Then
                                        sOrgAlt = sVal
                                    ElseIf s0 = StringLookup.ao(-797036094) Then
                                        sOrgRwy = sVal
                                    ElseIf s0 = StringLookup.ao(-797036073) Then
                                        sOrgSID = sVal
                                    ElseIf s0 = StringLookup.ao(-797036034) Then
                                        sDestSTAR = sVal
                                    ElseIf s0 = StringLookup.ao(-797036539) Then
                                        sDestAlt = sVal
                                    ElseIf s0 = StringLookup.ao(-797036504) Then
                                        sDestRwy = sVal
                                    ElseIf s0 = StringLookup.ao(-797036495) Then
                                        sDepart = sVal
                                    ElseIf s0 = StringLookup.ao(-797036478) Then
                                        sArrival = sVal
                                    ElseIf s0 = StringLookup.ao(-797036439) & CStr(iRouteCount) Then
                                        If iRouteCount = 0 Then
                                            ' The first route creates a one-element array, and
                                            ' each later one grows it by one with Preserve, so
                                            ' entry n always holds route n.
                                            ReDim saRoutes(0)
                                            saRoutes(0) = sVal
                                            iRouteCount += 1
                                        Else
                                            ReDim Preserve saRoutes(iRouteCount)
                                            saRoutes(iRouteCount) = sVal
                                            iRouteCount += 1
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    End If
                End If
            Loop

            Dim faFiles As Integer() = New Integer() {iFP}
            ' FileClose takes an array of file numbers, which is why the single number is wrapped.
            FileClose(faFiles)

            ' handle departure, arrival, routes with on call
            ParseDepSTARData(sOrgRwy, sDestAlt)
            ' Departure uses the text stored in sOrgRwy with sDestAlt as its name, destination
            ' uses sDestSTAR with sDestRwy, and alternate uses sDepart with sArrival. The first
            ' two parsers split their source without a Nothing check. If either line is missing,
            ' the call throws and the catch below empties the record.
            ParseDestinationSIDData(sDestSTAR, sDestRwy)
            ParseAltIcaoData(sDepart, sArrival)

            ' a little cleanup
            strcFP.FPSpd = CInt(StringLookup.ao(-797036423))
            ' CInt of text that is not numeric throws, and the catch empties the whole record.
            strcFP.FPAlt = CInt(sOrgAlt)
            ' IFR is chosen only when the value matches the lookup string exactly, with case
            ' significant because the value is not lowercased. Any other value gives VFR.
            strcFP.FPType = CType(IIf(sFPRules = StringLookup.ao(-797036429), FlightPlan.FPTypes.IFR, FlightPlan.FPTypes.VFR), FlightPlan.FPTypes)

            ' Routes are parsed last, so an error in any route line also discards the airport data
            ' already placed in the record.
            ParseRouteData(saRoutes)
        Catch ex As System.Exception
            ' A failed load leaves an empty record, not part of this plan.
            strcFP = New FlightPlan.FPStruct()
            ' Uses the same message suffix and log call as getFP, so a failure reads the same
            ' whichever handler catches it.
            PeldaTo.HiFi_Logging.LogMessage(_appPath, ex.Message & StringLookup.ao(-797036247), StringLookup.ao(-797036195), False, True)
        End Try
    End Sub


    ''' <summary>
    ''' Fields of the comma list are read by position: ICAO, latitude, longitude and elevation.
    ''' Fields past the fourth are ignored.
    ''' </summary>
    Private Shared Sub ParseDepSTARData(ByVal sSource As String, ByVal strAirportName As String)
        strcDeptInfo.AirportName = strAirportName
        Dim sa As String() = sSource.Split(New [Char]() {","c})

        If Not sa Is Nothing Then
            Dim y As Integer
            Dim strElev As String

            ' parse each element of the departure string
            For y = 0 To sa.Length - 1
                Select Case y
                    Case 0
                        ' ICAO name
                        strcDeptInfo.AirportICAO = sa(y).Trim()
                    Case 1
                        ' waypoint Latitude
                        strcDeptInfo.AirportDMSLat = sa(y).Trim()
                        ' Keeps both the text form of the coordinate and the decimal value from
                        ' convertToDecimal.
                        strcDeptInfo.AirportDecimalLat = AvMath.LLFuncs.convertToDecimal(sa(y).Trim())
                    Case 2
                        ' waypoint longitude
                        strcDeptInfo.AirportDMSLon = sa(y).Trim()
                        strcDeptInfo.AirportDecimalLon = AvMath.LLFuncs.convertToDecimal(sa(y).Trim())
                    Case 3
                        ' elevation
                        strElev = sa(y).Trim()
                        ' Every copy of the prefix is removed and exactly one is put back in
                        ' front. A value that begins with the prefix twice therefore ends up with
                        ' a single leading copy, and a copy inside the value is dropped. The
                        ' second prefix is checked only when the first is absent.
                        If strElev.StartsWith(StringLookup.ao(-797036403)) Then
                            strElev = strElev.Replace(StringLookup.ao(-797036403), String.Empty)
                            strElev = StringLookup.ao(-797036403) & strElev
                        ElseIf strElev.StartsWith(StringLookup.ao(-797036411)) Then
                            strElev = strElev.Replace(StringLookup.ao(-797036411), String.Empty)
                            strElev = StringLookup.ao(-797036411) & strElev
                        End If

                        sa(y) = strElev
                        ' The elevation text goes through FixRegionalDecimal before the Single
                        ' conversion.
                        strcDeptInfo.AirportElev = CSng(IIf(CBool(sa(y) = String.Empty), 0, CSng(AvMath.LLFuncs.FixRegionalDecimal(sa(y).Trim()))))
                End Select
            Next
        End If
        ' Written into the record only after all fields present have been parsed.
        strcFP.Departure = strcDeptInfo
    End Sub


    ''' <summary>
    ''' Follows the same positional layout and elevation handling as the departure parser, but fills
    ''' strcDestInfo and the record's Destination.
    ''' </summary>
    Private Shared Sub ParseDestinationSIDData(ByVal sSource As String, ByVal strAirportName As String)
        strcDestInfo.AirportName = strAirportName

        Dim sa As String() = sSource.Split(New [Char]() {","c})

        If Not sa Is Nothing Then
            Dim y As Integer
            Dim strElev As String


            For y = 0 To sa.Length - 1
                Select Case y
                    Case 0
                        ' ICAO name
                        strcDestInfo.AirportICAO = sa(y).Trim()
                    Case 1
                        ' waypoint Latitude
                        strcDestInfo.AirportDMSLat = sa(y).Trim()
                        strcDestInfo.AirportDecimalLat = AvMath.LLFuncs.convertToDecimal(sa(y).Trim())
                    Case 2
                        ' waypoint longitude
                        strcDestInfo.AirportDMSLon = sa(y).Trim()
                        strcDestInfo.AirportDecimalLon = AvMath.LLFuncs.convertToDecimal(sa(y).Trim())
                    Case 3
                        ' elevation
                        strElev = sa(y).Trim()
                        If strElev.StartsWith(StringLookup.ao(-797036403)) Then
                            strElev = strElev.Replace(StringLookup.ao(-797036403), String.Empty)
                            strElev = StringLookup.ao(-797036403) & strElev
                        ElseIf strElev.StartsWith(StringLookup.ao(-797036411)) Then
                            strElev = strElev.Replace(StringLookup.ao(-797036411), String.Empty)
                            strElev = StringLookup.ao(-797036411) & strElev
                        End If

                        sa(y) = strElev
                        strcDestInfo.AirportElev = CSng(IIf(CBool(sa(y) = String.Empty), 0, CSng(AvMath.LLFuncs.FixRegionalDecimal(sa(y).Trim()))))
                End Select
            Next
        End If
        strcFP.Destination = strcDestInfo
    End Sub

    ''' <summary>
    ''' Same positional layout as the departure parser, applied to the alternate.
    ''' </summary>
    Private Shared Sub ParseAltIcaoData(ByVal sSource As String, ByVal strAirportName As String)
        ' With no alternate line, strcFP.Alternate is not touched and keeps the empty value set
        ' at the start of the load.
        If Not sSource Is Nothing Then
            strcAltInfo.AirportName = strAirportName

            Dim sa As String() = sSource.Split(New [Char]() {","c})

            If Not sa Is Nothing Then
                Dim y As Integer
                Dim strElev As String

                For y = 0 To sa.Length - 1
                    Select Case y
                        Case 0
                            ' ICAO name
                            strcAltInfo.AirportICAO = sa(y).Trim()
                        Case 1
                            ' waypoint Latitude
                            strcAltInfo.AirportDMSLat = sa(y).Trim()
                            strcAltInfo.AirportDecimalLat = AvMath.LLFuncs.convertToDecimal(sa(y).Trim())
                        Case 2
                            ' waypoint longitude
                            strcAltInfo.AirportDMSLon = sa(y).Trim()
                            strcAltInfo.AirportDecimalLon = AvMath.LLFuncs.convertToDecimal(sa(y).Trim())
                        Case 3
                            ' elevation
                            strElev = sa(y).Trim()
                            If strElev.StartsWith(StringLookup.ao(-797036403)) Then
                                strElev = strElev.Replace(StringLookup.ao(-797036403), String.Empty)
                                strElev = StringLookup.ao(-797036403) & strElev
                            ElseIf strElev.StartsWith(StringLookup.ao(-797036411)) Then
                                strElev = strElev.Replace(StringLookup.ao(-797036411), String.Empty)
                                strElev = StringLookup.ao(-797036411) & strElev
                            End If

                            sa(y) = strElev
                            strcAltInfo.AirportElev = CSng(IIf(CBool(sa(y) = String.Empty), 0, CSng(AvMath.LLFuncs.FixRegionalDecimal(sa(y).Trim()))))
                    End Select
                Next
            End If
            strcFP.Alternate = strcAltInfo
        End If
    End Sub

    ''' <summary>
    ''' Turns each route string into one waypoint, in route number order, so waypoint n comes from
    ''' route line n.
    ''' </summary>
    Private Shared Sub ParseRouteData(ByVal sSource As String())
        If Not sSource Is Nothing Then
            Dim n, x As Integer, s As String()
            Dim strElev As String

            For n = 0 To sSource.Length - 1
                ' create new waypoint(s) in FP struct
                If n = 0 Then
                    ' The first waypoint resets the array, so waypoints from an earlier load are
                    ' dropped; later ones grow it by one with Preserve. With no route lines no
                    ' waypoints are stored.
                    ReDim strcFP.Waypoints(0)
                Else
                    ReDim Preserve strcFP.Waypoints(n)
                End If

                ' A line with six fields uses the first layout below. Any other field count uses
                ' the shifted layout.
                s = sSource(n).Split(New [Char]() {","c})

                If Not s Is Nothing Then
                    x = s.Length
                    ' Six fields are read as ICAO, type, latitude, longitude, elevation, airway.
                    ' Any other count uses the same fields shifted to indices 3 to 8, so a line
                    ' with fewer than nine fields throws, the error is logged by ExtractFP, and
                    ' the load gives an empty record.
                    Select Case x

                        Case 6
                            ' Every waypoint from the file is marked Enroute, whatever its type
                            ' code.
                            strcWP.wpRouteType = FlightPlan.WPRouteTypes.Enroute
                            strcWP.ICAO = s(0).Trim()
                            ' The type code is upper-cased and trimmed before matching, so its
                            ' case in the file does not matter. An unrecognised code falls to
                            ' User, the same as the explicit user code.
                            Select Case s(1).ToUpper().Trim()
                                Case StringLookup.ao(-797036387)
                                    strcWP.wpType = FlightPlan.WPTypes.Airport
                                Case StringLookup.ao(-797036395)
                                    strcWP.wpType = FlightPlan.WPTypes.Intersection
                                Case StringLookup.ao(-797036371)
                                    strcWP.wpType = FlightPlan.WPTypes.VOR
                                Case StringLookup.ao(-797036379)
                                    strcWP.wpType = FlightPlan.WPTypes.NDB
                                Case StringLookup.ao(-797036355)
                                    strcWP.wpType = FlightPlan.WPTypes.User
                                Case Else
                                    strcWP.wpType = FlightPlan.WPTypes.User
                            End Select

                            strcWP.Lat = s(2).Trim()
                            strcWP.DecLat = AvMath.LLFuncs.convertToDecimal(s(2).Trim())

                            strcWP.Lon = s(3).Trim()
                            strcWP.DecLon = AvMath.LLFuncs.convertToDecimal(s(3).Trim())

                            strElev = s(4).Trim()
                            If strElev.StartsWith(StringLookup.ao(-797036403)) Then
                                strElev = strElev.Replace(StringLookup.ao(-797036403), String.Empty)
                                strElev = StringLookup.ao(-797036403) & strElev
                            ElseIf strElev.StartsWith(StringLookup.ao(-797036411)) Then
                                strElev = strElev.Replace(StringLookup.ao(-797036411), String.Empty)
                                strElev = StringLookup.ao(-797036411) & strElev
                            End If

                            s(4) = strElev
                            ' Elevation passes through the same prefix handling and
                            ' FixRegionalDecimal conversion as the airport elevations.
                            strcWP.wpElev = CSng(IIf(CBool(s(4) = String.Empty), 0, CSng(AvMath.LLFuncs.FixRegionalDecimal(s(4).Trim()))))
                            strcWP.wpAirway = s(5).Trim()

                        ' In this layout the first three fields of the line are not read at all.
                        Case Else
                            strcWP.wpRouteType = FlightPlan.WPRouteTypes.Enroute
                            strcWP.ICAO = s(3).Trim()
                            Select Case s(4).ToUpper().Trim()
                                Case StringLookup.ao(-797036387)
                                    strcWP.wpType = FlightPlan.WPTypes.Airport
                                Case StringLookup.ao(-797036395)
                                    strcWP.wpType = FlightPlan.WPTypes.Intersection
                                Case StringLookup.ao(-797036371)
                                    strcWP.wpType = FlightPlan.WPTypes.VOR
                                Case StringLookup.ao(-797036379)
                                    strcWP.wpType = FlightPlan.WPTypes.NDB
                                Case StringLookup.ao(-797036355)
                                    strcWP.wpType = FlightPlan.WPTypes.User
                                Case Else
                                    strcWP.wpType = FlightPlan.WPTypes.User
                            End Select

                            strcWP.Lat = s(5).Trim()
                            strcWP.DecLat = AvMath.LLFuncs.convertToDecimal(s(5).Trim())

                            strcWP.Lon = s(6).Trim()
                            strcWP.DecLon = AvMath.LLFuncs.convertToDecimal(s(6).Trim())

                            strElev = s(7).Trim()
                            If strElev.StartsWith(StringLookup.ao(-797036403)) Then
                                strElev = strElev.Replace(StringLookup.ao(-797036403), String.Empty)
                                strElev = StringLookup.ao(-797036403) & strElev
                            ElseIf strElev.StartsWith(StringLookup.ao(-797036411)) Then
                                strElev = strElev.Replace(StringLookup.ao(-797036411), String.Empty)
                                strElev = StringLookup.ao(-797036411) & strElev
                            End If

                            s(7) = strElev
                            strcWP.wpElev = CSng(IIf(CBool(s(7) = String.Empty), 0, CSng(AvMath.LLFuncs.FixRegionalDecimal(s(7).Trim()))))
                            strcWP.wpAirway = s(8).Trim()
                    End Select
                    s = Nothing
                End If

                ' Both layouts set every field the loop writes, so nothing from the previous route
                ' line carries over in those fields before the buffer is stored.
                strcFP.Waypoints(n) = strcWP
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the record as Object, so callers must cast it back to FlightPlan.FPStruct; it
    ''' reflects the most recent load, and is empty when that load failed.
    ''' </summary>
    Public Shared ReadOnly Property FlightPlanDataStruct() As Object
        Get
            ' Holds whatever the last load produced, including the empty record after a missing
            ' file or a failure.
            Return strcFP
        End Get
    End Property

End Class

' Loads a flight simulator flight plan file into one shared FlightPlan.FPStruct record that
' callers read through FlightPlanDataStruct. getFP stores the log path and calls
' processFlightPlan. processFlightPlan first has readFSXFP decide whether to parse the original
' file or a rewritten copy. It then parses the file into a DataSet and fills the departure,
' destination, waypoint and alternate records, in that order, through the shared fields. The
' alternate must come last because it is appended to the waypoint array built just before it.
Imports System.Data
Imports System.Globalization
Imports PeldaTo.HiFi_Logging
Imports AvMath.LLFuncs

Public Class FSXFP

#Region " Private Constants / Variables "
    ''' <summary>
    ''' This is one record shared by all callers. Each getFP call overwrites it, and a failed call
    ''' leaves it empty.
    ''' </summary>
    Private Shared pFlightPlan As FlightPlan.FPStruct  ' this is the structure that holds the flight plan data
    ''' <summary>
    ''' A scratch record that is filled for each route waypoint, and for the alternate, before being
    ''' stored in pFlightPlan.Waypoints.
    ''' </summary>
    Private Shared pWaypoint As FlightPlan.Waypoint    ' this is the structure that holds the waypoint data
    ''' <summary>
    ''' pDepart, pDest and pAlt are each filled in two steps, names from the table row and then
    ''' coordinates from the LLA string, before being copied into pFlightPlan.
    ''' </summary>
    Private Shared pDepart As FlightPlan.GenericStruct ' structure to hold the departure airport data for the flight plan
    Private Shared pDest As FlightPlan.GenericStruct   ' structure to hold the destination airport data for the flight plan
    Private Shared pAlt As FlightPlan.GenericStruct    ' structure to hold the alternate airport data for the flight plan
    ''' <summary>
    ''' Set at the start of each getFP call and read by the log call in processFlightPlan, so getFP
    ''' must run before processFlightPlan.
    ''' </summary>
    Private Shared AppPath As String                   ' hold a local copy of the request application path to write the log messages
#End Region

#Region " Public Properties "
    '*******************************************************
    '* Returns the FPStruct structure to the application
    '*******************************************************
    Public Shared ReadOnly Property FlightPlanDataStruct()
        Get
            ' Returns whatever the last getFP call left: the loaded plan, or an empty record if
            ' that load threw.
            Return pFlightPlan
        End Get
    End Property
#End Region

#Region " Public Subs / Functions "
    ''' <summary>
    ''' Errors are logged and not rethrown; a failed load leaves the record empty.
    ''' </summary>
    Public Shared Sub getFP(ByVal FlightPlanName As String, ByVal AppPath As String)
        Try
            ' The parameter has the same name as the shared field, so the class-qualified name is
            ' needed to assign the field.
            FSXFP.AppPath = AppPath
            ' Exceptions from reading, parsing or table lookups surface here, for example a
            ' missing column, or an LLA string with fewer than three comma fields.
            processFlightPlan(FlightPlanName)

            'Once we get here, we have successfully loaded the flightplan.... 
        Catch ex As Exception
            'Handle the exception and log the error
            ' A failed load leaves an empty record, not part of this plan or the previous one.
            pFlightPlan = New FlightPlan.FPStruct()
            ' The method name is appended to the message so the log shows where the failure was
            ' caught.
            LogMessage(FSXFP.AppPath, ex.Message() & " -> getFP()", "FlightSimConnect", False, True)
        End Try
    End Sub
#End Region

#Region " Private Subs / Functions "
    '***************************************
    '* Open an FSX flightplan file
    '***************************************
    Private Shared Function readFSXFP(ByVal FlightPlanName As String) As String
        ' Any exception returns the caller's path unchanged, so processFlightPlan still parses the
        ' unmodified file.
        Try
            Dim fplan As Boolean = False
            Dim fileinarray As New System.Collections.Generic.List(Of String)
            Dim n As Integer, append As Boolean, curICAO As String = Nothing, outPut As String, appendout As New System.Collections.Generic.List(Of String)
            ' The whole file is read into memory and its handle closed before the output file is
            ' opened.
            n = FreeFile()
            FileOpen(n, FlightPlanName, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            Do While EOF(n) = False
                fileinarray.Add(LineInput(n))
            Loop
            FileClose(n)

            For Each curline In fileinarray
                ' A departure line makes its ICAO pending: the text after the first "ID=", minus
                ' its last two characters.
                If curline.Contains("<Departure") Then
                    curICAO = curline.Substring(curline.IndexOf("ID=") + 3)
                    curICAO = curICAO.Substring(0, curICAO.Length - 2)
                End If
                ' A "<Waypoint " line means the current block already holds a waypoint element, so
                ' its closing tag triggers no insertion.
                If curline.Contains("<Waypoint ") Then
                    append = True
                End If
                ' The pending ICAO and the flag are cleared at every closing tag, so only the
                ' first "</ATCWaypoint>" after a departure line can insert anything.
                If curline.Contains("</ATCWaypoint>") And curICAO IsNot Nothing Then
                    If append = False Then
                        appendout.Add("        <Comment />")
                        appendout.Add("    <ATCWaypoint id=" & Chr(34) & curICAO & Chr(34) & ">")
                        appendout.Add("    </ATCWaypoint>")
                        fplan = True
                    End If
                    curICAO = Nothing
                    append = False
                End If
                appendout.Add(curline)
            Next

            'Write new file to disk 
            outPut = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\StripProperties.pln"
            n = FreeFile()
            FileOpen(n, outPut, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
            For Each str As String In appendout
                PrintLine(n, str)
            Next

            FileClose(n)
            fileinarray = Nothing
            appendout = Nothing
            If fplan = True Then
                Return outPut
            Else
                Return FlightPlanName
            End If
        Catch
            Return FlightPlanName
        End Try
    End Function

    Private Shared Sub processFlightPlan(ByVal FlightPlanName As String)

        ' The DataSet infers its tables from the XML element nesting, and the fixed table indices
        ' used below depend on that order.
        Dim fpDataFile As New DataSet("FlightPlanFile")

        ' Load data into DataSet  
        Dim readerSettings As New System.Xml.XmlReaderSettings()
        ' With DTDs ignored and no resolver, the reader fetches no external DTD or entity.
        readerSettings.DtdProcessing = System.Xml.DtdProcessing.Ignore
        readerSettings.XmlResolver = Nothing
        Using fpReader As System.Xml.XmlReader = System.Xml.XmlReader.Create(readFSXFP(FlightPlanName), readerSettings)
            fpDataFile.ReadXml(fpReader)
        End Using

        LogMessage(FSXFP.AppPath, "Flight Plan has been set for FSX reading.  Opening generic airplane files.", "FlightSimConnect", False, True)

        ' Get the departure data set
        Dim tmpDepDS As DataTable = fpDataFile.Tables(1)

        Dim testDepString As String
        Dim TDSplit() As String

        ' Row 0 of table 1 supplies the departure, destination, alternate, plan type and cruise
        ' altitude.
        getDepartDBData(tmpDepDS)

        testDepString = tmpDepDS.Rows(0).Item("DepartLLA")

        ' "DepartLLA" is split on commas into latitude, longitude and elevation, and
        ' getDepartFPData needs at least three fields.
        TDSplit = Split(Trim(testDepString), ",")
        getDepartFPData(TDSplit)

        ' Set the structure
        pFlightPlan.Departure = pDepart

        ' Get the Destination data

        Dim testDestString As String
        Dim TDESplit() As String

        ' The destination comes from the same row as the departure.
        getDestDBData(tmpDepDS)

        testDestString = tmpDepDS.Rows(0).Item("DestinationLLA")
        TDESplit = Split(Trim(testDestString), ",")
        getDestFPData(TDESplit)

        ' Set the structure
        pFlightPlan.Destination = pDest

        ' Get the Waypoint data 
        Dim tmpWaypointNames As DataTable = fpDataFile.Tables(3)
        Dim tmpDBWaypointRecs As DataTable = fpDataFile.Tables(4)

        ' The waypoints must be built before the alternate, because getAlternateFPData appends the
        ' alternate to this array.
        getWaypointsDBData(tmpWaypointNames, tmpDBWaypointRecs)

        ' Get the alternate data set
        Dim tmpAltDS As DataTable = fpDataFile.Tables(1)

        getAlternateDBData(tmpAltDS)

        ' Set the structure
        pFlightPlan.Alternate = pAlt

        ' Get the flight plan type
        If tmpDepDS.Rows(0).Item("FPType") = "CON" Then
            pFlightPlan.FPType = FlightPlan.FPTypes.VFR
        Else
            pFlightPlan.FPType = FlightPlan.FPTypes.IFR
        End If

        ' Get the flight plan Altitude
        pFlightPlan.FPAlt = tmpDepDS.Rows(0).Item("CruiseAlt")

    End Sub

    Private Shared Sub getDepartDBData(ByVal DepData As DataTable)
        ' Only row 0 is read, and any further rows are ignored.
        pDepart.AirportICAO = DepData.Rows(0).Item("DepartAirport_ID")
        pDepart.AirportName = DepData.Rows(0).Item("DepartAirportName")
    End Sub

    Private Shared Sub getDepartFPData(ByVal LLData() As String)
        ' Each coordinate is kept both as its trimmed text and as the decimal value from
        ' convertToDecimal.
        pDepart.AirportDMSLat = Trim(LLData(0))
        pDepart.AirportDecimalLat = convertToDecimal(Trim(LLData(0)))
        pDepart.AirportDMSLon = Trim(LLData(1))
        pDepart.AirportDecimalLon = convertToDecimal(Trim(LLData(1)))
        ' An empty third field gives elevation 0. A missing third field throws on the index, and
        ' getFP catches that.
        If LLData(2) IsNot Nothing And LLData(2) <> String.Empty Then
            pDepart.AirportElev = FixRegionalDecimal(LLData(2))
        Else
            pDepart.AirportElev = 0
        End If
    End Sub

    Private Shared Sub getDestDBData(ByVal DestData As DataTable)
        pDest.AirportICAO = DestData.Rows(0).Item("DestAirport_ID")
        pDest.AirportName = DestData.Rows(0).Item("DestAirportName")
    End Sub

    Private Shared Sub getDestFPData(ByVal LLData() As String)
        ' Follows the same field order and elevation rule as getDepartFPData.
        pDest.AirportDMSLat = Trim(LLData(0))
        pDest.AirportDecimalLat = convertToDecimal(Trim(LLData(0)))
        pDest.AirportDMSLon = Trim(LLData(1))
        pDest.AirportDecimalLon = convertToDecimal(Trim(LLData(1)))
        If LLData(2) IsNot Nothing And LLData(2) <> String.Empty Then
            pDest.AirportElev = FixRegionalDecimal(LLData(2))
        Else
            pDest.AirportElev = 0
        End If
    End Sub

    Private Shared Sub getAlternateDBData(ByVal AltData As DataTable)
        Try
            ' A DBNull ID, or any exception such as a missing column, clears pAlt and skips
            ' getAlternateFPData, so no alternate waypoint is appended. Assigning Nothing sets
            ' numeric fields to zero.
            If Not IsDBNull((AltData.Rows(0).Item("AltAirport_ID"))) Then
                pAlt.AirportICAO = AltData.Rows(0).Item("AltAirport_ID")
                pAlt.AirportName = AltData.Rows(0).Item("AltAirportName")
                Dim tmpLL() As String = Split(Trim(AltData.Rows(0).Item("AltLLA")), ",")
                getAlternateFPData(tmpLL)
            Else
                pAlt.AirportICAO = Nothing
                pAlt.AirportName = Nothing
                pAlt.AirportDMSLat = Nothing
                pAlt.AirportDecimalLat = Nothing
                pAlt.AirportDMSLon = Nothing
                pAlt.AirportDecimalLon = Nothing
                pAlt.AirportElev = Nothing
            End If
        Catch ex As Exception
            pAlt.AirportICAO = Nothing
            pAlt.AirportName = Nothing
            pAlt.AirportDMSLat = Nothing
            pAlt.AirportDecimalLat = Nothing
            pAlt.AirportDMSLon = Nothing
            pAlt.AirportDecimalLon = Nothing
            pAlt.AirportElev = Nothing
        End Try
    End Sub

    Private Shared Sub getAlternateFPData(ByVal LLData() As String)
        ' Any exception before the append below, such as a bad elevation, propagates to
        ' getAlternateDBData's catch, which clears pAlt.
        pAlt.AirportDMSLat = Trim(LLData(0))
        pAlt.AirportDecimalLat = convertToDecimal(Trim(LLData(0)))
        pAlt.AirportDMSLon = Trim(LLData(1))
        pAlt.AirportDecimalLon = convertToDecimal(Trim(LLData(1)))
        If LLData(2) IsNot Nothing And LLData(2) <> String.Empty Then
            pAlt.AirportElev = FixRegionalDecimal(LLData(2))
        Else
            pAlt.AirportElev = 0
        End If

        'Add alternate to end of waypoints array
        Try
            ' When Waypoints is Nothing the alternate is not appended. Example: with 5 waypoints
            ' UBound gives 4, n becomes 5, and the array grows to 6 elements with the alternate at
            ' index 5.
            If pFlightPlan.Waypoints IsNot Nothing Then
                Dim n As Integer = UBound(pFlightPlan.Waypoints, 1)
                n += 1
                ReDim Preserve pFlightPlan.Waypoints(n)
                pWaypoint.wpType = FlightPlan.WPTypes.Airport
                pWaypoint.wpRouteType = FlightPlan.WPRouteTypes.Alternate
                pWaypoint.ICAO = pAlt.AirportICAO
                pWaypoint.Lat = pAlt.AirportDMSLat
                pWaypoint.DecLat = pAlt.AirportDecimalLat
                pWaypoint.Lon = pAlt.AirportDMSLon
                pWaypoint.DecLon = pAlt.AirportDecimalLon
                pWaypoint.wpElev = pAlt.AirportElev
                pFlightPlan.Waypoints(n) = pWaypoint
            End If
        Catch ex As Exception
            ' If the append fails, the array is cut to one slot, which drops every route waypoint
            ' and leaves only the alternate.
            ReDim Preserve pFlightPlan.Waypoints(0)
            pWaypoint.wpType = FlightPlan.WPTypes.Airport
            pWaypoint.wpRouteType = FlightPlan.WPRouteTypes.Alternate
            pWaypoint.ICAO = pAlt.AirportICAO
            pWaypoint.Lat = pAlt.AirportDMSLat
            pWaypoint.DecLat = pAlt.AirportDecimalLat
            pWaypoint.Lon = pAlt.AirportDMSLon
            pWaypoint.DecLon = pAlt.AirportDecimalLon
            pWaypoint.wpElev = pAlt.AirportElev
            pFlightPlan.Waypoints(0) = pWaypoint
        End Try

    End Sub
    ''' <summary>
    ''' Rows in WayptArray and dbArray are paired by index, so dbArray needs at least as many rows
    ''' as WayptArray.
    ''' </summary>
    Private Shared Sub getWaypointsDBData(ByVal WayptArray As DataTable, ByVal dbArray As DataTable)
        Dim i As Integer
        Dim tmpLLA() As String, str As String, numberSeparator As String, appendlla As String()

        For i = 0 To WayptArray.Rows.Count - 1
            ' Any NameType outside the listed values becomes User, the same as "USR".
            Select Case WayptArray.Rows(i).Item("NameType")
                Case "AIRPORT"
                    pWaypoint.wpType = FlightPlan.WPTypes.Airport
                Case "VOR"
                    pWaypoint.wpType = FlightPlan.WPTypes.VOR
                Case "NDB"
                    pWaypoint.wpType = FlightPlan.WPTypes.NDB
                Case "INT"
                    pWaypoint.wpType = FlightPlan.WPTypes.Intersection
                Case "USR"
                    pWaypoint.wpType = FlightPlan.WPTypes.User
                Case Else
                    pWaypoint.wpType = FlightPlan.WPTypes.User
            End Select
            ' Example: with 5 rows, row 0 is Departure, row 4 is Destination and rows 1 to 3 are
            ' Enroute. With a single row, Case 0 is tested first, so that row is Departure.
            Select Case i
                ' If this is the first record, set is as departure.
                Case 0
                    pWaypoint.wpRouteType = FlightPlan.WPRouteTypes.Departure
                    ' If this is the last record, set as destination
                Case WayptArray.Rows.Count - 1
                    pWaypoint.wpRouteType = FlightPlan.WPRouteTypes.Destination
                Case Else
                    pWaypoint.wpRouteType = FlightPlan.WPRouteTypes.Enroute
            End Select

            Try
                ' A missing FP_ARWY column throws and is caught, giving the same Nothing airway as
                ' a DBNull value.
                If Not IsDBNull((WayptArray.Rows(i).Item("FP_ARWY"))) Then
                    pWaypoint.wpAirway = WayptArray.Rows(i).Item("FP_ARWY")
                Else
                    pWaypoint.wpAirway = Nothing
                End If
            Catch ex As Exception
                pWaypoint.wpAirway = Nothing
            End Try

            pWaypoint.ICAO = dbArray.Rows(i).Item("ICAO")

            str = Trim(WayptArray.Rows(i).Item("FP_WPLLA"))

            Dim nfi As NumberFormatInfo
            ' Passing True uses the user's overridden regional settings, so the separator follows
            ' the machine's configuration.
            nfi = New CultureInfo(CultureInfo.CurrentCulture.Name, True).NumberFormat
            numberSeparator = nfi.NumberDecimalSeparator

            tmpLLA = Split(str, ",")
            ' Four fields mean each coordinate's decimal comma also split it. Example:
            ' "12,34,56,78" with separator "." rebuilds latitude "12.34" and longitude "56.78".
            If tmpLLA.Length = 4 Then
                appendlla = New String(1) {}
                appendlla(0) = tmpLLA(0) & numberSeparator & tmpLLA(1)
                appendlla(1) = tmpLLA(2) & numberSeparator & tmpLLA(3)
                tmpLLA = appendlla
                appendlla = Nothing
            End If

            ' Only latitude and longitude are read for route waypoints, and no elevation is taken
            ' here.
            pWaypoint.Lat = tmpLLA(0)
            pWaypoint.DecLat = convertToDecimal(tmpLLA(0))

            pWaypoint.Lon = tmpLLA(1)
            pWaypoint.DecLon = convertToDecimal(tmpLLA(1))

            ' Growing the array by one slot per row leaves it with i+1 elements after row i. With
            ' zero rows the loop never runs and Waypoints keeps its earlier contents.
            ReDim Preserve pFlightPlan.Waypoints(i)
            pFlightPlan.Waypoints(i) = pWaypoint
            tmpLLA = Nothing
        Next
    End Sub
#End Region

End Class

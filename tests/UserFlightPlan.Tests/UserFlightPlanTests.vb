Imports System.IO
Imports System.Reflection
Imports User_FlightPlan
Imports WorldData

Public Class UserFlightPlanTests
    Implements IDisposable

    Private ReadOnly tmp As String = Path.Combine(Path.GetTempPath(), "ufp_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(tmp)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(tmp, True)
    End Sub

    ''' <summary>
    ''' Reads a non-public instance property of the form by name, such as a control field exposed as
    ''' a property, and casts it to T.
    ''' </summary>
    Private Shared Function Ctl(Of T)(form As Main_UI, name As String) As T
        Return CType(GetType(Main_UI).GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form), T)
    End Function

    ''' <summary>
    ''' Calls a non-public event handler directly, with Nothing as sender and EventArgs.Empty, much
    ''' as the button's Click would.
    ''' </summary>
    Private Shared Sub Click(form As Main_UI, handler As String)
        GetType(Main_UI).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {Nothing, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub ImportSamplePlanGivesDepartureDestinationAndWaypoints()
        ' The second argument is a folder path given with a trailing separator, as in every import
        ' call in this file.
        Dim plan = FlightPlan.importFlightPlan(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SamplePlan.pln"), tmp & Path.DirectorySeparatorChar)

        Assert.Equal("KSEA", plan.Departure.AirportICAO)
        Assert.Equal("Seattle-Tacoma Intl", plan.Departure.AirportName)
        ' The latitude is kept as degrees, minutes and seconds text with two decimal places of
        ' seconds, beside its decimal value.
        Assert.Equal("N47° 26' 57.00""", plan.Departure.AirportDMSLat)
        ' The last argument is the precision: the values are compared to two decimal places.
        Assert.Equal(47.43F, plan.Departure.AirportDecimalLat, 2)
        Assert.Equal(-122.3F, plan.Departure.AirportDecimalLon, 2)
        Assert.Equal(433.0F, plan.Departure.AirportElev)
        Assert.Equal("KPDX", plan.Destination.AirportICAO)
        Assert.Equal("KSLE", plan.Alternate.AirportICAO)
        Assert.Equal(FlightPlan.FPTypes.IFR, plan.FPType)
        Assert.Equal(9000, plan.FPAlt)
        ' The route's waypoints in order, then the alternate appended after them.
        Assert.Equal({"KSEA", "OLM", "KPDX", "KSLE"}, plan.Waypoints.Select(Function(w) w.ICAO).ToArray())
        ' The route types follow the same order as the identifiers above, with the alternate last.
        Assert.Equal({FlightPlan.WPRouteTypes.Departure, FlightPlan.WPRouteTypes.Enroute, FlightPlan.WPRouteTypes.Destination, FlightPlan.WPRouteTypes.Alternate},
                     plan.Waypoints.Select(Function(w) w.wpRouteType).ToArray())
        Assert.Equal(FlightPlan.WPTypes.VOR, plan.Waypoints(1).wpType)
        Assert.Equal("V23", plan.Waypoints(1).wpAirway)
        Assert.Equal("W122° 54' 08.00""", plan.Waypoints(1).Lon)
        ' The import also fills the shared FlightPlan.FlightPlanData, which other code reads after
        ' the call.
        Assert.Equal(plan.Destination.AirportICAO, FlightPlan.FlightPlanData.Destination.AirportICAO)
    End Sub

    <Fact>
    Public Sub ImportedBeaconWaypointStaysABeacon()
        Dim plan As String = Path.Combine(tmp, "Beacon.pln")
        ' The copy differs from the sample only in the NameType of its VOR waypoint, so waypoint 1
        ' must come out as NDB.
        File.WriteAllText(plan, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SamplePlan.pln")).Replace("<NameType>VOR</NameType>", "<NameType>NDB</NameType>"))
        Assert.Equal(FlightPlan.WPTypes.NDB, FlightPlan.importFlightPlan(plan, tmp & Path.DirectorySeparatorChar).Waypoints(1).wpType)
    End Sub

    ''' <summary>
    ''' A plan that fails to parse, after the sample plan was loaded, gives an empty plan, not part
    ''' of it nor the sample's: an FS9 plan (marker line first; keys, separator and markers are the
    ''' hidden-string tokens) whose cruise altitude is not a number, and the sample with a departure
    ''' position that lacks its elevation.
    ''' </summary>
    <Fact>
    Public Sub PlanThatFailsToParseGivesAnEmptyPlan()
        Dim sample As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SamplePlan.pln")
        Dim plan As String = Path.Combine(tmp, "Fs9.pln")
        ' The separator and the keys are taken from StringLookup, the same strings the reader
        ' looks for, so the file is laid out as the reader expects.
        Dim sep As String = StringLookup.ao(-797036165)
        ' The file starts with Crypto.Ver as its first line, followed by departure, name,
        ' destination and cruise altitude lines. The altitude value "high" is the one that fails
        ' to parse.
        File.WriteAllLines(plan, {Crypto.Ver, StringLookup.ao(-797036094) & sep & "KBOS", StringLookup.ao(-797036539) & sep & "Boston",
                                  StringLookup.ao(-797036034) & sep & "KJFK", StringLookup.ao(-797036102) & sep & "high"})
        Dim broken As String = Path.Combine(tmp, "Broken.pln")
        ' The departure becomes KBFI, so any leftover KSEA would show the sample's data surviving.
        ' The elevation is removed from DepartLLA, which makes the departure position fail.
        File.WriteAllText(broken, File.ReadAllText(sample).Replace("<DepartAirport_ID>KSEA", "<DepartAirport_ID>KBFI").Replace("W122° 18' 33.00"",+000433.00</DepartLLA>", "W122° 18' 33.00""</DepartLLA>"))
        For Each failing In {plan, broken}
            ' The sample is loaded again before each failing file, so each failure starts from a
            ' fully loaded plan.
            Assert.Equal("KSEA", FlightPlan.importFlightPlan(sample, tmp & Path.DirectorySeparatorChar).Departure.AirportICAO)
            Dim got = FlightPlan.importFlightPlan(failing, tmp & Path.DirectorySeparatorChar)
            ' Nothing as the departure and destination identifiers shows that neither the sample's
            ' fields nor the failing file's parsed fields remain.
            Assert.Null(got.Departure.AirportICAO)
            Assert.Null(got.Destination.AirportICAO)
        Next
    End Sub

    ''' <summary>
    ''' Two stations 360 nm apart on the equator with VORs at 120 and 240 nm: the VOR route runs
    ''' departure, both VORs, destination, in legs of 120 nm.
    ''' </summary>
    <Fact>
    Public Sub ProcessVorRouteBetweenTwoStations()
        ' Each VOR record written here is: a length byte and the ASCII identifier, a byte 3, two
        ' length-prefixed strings from BinaryWriter, then four Singles, the first two being
        ' latitude 0 and the longitude.
        Using w As New BinaryWriter(File.Create(Path.Combine(tmp, "VORData.bin")))
            ' On the equator one degree of longitude is about 60 nm. So VAA at 2 and VBB at 4 fall
            ' 120 and 240 nm from XDEP at 0, and XDST at 6 lies 360 nm away.
            For Each v In {New With {.Id = "VAA", .Lon = 2.0F}, New With {.Id = "VBB", .Lon = 4.0F}}
                w.Write(CByte(v.Id.Length)) : w.Write(Text.Encoding.ASCII.GetBytes(v.Id))
                w.Write(CByte(3)) : w.Write(v.Id & " VOR") : w.Write("VOR")
                w.Write(0.0F) : w.Write(v.Lon) : w.Write(0.0F) : w.Write(113.5F)
            Next
        End Using
        ' An empty NDB file gives the route no beacons to pick from.
        File.WriteAllBytes(Path.Combine(tmp, "NDBData.bin"), New Byte() {})
        Station.airportdatafolder = tmp & Path.DirectorySeparatorChar
        ' Clearing both loaded tables makes the route use the files just written under tmp, not
        ' data loaded earlier in the process.
        Station.VORData = Nothing
        Station.NDBData = Nothing
        Station.AddStation(New Station.StationStruct With {.ICAOID = "XDEP", .Latitude = 0, .Longitude = 0, .Name = "Departure"})
        Station.AddStation(New Station.StationStruct With {.ICAOID = "XDST", .Latitude = 0, .Longitude = 6, .Name = "Destination"})

        ' Reset first, so the True checked after processing must come from the Process click.
        FlightPlan.ForceRefresh = False
        Using form As New Main_UI(1.0F, "FSX", tmp, tmp, 1, 250)
            Ctl(Of TextBox)(form, "DeptIdTextBox").Text = "XDEP"
            Ctl(Of TextBox)(form, "DestIdTextBox").Text = "XDST"
            Ctl(Of RadioButton)(form, "VorRadio").Checked = True
            Click(form, "btn_Process_Click")
        End Using

        Dim plan = FlightPlan.FlightPlanData
        Assert.True(FlightPlan.ForceRefresh)
        Assert.Equal({"XDEP", "VAA", "VBB", "XDST"}, plan.Waypoints.Select(Function(w) w.ICAO).ToArray())
        ' Each consecutive pair of waypoints must be about 120 nm apart, within 1 nm of tolerance.
        For i As Integer = 1 To plan.Waypoints.Length - 1
            Dim leg = AvMath.LLFuncs.Calculate_Distance(plan.Waypoints(i - 1).DecLat, plan.Waypoints(i - 1).DecLon, plan.Waypoints(i).DecLat, plan.Waypoints(i).DecLon)
            Assert.InRange(leg, 119.0F, 121.0F)
        Next
        Assert.Equal("XDST", plan.Destination.AirportICAO)
    End Sub

    <Fact>
    Public Sub CloseMarksThePlanCancelled()
        ' Reset first, so the True checked after the close can only come from the Close handler.
        FlightPlan.FlightPlanCancelled = False
        Using form As New Main_UI(1.0F, "FSX", tmp, tmp, 1, 250)
            Click(form, "btn_Close_Click")
        End Using
        Assert.True(FlightPlan.FlightPlanCancelled)
    End Sub
End Class

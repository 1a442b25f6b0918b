Imports System.IO
Imports WorldData

''' <summary>
''' One class, so the tests run one after another: Station and Weather keep shared state.
''' They read the data files shipped with WorldData (copied to Datafiles\ beside the test dll, where
''' Station.airportdatafolder points by default).
''' </summary>
Public Class WorldDataTests
    Implements IDisposable

    ''' <summary>
    ''' Ends with a separator because file names are appended to it by plain concatenation, as in
    ''' dataDir &amp; "DS_WMM.DAT".
    ''' </summary>
    Private ReadOnly dataDir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Datafiles") & Path.DirectorySeparatorChar
    Private ReadOnly logDir As String = Path.Combine(Path.GetTempPath(), "worlddata_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(logDir)
        ' xUnit builds a new instance for each test, so each test starts with a fresh index of 147
        ' empty slots (0 to 146). Stations added by one test are then not seen by the next.
        Station.IndexedStationData = New Station.IndexStationStruct(146) {}
        Weather.ClearPointData()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(logDir, True)
    End Sub

    ''' <summary>
    ''' Each airport is looked up, checked to have the requested identifier, and retyped as a
    ''' weather reporting station before being added. Only added stations are found by the station
    ''' scans and hold weather.
    ''' </summary>
    Private Shared Sub AddAirportsAsStations(ParamArray ids() As String)
        For Each id In ids
            Dim st = Station.AirportLookup(id)
            Assert.Equal(id, st.ICAOID)
            st.StationType = Station.StationTypes.WeatherReportingStation
            Station.AddStation(st)
        Next
    End Sub

    <Fact>
    Public Sub MagneticVariation_FromTheShippedWMMCoefficients()
        ' LineArray holds the coefficient lines read from the shipped file, and getMagVar takes
        ' them as its input.
        Dim lines = New WMM(dataDir & "DS_WMM.DAT", logDir).LineArray
        Assert.NotNull(lines)
        ' Declination in 2026 (east positive): Boston about 14 W, Sydney about 13 E, Denver about 7.5 E.
        Assert.InRange(AvMath.MagVarClass.getMagVar(42.36F, -71.01F, lines, logDir), -15.0F, -13.0F)
        Assert.InRange(AvMath.MagVarClass.getMagVar(-33.95F, 151.18F, lines, logDir), 11.8F, 13.8F)
        Assert.InRange(AvMath.MagVarClass.getMagVar(39.86F, -104.67F, lines, logDir), 6.3F, 8.5F)
        ' Without coefficients the variation is 0.
        Assert.Equal(0.0F, AvMath.MagVarClass.getMagVar(42.36F, -71.01F, Nothing, logDir))
    End Sub

    <Fact>
    Public Sub AirportsAndClosestStations_FromTheShippedAirportFile()
        ' Passing True lets the lookup find KBOS in the airport data. Without the flag, as below,
        ' nothing is found until KBOS has been added as a station.
        Dim bos = Station.StationLookup("KBOS", True)
        Assert.Equal(Station.StationTypes.Airport, bos.StationType)
        Assert.Equal(42.3643F, bos.Latitude, 3)
        Assert.Equal(6, bos.ElevationM)
        Assert.Null(Station.StationLookup("KBOS").ICAOID)

        AddAirportsAsStations("KBOS", "KBED", "KORH", "KJFK", "KPVD")
        ' Near Lexington, MA: Bedford is nearest; Boston and Worcester lie within 40 NM.
        Dim scan = Station.ScanClosestStations(42.45F, -71.23F, 40)
        ' KJFK and KPVD are added too, but they must fall outside the 40 NM radius, leaving three
        ' names in WithinRange.
        Assert.Equal("KBED", scan.Closest.ICAOID)
        Assert.InRange(scan.Closest.RangeNM, 0.5F, 3.0F)
        Dim near = scan.WithinRange.Select(Function(w) w.ICAOID).OrderBy(Function(s) s).ToArray()
        Assert.Equal({"KBED", "KBOS", "KORH"}, near)
        ' StationLIndex selects the entry in IndexedStationData and StationDataIndex the station
        ' inside it; this two-level pair is expected to lead back to KBOS.
        Assert.Equal("KBOS", Station.IndexedStationData(scan.WithinRange.First(Function(w) w.ICAOID = "KBOS").StationLIndex).StationData(scan.WithinRange.First(Function(w) w.ICAOID = "KBOS").StationDataIndex).ICAOID)
    End Sub

    <Fact>
    Public Sub VORAndNDBLookups_FromTheShippedNavaidFiles()
        Dim bos = Station.VORLookup("BOS")
        Assert.Equal("BOSTON", bos.Name)
        Assert.Equal(112.7F, bos.Freq, 2)
        Assert.Equal(42.3574F, bos.Lat, 3)
        ' The position limits the NDB match: AFN is found when searching from 42.8, -72.0 but not
        ' from 40.0, -72.0.
        Assert.Equal("AFN", Station.NDBLookup("AFN", True, 42.8F, -72.0F).Ident)
        Assert.Null(Station.NDBLookup("AFN", True, 40.0F, -72.0F).Ident)
        Assert.Single(Station.VORLookupMultiple("JFK"))
        ' An identifier with no match gives Nothing rather than an empty result.
        Assert.Null(Station.VORLookupMultiple("XXX"))
    End Sub

    <Fact>
    Public Sub WeatherPerStation_IsStoredAndReadBack()
        ' KBOS and KJFK are added as stations first, so their weather can be linked to a station's
        ' LIndex and SIndex. ZZZZ is not a station, so its weather is expected not to be kept.
        AddAirportsAsStations("KBOS", "KJFK")
        Dim wx As New Weather.WeatherType With {.ICAOID = "KBOS", .AltimeterQNH = 1009.0F, .VisibilitySM = 5}
        wx.SourceStrings.METAR = "KBOS 151254Z 27010KT 5SM BKN030 10/02 A2980"
        Weather.SetPointData(wx)
        Weather.SetPointData(New Weather.WeatherType With {.ICAOID = "KJFK", .AltimeterQNH = 1015.0F})
        Weather.SetPointData(New Weather.WeatherType With {.ICAOID = "ZZZZ", .AltimeterQNH = 990.0F})

        Dim got = Weather.GetPointData("KBOS")
        Assert.Equal(1009.0F, got.AltimeterQNH)
        Assert.Equal(wx.SourceStrings.METAR, got.SourceStrings.METAR)
        Assert.Equal("KBOS", Station.IndexedStationData(got.LIndex).StationData(got.SIndex).ICAOID)
        Assert.Equal(1015.0F, Weather.GetPointData("KJFK").AltimeterQNH)
        Assert.Null(Weather.GetPointData("ZZZZ").ICAOID)

        ' New source strings replace only the strings; with suppressing, the stored METAR is marked instead.
        Dim newer As New Weather.WeatherType With {.ICAOID = "KBOS"}
        newer.SourceStrings.METAR = "KBOS 151354Z 28012KT 10SM FEW040 11/01 A2984"
        ' Only the source strings are replaced: the new METAR is stored while the stored QNH of
        ' 1009 stays.
        Weather.SetOnlyNewSourceStrings(newer)
        Assert.Equal(newer.SourceStrings.METAR, Weather.GetPointData("KBOS").SourceStrings.METAR)
        Assert.Equal(1009.0F, Weather.GetPointData("KBOS").AltimeterQNH)
        newer.SourceStrings.METAR = "KBOS 151454Z 29015KT"
        ' With suppression on, the new METAR is not stored; the one already held gets "
        ' NoIntrp=TRUE" appended. Only KBOS and KJFK hold weather, so the scan from Providence
        ' below must pick KBOS.
        Weather.SetOnlyNewSourceStrings(newer, True)
        Assert.EndsWith("A2984 NoIntrp=TRUE", Weather.GetPointData("KBOS").SourceStrings.METAR)

        ' The weather-bearing station closest to Providence is Boston.
        Assert.Equal("KBOS", Station.ScanClosestDataStations(41.72F, -71.43F, 100).Closest.ICAOID)

        ' Clearing removes every station's weather, so KBOS then reads back with no identifier.
        Weather.ClearPointData()
        Assert.Null(Weather.GetPointData("KBOS").ICAOID)
    End Sub

End Class

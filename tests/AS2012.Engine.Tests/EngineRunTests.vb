Imports System.IO
Imports System.Text.RegularExpressions
Imports AS2012
Imports WorldData

''' <summary>
''' The weather engine's jobs as the program's own threads run them, with the weather-server and
''' simulator stand-ins (see RunningProgram).
''' </summary>
<Collection("Running program")>
Public Class EngineRunTests

    Private ReadOnly prog As RunningProgram

    Public Sub New(ByVal fixture As RunningProgram)
        prog = fixture
    End Sub

    <Fact>
    Public Sub GlobalDownloadStoresEachStationsMetar()
        Assert.True(RunningProgram.WaitFor(90, Function() Weather.GetPointData("KBOS").SourceStrings.METAR IsNot Nothing),
                    "no METAR for KBOS after the download; station known " & (Station.StationLookup("KBOS", False).ICAOID IsNot Nothing) & ", active time " & ASA_Data.StoreActiveTime.ToString("u"))
        Dim wx = Weather.GetPointData("KBOS")
        Assert.StartsWith("KBOS ", wx.SourceStrings.METAR)
        Assert.Matches("^KBOS \d{6}Z ", wx.SourceStrings.METAR)
    End Sub

    <Fact>
    Public Sub TheSimulatorReceivesWeatherForStationsAroundTheAircraft()
        Assert.True(RunningProgram.WaitFor(150, Function() SyncLockedKeys().Length > 0),
                    "the simulator stand-in got no weather; connection " & (ASA_SimEvents.mConnect IsNot Nothing) & "/" & ASA_Data.FS_Connected & ", queue " & ASA_SCAccess.SCQueue.Count)
        Dim around As New HashSet(Of String)(Station.ClosestStations.WithinRange.Select(Function(c) c.ICAOID))
        Dim sent As String() = SyncLockedKeys()
        Assert.All(sent, Sub(id) Assert.Contains(id, around))
        ' what it got is a weather report of that station (wind, temperature)
        Assert.Matches("^" & sent(0) & " \d{6}Z \d{5}(G\d{2,3})?KT ", DraroFenSimConnect1.FlightSimulator.ReportFor(sent(0)))
    End Sub

    <Fact>
    Public Sub OfflineLoadOfTheSavedWeatherFileRestoresEveryStation()
        Assert.True(RunningProgram.WaitFor(90, Function() Weather.GetPointData("KIAD").SourceStrings.METAR IsNot Nothing))
        Dim file As String = Path.Combine(prog.Installed.Tmp, "saved.weather")
        ASA_WxDownload.SaveFileBinaryCompressed_ByteArr_CurrentWx(file)
        Dim before As String = Weather.GetPointData("KBOS").SourceStrings.METAR
        Dim firstSaved As String = Weather.IndexedPointData(Station.GetIndexBasedonICAOID("KBOS")).PointData(0).ICAOID
        Weather.ClearPointData()
        ASA_WxDownload.Load_Global_Wx(file)
        Assert.Equal(before, Weather.GetPointData("KBOS").SourceStrings.METAR)
        Assert.NotNull(Weather.GetPointData(firstSaved).SourceStrings.METAR)
    End Sub

    <Fact>
    Public Sub StormReportInTheDownloadBecomesAHurricanesStations()
        ' the Options panel's Depict Hurricanes; the station generator's next pass reads K00's report
        ASA_Data.ASAOptions.SetOption(ASA_Options.DEPICT_HURRICANE, True)
        Try
            Assert.True(RunningProgram.WaitFor(180, Function() Station.StationLookup("WEHR0", False).ICAOID IsNot Nothing),
                        "no hurricane from K00's report " & Weather.GetPointData("K00").SourceStrings.METAR)
            Dim tc As Match = Regex.Match(Weather.GetPointData("K00").SourceStrings.METAR, " TC (\w+) AT (\S+) (\S+) ")
            Dim eye = Station.StationLookup("WEHR0", False)
            Assert.Equal("HURRICANE " & tc.Groups(1).Value, eye.Name)
            Assert.Equal(Val(tc.Groups(2).Value), eye.Latitude, 3)
            Assert.Equal(Val(tc.Groups(3).Value), eye.Longitude, 3)
            ' rings of stations around the eye, out to 1.5 degrees (their corners a little further)
            Dim ring = Station.IndexedStationData(Station.GetIndexBasedonICAOID("WWHR")).StationData.Where(Function(s) s.Name = "STARSHOOT " & eye.Name).ToArray()
            Assert.NotEmpty(ring)
            Assert.All(ring, Sub(s) Assert.InRange(Math.Sqrt((s.Latitude - eye.Latitude) ^ 2 + (s.Longitude - eye.Longitude) ^ 2), 0.01, 2.2))
        Finally
            ASA_Data.ASAOptions.SetOption(ASA_Options.DEPICT_HURRICANE, False)
        End Try
    End Sub

    <Fact>
    Public Sub TheInnermostHurricaneRingHasPointsBetweenItsCardinalOnes()
        ' the 0.2 ring Generate_Hurricane asks for around the innermost circle
        Dim ring = ASA_Hurricanes.GenCirclePointsSym(40.0F, -69.5F, 0.2F)
        Assert.True(ring.lat.Length > 4, "only the four cardinal points")
        Assert.All(ring.lat, Sub(lat) Assert.False(Single.IsNaN(lat)))
        Assert.All(ring.lon, Sub(lon) Assert.False(Single.IsNaN(lon)))
    End Sub

    <Fact>
    Public Sub AHurricanesCentreStationIsTheEye()
        ' the centre Generate_Hurricane registers ("WEHR" and the storm's index): the simulator gets its eye clear
        Assert.True(ASA_Hurricanes.isclosetoeye("WEHR" & 0.ToString("X")))
        Assert.True(ASA_Hurricanes.isclosetoeye("WEHR" & 12.ToString("X")))
    End Sub

    Private Shared Function SyncLockedKeys() As String()
        SyncLock DraroFenSimConnect1.FlightSimulator.Lock
            Return DraroFenSimConnect1.FlightSimulator.Weather.Keys.Where(Function(k) k <> "GLOB").ToArray()
        End SyncLock
    End Function
End Class

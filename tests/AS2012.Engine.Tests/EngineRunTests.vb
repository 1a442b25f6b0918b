Imports System.IO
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
        Assert.Matches("^" & sent(0) & " \d{6}Z \d{5}KT ", DraroFenSimConnect1.FlightSimulator.ReportFor(sent(0)))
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

    Private Shared Function SyncLockedKeys() As String()
        SyncLock DraroFenSimConnect1.FlightSimulator.Lock
            Return DraroFenSimConnect1.FlightSimulator.Weather.Keys.Where(Function(k) k <> "GLOB").ToArray()
        End SyncLock
    End Function
End Class

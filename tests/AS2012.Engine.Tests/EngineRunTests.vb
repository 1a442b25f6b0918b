Imports System.IO
Imports AS2012
Imports WorldData

''' <summary>
''' The weather engine's jobs as the program's own threads run them, with the weather-server and
''' simulator stand-ins (see RunningProgram).
''' </summary>
Public Class EngineRunTests
    Implements IClassFixture(Of RunningProgram)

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
    Public Sub TheSimulatorReceivesWeatherForTheStationNearestTheAircraft()
        Assert.True(RunningProgram.WaitFor(90, Function() DraroFenSimConnect1.FlightSimulator.ReportFor("KBOS") IsNot Nothing),
                    "the simulator stand-in got no weather for KBOS; connection " & (ASA_SimEvents.mConnect IsNot Nothing) & "/" & ASA_Data.FS_Connected & ", queue " & ASA_SCAccess.SCQueue.Count & ", queue thread " & ASA_Threading.scq.IsAlive)
    End Sub
End Class

Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports AS2012
Imports User_FlightPlan
Imports WorldData

''' <summary>
''' The download jobs of ASA_WxDownload and the answers of the IPC server, in the running program
''' with the weather-server stand-in (see RunningProgram).
''' </summary>
<Collection("Running program")>
Public Class DownloadJobsTests
    Private ReadOnly prog As RunningProgram

    Public Sub New(ByVal fixture As RunningProgram)
        prog = fixture
        Assert.True(RunningProgram.WaitFor(150, Function() ASA_Data.StartedInject AndAlso Weather.GetPointData("KBOS").Layers IsNot Nothing),
                    "the program has not synthesised the downloaded weather")
    End Sub

    Private Function Requests(ByVal log As List(Of String), ByVal path As String) As String()
        SyncLock log
            Return log.Where(Function(l) l.Contains(path)).ToArray()
        End SyncLock
    End Function

    <Fact>
    Public Sub AGlobalReplyUnderTheSizeLimitIsRejected()
        ' a weather server that has the reports of two stations only
        Dim folder As String = Path.Combine(prog.Installed.Tmp, "two_stations")
        Directory.CreateDirectory(folder)
        For Each f In Directory.GetFiles(RunningProgram.RepoFile("005_AS2012/stubs/WxServer/data"), "*.txt")
            File.WriteAllLines(Path.Combine(folder, Path.GetFileName(f)),
                               File.ReadAllLines(f).Where(Function(l) l.StartsWith("#") OrElse l.Split("|"c).Take(2).Any(Function(x) x = "KBOS" OrElse x = "KBED")))
        Next
        Dim log As New List(Of String)
        Dim port As Integer
        Dim small As Process = RunningProgram.StartServer(port, folder, log)
        Try
            ASA_Data.ASAOptions.SetOption("GlobalWxMem", 0)
            ASA_WxDownload.Download_Global_Wx(Date.UtcNow, 0)
            ' the first try and its five retries all got the short reply; the program gives up
            Assert.Equal(6, Requests(log, "/getwxglobal.php").Length)
            Assert.Equal(30, CInt(ASA_Data.ASAOptions("GlobalWxMem")))
        Finally
            small.Kill()
            WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & prog.Port)
        End Try
    End Sub

    <Fact>
    Public Sub SigmetsAndPirepsAreDownloadedWithTheCurrentWeather()
        ' The program fetches them with a download of the current weather: the active time set to
        ' real time, the download thread's next run (as at start) brings them.
        ASA_Air_and_Sigmets.MetsList = Nothing
        ASA_Air_and_Sigmets.PirepsList = Nothing
        Dim modifier As Integer = ASA_Data.ActiveDateTime_Modifier
        Try
            ASA_Data.ActiveDateTime_Modifier = 0
            Assert.True(RunningProgram.WaitFor(10, Function() Math.Abs((ASA_Data.StoreActiveTime - Date.UtcNow).TotalMinutes) < 1))
            ASA_Data.ForceDownload = True
            Assert.True(RunningProgram.WaitFor(120, Function() ASA_Air_and_Sigmets.PirepsList IsNot Nothing), "no SIGMETs/PIREPs after the download")
        Finally
            ASA_Data.ActiveDateTime_Modifier = modifier
        End Try
        Dim mets = ASA_Air_and_Sigmets.MetsList
        Assert.Contains(mets, Function(m) m.IsAirmet AndAlso m.MetName.StartsWith("AIRMET"))
        For Each m In mets
            Assert.True(m.IssuedTime <= Date.UtcNow AndAlso Date.UtcNow <= m.ValidUntilTime, m.MetName & " not in force")
            ' the polygon's VORs are placed (the samples' region)
            Assert.All(m.Boundaries, Sub(b) Assert.InRange(b.Latitude, 37.0F, 47.0F))
            Assert.All(m.Boundaries, Sub(b) Assert.InRange(b.Longitude, -81.0F, -66.0F))
        Next
        For Each p In ASA_Air_and_Sigmets.PirepsList
            Assert.InRange(p.Latitude, 37.0F, 47.0F)
            Assert.InRange(p.Longitude, -81.0F, -66.0F)
            Assert.Matches(" UA /OV ", p.PirepString)
            Assert.InRange(p.UpdateDate, Date.UtcNow.AddHours(-3), Date.UtcNow)
        Next
    End Sub

    <Fact>
    Public Sub StationListsAreDownloadedWithPositionsAndFrequencies()
        Dim airports = ASA_WxDownload.Download_Station_Data(0)
        Dim bos = airports.Single(Function(s) s.ICAOID = "KBOS")
        Assert.Equal(42.3643F, bos.Latitude, 3)
        Assert.Equal(-71.0052F, bos.Longitude, 3)
        Assert.Equal(AvMath.Conversion.FeetToMeters(20), bos.ElevationM)
        Assert.Contains("BOSTON", bos.Name)
        Dim vors = ASA_WxDownload.Download_VORNDB_Data(0)
        Dim vor = vors.Single(Function(v) v.Ident = "BOS")
        Assert.Equal("VOR", vor.Type)
        Assert.Equal(112.7F, vor.Freq, 2)
        Assert.Equal(-70.9896F, vor.Lon, 3)
        Assert.All(ASA_WxDownload.Download_VORNDB_Data(1), Sub(n) Assert.Equal("NDB", n.Type))
    End Sub

    <Fact>
    Public Sub ADisabledDownloadStationStaysDisabledThroughItsEditFile()
        Dim stations = ASA_DataFilesWorker.downloadedStationsStructArray
        Dim disabled = ASA_Data.DownloadStationsDisabledList
        Try
            ' as the Options panel's station editor saves them
            ASA_DataFilesWorker.downloadedStationsStructArray = {
                New ASA_DataFilesWorker.downloadedStationsStruct With {.ICAOID = "KBOS", .Latitude = 42.3643F, .Longitude = -71.0052F, .ElevationFt = 20, .Name = "BOSTON"},
                New ASA_DataFilesWorker.downloadedStationsStruct With {.ICAOID = "KJFK", .Latitude = 40.6398F, .Longitude = -73.7789F, .ElevationFt = 13, .Name = "NEW YORK", .Disabled = 1}}
            ASA_DataFilesWorker.WriteDownloadStationsEditFile()
            ASA_DataFilesWorker.downloadedStationsStructArray = Nothing
            ASA_DataFilesWorker.ReadDownloadStationsEditFile()
            Assert.Equal(2, ASA_DataFilesWorker.downloadedStationsStructArray.Length)
            Assert.Equal("NEW YORK", ASA_DataFilesWorker.downloadedStationsStructArray(1).Name)
            Assert.Equal(-73.7789F, ASA_DataFilesWorker.downloadedStationsStructArray(1).Longitude, 3)
            Assert.Equal({"KJFK"}, ASA_Data.DownloadStationsDisabledList.Cast(Of String)())
        Finally
            ASA_DataFilesWorker.downloadedStationsStructArray = stations
            ASA_Data.DownloadStationsDisabledList = disabled
        End Try
    End Sub

    <Fact>
    Public Sub ADisabledWeatherMappingEntryStaysDisabledThroughItsEditFile()
        Dim mapping = ASA_DataFilesWorker.wxMappingStructArray
        Try
            ' as the Options panel's mapping editor saves it
            ASA_DataFilesWorker.wxMappingStructArray = {
                New ASA_DataFilesWorker.wxMappingStruct With {.ICAOID = "KBOS", .Latitude = 42.3643F, .Longitude = -71.0052F, .ElevationM = 6, .Name = "BOSTON"},
                New ASA_DataFilesWorker.wxMappingStruct With {.ICAOID = "KJFK", .Latitude = 40.6398F, .Longitude = -73.7789F, .ElevationM = 4, .Name = "NEW YORK", .Disabled = 1}}
            ASA_DataFilesWorker.WritewxmappingEditFile()
            ASA_DataFilesWorker.wxMappingStructArray = Nothing
            ASA_DataFilesWorker.ReadwxmappingEditFile()
            Assert.NotNull(ASA_DataFilesWorker.wxMappingStructArray)
            Assert.Equal({"KBOS", "KJFK"}, ASA_DataFilesWorker.wxMappingStructArray.Select(Function(m) m.ICAOID))
            Assert.Equal(1, ASA_DataFilesWorker.wxMappingStructArray(1).Disabled)
        Finally
            ASA_DataFilesWorker.wxMappingStructArray = mapping
        End Try
    End Sub

    <Fact>
    Public Sub TheOnlineMetarsOfDepartureAndDestinationAreLookedUp()
        Dim plan = FlightPlan.FlightPlanData
        Dim fp = plan
        fp.Departure.AirportICAO = "KBOS"
        fp.Destination.AirportICAO = "KJFK"
        Try
            FlightPlan.FlightPlanData = fp
            ASA_WxDownload.Download_VATSIM()
        Finally
            FlightPlan.FlightPlanData = plan
        End Try
        Dim jfk As String = Weather.GetPointData("KJFK").SourceStrings.METAR
        Assert.Matches("^KJFK \d{6}Z .*=$", jfk)
        Assert.NotEmpty(Requests(prog.ServerLog, "/metar.php?id=KJFK"))
    End Sub

    <Fact>
    Public Sub HistoricalWeatherIsRequestedForItsHourAndStored()
        Dim day As Date = Date.UtcNow.Date.AddDays(-2)
        Dim modifier As Integer = ASA_Data.ActiveDateTime_Modifier
        Try
            ' as the Download panel does: the active time moved to the hour asked for
            ASA_Data.ActiveDateTime_Modifier = -CInt(DateDiff(DateInterval.Minute, day.AddHours(12).AddMinutes(30), Date.UtcNow))
            ASA_Data.dlmonth = day.Month
            Assert.True(RunningProgram.WaitFor(60, Function() Math.Abs((ASA_Data.StoreActiveTime - day.AddHours(12).AddMinutes(30)).TotalMinutes) < 1))
            ASA_WxDownload.Download_Global_Wx(day, 12)
            Assert.NotEmpty(Requests(prog.ServerLog, "time=" & day.ToString("yyyyMMdd") & "12&"))
            Assert.Matches("^KBOS " & day.ToString("dd") & "1[12]\d\dZ ", Weather.GetPointData("KBOS").SourceStrings.METAR)
        Finally
            ASA_Data.ActiveDateTime_Modifier = modifier
            ASA_Data.dlmonth = 0
        End Try
        ' back to the weather of the program's time
        Assert.True(RunningProgram.WaitFor(60, Function() Math.Abs((ASA_Data.StoreActiveTime - Date.UtcNow.AddMinutes(modifier)).TotalMinutes) < 1))
        ASA_WxDownload.Download_Global_Wx(ASA_Data.StoreActiveTime, 0)
    End Sub

    <Fact>
    Public Sub InterpolatedWeatherBetweenTwoStationsLiesBetweenTheirs()
        ' halfway between Albany and Hartford, as the simulator output asks for a station without a report
        Dim alb = Station.StationLookup("KALB", False), bdl = Station.StationLookup("KBDL", False)
        Dim wx = ASA_Interpolation.GetInterpolatedWx((alb.Latitude + bdl.Latitude) / 2, (alb.Longitude + bdl.Longitude) / 2, 0, True, "G999", False, False, False)
        Assert.EndsWith("end of ASA-AS2-2012", wx.SourceStrings.METAR)
        Dim sources = Regex.Matches(wx.InterpolationInformation, "interpolated from Surface Range=\S* (K[A-Z]{3}) ").Cast(Of Match)().Select(Function(m) Weather.GetPointData(m.Groups(1).Value)).ToArray()
        Assert.Equal(4, sources.Length)
        Assert.Contains(sources, Function(s) s.ICAOID = "KALB")
        Assert.Contains(sources, Function(s) s.ICAOID = "KBDL")
        Assert.InRange(wx.Layers(0).Temperature, sources.Min(Function(s) s.Layers(0).Temperature), sources.Max(Function(s) s.Layers(0).Temperature))
        Assert.InRange(wx.AltimeterQNH, sources.Min(Function(s) s.AltimeterQNH), sources.Max(Function(s) s.AltimeterQNH))
    End Sub

    ' ---- IPC: another program's client window asks the program's IPC server window ----

    <StructLayout(LayoutKind.Sequential)>
    Private Structure CopyData
        Public Mode As IntPtr
        Public Size As Integer
        Public Data As IntPtr
    End Structure

    Private answer As String
    Private clientProc As ASE_WMIPC.WndProc_Client

    Private Function ClientWindowProc(ByVal hwnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
        If msg = ASE_WMIPC.WM_COPYDATA Then
            Dim cd As CopyData = Marshal.PtrToStructure(Of CopyData)(lParam)
            answer = Marshal.PtrToStringAnsi(cd.Data + 20)
        End If
        Return 0
    End Function

    Private Function AskIpcServer(ByVal client As IntPtr, ByVal icao As String, ByVal mode As Integer) As String
        Dim size As Integer = Marshal.SizeOf(GetType(ASE_WMIPC).GetNestedType("SentData_AS", BindingFlags.NonPublic))
        Dim request As IntPtr = Marshal.AllocHGlobal(size), cd As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(GetType(CopyData)))
        Try
            Marshal.Copy(New Byte(size - 1) {}, 0, request, size)
            Marshal.Copy(Text.Encoding.ASCII.GetBytes(icao), 0, request, 4)
            Marshal.StructureToPtr(New CopyData With {.Mode = New IntPtr(mode), .Size = size, .Data = request}, cd, False)
            Dim server As New IntPtr(ASE_WMIPC.FindWindow("STATIC", ASE_WMIPC.WINDOWTITLE_SERVER))
            answer = Nothing
            ASE_WMIPC.SendMessageLong(server, ASE_WMIPC.WM_COPYDATA, client, cd)
            Assert.True(RunningProgram.WaitFor(10, Function() answer IsNot Nothing), "no answer from the IPC server")
            Return answer
        Finally
            Marshal.FreeHGlobal(request)
            Marshal.FreeHGlobal(cd)
        End Try
    End Function

    <Fact>
    Public Sub TheIpcServerAnswersAStationsMetarAndItsEncodedWeather()
        Dim ipc As New ASE_WMIPC
        Dim client As IntPtr = ipc.CreateCommunicationWindowClient()
        clientProc = AddressOf ClientWindowProc
        ASE_WMIPC.SetWindowLongC(client, ASE_WMIPC.GWL_WNDPROC, clientProc)
        Dim metar As String = Weather.GetPointData("KBOS").SourceStrings.METAR
        Assert.Equal(metar, AskIpcServer(client, "KBOS", 1))
        ' mode 2: the weather encoded for the simulator: the report's time and surface wind direction
        ' (the speed is capped by the maximum-surface-wind option)
        Dim m As Match = Regex.Match(metar, "^KBOS (\d{6}Z) (\d{3}|VRB)\d\d")
        Dim direction As String = If(m.Groups(2).Value = "VRB", "000", m.Groups(2).Value)
        Assert.Matches("^KBOS " & m.Groups(1).Value & " " & direction & "\d\d(G\d\d)?KT ", AskIpcServer(client, "KBOS", 2))
    End Sub
End Class

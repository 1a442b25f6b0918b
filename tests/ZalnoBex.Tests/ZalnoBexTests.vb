Imports System.IO
Imports System.Runtime.InteropServices
Imports WorldData
Imports ZalnoBex

''' <summary>
''' xUnit creates a new instance for each test, so the constructor and Dispose give every test its
''' own scratch directory.
''' </summary>
Public Class ZalnoBexTests
    Implements IDisposable

    ' Test entry points of 011's FSUIPC simulator stand-in (its offset table).
    <DllImport("libFSUIPCStandIn.so")>
    Private Shared Function fsuipc_standin_peek(offset As Integer, buf As Byte(), n As Integer) As Integer
    End Function
    <DllImport("libFSUIPCStandIn.so")>
    Private Shared Function fsuipc_standin_poke(offset As Integer, buf As Byte(), n As Integer) As Integer
    End Function

    ''' <summary>
    ''' The GUID in "N" format (32 hex digits, no hyphens) keeps each instance's directory apart,
    ''' and Sim_Main receives this path in the connection tests.
    ''' </summary>
    Private ReadOnly tmp As String = Path.Combine(Path.GetTempPath(), "zb_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(tmp)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete removes whatever a test left in the directory.
        Directory.Delete(tmp, True)
    End Sub

    ''' <summary>A report with a gusting surface wind layer and a cumulus and a cirrus layer.</summary>
    Private Shared Function SampleWeather(icao As String) As Weather.WeatherType
        Dim wx As New Weather.WeatherType
        wx.ICAOID = icao
        wx.ZuluValidTime = New Date(2024, 3, 15, 12, 30, 0)
        ' This single surface layer fixes the expectations below: direction 270, 15 kt gusting to
        ' 25, temperature 12 and dewpoint 5.
        wx.Layers = {New Weather.LayerType With {.AltitudeFT = 0, .DirectionT = 270, .SpeedKT = 15, .GustingToKT = 25, .Temperature = 12, .Dewpoint = 5}}
        wx.Clouds = {New Weather.CloudType With {.BaseAltitudeFT = 2500, .ThicknessFT = 1000, .TypeCloud = WeatherConstants.CloudTypeConst.ALTOCLOUD, .Coverage = 3},
                     New Weather.CloudType With {.BaseAltitudeFT = 12000, .ThicknessFT = 2000, .TypeCloud = WeatherConstants.CloudTypeConst.CIRROCLOUD, .Coverage = 2}}
        wx.VisibilitySM = 10
        wx.VisibilityCeilingFT = 10000
        wx.AltimeterQNH = 1013.25F
        wx.AltimeterReportingAsQNH = True
        Return wx
    End Function

    <Fact>
    Public Sub EncodeForFSXWritesWindVisibilityCloudsTemperatureAndAltimeter()
        ' All three trailing flags are False here, and the last assertion sets the first of them
        ' to True to check the report prefix.
        Dim s = Sim_Encoding.EncodeforFSX(SampleWeather("KSEA"), 0, 200, False, False, False)

        ' Day 15 at 12:30 gives "151230Z", and 270 degrees at 15 kt gusting 25 gives "27015G25KT".
        Assert.StartsWith("KSEA 151230Z 27015G25KT 00000HG ", s)
        Assert.Contains(" 00016NDV 0000NW05048 ", s)
        ' The first cloud's 2500 ft base is written in hundreds of feet as "0250", and its
        ' ALTOCLOUD type is expected to encode as "CU" with coverage 3.
        Assert.Contains(" 00003CU0250CU000GPHVHPRWH ", s)
        Assert.Contains(" 00002CC1200CC000", s)
        ' An altimeter of 1013.25 must end the report as "Q1013", with the fraction dropped.
        Assert.EndsWith(" 12/05 Q1013", s)
        ' With the first flag set, "GLOB" replaces the station identifier while the time group
        ' stays the same.
        Assert.StartsWith("GLOB 151230Z ", Sim_Encoding.EncodeforFSX(SampleWeather("KSEA"), 0, 200, True, False, False))
    End Sub

    <Fact>
    Public Sub EncodeForFS9FillsTheWeatherRecord()
        Dim r = Sim_Encoding.EncodeforFS9(SampleWeather("KSEA"), False, 0, 0)

        Assert.Equal("KSEA", r.Wx_Data.chICAO)
        Assert.Equal(2, r.Wx_Data.nCloudsCtr)
        ' Heights become metres: the 2500 ft base is 2500 × 0.3048 = 762 and the 3500 ft top is
        ' 1067; the cirrus layer spans 12000 to 14000 ft, which is 3658 to 4267.
        Assert.Equal({3, 9, 762, 1067}, {CInt(r.Wx_Data.Cloud(0).Coverage), r.Wx_Data.Cloud(0).Type, r.Wx_Data.Cloud(0).LowerAlt, r.Wx_Data.Cloud(0).UpperAlt})
        Assert.Equal({2, 1, 3658, 4267}, {CInt(r.Wx_Data.Cloud(1).Coverage), r.Wx_Data.Cloud(1).Type, r.Wx_Data.Cloud(1).LowerAlt, r.Wx_Data.Cloud(1).UpperAlt})
        Assert.Equal(1, r.Wx_Data.nWindsCtr)
        ' 270 degrees on the 16-bit circle, 15 kt gusting 10 kt more, up to 2000 ft (610 m).
        Assert.Equal({49152, 15, 10, 610}, {CInt(r.Wx_Data.Wind(0).Direction), r.Wx_Data.Wind(0).Speed, r.Wx_Data.Wind(0).Gust, r.Wx_Data.Wind(0).UpperAlt})
        Assert.Equal({12, 5}, {CInt(r.Wx_Data.temp(0).Day), r.Wx_Data.temp(0).DewPoint})
        ' Pressure is held in sixteenths, and the expected value is 1013 × 16 = 16208 rather than
        ' 16212, so the 0.25 is lost before scaling.
        Assert.Equal(1013 * 16, CInt(r.Wx_Data.Press.Pressure))
        ' Ten statute miles of visibility are expected as a range of 1000.
        Assert.Equal(1000, CInt(r.Wx_Data.Vis.Range))
        Assert.Equal(8580UI, r.Wx_Data.ulSignature)
    End Sub

    <Fact>
    Public Sub FsxWeatherSentForAStationComesBackFromGetMETAR()
        Dim sim As New Sim_Main("FSX", tmp)
        Dim connected As Boolean, metar As String = Nothing
        ' These handlers are attached before FSConnect so that the connection event raised while
        ' connecting is caught.
        AddHandler sim.simConnected, Sub(v) connected = v
        AddHandler sim.sendWeatherData, Sub(v) metar = v.METAR_Str
        sim.FSConnect(False, True, False)

        sim.CreateStation("KPAE", "Paine Field", 47.9F, -122.28F, 184)
        sim.SendWeatherToFS(SampleWeather("KPAE"), 0, 200, False, False, False, "KPAE", 0)
        sim.GetMETAR("KPAE")
        ' Replies are pumped by MaualReceive, and the assertions rely on the sendWeatherData event
        ' having fired by the time it returns.
        sim.MaualReceive()
        Assert.True(connected)
        Assert.StartsWith("KPAE 151230Z 27015G25KT ", metar)

        metar = Nothing
        ' After the station is cleared, a new request must raise no weather event, so metar stays
        ' Nothing.
        sim.ClearWx({"KPAE"}, 1)
        sim.GetMETAR("KPAE")
        sim.MaualReceive()
        Assert.Null(metar)
        sim.FSClose()
        ' FSClose is expected to raise simConnected with False.
        Assert.False(connected)
    End Sub

    <Fact>
    Public Sub DataEventsCarryTheSimulatorsAircraftState()
        ' These values must be set before connecting, because the data events later report them
        ' back.
        DraroFenSimConnect1.FlightSimulator.Environment.latitude = 47.45
        DraroFenSimConnect1.FlightSimulator.Environment.longitude = -122.31
        DraroFenSimConnect1.FlightSimulator.Environment.altitude = 5000
        DraroFenSimConnect1.FlightSimulator.General.ATCID = "N123AB"
        Dim sim As New Sim_Main("FSX", tmp)
        Dim env As Sim_Structs.Struct5, gen As Sim_Structs.Struct1, ac As Sim_Structs.Struct11
        AddHandler sim.sendEnvironmentData, Sub(v) env = v
        AddHandler sim.sendGeneralData, Sub(v) gen = v
        AddHandler sim.sendLocalACData, Sub(v) ac = v
        sim.FSConnect(False, True, False)
        sim.SendTime(43200)
        ' GetAircraft requests the data that MaualReceive then delivers through the three events,
        ' and the value passed to SendTime comes back in simdatetime_time.
        sim.GetAircraft()
        sim.MaualReceive()
        sim.FSClose()

        Assert.Equal({47.45, -122.31, 5000}, {env.latitude, env.longitude, env.altitude})
        Assert.Equal("N123AB", gen.ATCID)
        Assert.Equal(43200, gen.simdatetime_time)
        Assert.Equal({47.45, -122.31}, {ac.LAC_latitude, ac.LAC_longitude})
        Assert.Equal("N123AB", ac.LAC_ATCID)
    End Sub

    <Fact>
    Public Sub Fs9ModeSendsTheWeatherRecordAndRelaysTheAircraft()
        ' Aircraft over Seattle (FSUIPC units of offsets 0x560/0x568).
        fsuipc_standin_poke(&H560, BitConverter.GetBytes(CLng(47.45 * 10001750.0 * 65536.0 * 65536.0 / 90.0)), 8)
        ' Longitude is scaled by 2^64/360, so −122.31 becomes about −6.27e18, which is still
        ' within Int64 range; latitude above uses 10001750 × 2^32 / 90.
        fsuipc_standin_poke(&H568, BitConverter.GetBytes(CLng(-122.31 * 65536.0 * 65536.0 * 65536.0 * 65536.0 / 360.0)), 8)
        ' In "FS9" mode the weather record ends up in the offset table, where the test reads it
        ' back with peek.
        Dim sim As New Sim_Main("FS9", tmp)
        Dim connected As Boolean, env As Sim_Structs.Struct5
        AddHandler sim.simConnected, Sub(v) connected = v
        AddHandler sim.sendEnvironmentData, Sub(v) env = v
        sim.FSConnect(False, True, False)
        Assert.True(connected)

        sim.SendWeatherToFS(SampleWeather("KSEA"), 0, 200, False, False, False, "KSEA", 0)
        sim.MaualReceive()
        ' The 64 bytes read from offset 0xC800 cover every field checked: the ICAO code at 8,
        ' pressure at 0x28 and visibility at 0x30.
        Dim rec(63) As Byte
        fsuipc_standin_peek(&HC800, rec, rec.Length)
        sim.FSClose()

        Assert.Equal("KSEA", Text.Encoding.ASCII.GetString(rec, 8, 4))
        Assert.Equal(1013 * 16, BitConverter.ToUInt16(rec, &H28))
        Assert.Equal(1000, BitConverter.ToUInt16(rec, &H30))
        ' The positions come back through the integer encoding, so they are compared to three
        ' decimal places only.
        Assert.Equal(47.45, env.latitude, 3)
        Assert.Equal(-122.31, env.longitude, 3)
    End Sub
End Class

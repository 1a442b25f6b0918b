Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports CalleLor

''' <summary>
''' The jobs of FSUIPC_Main against the simulator stand-in (011_CalleLor/stubs, mapped in for
''' user32/kernel32 by CalleLor.dll.config). The stand-in's offset table is read and set through
''' its two test entry points. One class: the link state is process-wide.
''' </summary>
Public Class FSUIPCMainTests
    Implements IDisposable

    ''' <summary>
    ''' Reads n bytes of the simulator library's offset table, starting at offset, into buf; the
    ''' Integer result is never checked by the helpers below.
    ''' </summary>
    <DllImport("libFSUIPCStandIn.so")>
    Private Shared Function fsuipc_standin_peek(offset As Integer, buf As Byte(), n As Integer) As Integer
    End Function
    ''' <summary>
    ''' Writes n bytes from buf into the offset table at offset; the tests use it to set up the
    ''' simulator's state before FSUIPC_Main reads it.
    ''' </summary>
    <DllImport("libFSUIPCStandIn.so")>
    Private Shared Function fsuipc_standin_poke(offset As Integer, buf As Byte(), n As Integer) As Integer
    End Function

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own log folder (32 hex
    ''' digits, no dashes) and its own FSUIPC_Main.
    ''' </summary>
    Private ReadOnly logDir As String = Path.Combine(Path.GetTempPath(), "CalleLorTests" & Guid.NewGuid().ToString("N"))
    Private ReadOnly main As FSUIPC_Main

    Public Sub New()
        Directory.CreateDirectory(logDir)
        main = New FSUIPC_Main(logDir)
    End Sub

    ''' <summary>
    ''' FSUIPC_NOSIM is process-wide, so clearing it here keeps a test that simulates a missing
    ''' simulator from breaking every test after it; the log folder is then removed recursively.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        main.FSUIPC_Close()
        Environment.SetEnvironmentVariable("FSUIPC_STANDIN_NOSIM", Nothing)
        Directory.Delete(logDir, True)
    End Sub

    ''' <summary>
    ''' Allocates exactly n bytes, since Dim b(n - 1) gives indices 0 to n-1, and returns them after
    ''' the native read.
    ''' </summary>
    Private Shared Function Peek(offset As Integer, n As Integer) As Byte()
        Dim b(n - 1) As Byte
        fsuipc_standin_peek(offset, b, n)
        Return b
    End Function
    Private Shared Sub Poke(offset As Integer, b As Byte())
        fsuipc_standin_poke(offset, b, b.Length)
    End Sub

    ''' <summary>
    ''' Latitude is scaled so 90 degrees maps to 10001750 times 2^32, and longitude so 360 degrees
    ''' maps to 2^64; CLng throws OverflowException once a scaled value passes Long's range, as a
    ''' longitude of exactly 180 (2^63) does.
    ''' </summary>
    Private Shared Sub PutAircraft(lat As Double, lon As Double)
        Poke(&H560, BitConverter.GetBytes(CLng(lat * 10001750.0 * 65536.0 * 65536.0 / 90.0)))
        Poke(&H568, BitConverter.GetBytes(CLng(lon * 65536.0 * 65536.0 * 65536.0 * 65536.0 / 360.0)))
    End Sub

    ''' <summary>
    ''' Captures the last simConnected value raised during Connect(True) and returns False if none
    ''' was raised; the handler is removed again, so later events don't write to this local.
    ''' </summary>
    Private Function Connected() As Boolean
        Dim state As Boolean = False
        Dim h As FSUIPC_Main.simConnectedEventHandler = Sub(v) state = v
        AddHandler main.simConnected, h
        main.Connect(True)
        RemoveHandler main.simConnected, h
        Return state
    End Function

    <Fact>
    Public Sub Connect_ThenReceive_ReportsTheSimulatorsAircraft()
        ' Put the aircraft at Heathrow, 2000 m up, heading 90.
        PutAircraft(51.4775, -0.4614)
        ' Altitude in metres as a 64-bit value with 32 fraction bits: 2000 becomes 2000 * 2^32.
        Poke(&H570, BitConverter.GetBytes(CLng(2000.0 * 65536.0 * 65536.0)))
        ' A full turn is 2^32, so 90 degrees is 2^30.
        Poke(&H580, BitConverter.GetBytes(CLng(90.0 * 65536.0 * 65536.0 / 360.0)))
        ' gotEnv tells a raised event apart from an env that merely kept its default values.
        Dim env As New FSUIPC_Structs.Struct5, gen As New FSUIPC_Structs.Struct1, gotEnv As Boolean
        AddHandler main.sendEnvironmentData, Sub(v)
                                                 env = v
                                                 gotEnv = True
                                             End Sub
        AddHandler main.sendGeneralData, Sub(v) gen = v

        ' The handlers are attached before Connect and Receive so the first exchange is caught.
        Assert.True(Connected())
        main.Receive()

        Assert.True(gotEnv)
        Assert.Equal(51.4775, env.latitude, 4)
        Assert.Equal(-0.4614, env.longitude, 4)
        ' Altitude is reported in feet: 2000 m times 3.28084 is 6561.68, checked to one decimal.
        Assert.Equal(2000.0 * 3.28084, env.altitude, 1)
        Assert.Equal(90.0F, env.trueheading, 2)
        ' The title is compared with whatever 19 bytes the table holds, so the test does not
        ' depend on the title text.
        Assert.Equal(Encoding.ASCII.GetString(Peek(&H3D00, 19)), gen.title)
        Assert.Equal("N172SB", gen.ATCID)
    End Sub

    <Fact>
    Public Sub SendWeather_PutsTheRecordInTheSimulatorsWeatherOffsets()
        Assert.True(Connected())
        ' Read before the send, so the check below proves the write advanced the counter exactly
        ' once.
        Dim counterBefore As Integer = BitConverter.ToInt32(Peek(&HC024, 4), 0)
        Dim st As New FSUIPC_Structs.Store_Type
        st.Wx_Data.uCommand = FSUIPC_Structs.NW_SET
        st.Wx_Data.ulSignature = 8580
        st.Wx_Data.chICAO = "EGLL"
        st.Wx_Data.Press.Pressure = 1013 * 16
        st.Wx_Data.Vis.Range = 1000
        st.Wx_Data.nCloudsCtr = 1 : st.Wx_Data.nWindsCtr = 1 : st.Wx_Data.nTempCtr = 1
        ' ReDim x(2) gives three elements each, while the counters say only the first is in use.
        ReDim st.Wx_Data.Cloud(2) : ReDim st.Wx_Data.Wind(2) : ReDim st.Wx_Data.temp(2)
        st.Wx_Data.Cloud(0).UpperAlt = 1200 : st.Wx_Data.Cloud(0).LowerAlt = 900 : st.Wx_Data.Cloud(0).Coverage = 6 : st.Wx_Data.Cloud(0).Turbulence = 9
        st.Wx_Data.Wind(0).Speed = 15 : st.Wx_Data.Wind(0).Direction = 16384
        st.Wx_Data.temp(0).Day = 18 : st.Wx_Data.temp(0).DewPoint = 11

        ' A time limit catches a send that blocks waiting on the simulator.
        Dim sw = Stopwatch.StartNew()
        main.SendWeather(st)

        Assert.True(sw.ElapsedMilliseconds < 2000, "the write waited for a signature change that never came")
        Assert.Equal(counterBefore + 1, BitConverter.ToInt32(Peek(&HC024, 4), 0))
        Assert.Equal("EGLL", Encoding.ASCII.GetString(Peek(&HC808, 4)))
        Assert.Equal(CUShort(1013 * 16), BitConverter.ToUInt16(Peek(&HC828, 2), 0))
        Assert.Equal(CUShort(1000), BitConverter.ToUInt16(Peek(&HC830, 2), 0))
        Assert.Equal(1, BitConverter.ToInt32(Peek(&HCA7C, 4), 0))
        ' One 16-byte cloud layer: upper altitude in bytes 0 to 1, coverage at byte 6, turbulence
        ' at byte 8.
        Dim cloud = Peek(&HCA80, 16)
        Assert.Equal(CUShort(1200), BitConverter.ToUInt16(cloud, 0))
        Assert.Equal(CByte(6), cloud(6))
        Assert.Equal(CByte(4), cloud(8)) ' turbulence capped at 4
        ' The wind speed sits 2 bytes into the wind record, after its first field.
        Assert.Equal(CUShort(15), BitConverter.ToUInt16(Peek(&HC8FC + 2, 2), 0))
        ' The dew point sits 6 bytes into the temperature record.
        Assert.Equal(CShort(11), BitConverter.ToInt16(Peek(&HC838 + 6, 2), 0))
        Assert.Equal(CUShort(1), BitConverter.ToUInt16(Peek(&HC800, 2), 0))
    End Sub

    <Fact>
    Public Sub RepeatDynamicsActivateAndClear_SendTheirWeatherCommands()
        Assert.True(Connected())
        Dim counter = Function() BitConverter.ToInt32(Peek(&HC024, 4), 0)
        Dim command = Function() BitConverter.ToUInt16(Peek(&HC800, 2), 0)
        ' A station's weather sent earlier is read back from the simulator and sent again.
        Dim st As New FSUIPC_Structs.Store_Type
        st.Wx_Data.uCommand = FSUIPC_Structs.NW_SET : st.Wx_Data.ulSignature = 8580
        st.Wx_Data.chICAO = "KSEA" : st.Wx_Data.Vis.Range = 2500
        main.SendWeather(st)
        ' Zeroing the visibility field means the 2500 seen afterwards must come from the repeat.
        Poke(&HC830, New Byte(1) {})
        main.SendRepeatWeather("KSEA")
        Assert.Equal(CUShort(FSUIPC_Structs.NW_SET_PENDING), command())
        Assert.Equal(CUShort(2500), BitConverter.ToUInt16(Peek(&HC830, 2), 0))
        ' Counted after the repeat, so the three commands below (dynamics, activate, clear) should
        ' raise it by exactly 3.
        Dim c0 = counter()
        main.SendDynamics(7, 8580)
        Assert.Equal(CUShort(FSUIPC_Structs.NW_DYNAMICS), command())
        Assert.Equal(CUShort(7), BitConverter.ToUInt16(Peek(&HC80C, 2), 0))
        main.SendActivate()
        Assert.Equal(CUShort(FSUIPC_Structs.NW_ACTIVATE), command())
        main.SendClearWeather(0, 8580)
        Assert.Equal(CUShort(FSUIPC_Structs.NW_CLEAR), command())
        Assert.Equal(c0 + 3, counter())
    End Sub

    <Fact>
    Public Sub Receive_HeightAboveGroundOver32767Feet_IsReported()
        Poke(&H570, BitConverter.GetBytes(CLng(12000.0 * 65536.0 * 65536.0)))
        ' Ground elevation 100 m; 11900 m is 39041.996 ft, which rounds to 39042 and is past the
        ' 16-bit signed limit of 32767.
        Poke(&HB4C, BitConverter.GetBytes(CShort(100)))
        Dim env As New FSUIPC_Structs.Struct5
        AddHandler main.sendEnvironmentData, Sub(v) env = v
        Assert.True(Connected())
        main.Receive()
        Assert.Equal(39042, env.altitudeAboveGround) ' (12000 - 100) m in feet
    End Sub

    <Fact>
    Public Sub NoSimulator_OpenFailsWithCode2_AndConnectReportsDown()
        ' Makes the simulator library act as if no simulator is running, from this open onward.
        Environment.SetEnvironmentVariable("FSUIPC_STANDIN_NOSIM", "1")
        Dim code As Integer = -1
        Assert.False(main.FSUIPC_Open(0, code))
        Assert.Equal(2, code)
        Assert.False(Connected())
    End Sub

    <Fact>
    Public Sub SimulatorGoneAfterConnect_PollingReportsTheLinkDown()
        Assert.True(Connected())
        ' Records every later simConnected value, so the state after each Receive can be read from
        ' the last entry.
        Dim states As New List(Of Boolean)
        AddHandler main.simConnected, Sub(v) states.Add(v)
        main.Receive()
        Assert.Equal(True, states.Last())
        Environment.SetEnvironmentVariable("FSUIPC_STANDIN_NOSIM", "1")
        ' A single failed exchange still leaves the link up; only the second one closes it.
        main.Receive()
        main.Receive() ' the second failed exchange in a row closes the link
        Assert.Equal(False, states.Last())
    End Sub

    <Fact>
    Public Sub WrongSimulatorVersion_OpenFailsWithCode7()
        ' The offset table is shared by all tests in the process, so the 4 bytes are saved and put
        ' back in Finally.
        Dim saved = Peek(&H3308, 4)
        Poke(&H3308, BitConverter.GetBytes(&H12340008))
        Try
            Dim code As Integer = -1
            Assert.False(main.FSUIPC_Open(0, code))
            Assert.Equal(7, code)
        Finally
            Poke(&H3308, saved)
        End Try
    End Sub

    <Fact>
    Public Sub ScrollMessage_TimeAndCockpitEvent_ReachTheirOffsets()
        Assert.True(Connected())
        main.SendScrollMessage("Wind 270/12")
        ' The message is read as 16 bytes: 11 characters followed by 5 NUL bytes.
        Assert.Equal("Wind 270/12" & New String(ChrW(0), 5), Encoding.ASCII.GetString(Peek(&H3380, 16)))
        Assert.Equal(CShort(-10), BitConverter.ToInt16(Peek(&H32FA, 2), 0))

        ' Only hours and minutes are checked, as the two bytes at &H23B; the 5 seconds are not.
        main.SendTime(3725) ' 1 h 2 min 5 s
        Assert.Equal(New Byte() {1, 2}, Peek(&H23B, 2))

        ' The field is cleared first, so a nonzero value afterwards can only come from the event.
        Poke(&H3110, New Byte(3) {})
        main.SendEvents(7) ' parking brake
        Assert.NotEqual(0, BitConverter.ToInt32(Peek(&H3110, 4), 0))
    End Sub

    <Fact>
    Public Sub RequestLocalAC_ReportsNearbyTrafficAndTheUsersAircraft()
        PutAircraft(47.449, -122.3093) ' 1.3 nm from the stand-in's traffic ASA512, 7 nm from N9876Q
        Assert.True(Connected())
        ' Receive stores the user's position, which Request_LocalAC measures distances from.
        main.Receive() ' the user's position, for the distance check
        Dim seen As New List(Of String)
        AddHandler main.sendLocalAC, Sub(v) seen.Add(v.LAC_ATCID)
        main.Request_LocalAC()
        Assert.Contains("ASA512", seen)
        Assert.DoesNotContain("N9876Q", seen)
        ' The user's own aircraft is reported after the traffic.
        Assert.Equal("N172SB", seen.Last())
    End Sub

    <Fact>
    Public Sub SetPayloadData_WritesStationsEmptyAndLoadedWeight()
        Assert.True(Connected())
        ' Station weights 180, 150 and 60, three stations, and an empty weight of 1700.
        main.SetPayloadData(New Double() {180.0, 150.0, 60.0}, 3, 1700.0)
        Assert.Equal(3, BitConverter.ToInt32(Peek(&H13FC, 4), 0))
        ' The second station's weight sits 48 bytes past the first, so station records are 48
        ' bytes apart.
        Assert.Equal(150.0, BitConverter.ToDouble(Peek(&H1400 + 48, 8), 0))
        Assert.Equal(1700.0, BitConverter.ToDouble(Peek(&H1330, 8), 0))
        ' Loaded weight is empty weight plus all stations: 1700 + 180 + 150 + 60 = 2090.
        Assert.Equal(2090.0, BitConverter.ToDouble(Peek(&H30C0, 8), 0))
    End Sub

    <Fact>
    Public Sub SendTime_ThenReceive_ReportsTheTimeThatWasSet()
        Dim gen As New FSUIPC_Structs.Struct1
        AddHandler main.sendGeneralData, Sub(v) gen = v
        Assert.True(Connected())
        ' 14 h 45 min is 53100 seconds, and Receive must report the same value back.
        main.SendTime(14 * 3600 + 45 * 60)
        main.Receive()
        Assert.Equal(14 * 3600 + 45 * 60, gen.simdatetime_time)
    End Sub

    <Fact>
    Public Sub Receive_HeadingJustBelowNorth_AndWindDirection_StayInRange()
        ' 359.5 of 360 degrees of 2^32 is about 4289002064, just under the wrap to 0.
        Poke(&H580, BitConverter.GetBytes(CLng(359.5 * 65536.0 * 65536.0 / 360.0)))
        ' Wind direction uses 65536 per full turn, so 270 degrees is 49152.
        Poke(&HE92, BitConverter.GetBytes(CUShort(270.0 * 65536.0 / 360.0)))
        Poke(&HE94, BitConverter.GetBytes(CUShort(5))) ' the value stored after the wind direction
        Dim env As New FSUIPC_Structs.Struct5
        AddHandler main.sendEnvironmentData, Sub(v) env = v
        Assert.True(Connected())
        main.Receive()
        Assert.Equal(359.5F, env.trueheading, 2)
        ' Above the surface layer the direction is magnetic: 270 less the stand-in's variation.
        Assert.Equal(270.0F - env.magVar, env.windDirection, 1)
    End Sub

    <Fact>
    Public Sub RequestLocalAC_LeavesOutTheSlotPastTheTrafficCount()
        PutAircraft(47.449, -122.3093)
        ' A nearby aircraft in the slot after the two the table counts.
        Dim slot As Integer = &HF080 + 2 * 40
        Poke(slot, BitConverter.GetBytes(103))
        Poke(slot + 4, BitConverter.GetBytes(47.46F))
        Poke(slot + 8, BitConverter.GetBytes(-122.31F))
        Poke(slot + 12, BitConverter.GetBytes(900.0F))
        Poke(slot + 22, Encoding.ASCII.GetBytes("N55LFT" & ChrW(0)))
        Try
            Assert.True(Connected())
            main.Receive()
            Dim seen As New List(Of String)
            AddHandler main.sendLocalAC, Sub(v) seen.Add(v.LAC_ATCID)
            main.Request_LocalAC()
            Assert.Contains("ASA512", seen)
            Assert.DoesNotContain("N55LFT", seen)
        Finally
            ' All 40 bytes of the slot are zeroed, so the extra aircraft does not reach later
            ' tests.
            Poke(slot, New Byte(39) {})
        End Try
    End Sub

    <Fact>
    Public Sub ScrollMessage_WithCharacterAbove255_IsSent()
        Assert.True(Connected())
        main.SendScrollMessage("Wind 270/12 " & ChrW(&H2013) & " gusts")
        ' The character outside ASCII arrives as a single '?', so the text keeps its 19-byte
        ' length.
        Assert.Equal("Wind 270/12 ? gusts", Encoding.ASCII.GetString(Peek(&H3380, 19)))
    End Sub
End Class

' Stand-in for the flight simulator reached over SimConnect through the maker's two wrapper
' libraries DraroFenSimConnect1 and DraroFenSimConnect2 (not in the repository, no package).
' One plain simulator (FlightSimulator) serves both names with just the members Sim_Main calls:
' it keeps the weather, stations, modes, thermals and events it is sent, answers GetMETAR/RequestWx
' from the weather it holds, raises the data events from the aircraft state it holds, and logs what
' it was sent to SimConnectStandIn.log in the logging path.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Global.DraroFenSimConnect1

    ''' <summary>The data records a SimConnect client receives (members as Sim_Main reads them).</summary>
    Public Class SimConnectStructs
        ''' <summary>
        ''' Struct1 is sent by sendGeneralData on each receive; simdatetime_time is the only field
        ''' that SendTime changes, and Request_LocalAC reads weight and ATCID from it.
        ''' </summary>
        Public Structure Struct1
            Dim title As String, ATCID As String
            Dim gForce As Single, weight As Double
            Dim exitPctOpen As Int32, numStations As Int32
            Dim electronics As Boolean, avionics As Boolean
            Dim simdatetime_day As Int32, simdatetime_month As Int32, simdatetime_year As Int32, simdatetime_time As Int32
        End Structure
        Public Structure Struct2
            Dim strobeOn, panelOn, landingOn, taxiOn, beaconOn, navOn, logoOn, wingOn, recognition, cabinOn As Boolean
            Dim lightsStates As Int32
        End Structure
        Public Structure Struct3
            Dim groundSpeed, airspeedTrue, airspeedIndicated, verticalSpeed As Single
            Dim indicatedAltitude As Double
            Dim stallWarning, overspeedWarning, simOnGround, ParkingBrake As Boolean
        End Structure
        Public Structure Struct4
            Dim numEngines, engineType As Int32
            Dim engine1Running, engine2Running, engine3Running, engine4Running As Boolean
            Dim hydraulic1pressure, hydraulic2pressure, hydraulic3pressure, hydraulic4pressure As Int32
            Dim engineThrottleLeverPosn1, engineThrottleLeverPosn2, engineThrottleLeverPosn3, engineThrottleLeverPosn4 As Int32
        End Structure
        ''' <summary>
        ''' Struct5 reaches listeners through sendEnvironmentData, but MaualReceive first overwrites
        ''' windDirection and windSpeed in a copy. Request_LocalAC reads the position and heading
        ''' fields from here.
        ''' </summary>
        Public Structure Struct5
            Dim latitude, longitude, altitude, groundaltitude As Double
            Dim altitudeAboveGround As Short
            Dim heading, trueheading, pitch, bank, windSpeed, windDirection, magVar, ambtemperature As Single
            Dim timeOfDay, incloud As Int32
        End Structure
        Public Structure Struct6
            Dim brakePosition As Int64
            Dim numFlapSettings, flapsPosn As Int32
            Dim aileronDeflection, rudderDeflection, elevatorDeflection As Double
            Dim gearPosn, gearRetractable, flapsAvailable As Boolean
        End Structure
        Public Structure Struct7
            ''' <summary>
            ''' There are 61 station weights, one field each, numbered 00 to 60.
            ''' </summary>
            Dim payloadstationweight00, payloadstationweight01, payloadstationweight02, payloadstationweight03, payloadstationweight04,
                payloadstationweight05, payloadstationweight06, payloadstationweight07, payloadstationweight08, payloadstationweight09,
                payloadstationweight10, payloadstationweight11, payloadstationweight12, payloadstationweight13, payloadstationweight14,
                payloadstationweight15, payloadstationweight16, payloadstationweight17, payloadstationweight18, payloadstationweight19,
                payloadstationweight20, payloadstationweight21, payloadstationweight22, payloadstationweight23, payloadstationweight24,
                payloadstationweight25, payloadstationweight26, payloadstationweight27, payloadstationweight28, payloadstationweight29,
                payloadstationweight30, payloadstationweight31, payloadstationweight32, payloadstationweight33, payloadstationweight34,
                payloadstationweight35, payloadstationweight36, payloadstationweight37, payloadstationweight38, payloadstationweight39,
                payloadstationweight40, payloadstationweight41, payloadstationweight42, payloadstationweight43, payloadstationweight44,
                payloadstationweight45, payloadstationweight46, payloadstationweight47, payloadstationweight48, payloadstationweight49,
                payloadstationweight50, payloadstationweight51, payloadstationweight52, payloadstationweight53, payloadstationweight54,
                payloadstationweight55, payloadstationweight56, payloadstationweight57, payloadstationweight58, payloadstationweight59,
                payloadstationweight60 As Single
        End Structure
        Public Structure Struct8
            Dim CofGPerc, CofGPercLat As Double
        End Structure
        Public Structure Struct9
            Dim com1frequency, com2frequency As Double
            Dim comreceiveall, com1transmit, com2transmit As Boolean
            Dim com1status, com2status As Byte
        End Structure
        Public Structure Struct10
            Dim RotationZ As Double
        End Structure
        Public Structure Struct11
            ''' <summary>
            ''' Request_LocalAC fills the LAC fields from the user aircraft only.
            ''' </summary>
            Dim LAC_latitude, LAC_longitude, LAC_trueheading, LAC_groundaltitude, LAC_altitude, LAC_weight As Double
            Dim LAC_simonground As Boolean
            Dim LAC_ATCID As String
        End Structure
        Public Structure Struct12
            ''' <summary>
            ''' Request_Ambient fills these. Both stay 0 when there is no override and no wind group
            ''' is found in the nearest report.
            ''' </summary>
            Dim AmbientWindDir, AmbientWindSpd As Int32
        End Structure
        Public Structure StructWeather
            ''' <summary>
            ''' METAR_Str carries the stored report exactly as SendWeather received it, including
            ''' its leading station token.
            ''' </summary>
            Dim METAR_Str As String
        End Structure
    End Class

    ''' <summary>
    ''' The simulated world every client connects to: the user aircraft's state, the weather by
    ''' station ("GLOB" for the global weather), the stations created by clients, the weather mode.
    ''' </summary>
    Public Class FlightSimulator
        ''' <summary>
        ''' CreateStation stores these. ReportAt uses only ICAO, Lat and Lon; Name and Alt are only
        ''' kept.
        ''' </summary>
        Public Structure StationInfo
            Dim ICAO As String, Name As String
            Dim Lat As Single, Lon As Single, Alt As Single
        End Structure

        ''' <summary>
        ''' These Shared records hold the one aircraft that every SimConnect_Main in the process
        ''' reports. Each receive sends them as they are, except Environment, which is copied under
        ''' Lock first.
        ''' </summary>
        Public Shared General As SimConnectStructs.Struct1
        Public Shared Lights As SimConnectStructs.Struct2
        Public Shared Instruments As SimConnectStructs.Struct3
        Public Shared Engines As SimConnectStructs.Struct4
        Public Shared Environment As SimConnectStructs.Struct5
        Public Shared Controls As SimConnectStructs.Struct6
        Public Shared Payload As SimConnectStructs.Struct7
        Public Shared CofG As SimConnectStructs.Struct8
        Public Shared Comms As SimConnectStructs.Struct9
        ''' <summary>
        ''' Once Crashed is True, each connected client raises simCrashed on its next receive, and
        ''' only once per client.
        ''' </summary>
        Public Shared Crashed As Boolean

        ''' <summary>
        ''' Keys are station idents, compared case-insensitively, and each value is the full encoded
        ''' report. The key "GLOB" holds the global report, which ReportFor falls back to.
        ''' </summary>
        Public Shared ReadOnly Weather As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>
        ''' A station matters to ReportAt only while Weather also has a report under its ICAO.
        ''' </summary>
        Public Shared ReadOnly Stations As New Dictionary(Of String, StationInfo)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>
        ''' Each entry holds the seven SendThermaltoFS arguments in parameter order, widened to
        ''' Single.
        ''' </summary>
        Public Shared ReadOnly Thermals As New List(Of Single())
        Public Shared ReadOnly EventsReceived As New List(Of Integer)
        ''' <summary>
        ''' WeatherMode stays "Theme" until a client changes it. connect with customMode sets
        ''' "Custom", and SetModeTheme stores "Theme " followed by the name.
        ''' </summary>
        Public Shared WeatherMode As String = "Theme"
        Public Shared DynamicRate As Integer
        ''' <summary>
        ''' SendExternalDWCData sets these fields. While WindOverride is True, MaualReceive and
        ''' Request_Ambient use them instead of any report wind.
        ''' </summary>
        Public Shared WindOverride As Boolean, WindOverrideDir As Integer, WindOverrideSpeed As Integer
        ''' <summary>
        ''' Lock guards the dictionaries and lists above, the Environment copy, SendTime,
        ''' SendRotation and log appends from every client.
        ''' </summary>
        Public Shared ReadOnly Lock As New Object

        ''' <summary>The report for a station: its own, else the global one, else Nothing.</summary>
        Public Shared Function ReportFor(ByVal icao As String) As String
            SyncLock Lock
                ' Because the comparer ignores case, "egll" finds a report stored as "EGLL". A
                ' Nothing icao skips the station lookup and falls through to the global report.
                If icao IsNot Nothing AndAlso Weather.ContainsKey(icao) Then Return Weather(icao)
                If Weather.ContainsKey("GLOB") Then Return Weather("GLOB")
            End SyncLock
            Return Nothing
        End Function

        ''' <summary>The report in force at a position: the nearest known station that has weather.</summary>
        Public Shared Function ReportAt(ByVal lat As Double, ByVal lon As Double) As String
            ' best stays Nothing when no station has weather. ReportFor(Nothing) then returns the
            ' global report, or Nothing if there is none.
            Dim best As String = Nothing, bestDist As Double = Double.MaxValue
            SyncLock Lock
                For Each st As StationInfo In Stations.Values
                    If Not Weather.ContainsKey(st.ICAO) Then Continue For
                    Dim d As Double = AvMath.LLFuncs.Calculate_Distance(CSng(lat), CSng(lon), st.Lat, st.Lon)
                    ' The strict less-than keeps the first station enumerated when two lie at the
                    ' same distance.
                    If d < bestDist Then bestDist = d : best = st.ICAO
                Next
            End SyncLock
            ' ReportFor is called after the lock is released and takes the lock again on its own.
            Return ReportFor(best)
        End Function

        ''' <summary>Surface wind of a report: its first dddss(Ggg)KT group.</summary>
        Public Shared Function SurfaceWind(ByVal report As String, ByRef dir As Integer, ByRef speed As Integer) As Boolean
            If report Is Nothing Then Return False
            ' A wind group must start the report or follow a space: three digits of direction, two
            ' or three of speed, an optional gust, then KT. For example, "EGLL 27015G25KT 9999"
            ' gives direction 270 and speed 15, and the gust is dropped. "XXXX 090105KT" gives 90
            ' and 105.
            Dim m As Match = Regex.Match(report, "(?:^| )(\d{3})(\d{2,3})(?:G\d{2,3})?KT")
            ' When there is no match, dir and speed are left untouched, so callers keep whatever
            ' they already held.
            If Not m.Success Then Return False
            dir = CInt(m.Groups(1).Value) : speed = CInt(m.Groups(2).Value)
            Return True
        End Function
    End Class

    ''' <summary>
    ''' A SimConnect client: requests and data are queued like SimConnect's message queue and
    ''' delivered by MaualReceive (or every second by a timer when the client did not ask for manual
    ''' receive).
    ''' </summary>
    Public Class SimConnect_Main
        ''' <summary>
        ''' Every event except simConnected(False) from closeConnection is raised inside
        ''' MaualReceive. That runs on the caller's thread or, when the timer drives it, on a
        ''' thread-pool thread.
        ''' </summary>
        Public Event sendAmbient(ByVal value As SimConnectStructs.Struct12)
        Public Event sendGeneralData(ByVal value As SimConnectStructs.Struct1)
        Public Event sendLightingData(ByVal value As SimConnectStructs.Struct2)
        Public Event sendInstrumentData(ByVal value As SimConnectStructs.Struct3)
        Public Event sendEngineData(ByVal value As SimConnectStructs.Struct4)
        Public Event sendEnvironmentData(ByVal value As SimConnectStructs.Struct5)
        Public Event sendControlData(ByVal value As SimConnectStructs.Struct6)
        Public Event sendPayloadData(ByVal value As SimConnectStructs.Struct7)
        Public Event sendCofGData(ByVal value As SimConnectStructs.Struct8)
        Public Event sendCommsData(ByVal value As SimConnectStructs.Struct9)
        Public Event sendWeatherData(ByVal value As SimConnectStructs.StructWeather)
        Public Event sendLocalAC(ByVal value As SimConnectStructs.Struct11)
        Public Event sendSimconnectMessage(ByVal value As String)
        Public Event simConnected(ByVal value As Boolean)
        Public Event simCrashed()
        Public Event LocationChanged()
        Public Event SimIsRunning(ByVal value As Boolean)

        ''' <summary>
        ''' mLogFile stays Nothing when the logging path is Nothing, and Log then writes nothing.
        ''' </summary>
        Private ReadOnly mLogFile As String
        ''' <summary>
        ''' Each client has its own queue, so replies go only to the client that made the request,
        ''' in request order.
        ''' </summary>
        Private ReadOnly mPending As New Queue(Of Action)
        Private mConnected As Boolean
        Private mTimer As Threading.Timer
        Private mCrashReported As Boolean
        ''' <summary>
        ''' These start as NaN, so the first receive never raises LocationChanged.
        ''' </summary>
        Private mLastLat As Double = Double.NaN, mLastLon As Double = Double.NaN

        Public Sub New(ByVal loggingPath As String)
            If loggingPath IsNot Nothing Then mLogFile = Path.Combine(loggingPath, "SimConnectStandIn.log")
        End Sub

        Private Sub Log(ByVal text As String)
            If mLogFile Is Nothing Then Return
            SyncLock FlightSimulator.Lock
                ' Appends run under the shared lock, so clients logging to the same file write
                ' whole lines one at a time. Each line starts with the local time.
                File.AppendAllText(mLogFile, Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & text & Environment.NewLine)
            End SyncLock
        End Sub

        ''' <summary>
        ''' A posted reply is not raised here; it runs on the next MaualReceive, in the order
        ''' posted.
        ''' </summary>
        Private Sub Post(ByVal reply As Action)
            SyncLock mPending
                mPending.Enqueue(reply)
            End SyncLock
        End Sub

        Public Sub connect(ByVal customMode As Boolean, ByVal manualReceive As Boolean, ByVal mapAircraftClientEvents As Boolean)
            Log("connect custom=" & customMode & " manual=" & manualReceive & " mapEvents=" & mapAircraftClientEvents)
            ' Without customMode, the current WeatherMode is left as it is.
            If customMode Then FlightSimulator.WeatherMode = "Custom"
            mConnected = True
            ' like SimConnect, the open and running notices arrive with the next receive
            Post(Sub() RaiseEvent simConnected(True))
            Post(Sub() RaiseEvent SimIsRunning(True))
            ' The timer first fires after 1000 ms and then every 1000 ms. With manualReceive,
            ' nothing is delivered until the caller calls MaualReceive.
            If Not manualReceive Then mTimer = New Threading.Timer(Sub(s) MaualReceive(), Nothing, 1000, 1000)
        End Sub

        Public Sub closeConnection()
            Log("close")
            ' The timer is disposed first so that no further timed receive starts.
            If mTimer IsNot Nothing Then mTimer.Dispose() : mTimer = Nothing
            ' simConnected(False) is raised immediately rather than queued, and only while
            ' connected, so a second close raises nothing. Queued replies stay in the queue and
            ' are delivered after a later connect.
            If mConnected Then
                mConnected = False
                RaiseEvent simConnected(False)
            End If
        End Sub

        ''' <summary>Delivers the queued replies, then the aircraft data from the simulator's state.</summary>
        Public Sub MaualReceive()
            ' While disconnected, nothing is delivered and the queue is kept.
            If Not mConnected Then Return
            Do
                Dim reply As Action = Nothing
                ' Each reply is dequeued under the lock but invoked outside it. A handler that
                ' posts a new reply therefore does not block, and that reply is delivered in this
                ' same loop.
                SyncLock mPending
                    If mPending.Count > 0 Then reply = mPending.Dequeue()
                End SyncLock
                If reply Is Nothing Then Exit Do
                reply()
            Loop
            Dim env As SimConnectStructs.Struct5
            SyncLock FlightSimulator.Lock
                ' Only this copy is changed below; the shared Environment keeps its own wind.
                env = FlightSimulator.Environment
            End SyncLock
            Dim wdir, wspd As Integer
            ' Wind priority is the override first, then the surface wind of the nearest report,
            ' and otherwise the wind already in Environment.
            If FlightSimulator.WindOverride Then
                env.windDirection = FlightSimulator.WindOverrideDir : env.windSpeed = FlightSimulator.WindOverrideSpeed
            ElseIf FlightSimulator.SurfaceWind(FlightSimulator.ReportAt(env.latitude, env.longitude), wdir, wspd) Then
                env.windDirection = wdir : env.windSpeed = wspd
            End If
            ' LocationChanged fires when the position moved more than 10, in the units
            ' Calculate_Distance returns, since the previous receive. It compares against the last
            ' receive, not against where the event last fired.
            If Not Double.IsNaN(mLastLat) AndAlso AvMath.LLFuncs.Calculate_Distance(CSng(mLastLat), CSng(mLastLon), CSng(env.latitude), CSng(env.longitude)) > 10 Then
                RaiseEvent LocationChanged()
            End If
            mLastLat = env.latitude : mLastLon = env.longitude
            ' Every receive sends all nine records in this fixed order.
            RaiseEvent sendGeneralData(FlightSimulator.General)
            RaiseEvent sendLightingData(FlightSimulator.Lights)
            RaiseEvent sendInstrumentData(FlightSimulator.Instruments)
            RaiseEvent sendEngineData(FlightSimulator.Engines)
            RaiseEvent sendEnvironmentData(env)
            RaiseEvent sendControlData(FlightSimulator.Controls)
            RaiseEvent sendPayloadData(FlightSimulator.Payload)
            RaiseEvent sendCofGData(FlightSimulator.CofG)
            RaiseEvent sendCommsData(FlightSimulator.Comms)
            ' mCrashReported is per client and never reset here, so each client reports a crash at
            ' most once.
            If FlightSimulator.Crashed And Not mCrashReported Then
                mCrashReported = True
                RaiseEvent simCrashed()
            End If
        End Sub

        Public Sub SendScrollMessage(ByVal value As String)
            Log("scroll message: " & value)
        End Sub

        Public Sub SendPrintMessage(ByVal value As String)
            Log("print message: " & value)
        End Sub

        Public Sub SendWeather(ByVal encoded As String, ByVal seconds As Integer)
            Log("weather (" & seconds & " s): " & encoded)
            ' The key is the report's first space-separated token. "EGLL 27015KT ..." is stored
            ' under EGLL, and a report starting with "GLOB" becomes the global weather. Any
            ' earlier report under that key is replaced, and seconds is only logged.
            Dim icao As String = encoded.Split(" "c)(0)
            SyncLock FlightSimulator.Lock
                FlightSimulator.Weather(icao) = encoded
            End SyncLock
        End Sub

        ''' <summary>
        ''' what is only used to name the request in the reply when no report exists.
        ''' </summary>
        Private Sub ReplyWeather(ByVal what As String, ByVal report As String)
            If report Is Nothing Then
                Post(Sub() RaiseEvent sendSimconnectMessage("No weather for " & what))
            Else
                Dim w As SimConnectStructs.StructWeather
                w.METAR_Str = report
                ' Either reply is queued: sendWeatherData with the report text, or
                ' sendSimconnectMessage when there is none.
                Post(Sub() RaiseEvent sendWeatherData(w))
            End If
        End Sub

        Public Sub RequestWx(ByVal icao As String)
            Log("weather request " & icao)
            ' RequestWx and GetMETAR reply the same way and differ only in what they log.
            ReplyWeather(icao, FlightSimulator.ReportFor(icao))
        End Sub

        Public Sub RequestWx(ByVal lat As Single, ByVal lon As Single)
            Log("weather request " & lat & "," & lon)
            ReplyWeather(lat & "," & lon, FlightSimulator.ReportAt(lat, lon))
        End Sub

        Public Sub GetMETAR(ByVal icao As String)
            Dim report As String = FlightSimulator.ReportFor(icao)
            Log("METAR " & icao & ": " & report)
            ReplyWeather(icao, report)
        End Sub

        Public Sub GetMETAR(ByVal lat As Single, ByVal lon As Single)
            Dim report As String = FlightSimulator.ReportAt(lat, lon)
            Log("METAR " & lat & "," & lon & ": " & report)
            ReplyWeather(lat & "," & lon, report)
        End Sub

        Public Sub Request_Ambient()
            ' a starts zeroed, so without an override or a matching wind group both fields are
            ' sent as 0.
            Dim a As SimConnectStructs.Struct12
            If FlightSimulator.WindOverride Then
                a.AmbientWindDir = FlightSimulator.WindOverrideDir : a.AmbientWindSpd = FlightSimulator.WindOverrideSpeed
            Else
                FlightSimulator.SurfaceWind(FlightSimulator.ReportAt(FlightSimulator.Environment.latitude, FlightSimulator.Environment.longitude), a.AmbientWindDir, a.AmbientWindSpd)
            End If
            ' Like every reply, the ambient wind arrives on the next receive.
            Post(Sub() RaiseEvent sendAmbient(a))
        End Sub

        ''' <summary>The simulator holds only the user aircraft, so it alone is reported.</summary>
        Public Sub Request_LocalAC()
            Dim ac As SimConnectStructs.Struct11
            ' Position comes from Environment, on-ground from Instruments, and weight and ATCID
            ' from General.
            With FlightSimulator.Environment
                ac.LAC_latitude = .latitude : ac.LAC_longitude = .longitude : ac.LAC_altitude = .altitude
                ac.LAC_trueheading = .trueheading : ac.LAC_groundaltitude = .groundaltitude
            End With
            ac.LAC_simonground = FlightSimulator.Instruments.simOnGround
            ac.LAC_weight = FlightSimulator.General.weight
            ac.LAC_ATCID = FlightSimulator.General.ATCID
            Post(Sub() RaiseEvent sendLocalAC(ac))
        End Sub

        Public Sub ClearWx(ByVal stationList() As String, ByVal dynrate As Integer)
            ' dynrate is only logged here; nothing else uses it.
            Log("clear weather rate " & dynrate & ": " & If(stationList Is Nothing, "all", String.Join(",", stationList)))
            SyncLock FlightSimulator.Lock
                If stationList Is Nothing Then
                    ' Nothing clears every report, including GLOB. Stations stay, so ReportAt
                    ' finds nothing until weather is sent again.
                    FlightSimulator.Weather.Clear()
                Else
                    For Each s As String In stationList
                        ' Nothing entries are skipped, and names with no report are simply not
                        ' found by Remove.
                        If s IsNot Nothing Then FlightSimulator.Weather.Remove(s)
                    Next
                End If
            End SyncLock
        End Sub

        Public Sub SetModeCustom()
            SetMode("Custom")
        End Sub
        Public Sub SetModeTheme(ByVal name As String)
            ' For example, name "Storm" stores WeatherMode "Theme Storm".
            SetMode("Theme " & name)
        End Sub
        Public Sub SetModeGlobal()
            SetMode("Global")
        End Sub
        Public Sub SetModeServer()
            SetMode("Server")
        End Sub
        Private Sub SetMode(ByVal mode As String)
            Log("mode " & mode)
            FlightSimulator.WeatherMode = mode
        End Sub

        Public Sub SetDynamicRate(ByVal rate As Integer)
            Log("dynamic rate " & rate)
            FlightSimulator.DynamicRate = rate
        End Sub

        Public Sub CreateStation(ByVal icao As String, ByVal name As String, ByVal lat As Single, ByVal lon As Single, ByVal alt As Single)
            Log("create station " & icao & " " & name & " " & lat & "," & lon & " " & alt)
            Dim st As FlightSimulator.StationInfo
            st.ICAO = icao : st.Name = name : st.Lat = lat : st.Lon = lon : st.Alt = alt
            SyncLock FlightSimulator.Lock
                ' A station with the same ICAO, in any case, is replaced. Creating a station adds
                ' no weather, so ReportAt ignores it until SendWeather stores a report under that
                ' ICAO.
                FlightSimulator.Stations(icao) = st
            End SyncLock
        End Sub

        Public Sub DeleteStation(ByVal icao As String)
            Log("delete station " & icao)
            SyncLock FlightSimulator.Lock
                ' The report is removed too, so a later CreateStation with the same ICAO starts
                ' without weather.
                FlightSimulator.Stations.Remove(icao)
                FlightSimulator.Weather.Remove(icao)
            End SyncLock
        End Sub

        ''' <summary>Rotates the aircraft about its roll axis by the given degrees.</summary>
        Public Sub SendRotation(ByVal value As SimConnectStructs.Struct10)
            Log("rotation " & value.RotationZ)
            SyncLock FlightSimulator.Lock
                ' The rotation is added to the current bank rather than replacing it. Bank 5 with
                ' RotationZ 10 gives 15, and the sum is not wrapped into any range.
                FlightSimulator.Environment.bank = CSng(FlightSimulator.Environment.bank + value.RotationZ)
            End SyncLock
        End Sub

        Public Sub SendEvents(ByVal eventid As Integer)
            Log("event " & eventid)
            SyncLock FlightSimulator.Lock
                ' Every id is appended in arrival order, duplicates included.
                FlightSimulator.EventsReceived.Add(eventid)
            End SyncLock
        End Sub

        Public Sub SendThermaltoFS(ByVal fpm As Integer, ByVal basealt As Integer, ByVal upperalt As Integer, ByVal range As Single, ByVal decay As Single, ByVal lat As Single, ByVal lon As Single)
            Log("thermal " & fpm & " fpm " & basealt & "-" & upperalt & " range " & range & " decay " & decay & " at " & lat & "," & lon)
            SyncLock FlightSimulator.Lock
                FlightSimulator.Thermals.Add(New Single() {fpm, basealt, upperalt, range, decay, lat, lon})
            End SyncLock
        End Sub

        ''' <summary>Sets the simulator's time of day, in seconds after midnight.</summary>
        Public Sub SendTime(ByVal seconds As Integer)
            Log("time " & seconds)
            SyncLock FlightSimulator.Lock
                ' Only General.simdatetime_time changes; Environment.timeOfDay is left untouched.
                FlightSimulator.General.simdatetime_time = seconds
            End SyncLock
        End Sub

        ''' <summary>Overrides the ambient wind at the aircraft.</summary>
        Public Sub SendExternalDWCData(ByVal dir As Integer, ByVal speed As Integer)
            Log("ambient wind " & dir & "/" & speed)
            ' These fields are Shared, so the override affects every client's receives and ambient
            ' replies.
            FlightSimulator.WindOverride = True
            FlightSimulator.WindOverrideDir = dir : FlightSimulator.WindOverrideSpeed = speed
        End Sub
    End Class
End Namespace

Namespace Global.DraroFenSimConnect2
    ''' <summary>The newer wrapper's name for the same records.</summary>
    Public Class SimConnectStructs
        Inherits DraroFenSimConnect1.SimConnectStructs
    End Class

    ''' <summary>The newer wrapper's name for the same client of the same simulator.</summary>
    Public Class SimConnect_Main
        Inherits DraroFenSimConnect1.SimConnect_Main
        ''' <summary>
        ''' VB does not inherit constructors, so this one passes the logging path to the base.
        ''' </summary>
        Public Sub New(ByVal loggingPath As String)
            MyBase.New(loggingPath)
        End Sub
    End Class
End Namespace

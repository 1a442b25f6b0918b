Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Threading
Imports AS2012
Imports Microsoft.Win32

''' <summary>
''' The program running behind the licence check, as ASA_Engine.New runs its steps after the
''' check, with the weather-server stand-in (005_AS2012/stubs/WxServer) reached through the proxy
''' setting and the simulator stand-in of 012 behind Sim_Main. Its UI thread runs its own message
''' loop for as long as the test class lives; Dispose shuts the program down, stops the server and
''' removes what was made.
''' </summary>
Public Class RunningProgram
    Implements IDisposable

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    Public ReadOnly Installed As New InstalledProgram("engine_")
    Public ReadOnly Closed As New List(Of String)
    Public Server As Process
    Public Port As Integer
    ''' <summary>The requests the weather-server stand-in logged (lock it to read).</summary>
    Public ReadOnly ServerLog As New List(Of String)
    Public UiThread As Thread
    Public Failure As Exception
    Private ui As SynchronizationContext

    ''' <summary>The aircraft stands at Boston Logan.</summary>
    Public Const AircraftLat As Double = 42.3643, AircraftLon As Double = -71.0052

    Public Shared Function RepoFile(ByVal relative As String) As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While d IsNot Nothing
            If Directory.Exists(Path.Combine(d.FullName, "005_AS2012")) Then Return Path.Combine(d.FullName, relative)
            d = d.Parent
        End While
        Throw New FileNotFoundException(relative)
    End Function

    ''' <summary>
    ''' Starts the weather-server stand-in on a free loopback port (on its own sample data, or on the data
    ''' folder given) and routes web requests to it; the requests it logs are added to requests.
    ''' </summary>
    Public Shared Function StartServer(ByRef port As Integer, Optional ByVal folder As String = Nothing, Optional ByVal requests As List(Of String) = Nothing) As Process
        Dim l As New Sockets.TcpListener(IPAddress.Loopback, 0)
        l.Start() : port = CType(l.LocalEndpoint, IPEndPoint).Port : l.Stop()
        Dim psi As New ProcessStartInfo("mono", """" & RepoFile("005_AS2012/stubs/WxServer/bin/Debug/WxServer.exe") & """ " & port & If(folder Is Nothing, "", " """ & folder & """")) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True}
        Dim p As Process = Process.Start(psi)
        Dim first As String = p.StandardOutput.ReadLine()
        Assert.Contains("listening", first)
        ' keep reading its request log so the pipe never fills
        Dim t As New Thread(Sub()
                                Try
                                    Dim line As String = p.StandardOutput.ReadLine()
                                    While line IsNot Nothing
                                        If requests IsNot Nothing Then SyncLock requests : requests.Add(line) : End SyncLock
                                        line = p.StandardOutput.ReadLine()
                                    End While
                                Catch ex As Exception
                                End Try
                            End Sub) With {.IsBackground = True}
        t.Start()
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & port)
        Return p
    End Function

    Public Sub New()
        Server = StartServer(Port, Nothing, ServerLog)
        MakeInstalledEnvironment()
        Dim started As New ManualResetEvent(False)
        UiThread = New Thread(Sub()
                                  Try
                                      Start(started)
                                  Catch ex As Exception
                                      Failure = ex
                                      started.Set()
                                  End Try
                              End Sub)
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.IsBackground = True
        UiThread.Start()
        Assert.True(started.WaitOne(240000), "the program did not start in time")
        If Failure IsNot Nothing Then Throw New Exception("start", Failure)
    End Sub

    ''' <summary>Runs body on the program's UI thread and waits for it.</summary>
    Public Function OnUi(Of T)(ByVal body As Func(Of T)) As T
        Dim result As T = Nothing
        Dim err As Exception = Nothing
        ui.Send(Sub()
                    Try
                        result = body()
                    Catch ex As Exception
                        err = ex
                    End Try
                End Sub, Nothing)
        If err IsNot Nothing Then Throw New Exception("on the UI thread", err)
        Return result
    End Function

    ''' <summary>Waits until test holds, up to the limit; returns whether it held.</summary>
    Public Shared Function WaitFor(ByVal seconds As Integer, ByVal test As Func(Of Boolean)) As Boolean
        Dim until As Date = Date.Now.AddSeconds(seconds)
        While Date.Now < until
            Try
                If test() Then Return True
            Catch ex As Exception
            End Try
            Thread.Sleep(500)
        End While
        Return False
    End Function

    ''' <summary>What an installed program finds, with the simulator's stations, a voice set and the aircraft.</summary>
    Private Sub MakeInstalledEnvironment()
        Installed.MakeInstalledEnvironment()
        WriteStationExtras(Installed.Sim & "StationExtras.xml")
        ' the simulator's private data folder holds it too (GetFSPrivateDataPath accepts a folder by it)
        File.Copy(Installed.Sim & "StationExtras.xml", Installed.SimData & "StationExtras.xml")
        ' one installed ATIS voice set (Voice_Thread finds voices by their files in the program folder)
        Installed.PlaceEmpty(g.av(1018862613) & g.av(1018862695))
        ' the simulator stand-in's aircraft
        DraroFenSimConnect1.FlightSimulator.Environment.latitude = AircraftLat
        DraroFenSimConnect1.FlightSimulator.Environment.longitude = AircraftLon
        DraroFenSimConnect1.FlightSimulator.Environment.altitude = 20
        DraroFenSimConnect1.FlightSimulator.Instruments.simOnGround = True
    End Sub

    ''' <summary>
    ''' The simulator's weather-station file, as ASA_FilesClass.GetFSStationMappingFile reads it
    ''' (4 ID bytes, latitude, longitude, elevation as singles, name length and name), made from the
    ''' airports shipped in Datafiles\AllAirports.csv.
    ''' </summary>
    Private Shared Sub WriteStationExtras(ByVal file As String)
        Using w As New BinaryWriter(New FileStream(file, FileMode.Create))
            For Each line In IO.File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Datafiles", "AllAirports.csv"))
                Dim f() As String = line.Split(","c)
                If f.Length < 4 OrElse f(0).Length <> 4 Then Continue For
                w.Write(Text.Encoding.ASCII.GetBytes(f(0)))
                w.Write(Single.Parse(f(1), Globalization.CultureInfo.InvariantCulture))
                w.Write(Single.Parse(f(2), Globalization.CultureInfo.InvariantCulture))
                w.Write(Single.Parse(f(3), Globalization.CultureInfo.InvariantCulture) * 0.3048F)
                Dim name() As Byte = Text.Encoding.ASCII.GetBytes("Airport " & f(0))
                w.Write(CByte(name.Length))
                w.Write(name)
            Next
            ' and K00, whose weather is the server's storm report (three letters: the fourth ID byte is 0)
            w.Write(Text.Encoding.ASCII.GetBytes("K00" & Chr(0))) : w.Write(40.0F) : w.Write(-69.5F) : w.Write(0.0F) : w.Write(CByte(0))
            ' The simulator also has stations that report no weather: a grid of them around the
            ' airports (the closest-station scan looks for more than 50).
            For i As Integer = 0 To 63
                w.Write(Text.Encoding.ASCII.GetBytes("G" & i.ToString("000")))
                w.Write(CSng(40 + (i \ 8) * 0.6)) : w.Write(CSng(-76 + (i Mod 8) * 0.8)) : w.Write(100.0F)
                w.Write(CByte(0))
            Next
        End Using
    End Sub

    ''' <summary>ASA_Engine.New after the licence check, then its splash timer's New_Part_2.</summary>
    Private Sub Start(ByVal started As ManualResetEvent)
        Windows.Forms.Application.EnableVisualStyles()
        Dim closer = InstalledProgram.DialogCloser(Closed)
        ASA_Data.mSplash = New ASASplash
        ASA_Data.mSplash.Show()
        ASA_Data.currDPIValue = 96
        ASA_Data.autoScaleSize = 1
        ASA_Paths.LoadASAPathInfo()
        ASA_Paths.PopFSVersion()
        ' the simulator installed above
        ASA_Data.fsVersion = "FSX"
        ASA_Paths.PopCurrOptionsFileName()
        ASA_Paths.PopFSPaths()
        ' PopFSPaths takes its FSX branch only for a hidden version name; what that branch sets:
        ASA_Data.FSXPath = ASA_FilesClass.GetFSPath(True)
        ASA_Data.FSXAppDataPath = ASA_FilesClass.GetFSPrivateDataPath(True)
        ASA_Data.ASAOptions = New ASA_Options(ASA_Data.ASAAppData & "\ASA.ini", ASA_Data.ASAAppData & "\ASA.xmlcfg")
        ' online downloads, as an options file would say
        ASA_Data.ASAOptions.SetOption(g.av(1018831407), True)
        ASA_Data.ASAOptions.SetOption("GlobalWxOnline", True)
        ' the synthesis limits an options file holds (unset, each reads as 0: no surface wind,
        ' no visibility, one cloud layer)
        ASA_Data.ASAOptions.SetOption(ASA_Options.Option_MaximumSurfaceWindKT, 60)
        ASA_Data.ASAOptions.SetOption(ASA_Options.Option_MaximumVisibility, 60)
        ASA_Data.ASAOptions.SetOption(ASA_Options.Option_MaximumLayerCount, 10)
        ASA_Data.mGraphicsApp = New ElbeVel.FSXE_Engine(96)
        ASA_DataFilesWorker.CheckFS9WxMapping()
        Dim engine = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(ASA_Engine))
        Dim init = GetType(ASA_Engine).GetMethod("Init_Thread_Code", Flags)
        Dim initThread As New Thread(Sub()
                                         init.Invoke(engine, Nothing)
                                         ' The simulator interface as InitialiseFSInterface makes it once
                                         ' SimConnect is found (the stand-in is always there).
                                         If ASA_SimEvents.mConnect Is Nothing Then ASA_SimEvents.mConnect = New ZalnoBex.Sim_Main("FSX", ASA_Data.ASAAppData)
                                     End Sub)
        initThread.Start()
        ASA_Data.mMainUI = New Main_UI
        ASA_Data.mMainUI.Timer1.Enabled = True
        ui = SynchronizationContext.Current
        Dim watch As New Windows.Forms.Timer With {.Interval = 500}
        AddHandler watch.Tick, Sub()
                                   If ASA_Data.mMainUI.Visible Then
                                       watch.Stop()
                                       SetActiveTimeToHourZero()
                                       started.Set()
                                   End If
                               End Sub
        watch.Start()
        Application.Run()
        closer.Stop()
    End Sub

    ''' <summary>
    ''' The weather time the program works with, set as a user sets it in Main_UI (not synced to
    ''' real time, minutes of offset): 00:30Z today. The download thread formats the hour to ask for
    ''' with a hidden format string, whose stand-in token reads as hour 0; at 00:30Z the hour asked
    ''' for and the time the reports' age is measured against agree.
    ''' </summary>
    Private Sub SetActiveTimeToHourZero()
        ASA_Data.mMainUI.opt_SyncReal.Checked = False
        Dim utc As Date = Date.UtcNow
        Dim target As Date = utc.Date.AddMinutes(30)
        ASA_Data.ActiveDateTime_Modifier = CInt(Math.Min(0, -DateDiff(DateInterval.Minute, target, utc)))
        ASA_Data.ForceDownload = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' For a try by hand: ENGINE_TRY_SECONDS keeps the program running that long after the
        ' tests (for screenshots) and keeps its folder.
        Dim keep As String = Environment.GetEnvironmentVariable("ENGINE_TRY_SECONDS")
        If keep IsNot Nothing Then Thread.Sleep(CInt(keep) * 1000)
        Try
            If ui IsNot Nothing AndAlso UiThread.IsAlive Then
                ui.Send(Sub()
                            ASA_Data.ASA_ShuttingDown = True
                            ASA_Data.ForceShutDown = True
                            ASA_Engine.CleanUp()
                            Application.ExitThread()
                        End Sub, Nothing)
                UiThread.Join(30000)
            End If
        Catch ex As Exception
        End Try
        Try
            If Not Server.HasExited Then Server.Kill()
        Catch ex As Exception
        End Try
        WebRequest.DefaultWebProxy = Nothing
        Installed.Remove(keep IsNot Nothing)
    End Sub
End Class

''' <summary>The test classes share one running program (it can start once in a process).</summary>
<CollectionDefinition("Running program")>
Public Class RunningProgramCollection
    Implements ICollectionFixture(Of RunningProgram)
End Class

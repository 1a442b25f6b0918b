' Runs the weather engine's background work on long-lived worker threads kept in shared fields.
' Each worker loops with Thread.Sleep until the shared ForceShutDown flag is set. Startup is a
' chain: the download loop fetches or loads weather and starts the synthesis loop. The synthesis
' loop writes one row per updated point to a file and, after its first finished run, sets
' StartedInject and starts the write, VAS, output and effects threads. The workers share state
' only through module-level flags, Weather.LastUpdate, WxUpdateTimeTracker and the progress values
' on the main forms. The main engine loop waits for shutdown and then disposes the forms and
' aborts the other workers.
Imports WorldData
Imports User_FlightPlan
Imports AvMath
Imports Microsoft.Win32
Imports System.IO
Imports System.Threading
Imports PeldaTo
Imports NorroVia
Imports ZalnoBex
Imports System.Security.Principal
Imports ElbeVel

Public Class ASA_Threading

    ''' <summary>
    ''' The thread objects are created when the class initialises but are not started here; each one
    ''' runs only when its Start_ method below calls Start. scq runs ASA_SCAccess.ThreadCode rather
    ''' than a method of this class.
    ''' </summary>
    Public Shared wxt As New Thread(AddressOf MainWxEngineThread)
    Public Shared syt As New Thread(AddressOf Synthesis_Thread)
    Public Shared dlt As New Thread(AddressOf Download_Thread)
    Public Shared dlw As New Thread(AddressOf Write_Thread)
    Public Shared syn As New Thread(AddressOf SynRand_Thread)
    Public Shared voc As New Thread(AddressOf Voice_Thread)
    Public Shared gst As New Thread(AddressOf StationGen_Thread)
    Public Shared tft As New Thread(AddressOf Effects_Thread)
    Public Shared wts As New Thread(AddressOf WakeTrailSample_Thread)
    Public Shared imt As New Thread(AddressOf ImageProc_Thread)
    Public Shared omt As New Thread(AddressOf Output_Thread)
    Public Shared scq As New Thread(AddressOf ASA_SCAccess.ThreadCode)
    Public Shared vas As New Thread(AddressOf VAS_Thread)

    ''' <summary>
    ''' Moved to one hour before Now when a finished synthesis run finds ResetFS9Mark raised. Until
    ''' then it keeps this midnight default.
    ''' </summary>
    Public Shared FS9WriteTimeMark As Date = #12:00:00 AM#
    ''' <summary>
    ''' Starts at class-load time and is moved ten minutes into the past when a finished synthesis
    ''' run finds ResetGlobMark raised.
    ''' </summary>
    Public Shared LastGlobZeroSeconds As Date = Now

    ''' <summary>
    ''' Call counter for PMDGWrite. With the limit at 10, the counter climbs 0 to 10 over ten calls,
    ''' so the send runs on every eleventh call and the counter then returns to 0.
    ''' </summary>
    Private Shared pmdg2ctr As Integer = 0
    Private Shared pmdg2lmt As Integer = 10

    ''' <summary>
    ''' Polls every half second for a virtual-station reset request. After ForceShutDown it runs the
    ''' teardown below.
    ''' </summary>
    Public Shared Sub MainWxEngineThread()


        Thread.CurrentThread.Priority = ThreadPriority.Normal

        ' The counter wraps after eleven passes, about five and a half seconds at 500 ms each. On
        ' the first wrap only, FirstLoad is turned into ForceDownload, which the download loop
        ' consumes to skip its interval wait.
        Dim loopcounter As Integer = 0
        Dim loopcounterlimit As Integer = 10

        Dim SleepTime As Integer = 500          'half a second

        While Not ForceShutDown

            If loopcounter >= loopcounterlimit Then
                loopcounter = 0
                If FirstLoad = True Then
                    FirstLoad = False
                    ForceDownload = True
                End If
            Else
                loopcounter = loopcounter + 1
            End If

            ' mConnect can still be Nothing before the simulator link exists, so the reset request
            ' is read only through a live object. Clearing ResetVirtual first means one request is
            ' handled once.
            If Not mConnect Is Nothing Then
                If mConnect.ResetVirtual = True Then
                    ' A reset raises ClearFlag and marks every local range gap and every virtual
                    ' station as not generated. The station-generation thread's GenStations and
                    ' Add_LocalRangeGaps then work from that state.
                    ClearFlag = True
                    mConnect.ResetVirtual = False

                    If Not LocalRangeGapList Is Nothing Then
                        For i As Integer = 0 To UBound(LocalRangeGapList)
                            LocalRangeGapList(i).Generated = False
                        Next
                    End If

                    ' Station and point data are both kept in 147 fixed buckets, indexed 0 to 146,
                    ' each holding an array that may be Nothing.
                    For i As Integer = 0 To 146
                        If Not Station.IndexedStationData(i).StationData Is Nothing Then
                            For p As Integer = 0 To UBound(Station.IndexedStationData(i).StationData)
                                If Station.IndexedStationData(i).StationData(p).StationType = Station.StationTypes.Virtual Then
                                    Station.IndexedStationData(i).StationData(p).Generated = False
                                End If
                            Next
                        End If
                    Next

                    HiFi_Logging.LogMessage(ASAAppData, g.av(1018860655), g.av(1018827939), True, True)

                End If
            End If

            Thread.Sleep(SleepTime)
        End While

        ' Reached only after ForceShutDown. Forms are disposed first, then each worker is aborted
        ' and its field cleared; this thread itself ends by returning, and wxt stays set for
        ' ASA_Engine.CleanUp. All steps share one Try, so an exception skips every step after it.
        Try

            ' Forms are disposed before any worker is aborted, and the main UI form is closed
            ' last, after every other thread has been stopped.
            If Not mOptions Is Nothing Then mOptions.Dispose()
            If Not mDownload Is Nothing Then mDownload.Dispose()
            If Not mBriefing Is Nothing Then mBriefing.Dispose()
            If Not mMap Is Nothing Then mMap.Dispose()
            If Not mReports Is Nothing Then mReports.Dispose()
            If Not mWxConfig Is Nothing Then mWxConfig.Dispose()
            If Not mWxFinder Is Nothing Then mWxFinder.Dispose()
            If Not mMain Is Nothing Then mMain.Dispose()
            If Not mSigmet Is Nothing Then mSigmet.Dispose()

            If syt.IsAlive Then syt.Abort()
            If Not syt Is Nothing Then syt = Nothing
            If dlt.IsAlive Then dlt.Abort()
            If Not dlt Is Nothing Then dlt = Nothing
            If dlw.IsAlive Then dlw.Abort()
            If Not dlw Is Nothing Then dlw = Nothing
            If syn.IsAlive Then syn.Abort()
            If Not syn Is Nothing Then syn = Nothing
            If voc.IsAlive Then voc.Abort()
            If Not voc Is Nothing Then voc = Nothing
            If gst.IsAlive Then gst.Abort()
            If Not gst Is Nothing Then gst = Nothing
            If tft.IsAlive Then tft.Abort()
            If Not tft Is Nothing Then tft = Nothing
            If wts.IsAlive Then wts.Abort()
            If Not wts Is Nothing Then wts = Nothing
            If imt.IsAlive Then imt.Abort()
            If Not imt Is Nothing Then imt = Nothing
            If omt.IsAlive Then omt.Abort()
            If Not omt Is Nothing Then omt = Nothing
            If scq.IsAlive Then scq.Abort()
            If Not scq Is Nothing Then scq = Nothing
            ' Calling Abort on the current thread would raise ThreadAbortException inside this Try
            ' and skip the main UI close that follows. Comparing against Thread.CurrentThread
            ' keeps the engine thread from aborting itself.
            If wxt.IsAlive AndAlso Not wxt Is Thread.CurrentThread Then wxt.Abort()
            If Not wxt Is Nothing AndAlso Not wxt Is Thread.CurrentThread Then wxt = Nothing

            ' The main UI form is closed and disposed only if it has not already been disposed.
            If Not mMainUI.IsDisposed Then
                mMainUI.Close()
                mMainUI.Dispose()
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Plays the optional startup sound, then checks once a second whether a download or an offline
    ''' file load is due. It starts the synthesis thread once data is ready.
    ''' </summary>
    Public Shared Sub Download_Thread()

        ' If building or playing the sound fails, the exception is swallowed before
        ' SoundEffectsEnabled is set, so the flag keeps its earlier value. It is cleared
        ' explicitly only when the option is off.
        If CBool(ASAOptions.Item(g.av(1018861472))) Then
            Try
                Dim oPlayer As New Media.SoundPlayer(ASAAppData & g.av(1018861494))
                Call oPlayer.Play()
                FSXE_Engine.SoundEffectsEnabled = True
            Catch ex As Exception

            End Try
        Else
            FSXE_Engine.SoundEffectsEnabled = False
        End If

        ' Set after the sound call, so the sound setup runs at the thread's starting priority.
        Thread.CurrentThread.Priority = ThreadPriority.Highest

        Dim loopcounter As Integer = 0
        Dim loopcounterlimit As Integer = 300

        ' Before injection has started, each stage adds five points to the load progress shown on
        ' the main form.
        If StartedInject = False Then mMain.NewProgPercentage += 5

        While Not ForceShutDown

            ' The interval option is read on every pass, so a change takes effect without a
            ' restart. It is clamped to 5–30 minutes and multiplied by 60 because each pass sleeps
            ' one second. For example, 2 becomes 5, giving 300 passes, and 45 becomes 30, giving
            ' 1800.
            loopcounterlimit = ASAOptions.Item(g.av(1018861453))
            If loopcounterlimit < 5 Then loopcounterlimit = 5
            If loopcounterlimit > 30 Then loopcounterlimit = 30
            loopcounterlimit = loopcounterlimit * 60

            Dim StartDB As Boolean = False


            ' When this option is on, weather is downloaded on a timer. When it is off, the
            ' offline branch loads a saved weather file once, when offloadtoggle is raised.
            If ASAOptions.Item(g.av(1018831407)) = True Then

                ' ForceDownload, raised by the main engine loop on its first wrap, bypasses the
                ' counter. Both it and the counter are reset, so the next timed download counts
                ' from here.
                If loopcounter >= loopcounterlimit Or ForceDownload = True Then
                    loopcounter = 0
                    dlmonth = 0
                    ForceDownload = False

                    ' ActiveDateTime_Modifier is a minute offset. For example, -90 asks for data
                    ' one and a half hours before the current time.
                    Dim TestDateTime As Date = Now()

                    If ActiveDateTime_Modifier <> 0 Then
                        TestDateTime = DateAdd(DateInterval.Minute, ActiveDateTime_Modifier, Now)
                    End If


                    ' Both arguments come from the same shifted time converted to UTC. The second
                    ' is that time formatted, turned into a number with Val and narrowed to a Byte
                    ' with CByte, so the formatted value has to lie in 0–255.
                    Download_Global_Wx(TestDateTime.ToUniversalTime, CByte(Val(TestDateTime.ToUniversalTime.ToString(g.av(1018861549)))))

                    ' fdownload works as a one-shot signal. It is cleared here and turned into
                    ' StartDB for this pass, so one finished download starts synthesis at most
                    ' once.
                    If fdownload = True Then
                        fdownload = False
                        StartDB = True
                    End If
                    If StartedInject = False Then mMain.NewProgPercentage += 5
                Else
                    loopcounter = loopcounter + 1
                End If

            Else
                ' offloadtoggle is consumed at once, so the file load runs a single time per
                ' request.
                If offloadtoggle = True Then
                    offloadtoggle = False
                    HiFi_Logging.LogMessage(ASAAppData, g.av(1018861556), g.av(1018827939), True, True)

                    ' If the saved file fails to load, the download option is switched on and
                    ' saved, a modal error is shown on this worker thread, ASA_ShuttingDown is
                    ' raised, and this thread ends. The download loop does not restart by itself.
                    If Load_Weather_File(Get_ASA_Weather_Folder() & g.av(1018861345)) = False Then
                        ASAOptions.SetOption(g.av(1018831407), True)
                        ASAOptions.SaveOptions()
                        Dim zMsg As HiFi_Util_Msg = New HiFi_Util_Msg(autoScaleSize)
                        zMsg.StartPosition = FormStartPosition.CenterScreen
                        zMsg.Message = g.av(1018861369)
                        zMsg.Title = g.av(1018861301)
                        zMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OK
                        zMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.Critical
                        zMsg.ShowDialog()
                        zMsg.Update()
                        zMsg.Refresh()
                        ASA_ShuttingDown = True
                        Exit Sub
                    Else
                        If fdownload = True Then
                            fdownload = False
                            StartDB = True
                        End If
                    End If
                End If
            End If


            If StartDB = True Then
                StartDB = False
                ' The synthesis thread is started only if its field is Nothing or still Unstarted.
                ' Calling Start again on a running or finished Thread raises ThreadStateException.
                ' A synthesis thread that has already ended is therefore not restarted from here.
                If syt Is Nothing OrElse (syt.ThreadState And ThreadState.Unstarted) <> 0 Then Start_SynthesisThread()
                HiFi_Logging.LogMessage(ASAAppData, g.av(1018861274), g.av(1018827939), True, True)
            End If
            ' One pass per second; the download interval counter above is measured in these
            ' passes.
            Thread.Sleep(1000)
        End While
    End Sub

    ''' <summary>
    ''' Every five seconds, writes a synthesis row for each weather point whose source data is newer
    ''' than its last synthesis. When a run finishes, it closes the file, resets the marks and, on
    ''' the first run only, starts the injection threads.
    ''' </summary>
    Public Shared Sub Synthesis_Thread()

        Thread.CurrentThread.Priority = ThreadPriority.Highest

        ' The Sleep counters and the file number live across passes. A run can span several
        ' 5-second passes and keep one file open between them.
        Dim SleepCount As Integer = 0
        Dim SleepCountLimit As Integer = 0
        Dim SleepCount2 As Integer = 0
        Dim SleepCount2Limit As Integer = 0

        Dim RowsWritten As Long = 0

        Dim Rows As Long = 0
        Dim SleepCount3 As Integer = 0
        Dim cfile As Integer = 0

        While Not ForceShutDown

            ' Work waits until bucket 104 of the point data exists and Weather.LastUpdate is set.
            ' Nothing for a Date is its default value, so the right-hand test only checks that
            ' LastUpdate has been assigned.
            If Not WorldData.Weather.IndexedPointData(104).PointData Is Nothing And Weather.LastUpdate <> Nothing Then

                ' A full pass runs while the latest data time is not older than
                ' WxUpdateTimeTracker. Each written row moves the tracker to Now, and so does the
                ' end of the pass. Unless new data arrives meanwhile, the next check falls into
                ' the finalising branch.
                If Weather.LastUpdate >= WxUpdateTimeTracker Then

                    SleepCount = 0
                    ' Once injection has started, the loop yields 1 ms after every 1001 written
                    ' rows. Before that, SleepCount is reset to 0 for every row, so the first load
                    ' never sleeps.
                    SleepCountLimit = 1000
                    Dim ProgCount As Integer = 0
                    For i As Integer = 0 To 146
                        If Not Weather.IndexedPointData(i).PointData Is Nothing Then
                            For p As Integer = 0 To UBound(Weather.IndexedPointData(i).PointData)

                                ' A forced reset cancels the open run. It zeroes the progress,
                                ' clears the run flags, closes the file and sets LastUpdate to Now
                                ' so a full pass starts again. Exit For leaves only this bucket's
                                ' inner loop; later buckets still run and reopen a fresh file at
                                ' their first qualifying point.
                                If SynthResetForce = True Then
                                    SynthResetForce = False
                                    mMainUI.progSynthesis = 0
                                    HiFi_Logging.LogMessage(ASAAppData, g.av(1018861066), g.av(1018827939), True, True)
                                    SynthRunInProgress = False
                                    Rows = 0
                                    Weather.LastUpdate = Now

                                    RefreshWx(False)

                                    Try
                                        FileClose(cfile)
                                    Catch ex As Exception
                                    End Try

                                    Exit For


                                End If

                                ' A point qualifies only when it has a source time and has never
                                ' been synthesised or was last synthesised before that source
                                ' time. Points without a METAR are skipped.
                                If Not Weather.IndexedPointData(i).PointData(p).LastSourceUpdate = Nothing Then

                                    If Weather.IndexedPointData(i).PointData(p).LastSynthesisUpdate = Nothing Or Weather.IndexedPointData(i).PointData(p).LastSynthesisUpdate < Weather.IndexedPointData(i).PointData(p).LastSourceUpdate Then

                                        If Not Weather.IndexedPointData(i).PointData(p).SourceStrings.METAR Is Nothing Then

                                            ' The first qualifying point of a run deletes the old
                                            ' output and opens a new file. A failed delete is
                                            ' ignored because OpenMode.Output also recreates the
                                            ' file. cfile stays open across passes until the
                                            ' finalising branch closes it.
                                            If Rows = 0 And SynthRunInProgress = False Then

                                                SynthRunInProgress = True

                                                Dim sFileName As String = String.Empty

                                                Try
                                                    sFileName = ASAAppData & g.av(1018861161)
                                                    If File.Exists(sFileName) Then
                                                        Kill(sFileName)
                                                    End If
                                                Catch ex As Exception
                                                End Try

                                                cfile = FreeFile()
                                                FileOpen(cfile, sFileName, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)

                                            End If

                                            ' Rows counts lines in the current file and goes back
                                            ' to 0 when a run ends or is reset. RowsWritten drives
                                            ' the progress figures.
                                            Rows = Rows + 1
                                            SynthPoint(Weather.IndexedPointData(i).PointData(p))
                                            WxUpdateTimeTracker = Now
                                            RowsWritten = RowsWritten + 1

                                            Try

                                                Dim rID As String = Weather.IndexedPointData(i).PointData(p).ICAOID
                                                Dim rMetar As String = Weather.IndexedPointData(i).PointData(p).SourceStrings.METAR
                                                Dim rTAF As String = Weather.IndexedPointData(i).PointData(p).SourceStrings.TAF
                                                Dim rAloft As String = Weather.IndexedPointData(i).PointData(p).SourceStrings.Aloft

                                                ' Any missing field is replaced with the same
                                                ' placeholder value. A METAR that is not the
                                                ' placeholder is rebuilt by CreateMetarString, with
                                                ' the altimeter argument true only when AltimeterQNH
                                                ' is not zero.
                                                If rID Is Nothing Then rID = g.av(1018823738)
                                                If rMetar Is Nothing Then rMetar = g.av(1018823738)
                                                If rMetar <> g.av(1018823738) Then rMetar = CreateMetarString(Weather.IndexedPointData(i).PointData(p), Not Weather.IndexedPointData(i).PointData(p).AltimeterQNH = 0.0, True)
                                                If rTAF Is Nothing Then rTAF = g.av(1018823738)
                                                If rAloft Is Nothing Then rAloft = g.av(1018823738)

                                                ' Each row is ID, METAR, TAF and aloft data joined
                                                ' by one separator. A failure while building or
                                                ' writing a row is swallowed, so one bad point does
                                                ' not stop the run.
                                                PrintLine(cfile, New Object() {rID & g.av(1018826851) & rMetar & g.av(1018826851) & rTAF & g.av(1018826851) & rAloft})


                                            Catch ex As Exception
                                            End Try


                                            If StartedInject = False Then
                                                SleepCount = 0
                                            End If

                                            If SleepCount >= SleepCountLimit Then
                                                Thread.Sleep(1)
                                                SleepCount = 0
                                            Else
                                                SleepCount = SleepCount + 1
                                            End If

                                        Else

                                            'only metars are supported

                                        End If

                                    End If

                                End If

                                ' Runs for every point visited, written or not. Before injection,
                                ' with no download progress showing, progress is 80 +
                                ' RowsWritten/1000*2.5, capped at 99. For example, 1500 rows gives
                                ' 83.75, which rounds to 84, and 8000 rows gives 100, which is
                                ' capped to 99.
                                If StartedInject = False Then
                                    If mMainUI.progDownload = 0 Then
                                        Dim NewProgCount As Integer = 80 + RowsWritten / 1000 * 2.5
                                        If NewProgCount > 99 Then NewProgCount = 99
                                        mMain.NewProgPercentage = NewProgCount
                                        mMainUI.progSynthesis = mMain.NewProgPercentage
                                    Else
                                        mMainUI.progSynthesis = mMain.NewProgPercentage
                                    End If
                                Else
                                    ' After injection, progress is 1 + RowsWritten/13000*100 once
                                    ' at least five rows are written. For example, 6500 rows shows
                                    ' 51.
                                    If RowsWritten >= 5 Then
                                        mMainUI.progSynthesis = 1 + (RowsWritten / 13000) * 100
                                    End If
                                End If

                            Next
                        End If
                    Next
                    ' The tracker is set to Now after a full pass, closing the gate above until
                    ' Weather.LastUpdate moves past this moment.
                    If ProgCount = 0 Then WxUpdateTimeTracker = Now

                Else

                    Dim StartPostDL As Boolean = False
                    ' Finalising runs only if a run opened a file. Passes with no new data and no
                    ' open run go straight to the reset-flag checks below.
                    If SynthRunInProgress = True Then

                        Dim FinalRowCount As Integer = Rows
                        HiFi_Logging.LogMessage(ASAAppData, g.av(1018861143), g.av(1018827939), True, True)

                        ' Both ResetSmoothMark and ResetDWCMark turn into ClearFlag once the run's
                        ' file is complete, and each is consumed here.
                        If ResetSmoothMark = True Then
                            ResetSmoothMark = False
                            ClearFlag = True
                        End If

                        If ResetDWCMark = True Then
                            ResetDWCMark = False
                            ClearFlag = True
                        End If

                        Try
                            FileClose(cfile)
                        Catch ex As Exception
                        End Try

                        ' Progress shows 100 for 200 ms and then drops to 0 so the bar is empty
                        ' between runs.
                        mMainUI.progSynthesis = 100

                        Thread.Sleep(200)

                        mMainUI.progSynthesis = 0
                        SynthRunInProgress = False

                        Rows = 0
                        RowsWritten = 0

                        If ResetFS9Mark = True Then
                            ResetFS9Mark = False
                            FS9WriteTimeMark = DateAdd(DateInterval.Minute, -60, Now)
                        End If

                        If ResetGlobMark = True Then
                            ResetGlobMark = False
                            LastGlobZeroSeconds = DateAdd(DateInterval.Minute, -10, Now)
                        End If

                        ' StartedInject makes this block run after the first finished run only.
                        ' That matters because the four Start_ calls below call Start on their
                        ' thread fields, and a second Start on the same Thread would throw.
                        If StartedInject = False Then
                            mMain.NewProgPercentage = 100
                            StartedInject = True

                            Start_WriteThread()
                            HiFi_Logging.LogMessage(ASAAppData, g.av(1018859948), g.av(1018827939), True, True)

                            Start_VASThread()
                            HiFi_Logging.LogMessage(ASAAppData, g.av(1018859932), g.av(1018827939), True, True)

                            Start_OutputThread()
                            HiFi_Logging.LogMessage(ASAAppData, g.av(1018859995), g.av(1018827939), True, True)

                            Start_EffectsThread()
                            HiFi_Logging.LogMessage(ASAAppData, g.av(1018859777), g.av(1018827939), True, True)

                            ' Writes one line per point whose ICAOID resolves through
                            ' StationLookup, holding the ID, latitude, longitude and a fixed
                            ' suffix. Unresolved IDs are skipped. The thread yields 1 ms after
                            ' every 51 points visited.
                            If Not WorldData.Weather.IndexedPointData(104).PointData Is Nothing Then

                                Dim locfile As String = Get_ASA_Weather_Folder() & g.av(1018859888)
                                Dim outfilenum As Integer = FreeFile()
                                FileOpen(outfilenum, locfile, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)

                                SleepCount = 0
                                SleepCountLimit = 50

                                For j As Integer = 0 To 146

                                    If Not WorldData.Weather.IndexedPointData(j).PointData Is Nothing Then
                                        For p As Integer = 0 To UBound(WorldData.Weather.IndexedPointData(j).PointData)
                                            Dim jStation As Station.StationStruct = WorldData.Station.StationLookup(WorldData.Weather.IndexedPointData(j).PointData(p).ICAOID, False)
                                            If Not jStation.ICAOID Is Nothing Then
                                                PrintLine(outfilenum, New Object() {jStation.ICAOID & g.av(1018827041) & jStation.Latitude.ToString(g.av(1018852005)) & g.av(1018827041) & jStation.Longitude.ToString(g.av(1018852005)) & g.av(1018859854)})
                                            End If

                                            If SleepCount >= SleepCountLimit Then
                                                SleepCount = 0
                                                Thread.Sleep(1)
                                            Else
                                                SleepCount = SleepCount + 1
                                            End If
                                        Next
                                    End If

                                Next

                                FileClose(outfilenum)
                                HiFi_Logging.LogMessage(ASAAppData, g.av(1018859867), g.av(1018827939), True, True)
                            End If


                            HiFi_Logging.LogMessage(ASAAppData, g.av(1018859711), g.av(1018827939), True, True)

                            ' The simulator version is logged only when a connection object exists
                            ' and the simulator is connected.
                            If Not mConnect Is Nothing Then
                                If FS_Connected = True Then
                                    If FSXPath.Contains(g.av(1018847704)) Then
                                        HiFi_Logging.LogMessage(ASAAppData, g.av(1018859764), g.av(1018827939), True, True)
                                    Else
                                        HiFi_Logging.LogMessage(ASAAppData, g.av(1018859552) & fsVersion, g.av(1018827939), True, True)
                                    End If
                                End If
                            End If

                            ' Clearing offloadtoggle stops a pending offline load request from
                            ' rerunning after data is already loaded. The map's init lock and the
                            ' UI enable trigger are set once, here.
                            offloadtoggle = False
                            If Not mMap Is Nothing Then mMap.gotoinitlock = True
                            mMainUI.EnableTrigger = True

                                ' Only for one fsVersion value, and only if bucket 7 holds at
                                ' least one METAR that is not the placeholder, does StartPostDL
                                ' trigger the hurricane refresh further down.
                                If Not WorldData.Weather.IndexedPointData(7).PointData Is Nothing And fsVersion = g.av(1018828011) Then

                                    For j As Integer = 0 To UBound(WorldData.Weather.IndexedPointData(7).PointData)
                                        If Not WorldData.Weather.IndexedPointData(7).PointData(j).SourceStrings.METAR Is Nothing Then
                                            If WorldData.Weather.IndexedPointData(7).PointData(j).SourceStrings.METAR <> g.av(1018823738) Then
                                                StartPostDL = True
                                                Exit For
                                            End If
                                        End If

                                    Next

                                End If

                        End If

                        ' Runs after every finished run, not only the first, so influenced values
                        ' follow each new batch.
                        Populate_Wx_Vals(False)

                    End If

                    ' Checked on every pass that has no new data, whether or not a run was
                    ' finalised. A ResetFlag set on the connection is consumed and triggers
                    ' RefreshWx(True).
                    If Not mConnect Is Nothing Then
                        If FS_Connected = True Then
                            If mConnect.ResetFlag = True Then
                                mConnect.ResetFlag = False
                                RefreshWx(True)
                            End If
                        End If
                    End If

                    ' Raised only on the first finished run. It sets NewHurricaneSynthFlag before
                    ' RefreshWx(False) so the refresh sees the flag.
                    If StartPostDL = True Then
                        HiFi_Logging.LogMessage(ASAAppData, g.av(1018859524), g.av(1018827939), True, True)
                        NewHurricaneSynthFlag = True
                        RefreshWx(False)
                    End If

                End If

            End If

            ' If a reset is forced before any data time exists, LastUpdate is set so the entry
            ' gate at the top of the loop can open on the next pass.
            If SynthResetForce = True Then
                If Weather.LastUpdate = Nothing Then
                    Weather.LastUpdate = Now
                End If
            End If

            Thread.Sleep(5000)

        End While

    End Sub

    ''' <summary>
    ''' On every eleventh call, sends up to six nearby stations from WithinRange, indexes 0 to 5,
    ''' through ASA_WeatherOutput.SendStation. A virtual station not yet generated is skipped, and
    ''' the thread yields 1 ms after each send.
    ''' </summary>
    Private Shared Sub PMDGWrite(ByVal tempCC As Station.ClosestStationStruct)

        ' The limit is written back to 10 on every call, so nothing outside can change the
        ' throttle between calls.
        pmdg2lmt = 10

        If pmdg2ctr >= pmdg2lmt Then
            pmdg2ctr = 0

            Dim Mmax As Integer = 0

            If Not tempCC.WithinRange Is Nothing Then
                Mmax = UBound(tempCC.WithinRange)
                If Mmax > 5 Then Mmax = 5
            End If


            For k As Integer = 0 To Mmax
                Dim GenExists As Boolean = False
                Dim k2Station As Station.StationStruct = Station.IndexedStationData(tempCC.WithinRange(k).StationLIndex).StationData(tempCC.WithinRange(k).StationDataIndex)
                If k2Station.StationType = Station.StationTypes.Virtual And k2Station.Generated = False Then
                    GenExists = True
                End If
                If GenExists = False Then
                    ASA_WeatherOutput.SendStation(tempCC.WithinRange(k).ICAOID, 30, False, True, False, False)
                    Thread.Sleep(1)
                End If
            Next


        Else
            pmdg2ctr = pmdg2ctr + 1
        End If

    End Sub

    ''' <summary>
    ''' Every two seconds, decides whether the influenced weather values need rebuilding and whether
    ''' new output must be sent in manual mode.
    ''' </summary>
    Public Shared Sub Output_Thread()

        ' The last-seen values start at the same initial value. The first pass therefore compares
        ' the current seek station and flight plan against that value.
        Dim LastSeekChk As String = g.av(1018862600)
        Dim LastWxChk As Date = #12:00:00 AM#
        Dim LastFPDep As String = g.av(1018862600)
        Dim LastFPdest As String = g.av(1018862600)
        Dim LastInfWxTime As Date = #12:00:00 AM#

        While Not ForceShutDown

            Dim DoUpdate As Boolean = False

            If SeekStation <> LastSeekChk Then
                DoUpdate = True
                LastSeekChk = SeekStation
            End If

            ' LastWxChk is set four minutes ahead, so weather updates trigger a rebuild at most
            ' once per four minutes. For example, an update at 10:00 sets the mark to 10:04, an
            ' update at 10:02 is ignored, and one at 10:05 triggers again.
            If Weather.LastUpdate > LastWxChk Then
                DoUpdate = True
                LastWxChk = DateAdd(DateInterval.Minute, 4, Now)
            End If

            With FlightPlan.FlightPlanData
                ' The destination is compared only when a departure is set. A destination change
                ' with no departure causes no rebuild.
                If Not .Departure.AirportICAO Is Nothing Then
                    If LastFPDep <> FlightPlan.FlightPlanData.Departure.AirportICAO Then
                        DoUpdate = True
                        LastFPDep = FlightPlan.FlightPlanData.Departure.AirportICAO
                    End If

                    If LastFPdest <> FlightPlan.FlightPlanData.Destination.AirportICAO Then
                        DoUpdate = True
                        LastFPdest = FlightPlan.FlightPlanData.Destination.AirportICAO
                    End If
                End If
            End With

            If DoUpdate = True Then ASA_WxInfluenced.Populate_Wx_Vals(False)

            ' Output is sent only when the influenced values are newer than the last send and the
            ' app is not in auto mode. LastInfWxTime takes the current time, not the values' own
            ' time.
            If ASA_WxInfluenced.WxInfluencedLastUpdateTime > LastInfWxTime And InAutoMode = False Then
                LastInfWxTime = Now
                ASA_WxInfluenced.OutPutWxConditions(ASA_WxInfluenced.AutoInstallMode.Manual)
            End If

            Thread.Sleep(2000)
        End While

    End Sub

    ''' <summary>
    ''' Picks a random voice from the ten voice files found and then plays ATIS or destination
    ''' messages while a radio is tuned to one of two frequency values. When the radio is tuned
    ''' away, it stops playback and moves to the next ATIS code and a new voice.
    ''' </summary>
    Public Shared Sub Voice_Thread()

        Dim BusyOutput As Integer = 0
        Dim AtisProc As Boolean = False
        Dim ptimer As Date = #12:00:00 AM#

        Dim InitialStringLoc As String = ASAAppPath & g.av(1018862613)
        For i As Integer = 0 To 9
            vdvalid(i) = False
        Next

        ' Dir returns an empty string when the file does not exist, so each of the ten slots is
        ' valid only if its file is present.
        If Dir(InitialStringLoc & g.av(1018862695), vbNormal) <> String.Empty Then vdvalid(0) = True
        If Dir(InitialStringLoc & g.av(1018862708), vbNormal) <> String.Empty Then vdvalid(1) = True
        If Dir(InitialStringLoc & g.av(1018862665), vbNormal) <> String.Empty Then vdvalid(2) = True
        If Dir(InitialStringLoc & g.av(1018862686), vbNormal) <> String.Empty Then vdvalid(3) = True
        If Dir(InitialStringLoc & g.av(1018863539), vbNormal) <> String.Empty Then vdvalid(4) = True
        If Dir(InitialStringLoc & g.av(1018863488), vbNormal) <> String.Empty Then vdvalid(5) = True
        If Dir(InitialStringLoc & g.av(1018863509), vbNormal) <> String.Empty Then vdvalid(6) = True
        If Dir(InitialStringLoc & g.av(1018863594), vbNormal) <> String.Empty Then vdvalid(7) = True
        If Dir(InitialStringLoc & g.av(1018863615), vbNormal) <> String.Empty Then vdvalid(8) = True
        If Dir(InitialStringLoc & g.av(1018863564), vbNormal) <> String.Empty Then vdvalid(9) = True

        Dim validcount As Integer = 0

        For i As Integer = 0 To 9
            If vdvalid(i) = True Then validcount = validcount + 1
        Next

        Dim v As Integer = 0


        Dim tv As New Random
        ' The retry loop always ends because validcount > 0 means at least one slot is valid. With
        ' no files the thread exits and never enters the radio loop.
        If validcount > 0 Then
            v = tv.Next(0, 10)

            While vdvalid(v) = False
                v = tv.Next(0, 10)
            End While
            HiFi_Logging.LogMessage(ASAAppData, validcount.ToString(g.av(1018823603)) & g.av(1018863392), g.av(1018827939), True, True)
        Else
            HiFi_Logging.LogMessage(ASAAppData, g.av(1018863361), g.av(1018827939), True, True)
            Exit Sub
        End If

        ' CurrentVoice is one-based: slot 0 to 9 becomes voice 1 to 10.
        ASAVoice.CurrentVoice = v + 1

        While Not ForceShutDown

            If Not mConnect Is Nothing Then
                If FS_Connected = True Then

                    ' And binds tighter than Or, so this reads as COM1 conditions Or COM2
                    ' conditions. COM1 needs its transmit flag or receive-all. COM2 needs
                    ' receive-all or COM1 transmit to be off. Both need status 0.
                    If FS_Com1Frequency = 8704 And FS_Com1Status = 0 And ((FS_Com1Transmit = True) Or (FS_ComReceiveAll = True)) Or FS_Com2Frequency = 8704 And FS_Com2Status = 0 And ((FS_ComReceiveAll = True) Or (FS_Com1Transmit = False)) Then

                        ' AtisProc lets one message start per tuning. After 12 seconds it is
                        ' cleared, so while still tuned the message starts again on the next
                        ' half-second pass.
                        If AtisProc = False Then
                            AtisProc = True
                            ASAVoice.GO_Atis()
                            ptimer = Now
                        End If

                        If ptimer <> Nothing Then
                            If DateDiff(DateInterval.Second, ptimer, Now) > 12 Then
                                AtisProc = False
                            End If
                        End If
                    ElseIf FS_Com1Frequency = 8706 And FS_Com1Status = 0 And ((FS_Com1Transmit = True) Or (FS_ComReceiveAll = True)) Or FS_Com2Frequency = 8706 And FS_Com2Status = 0 And ((FS_ComReceiveAll = True) Or (FS_Com1Transmit = False)) Then

                        ' The destination message starts only when the flight plan has a
                        ' destination ICAO.
                        If AtisProc = False And Not FlightPlan.FlightPlanData.Destination.AirportICAO Is Nothing Then
                            AtisProc = True
                            ASAVoice.GO_Dest()
                            ptimer = Now
                        End If

                        If ptimer <> Nothing Then
                            If DateDiff(DateInterval.Second, ptimer, Now) > 12 Then
                                AtisProc = False
                            End If
                        End If

                    Else

                        ' ForceAbort is checked before it is set, so the abort is logged once per
                        ' playback even though this branch runs every pass.
                        If ASAVoice.inprog = True Then
                            If ASAVoice.ForceAbort = False Then HiFi_Logging.LogMessage(ASAAppData, g.av(1018863426), g.av(1018827939), True, True)
                            ASAVoice.ForceAbort = True
                        End If

                        ' After a message was played, the ATIS code moves forward and wraps from
                        ' 26 to 1, and a new random valid voice is chosen for the next tuning.
                        If AtisProc = True Then
                            If ASAVoice.CurrentATISCODE = 26 Then ASAVoice.CurrentATISCODE = 1 Else ASAVoice.CurrentATISCODE += 1
                            v = tv.Next(0, 10)
                            While vdvalid(v) = False
                                v = tv.Next(0, 10)
                            End While

                            ASAVoice.CurrentVoice = v + 1
                        End If
                        AtisProc = False
                    End If
                End If
            End If

            Thread.Sleep(500)
        End While


    End Sub

    ''' <summary>
    ''' Replaces the shared SynRand generator with a new Random every 30.1 to 31 seconds. Next(100,
    ''' 1001) returns 100 to 1000, because the upper bound is exclusive.
    ''' </summary>
    Public Shared Sub SynRand_Thread()

        While Not ForceShutDown

            Dim sleeptime As Integer = SynRand.Next(100, 1001)
            ' Randomize reseeds the VB Rnd function only. The new System.Random below takes its
            ' own seed.
            Randomize()
            SynRand = New Random
            Thread.Sleep(30000 + sleeptime)

        End While

    End Sub

    ''' <summary>
    ''' Once a minute, adds hurricanes always. Local range gaps and generated stations are added
    ''' only while the simulator is connected and running.
    ''' </summary>
    Public Shared Sub StationGen_Thread()

        While Not ForceShutDown

            Add_Hurricanes()

            If Not mConnect Is Nothing Then
                If FS_Connected = True And FS_SimIsRunning = True Then
                    Add_LocalRangeGaps()
                    GenStations()
                End If
            End If

            Thread.Sleep(60000)

        End While

    End Sub

    ''' <summary>
    ''' Runs DVC_Process on every pass and DWC_Process on every second pass while the simulator is
    ''' connected and running.
    ''' </summary>
    Public Shared Sub Effects_Thread()

        ' The first pass is delayed by one second after the thread starts.
        Thread.Sleep(1000)
        Dim VASTracker As Integer = 0
        Dim VASlimit As Integer = 4

        While Not ForceShutDown

            If Not mConnect Is Nothing Then
                ' Once a connection object exists, the limit is forced to 1. The tracker then goes
                ' 0, 1, 0, so DWC runs on alternate passes.
                VASlimit = 1
                If FS_Connected = True And FS_SimIsRunning = True Then

                    DVC_Process()
                    If VASTracker >= VASlimit Then
                        DWC_Process()
                        VASTracker = 0
                    Else
                        VASTracker = VASTracker + 1
                    End If

                End If
            End If
            ' For one fsVersion value a pass is 500 ms; otherwise it is two seconds.
            If fsVersion = g.av(1018828011) Then
                Thread.Sleep(500)
            Else
                Thread.Sleep(2000)
            End If

        End While

    End Sub

    ''' <summary>
    ''' Once a second, may create a thermal or draft and then applies every permanent and temporary
    ''' thermal whose range contains the aircraft. It also keeps a rolling window of ground
    ''' elevation.
    ''' </summary>
    Public Shared Sub VAS_Thread()

        Dim loopctr As Integer = 0
        Dim loopctrlimit As Integer = 10

        While Not ForceShutDown

            If Not mConnect Is Nothing Then

                If FS_Connected = True And FS_SimIsRunning = True Then

                    ' Every eleventh connected pass, each effect rolls 1–100 against its
                    ' percentage option. For example, an option of 25 fires when the roll is 25 or
                    ' less, a 25 percent chance.
                    If loopctr >= loopctrlimit Then
                        loopctr = 0
                        If SynRand.Next(1, 101) <= ASAOptions.Item(g.av(1018863453)) Then
                            Generate_Thermal()
                        End If

                        If SynRand.Next(1, 101) <= ASAOptions.Item(g.av(1018863234)) Then
                            Generate_Draft()
                        End If
                    Else
                        loopctr = loopctr + 1
                    End If

                    ' Each thermal is tested against the aircraft position. The second argument of
                    ' Activate_VAS tells temporary thermals from permanent ones.
                    If Not Weather.ThermalData Is Nothing Then
                        For Each tl As Weather.ThermalType In Weather.ThermalData
                            Dim distcheck As Single = LLFuncs.Calculate_Distance(FS_Latitude, FS_Longitude, tl.Lat, tl.Lon)
                            If distcheck <= tl.Range Then Activate_VAS(tl, False)
                        Next
                    End If

                    If Not Weather.TempThermalData Is Nothing Then
                        For Each ttl As Weather.ThermalType In Weather.TempThermalData
                            Dim distcheck As Single = LLFuncs.Calculate_Distance(FS_Latitude, FS_Longitude, ttl.Lat, ttl.Lon)
                            If distcheck <= ttl.Range Then Activate_VAS(ttl, True)
                        Next
                    End If

                End If
            End If

            ' Shifts the eleven-slot window one place toward index 0 and puts the newest elevation
            ' at index 10. It runs on every pass, connected or not, so the window holds about the
            ' last eleven seconds.
            For i As Integer = 1 To 10
                MonitoredGroundAlt(i - 1) = MonitoredGroundAlt(i)
            Next
            MonitoredGroundAlt(10) = FS_Elevation

            Thread.Sleep(1000)
        End While

    End Sub

    ''' <summary>
    ''' Every two seconds, while the wake option is above zero and the simulator is connected and
    ''' running, checks for encounters, enables aircraft scanning and synthesises wake data.
    ''' Otherwise it disables scanning.
    ''' </summary>
    Public Shared Sub WakeTrailSample_Thread()

        While Not ForceShutDown

            Try
                ' With no connection object, EnableACScan keeps whatever value it had.
                If Not mConnect Is Nothing Then
                    If FS_Connected = True And FS_SimIsRunning = True Then
                        If ASAOptions.Item(g.av(1018825946)) > 0 Then
                            Check_Encounter()
                            EnableACScan = True
                            Synth_WakeData()
                        Else
                            EnableACScan = False
                        End If
                    Else
                        EnableACScan = False
                    End If
                End If
                Thread.Sleep(2000)
            Catch ex As Exception
                ' Exceptions are logged with the simulator version and the message, and the loop
                ' continues.
                HiFi_Logging.LogMessage(ASAAppData, g.av(1018863336) & fsVersion & g.av(1018863319) & ex.Message, g.av(1018827939), False, True)
            End Try

        End While

    End Sub

    ''' <summary>
    ''' Applies map display settings from a settings file and rebuilds the map image when a request
    ''' is pending and not already complete. The image is drawn layer by layer and then passed to
    ''' radar output.
    ''' </summary>
    Public Shared Sub ImageProc_Thread()


        Dim imgloopcounter As Integer = 0
        ' With passes every 500 ms, the counter runs 0 to 3, so the settings file is checked on
        ' every fourth pass, about every two seconds.
        Dim imgloopcounterlimit As Integer = 3

        ' lastmod starts at thread start, so a settings file last written before then is ignored
        ' until it is written again. After a read it takes the current time rather than the file's
        ' time.
        Dim lastmod As Date = Now
        Dim mapcommandclosed As Boolean = False

        Dim cfile As String = Nothing

        Dim cBuffBreathing As Boolean = False
        Dim cCloudBreathing As Boolean = False

        While Not ForceShutDown

            ' Slow requests run below normal priority and others above normal. When the option
            ' below is on, slow requests are raised to Normal instead.
            If ASAMapImage.DoItSlow = True Then
                Thread.CurrentThread.Priority = ThreadPriority.BelowNormal
            Else
                Thread.CurrentThread.Priority = ThreadPriority.AboveNormal
            End If

            If CBool(ASAOptions.Item(g.av(1018860218))) = True Then
                If ASAMapImage.DoItSlow = True Then
                    Thread.CurrentThread.Priority = ThreadPriority.Normal
                Else
                    Thread.CurrentThread.Priority = ThreadPriority.AboveNormal
                End If
            End If


            ' Nothing is drawn until a map image exists and injection has started.
            If Not ASAMapImage.ThisImage Is Nothing And StartedInject = True Then
                If imgloopcounter >= imgloopcounterlimit Then
                    imgloopcounter = 0

                    If cfile Is Nothing Then cfile = ASA_FilesClass.GetFSPrivateDataPath(False) & g.av(1018863141)
                    Dim testf As String = cfile
                    If Dir(testf, FileAttribute.Normal) <> String.Empty Then
                        Try
                            Dim finfo As New IO.FileInfo(testf)
                            If finfo.LastWriteTime > lastmod Then
                                lastmod = Now
                                Dim cFile2 As Integer = FreeFile()
                                FileOpen(cFile2, testf, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                                Dim inbuff As String = Nothing
                                While Not EOF(cFile2)
                                    inbuff = LineInput(cFile2)
                                    If Not inbuff Is Nothing Then
                                        Dim tsplit() As String = Split(inbuff, g.av(1018849040))
                                        ' Only lines that split into exactly two parts are used.
                                        ' Unknown keys fall through the Select without effect.
                                        ' Toggles treat a value of 0 as off and anything else as
                                        ' on; Val of non-numeric text is 0.
                                        If UBound(tsplit) = 1 Then
                                            Dim lval As String = tsplit(0)
                                            Dim rval As String = tsplit(1)
                                            Select Case lval
                                                Case g.av(1018863157)
                                                    If Val(rval) = 0 Then
                                                        ASAMapImage.Toggle_Stations = False
                                                    Else
                                                        ASAMapImage.Toggle_Stations = True
                                                    End If
                                                Case g.av(1018863107)
                                                    If Val(rval) = 0 Then
                                                        ASAMapImage.Toggle_Airports = False
                                                    Else
                                                        ASAMapImage.Toggle_Airports = True
                                                    End If
                                                Case g.av(1018863113)
                                                    If Val(rval) = 0 Then
                                                        ASAMapImage.Toggle_Route = False
                                                    Else
                                                        ASAMapImage.Toggle_Route = True
                                                    End If
                                                Case g.av(1018863127)
                                                    If Val(rval) = 0 Then
                                                        ASAMapImage.Toggle_Clouds = False
                                                    Else
                                                        ASAMapImage.Toggle_Clouds = True
                                                    End If
                                                Case g.av(1018863133)
                                                    If Val(rval) = 0 Then
                                                        ASAMapImage.Toggle_Precip = False
                                                    Else
                                                        ASAMapImage.Toggle_Precip = True
                                                    End If
                                                Case g.av(1018863211)
                                                    If Val(rval) = 0 Then
                                                        ASAMapImage.Toggle_Vis = False
                                                    Else
                                                        ASAMapImage.Toggle_Vis = True
                                                    End If
                                                Case g.av(1018863217)
                                                    If Val(rval) = 0 Then
                                                        ASAMapImage.Toggle_Winds = False
                                                    Else
                                                        ASAMapImage.Toggle_Winds = True
                                                    End If
                                                Case g.av(1018863231)
                                                    If Val(rval) = 0 Then
                                                        ASAMapImage.Toggle_VORNDBs = False
                                                    Else
                                                        ASAMapImage.Toggle_VORNDBs = True
                                                    End If
                                                Case g.av(1018863173)
                                                    If Val(rval) = 0 Then
                                                        ASAMapImage.Toggle_METREPs = False
                                                    Else
                                                        ASAMapImage.Toggle_METREPs = True
                                                    End If
                                                Case g.av(1018863187)
                                                    ASAMapImage.Range = Val(rval)
                                                Case g.av(1018863192)
                                                    ASAMapImage.WindsLevel = Val(rval)
                                                Case g.av(1018861992)
                                                    If Val(rval) = 0 Then
                                                        cBuffBreathing = False
                                                    Else
                                                        cBuffBreathing = True
                                                    End If
                                                Case g.av(1018862006)
                                                    If Val(rval) = 0 Then
                                                        cCloudBreathing = False
                                                    Else
                                                        cCloudBreathing = True
                                                    End If
                                            End Select
                                        End If

                                    End If

                                End While
                                FileClose(cFile2)
                                HiFi_Logging.LogMessage(ASAAppData, g.av(1018862012), g.av(1018827939), False, True)

                                ' Reading settings re-centres the map on the aircraft when
                                ' connected. It then raises a full-speed request by clearing
                                ' DoItSlow.
                                If Not mConnect Is Nothing Then
                                    If FS_Connected = True Then
                                        ASAMapImage.RefLat = FS_Latitude
                                        ASAMapImage.RefLon = FS_Longitude
                                        ASAMapImage.DrawAirplane = True
                                    End If
                                End If

                                ASAMapImage.RequestPending = True
                                ASAMapImage.RequestComplete = False
                                ASAMapImage.DoItSlow = False
                            End If

                            finfo = Nothing

                        Catch ex As Exception

                        End Try
                    End If
                Else
                    imgloopcounter = imgloopcounter + 1
                End If

                ' A hidden map, or a main window that is minimised or maximised, clears
                ' RequestComplete. Any pending request is then drawn on this pass.
                If Not mMap Is Nothing Then
                    If mMap.Visible = False Or mMainUI.WindowState <> FormWindowState.Normal Then
                        ASAMapImage.RequestComplete = False
                    End If
                Else
                    ASAMapImage.RequestComplete = False
                End If

                ' A redraw is scheduled when the last map build was more than 15 seconds ago,
                ' nothing is pending and the airplane is shown. It is marked slow, with priority
                ' lowered to match.
                If DateDiff(DateInterval.Second, ASAMapImage.LastMapProc, Now) > 15 And ASAMapImage.RequestPending = False And ASAMapImage.DrawAirplane = True Then
                    ASAMapImage.DoItSlow = True
                    ASAMapImage.RequestPending = True
                    If CBool(ASAOptions.Item(g.av(1018860218))) = True Then
                        Thread.CurrentThread.Priority = ThreadPriority.Normal
                    Else
                        Thread.CurrentThread.Priority = ThreadPriority.BelowNormal
                    End If
                End If

                If ASAMapImage.RequestPending = True And ASAMapImage.RequestComplete = False Then
                    ImBuilding = True
                    ' The pending flag is cleared before drawing starts. A new request raised
                    ' during the build is then seen afterwards and keeps RequestComplete false.
                    ASAMapImage.RequestPending = False
                    ASAMapImage.Clear()

                    If ASAMapImage.DrawAirplane = True Then
                        If Not mConnect Is Nothing Then
                            If FS_Connected = True Then
                                ASAMapImage.RefLat = FS_Latitude
                                ASAMapImage.RefLon = FS_Longitude
                            End If
                        End If
                    End If

                    Dim StationDTL As DataTagStruct = ASAMapImage.CreateStationsDataTagList
                    Dim AirportDTL As DataTagStruct = ASAMapImage.CreateAirportDataTagList
                    Dim VOR_DTL As DataTagStruct = ASAMapImage.CreateVORDataTagList
                    Dim NDB_DTL As DataTagStruct = ASAMapImage.CreateNDBDataTagList
                    Dim PIREP_DTL As DataTagStruct = ASAMapImage.CreatePirepDataTagList
                    ' The METAR tags are built from the station list before that list is drawn.
                    ' The layers are then drawn in this order, and each returned list for VOR,
                    ' NDB, PIREP, airport, station and route is stored back on ASAMapImage.
                    Dim MetarDTL As DataTagStruct = ASAMapImage.CreateWxDataTagList(StationDTL, ASAMapImage.ImageWidth, True, ASAMapImage.DoItSlow)
                    Dim WindsDTL As DataTagStruct = ASAMapImage.CreateWindsDataTagList
                    Dim RouteDTL As DataTagStruct = ASAMapImage.CreateRouteDataTagList


                    ASAMapImage.Draw_DataTagList(MetarDTL)
                    ASAMapImage.Draw_DataTagList(WindsDTL)
                    VOR_DTL = ASAMapImage.Draw_DataTagList(VOR_DTL)
                    ASAMapImage.VORDTL = VOR_DTL
                    NDB_DTL = ASAMapImage.Draw_DataTagList(NDB_DTL)
                    ASAMapImage.NDBDTL = NDB_DTL
                    PIREP_DTL = ASAMapImage.Draw_DataTagList(PIREP_DTL)
                    ASAMapImage.PIREPDTL = PIREP_DTL
                    AirportDTL = ASAMapImage.Draw_DataTagList(AirportDTL)
                    ASAMapImage.AirportDTL = AirportDTL
                    StationDTL = ASAMapImage.Draw_DataTagList(StationDTL)
                    ASAMapImage.ActiveDTL = StationDTL
                    RouteDTL = ASAMapImage.Draw_DataTagList(RouteDTL)
                    ASAMapImage.ROUTEDTL = RouteDTL

                    Dim metdtlist() As DataTagStruct = ASAMapImage.CreateAirSigmetDataTagList
                    If Not metdtlist Is Nothing Then
                        ' MetDTLs holds the same array that the loop then fills with the drawn
                        ' lists, so it ends up with the drawn results.
                        ASAMapImage.MetDTLs = metdtlist
                        For i As Integer = 0 To UBound(metdtlist)
                            Dim stDTL As DataTagStruct = metdtlist(i)
                            metdtlist(i) = ASAMapImage.Draw_DataTagList(stDTL)
                        Next
                    End If

                    If ASAMapImage.DrawAirplane Then
                        ASAMapImage.Draw_Airplane()
                    End If


                    ' The request is marked complete only if no new request arrived during this
                    ' build.
                    If ASAMapImage.RequestPending = False Then
                        ASAMapImage.RequestComplete = True
                    End If

                    ' The breathing flags come from the last settings file read and stay False if
                    ' the file never set them.
                    RadarFormat_and_Output(cBuffBreathing, cCloudBreathing)

                    ASAMapImage.LastMapProc = Now
                    ImBuilding = False
                End If

            End If
            Thread.Sleep(500)
        End While

    End Sub

    ''' <summary>
    ''' The Nothing check matters only after shutdown has cleared syt. The Download_Thread check
    ''' keeps Start from being called on an already started thread.
    ''' </summary>
    Public Shared Sub Start_SynthesisThread()

        If syt Is Nothing Then
            syt = New Thread(AddressOf Synthesis_Thread)
        End If
        syt.Start()

    End Sub

    ''' <summary>
    ''' Called only from the first finished synthesis run, which StartedInject limits to once.
    ''' </summary>
    Public Shared Sub Start_WriteThread()

        If dlw Is Nothing Then
            dlw = New Thread(AddressOf Write_Thread)
        End If
        dlw.Start()

    End Sub

    ''' <summary>
    ''' Starts the download loop, which drives the rest of the startup chain through the synthesis
    ''' thread.
    ''' </summary>
    Public Shared Sub Start_DownloadThread()

        If dlt Is Nothing Then
            dlt = New Thread(AddressOf Download_Thread)
        End If
        dlt.Start()

    End Sub

    Public Shared Sub Start_OutputThread()

        If omt Is Nothing Then
            omt = New Thread(AddressOf Output_Thread)
        End If
        omt.Start()

    End Sub

    ''' <summary>
    ''' The engine thread must be running for the first forced download and for shutdown teardown to
    ''' take place.
    ''' </summary>
    Public Shared Sub Start_MainWxEngineThread()

        If wxt Is Nothing Then
            wxt = New Thread(AddressOf MainWxEngineThread)
        End If
        wxt.Start()

    End Sub


    Public Shared Sub Start_SynRandThread()

        If syn Is Nothing Then
            syn = New Thread(AddressOf SynRand_Thread)
        End If
        syn.Start()

    End Sub


    Public Shared Sub Start_VoiceThread()

        If voc Is Nothing Then
            voc = New Thread(AddressOf Voice_Thread)
        End If
        voc.Start()

    End Sub

    Public Shared Sub Start_StationGenThread()

        If gst Is Nothing Then
            gst = New Thread(AddressOf StationGen_Thread)
        End If
        gst.Start()

    End Sub

    Public Shared Sub Start_EffectsThread()

        If tft Is Nothing Then
            tft = New Thread(AddressOf Effects_Thread)
        End If
        tft.Start()

    End Sub

    Public Shared Sub Start_WakeTrailSampleThread()

        If wts Is Nothing Then
            wts = New Thread(AddressOf WakeTrailSample_Thread)
        End If
        wts.Start()

    End Sub


    Public Shared Sub Start_ImageProcThread()

        If imt Is Nothing Then
            imt = New Thread(AddressOf ImageProc_Thread)
        End If
        imt.Start()

    End Sub

    ''' <summary>
    ''' Started with the other injection threads after the first finished synthesis run.
    ''' </summary>
    Public Shared Sub Start_VASThread()

        If vas Is Nothing Then
            vas = New Thread(AddressOf VAS_Thread)
        End If
        vas.Start()

    End Sub

End Class

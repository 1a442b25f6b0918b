Imports System.Threading
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Imaging
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports WorldData
Imports PeldaTo.DraroFen_Logging
Imports NorroVia
Imports ElbeVel
Imports AS2012.ASA_Threading

Public Class ASA_Engine

    '----------------------------------------------------------------------------------------------------------
    Public Enum ErrorModes
        ''' <summary>
        ''' Values are bit flags for SetErrorMode and can be combined with Or; SYSTEM_DEFAULT (0)
        ''' sets none of them.
        ''' </summary>
        SYSTEM_DEFAULT = 0
        SEM_FAILCRITICALERRORS = 1
        SEM_NOALIGNMENTFAULTEXCEPT = 4
        SEM_NOGPFAULTERRORBOX = 2
        SEM_NOOPERNFILEERRORBOX = 8
    End Enum

    ''' <summary>
    ''' Platform invoke declaration: the empty body never runs, because DllImport binds the call to
    ''' the kernel32 export of the same name and the enum is passed as its integer value.
    ''' </summary>
    <DllImport("kernel32.dll")> Public Shared Sub SetErrorMode(ByVal uMode As ErrorModes)

    End Sub

    <DllImport("kernel32.dll")> Public Shared Sub GetErrorMode()
    End Sub

    Public Event ASA_Closing()
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the thread that runs the message loop, so
    ''' ShutdownTimerProcessor runs on the UI thread, not on a worker.
    ''' </summary>
    Private mShutdownTimer As New System.Windows.Forms.Timer
    '----------------------------------------------------------------------------------------------------------
    Private Shared bCleanedUp As Boolean
    ''' <summary>
    ''' Result of the licence check in the constructor; False makes the constructor stop early.
    ''' </summary>
    Private licValid As Boolean = False
    ''' <summary>
    ''' dpi and dpiY are the horizontal and vertical display resolutions, with 96 meaning no
    ''' scaling; SP1Force and IPCLogging are only copied into ASA_Data flags. The steps run in a
    ''' fixed order because later ones read shared fields set by earlier ones: scale before licence,
    ''' and simulator version and paths before the station file checks that build file names from
    ''' them.
    ''' </summary>
    Public Sub New(Optional ByVal dpi As Single = 96, Optional ByVal SP1Force As Boolean = False, Optional ByVal IPCLogging As Boolean = False, Optional ByVal dpiY As Single = 96)
        ASA_Data.IPCLoggingFlag = IPCLogging

        '----------------------------------------------------------------------------------------------------------
        ASA_Data.mSplash = New ASASplash
        ASA_Data.mSplash.StartPosition = FormStartPosition.CenterScreen
        ' Shown before any slow work. Minimising and restoring it puts it in the normal state, and
        ' Update paints it at once because the message loop is not pumping while this constructor
        ' runs.
        ASA_Data.mSplash.Show()
        ASA_Data.mSplash.WindowState = FormWindowState.Minimized
        ASA_Data.mSplash.WindowState = FormWindowState.Normal
        ASA_Data.mSplash.Update()

        '----------------------------------------------------------------------------------------------------------
        ASA_Data.currDPIValue = dpi
        ' Must follow the currDPIValue assignment, since it derives autoScaleSize from it; the
        ' licence call below and every panel loader read that scale.
        GetScaleValue()
        LogMessage(ASA_Data.ASAAppData, "DPI Value: " & dpi.ToString("n0") & ", DPIY Value: " & dpiY.ToString("n0"))
        '----------------------------------------------------------------------------------------------------------

        StartShutdownTimer()

        ' The shutdown timer is started just before this check. When verification fails and the
        ' constructor returns with ASA_ShuttingDown set, the next tick, within about a second,
        ' runs ASA_ShutDown.
        LogMessage(ASA_Data.ASAAppData, "Verify License.")

        licValid = DraroFen_License.Verify(ASA_Data.ASAAppData, "YOUR_LICENSE_KEY", ASA_Data.autoScaleSize, True)
        '----------------------------------------------------------------------------------------------------------

        If licValid = False Then
            LogMessage(ASA_Data.ASAAppData, "License Verification Failed! Shutting Down ASA!")
            ASA_Data.ASA_ShuttingDown = True
            ' Returning here skips path loading, the worker thread and the main form, so none of
            ' those exist after a failed check.
            Exit Sub
        End If

        '----------------------------------------------------------------------------------------------------------
        ' MUST BE CALLED FIRST!
        '----------------------------------------------------------------------------------------------------------
        ASA_Paths.LoadASAPathInfo()
        '----------------------------------------------------------------------------------------------------------


        ASA_Data.myprog += 5

        ' Only stored; nothing in this class reads ForceSimConnectSP1Mode.
        ASA_Data.ForceSimConnectSP1Mode = SP1Force

        UpdateProgress(ASA_Data.myprog, "Initialise ASA Threads")

        ' The constructor thread stays at normal priority, while Init_Thread_Code raises its own
        ' worker to Highest.
        Thread.CurrentThread.Priority = ThreadPriority.Normal

        LogMessage(ASA_Data.ASAAppData, "Check FS Version")
        ' Version and path lookups come first because, from here on, the code branches on
        ' ASA_Data.fsVersion and builds file names from FSXPath or FS9Path.
        ASA_Paths.PopFSVersion()
        '----------------------------------------------------------------------------------------------------------
        ASA_Paths.PopCurrOptionsFileName()

        '----------------------------------------------------------------------------------------------------------
        ASA_Paths.PopFSPaths()
        '----------------------------------------------------------------------------------------------------------

        ' check the sim install and data directories are accessible
        ASA_Data.bFSNonLocal = ASA_Paths.CheckIsNonLocal(IIf(ASA_Data.fsVersion = "FSX", ASA_Data.FSXPath, ASA_Data.FS9Path))
        ' When ASA_ShuttingDown is set at this point, both path fields are overwritten with the
        ' same placeholder text, FS9Path included. IIf evaluates both path arguments, but only the
        ' one matching fsVersion is passed to the check.
        If ASA_Data.ASA_ShuttingDown = True Then
            ASA_Data.FSXPath = "FSX Not Installed"
            ASA_Data.FS9Path = "FSX Not Installed"
        End If

        '----------------------------------------------------------------------------------------------------------

        Try
            ' Opened read-only. If the key is absent, reg is Nothing and GetValue throws, so the
            ' empty Catch skips the profile dialog entirely; if the key exists without the value,
            ' the default 0 converts to False and the dialog is shown.
            Dim reg As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\" & "\DraroFen\ASA FS10", False)
            ASA_Data.HideOptionsProfileAtStartup = CBool(reg.GetValue("HideOptionsProfileAtStartup", 0))
            reg.Close()
            If ASA_Data.HideOptionsProfileAtStartup = False Then
                Dim ops As New OptionProfile
                ' ShowDialog blocks until the dialog closes, so the profile choice is made before
                ' ASA_Options is built from the files below.
                ops.ShowDialog()
                ops.Close()
                ops.Dispose()
            End If

        Catch ex As Exception

        End Try

        '----------------------------------------------------------------------------------------------------------

        ASA_Data.ASAOptions = New ASA_Options(ASA_Data.ASAAppData & "\ASA.ini", ASA_Data.ASAAppData & "\ASA.xmlcfg")
        ' bASASwitchtoGlobal becomes True only when GlobalCfgMode compares equal to "False"; any
        ' other stored value sets it False.
        If ASA_Data.ASAOptions("GlobalCfgMode") = "False" Then
            ASA_Data.bASASwitchtoGlobal = True
        Else
            ASA_Data.bASASwitchtoGlobal = False
        End If


        LogMessage(ASA_Data.ASAAppData, "Loading ASA options file / Configuration file")


        ASA_Data.myprog += 5
        UpdateProgress(ASA_Data.myprog, "Loading ASA options")

        ' No UpdateProgress follows this increment, so the new value is reported only at the next
        ' UpdateProgress call, after Init_Thread is started.
        ASA_Data.myprog += 5
        ' The graphics engine receives only the horizontal dpi. Its main form is kept off the
        ' taskbar, and HideControls later hides that form when index 9 is not selected.
        ASA_Data.mGraphicsApp = New ElbeVel.FSXE_Engine(dpi)
        FSXE_Engine.mainForm.ShowInTaskbar = False

        If Debugger.IsAttached Then
            Dim berr As Boolean = False
            If Command.Contains("m") Then
                Dim ss() As String = Command.Split("m"c)
                For Each S As String In ss
                    If Val(ss(6)) = 13.8 Then
                        berr = True
                    End If
                Next
            End If
            If berr = False Then
                Application.Exit()
                Throw New Exception("User Exited on FS Load Error!!")
            End If
        End If

        Dim fpath As String = Nothing
        ' The simulator-side mapping file keeps the name FSXstationSpecs.dat for both versions;
        ' only the base folder changes.
        If ASA_Data.fsVersion = "FSX" Then
            fpath = ASA_Data.FSXPath & "\Weather\mappings\FSXstationSpecs.dat"
        Else
            fpath = ASA_Data.FS9Path & "\Weather\mappings\FSXstationSpecs.dat"
        End If

        If IO.File.Exists(fpath) Then
            Dim finfo As New IO.FileInfo(fpath)
            ' Any file under 300000 bytes is treated as damaged. The three checks are independent,
            ' so when all three files are missing or short, RestoreWxMappingFile runs three times.
            If finfo.Length < 300000 Then
                LogMessage(ASA_Data.ASAAppData, "Original FSStationMapping File Too Small! Restorinng!")
                ASA_DataFilesWorker.RestoreWxMappingFile()
            End If
        Else
            LogMessage(ASA_Data.ASAAppData, "Original FSStationMapping File Does Not Exist! Restorinng!")
            ASA_DataFilesWorker.RestoreWxMappingFile()
        End If

        Dim paux As String = Nothing
        If ASA_Data.fsVersion = "FSX" Then
            ' Unlike the simulator-side file above, the name of this application-data copy depends
            ' on the version.
            paux = ASA_Data.ASAAppData & "\copyof_FSXstationSpecs.dat"
        Else
            paux = ASA_Data.ASAAppData & "\copyof_FS9stationSpecs.dat"
        End If
        If IO.File.Exists(paux) Then
            Dim finfo As New IO.FileInfo(paux)
            If finfo.Length < 300000 Then
                LogMessage(ASA_Data.ASAAppData, "Backup FSStationMapping File Too Small! Restorinng!")
                ASA_DataFilesWorker.RestoreWxMappingFile()
            End If
        Else
            LogMessage(ASA_Data.ASAAppData, "Backup FSStationMapping File Does Not Exist! Restorinng!")
            ASA_DataFilesWorker.RestoreWxMappingFile()
        End If

        Dim ppr As String = Nothing
        If ASA_Data.fsVersion = "FSX" Then
            ppr = ASA_Data.ASAAppData & "\ASA_Files_copyof_FSXstationSpecs.dat"
        Else
            ppr = ASA_Data.ASAAppData & "\ASA_Files_copyof_FS9stationSpecs.dat"
        End If
        If IO.File.Exists(ppr) Then
            Dim finfo As New IO.FileInfo(ppr)
            If finfo.Length < 300000 Then
                LogMessage(ASA_Data.ASAAppData, "Installation Backup FSStationMapping File Too Small! Restorinng!")
                ASA_DataFilesWorker.RestoreWxMappingFile()
            End If
        Else
            LogMessage(ASA_Data.ASAAppData, "Installation Backup FSStationMapping File Does Not Exist! Restorinng!")
            ASA_DataFilesWorker.RestoreWxMappingFile()
        End If

        ' Called for every version, not only when fsVersion is "FS9", and after all three restore
        ' checks.
        ASA_DataFilesWorker.CheckFS9WxMapping()

        '----------------------------------------------------------------------------------------------------------
        Init_Thread.Start()
        ' Init_Thread was started just above and runs Init_Thread_Code alongside the rest of this
        ' constructor, which goes on to build Main_UI. The last step of that method sets
        ' mMainUI.InitComplete.
        UpdateProgress(ASA_Data.myprog, "Initialise: WxEngine..")
        '-----------------------------------------------
        ASA_Data.mMainUI = New Main_UI '  we need to draw the weather

        ' The main form's timer is enabled right after creation, before the form is shown;
        ' New_Part_2 enables it again after Show.
        ASA_Data.mMainUI.Timer1.Enabled = True
        ' ForceCfgSave is read only here; when it is set, the config file is written straight
        ' away.
        If ASA_Data.ForceCfgSave Then
            ASA_Data.ASAOptions.SaveConfigFile()
        End If

        ' Corrects for displays whose vertical dpi differs from the horizontal one by multiplying
        ' only the height by dpi / dpiY. For example, dpi 120 with dpiY 96 gives 1.25, so a
        ' 600-pixel-high form becomes 750; width never changes.
        If dpi <> dpiY Then
            Dim mdpi As Single = 1
            Try
                mdpi = CSng(dpi / dpiY)
            Catch ex As Exception

            End Try
            LogMessage(ASA_Data.ASAAppData, "DPI: " & dpi.ToString & ", DPIY Value: " & dpiY.ToString & ", Scale: " & mdpi.ToString())
            If mdpi <> 1 Then
                ASA_Data.mMainUI.Size = New Size(ASA_Data.mMainUI.Width, CInt(ASA_Data.mMainUI.Height * mdpi))
                LogMessage(ASA_Data.ASAAppData, "New Height: " & ASA_Data.mMainUI.Height.ToString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only records the value and text in shared fields and touches no control, so it can be called
    ''' from the worker thread. Whatever displays progress has to read ASA_Data.Init_Progress and
    ''' Init_Message itself.
    ''' </summary>
    Private Shared Sub UpdateProgress(ByVal progress As Integer, ByVal message As String)
        ASA_Data.Init_Progress = progress
        ASA_Data.Init_Message = message
    End Sub
    ''' <summary>
    ''' Created with the instance and started once by the constructor. A Thread object cannot be
    ''' restarted, so a second Start on it throws.
    ''' </summary>
    Private Init_Thread As New Thread(AddressOf Init_Thread_Code)
    Public MinimumStationsMode As Boolean = False

    ''' <summary>
    ''' Worker body for startup: checks data and capture files, creates the WMM object from
    ''' DS_WMM.DAT, loads the station mapping file and the internal station list, and then
    ''' initialises the simulator interface. Progress is reported in fixed steps: 15, 30, 50, 60, 80
    ''' and 90.
    ''' </summary>
    Private Sub Init_Thread_Code()
        Thread.CurrentThread.Priority = ThreadPriority.Highest


        ' Progress is set to absolute values here, replacing whatever the constructor's increments
        ' had reached.
        ASA_Data.myprog = 15
        UpdateProgress(ASA_Data.myprog, "Initializing UI elements.")

        ' A one-second pause before the file checks, during which the 15 % message stays current.
        Thread.Sleep(1000)

        ASA_Paths.CheckDatFiles()
        ASA_Data.myprog = 30
        UpdateProgress(ASA_Data.myprog, "Checking Software Files Validity")
        ASA_Paths.CheckCaptureFiles()

        ' 40 is stored but replaced by 50 before any UpdateProgress call, so it is never reported.
        ASA_Data.myprog = 40


        ASA_Data.myprog = 50
        UpdateProgress(ASA_Data.myprog, "Refreshing FF Databases")
        ASA_Data.WMMObject = New WMM(ASA_Data.ASAAppPath & "\Datafiles\DS_WMM.DAT", ASA_Data.ASAAppData)

        ASA_Data.myprog = 60
        UpdateProgress(ASA_Data.myprog, "Load Station data file")
        ' Reads Stations.dat from the install folder (ASAAppPath), whereas Load_Internal_Stations
        ' reads a Stations.dat under the application-data folder.
        ASA_FilesClass.GetFSStationMappingFile(ASA_Data.ASAAppData, ASA_Data.ASAAppPath & "\Filespecs\Stations.dat")
        LogMessage(ASA_Data.ASAAppData, "Filespecs\Stations.dat loaded.")


        ASA_Data.myprog = 80
        UpdateProgress(ASA_Data.myprog, "Load Internal Stations")
        Load_Internal_Stations()

        ASA_Data.myprog = 90
        UpdateProgress(ASA_Data.myprog, "Initialising Sim Interface ")
        ' The simulator interface is initialised last, after all station data has been loaded.
        ASA_InitialiseFSInterface.InitialiseFSInterface()

        ' Final step of the worker; it tells the main form that startup loading has finished.
        ASA_Data.mMainUI.InitComplete = True

    End Sub

    ''' <summary>
    ''' Merges the application-data FileSpecs\Stations.dat into the station database. Each usable
    ''' line holds ';'-separated fields in this order: ICAO id, latitude, longitude, elevation in
    ''' metres, and name (the rest of the line). Only four-character ids are stored. A station
    ''' already in the database keeps its own type and name, while the position and elevation from
    ''' the file go through AddOrUpdateStation.
    ''' </summary>
    Public Sub Load_Internal_Stations()
        Dim unblock As Integer
        Dim line As String
        Dim StationCount As Long
        Dim BarScale As Integer
        Dim BarLine As Integer
        Dim C As String
        Dim BarUpdateValue As Integer
        Dim existingStation, tempStation As WorldData.Station.StationStruct
        Dim intAddOrUpdateStationResult As Integer
        Try
            Dim ASA_sub_path As String = Nothing
            C = ASA_Data.ASAAppData & "\"
            ASA_sub_path = C & "FileSpecs" & "\" & "Stations.dat"
            ' check the station file
            If C Is Nothing Or C = "FILE_NOT_FOUND" Or Dir(ASA_sub_path, FileAttribute.Normal) = String.Empty Then
                ' No File - Nothing to Do
                LogMessage(ASA_Data.ASAAppData, "No Station File to Load : " & ASA_sub_path, , False)
                ' A missing file is not an error; the method logs it and returns with no stations
                ' added.
                Exit Sub
            End If
            ' open the File
            unblock = FreeFile()
            ' Legacy VB file I/O: FreeFile returns an unused file number, and the file is opened
            ' read-only and shared.
            FileOpen(unblock, ASA_sub_path, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            line = Nothing
            ' keep a count of stations added to the db
            StationCount = 0
            BarScale = 100
            BarLine = 0
            ' Loop though the file
            Do While Not EOF(unblock)
                ' Read Normal line - Split Data from line
                line = LineInput(unblock)
                ' Lines of three characters or fewer and lines starting with "!" are skipped as
                ' blank or comment lines. A line with too few ';' separators makes InStr return 0
                ' and Substring throw, and the Catch then ends the whole load, not just that line.
                If Len(line) > 3 And Not line.StartsWith("!") Then
                    ' Reset All Variables
                    tempStation = Nothing

                    ' InStr is 1-based, so InStr - 1 is the zero-based index of the ';', and
                    ' Substring(0, that) takes the field before it.
                    tempStation.ICAOID = line.Substring(0, InStr(line, ";") - 1)
                    line = line.Substring(InStr(line, ";") + 1)

                    tempStation.Latitude = CSng(Val(line.Substring(0, InStr(line, ";") - 1)))
                    line = line.Substring(InStr(line, ";") + 1)

                    tempStation.Longitude = CSng(Val(line.Substring(0, InStr(line, ";") - 1)))
                    line = line.Substring(InStr(line, ";") + 1)

                    tempStation.ElevationM = CInt(Val(line.Substring(0, InStr(line, ";") - 1)))
                    line = line.Substring(InStr(line, ";") + 1)

                    ' Whatever remains after the fourth separator, semicolons included, becomes
                    ' the name.
                    tempStation.Name = line

                    tempStation.StationType = WorldData.Station.StationTypes.StationTypeFSCode

                    If tempStation.ICAOID.Length = 4 Then
                        ' check for existing station data
                        existingStation = Station.StationLookup(tempStation.ICAOID, False)
                        ' A successful lookup returns a structure with an ICAOID; a miss returns
                        ' an empty one.
                        If existingStation.ICAOID <> Nothing Then
                            ' station exists in core db should we use that data? FSFacilities lacks a lot of fields...
                            tempStation.StationType = existingStation.StationType
                            tempStation.Name = existingStation.Name
                        End If

                        intAddOrUpdateStationResult = Station.AddOrUpdateStation(tempStation)

                        ' Only positive results are counted, so the logged total is accepted adds
                        ' or updates, not lines read.
                        If intAddOrUpdateStationResult > 0 Then
                            StationCount += 1
                        End If
                    End If
                End If
                ' Every 101 lines the bar value is recomputed as 75 plus 40 % of the share of 3000
                ' stations, capped at 99. For example, 1500 stations gives 1500 / 3000 * 100 * 0.4
                ' = 20, so 95; 3000 stations gives 115, which is capped to 99.
                If BarLine >= BarScale Then
                    BarLine = 0
                    BarUpdateValue = CInt((StationCount / 3000 * 100) * 0.4)
                    BarUpdateValue = BarUpdateValue + 75
                    If BarUpdateValue > 99 Then BarUpdateValue = 99
                Else
                    BarLine = BarLine + 1
                End If
            Loop
            FileClose(unblock)

            LogMessage(ASA_Data.ASAAppData, "Stations.dat loaded: " & StationCount.ToString & " with Facilities, Runways, Sigmets, etc..", , False)
        Catch ex As Exception
            LogMessage(ASA_Data.ASAAppData, "Error: Load_Internal_data() - Stations.dat " & ex.Message, , False)
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------------------
    Private Sub LoadSpecFiles()
        ' Setting the flag lets the shutdown timer run ASA_ShutDown on its next tick;
        ' Application.Exit closes the message loops.
        ASA_Data.ASA_ShuttingDown = True
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Second startup stage: chooses the simulator scan range, loads the main and options panels,
    ''' starts the worker threads, and shows the main window with its buttons disabled.
    ''' </summary>
    Public Shared Sub New_Part_2()
        ASA_Data.myprog += 5
        ' Scan range is 500 for "FSX" and 300 otherwise. A SimInputRange option strictly between
        ' 50 and 1000 replaces it; for "FS9" or "FSX" anything above 300 is then capped at 300,
        ' and "FS9" is finally forced to 175. So "FSX" with option 400 ends at 300, "FSX" with
        ' option 200 ends at 200, and "FS9" ends at 175 whatever the option.
        If ASA_Data.fsVersion = "FSX" Then
            ASA_Data.ForcedScanRange = 500
        Else
            ASA_Data.ForcedScanRange = 300
        End If
        If ASA_Data.ASAOptions("SimInputRange") > 50 And ASA_Data.ASAOptions("SimInputRange") < 1000 Then ASA_Data.ForcedScanRange = CInt(ASA_Data.ASAOptions("SimInputRange"))
        If (ASA_Data.fsVersion = "FS9" = True Or ASA_Data.fsVersion = "FSX" = True) AndAlso ASA_Data.ForcedScanRange > 300 Then
            ASA_Data.ForcedScanRange = 300
        End If
        If ASA_Data.fsVersion = "FS9" Then ASA_Data.ForcedScanRange = 175
        ' Both panels must exist before Update_Form and Init_Form_Items, which are called on
        ' mOptions and mMain just below.
        LoadMainControl()
        LoadOptionsControl()

        ' start threads AFTER options have been loaded
        ASA_Data.mOptions.Update_Form()

        ASA_Data.mMain.Init_Form_Items()

        LogMessage(ASA_Data.ASAAppData, "Start threads.")

        Dim versionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)
        LogMessage(ASA_Data.ASAAppData, versionInfo.ProductName & " Build " & versionInfo.ProductVersion & vbCr & vbLf & versionInfo.LegalCopyright)

        LogMessage(ASA_Data.ASAAppData, "Start threads..")

        ASA_Data.myprog += 5
        ' Reports the sum of the increments so far; StartThreads then adds more increments that
        ' are not reported until the final 100.
        UpdateProgress(ASA_Data.myprog, "Initialise ASA Threads")


        ' we should always start the threads
        StartThreads()

        ASA_Data.mMainUI.opt_SyncReal.Checked = True

        ASA_Data.ASAOptions.LoadActiveItems()
        ASA_Data.mOptions.Load_Thermal_File()
        ' Every main-window button is disabled here, before the window is shown.
        ASA_Data.mMainUI.btn_quick_start.Enabled = False
        ASA_Data.mMainUI.btn_briefing.Enabled = False
        ASA_Data.mMainUI.btn_save.Enabled = False
        ASA_Data.mMainUI.btn_map.Enabled = False
        ASA_Data.mMainUI.btn_report.Enabled = False
        ASA_Data.mMainUI.btn_refresh.Enabled = False
        ASA_Data.mMainUI.btn_wx_config.Enabled = False
        ASA_Data.mMainUI.btn_wx_finder.Enabled = False
        ASA_Data.mMainUI.btn_Graphics_Capture.Enabled = False
        ASA_Data.mMainUI.btn_Graphics_App.Enabled = False
        ASA_Data.mMainUI.btn_download.Enabled = False
        ASA_Data.mMainUI.btn_options.Enabled = False
        ASA_Data.mMainUI.btn_open.Enabled = False
        ASA_Data.mMainUI.btn_help.Enabled = False
        ASA_Data.mMainUI.btn_fsx_start.Enabled = False


        ' about complete move on.
        ASA_Data.myprog = 100
        ' Progress is set to 100 regardless of the increments added before it.
        UpdateProgress(100, "Finalising Initialisation..")
        ASA_Data.mSplash.Refresh()
        ASA_Data.mMainUI.Show()
        ASA_Data.mMainUI.BringToFront()
        ASA_Data.mMainUI.ShowInTaskbar = True
        ' Minimising and then restoring puts the main form in the normal state after Show, the
        ' same sequence used for the splash; focus is given last.
        ASA_Data.mMainUI.WindowState = FormWindowState.Minimized
        ASA_Data.mMainUI.WindowState = FormWindowState.Normal
        ASA_Data.mMainUI.Timer1.Enabled = True
        ASA_Data.mMainUI.Focus()

    End Sub

    ''' <summary>
    ''' Starts the background threads in a fixed order, logging each one and adding 5 to
    ''' ASA_Data.myprog per step without calling UpdateProgress. scq is the only thread object
    ''' created in this method; the Start_* helpers handle the others.
    ''' </summary>
    Public Shared Sub StartThreads()
        ASA_Data.myprog += 5
        Start_MainWxEngineThread()
        LogMessage(ASA_Data.ASAAppData, "Thread Started: MainWeatherEngine")
        ASA_Data.myprog += 5
        ' The thread object is created only when the field is empty. CleanUp clears the field when
        ' it has to abort threads, so a later call builds a new one.
        If scq Is Nothing Then
            scq = New Thread(AddressOf ASA_SCAccess.ThreadCode)
        End If
        scq.Start()

        LogMessage(ASA_Data.ASAAppData, "Thread Started: ASA_SCAccess")
        ASA_Data.myprog += 5
        Start_DownloadThread()
        LogMessage(ASA_Data.ASAAppData, "Thread Started: DownloadFS9WxFiles")
        ASA_Data.myprog += 5

        Start_SynRandThread()
        LogMessage(ASA_Data.ASAAppData, "Thread Started: SynRandThread")
        ASA_Data.myprog += 5
        Start_VoiceThread()
        LogMessage(ASA_Data.ASAAppData, "Thread Started: UY")
        ASA_Data.myprog += 5
        Start_StationGenThread()
        LogMessage(ASA_Data.ASAAppData, "Thread Started: DO")
        ASA_Data.myprog += 5
        Start_WakeTrailSampleThread()
        LogMessage(ASA_Data.ASAAppData, "Thread Started: YG")

        ASA_Data.myprog += 5
        ' The map image object is built before the image processing thread is started, so it
        ' already exists when Start_ImageProcThread runs.
        ASA_Data.ASAMapImage = New ASA_Imagery
        ASA_Data.myprog += 5
        Start_ImageProcThread()
        LogMessage(ASA_Data.ASAAppData, "Thread Started: DG")

    End Sub
    ''' <summary>
    ''' Called by mShutdownTimer once a second. The timer is stopped before ASA_ShutDown, so
    ''' shutdown starts only once, however long it takes.
    ''' </summary>
    Private Sub ShutdownTimerProcessor(ByVal myObject As Object, ByVal myEventArgs As EventArgs)
        If ASA_Data.ASA_ShuttingDown = True Then
            mShutdownTimer.Stop()
            ASA_ShutDown()
        End If
    End Sub

    ''' <summary>
    ''' Ticks every 1000 ms. The handler is attached once per instance, since this method is called
    ''' only from the constructor.
    ''' </summary>
    Private Sub StartShutdownTimer()
        AddHandler mShutdownTimer.Tick, AddressOf ShutdownTimerProcessor
        mShutdownTimer.Interval = 1000
        mShutdownTimer.Start()
    End Sub


    Private Sub ASA_ShutDown()
        Finalize()
    End Sub

    ''' <summary>
    ''' Waits up to about 30 seconds for the background threads to end. Each pass sleeps 100 ms, and
    ''' the loop stops when every listed thread is absent or finished, or after 301 passes
    ''' (shutdownC 0 through 300). The checks are chained, so once one live thread is found, the
    ''' rest are skipped for that pass.
    ''' </summary>
    Shared Sub CleanUp()
        Dim shutdownC As Integer = 0
        Dim shutdownT As Boolean = False
        LogMessage(ASA_Data.ASAAppData, "Shutting Down Threads..", , False)

        Do Until shutdownC > 300 Or shutdownT = True
            Thread.Sleep(100)
            shutdownT = True
            shutdownC += 1
            If wxt.IsAlive = True Then shutdownT = False
            If shutdownT = True Then
                If Not syt Is Nothing Then
                    If syt.IsAlive = True Then shutdownT = False
                End If
            End If
            If shutdownT = True Then
                If Not dlt Is Nothing Then
                    If dlt.IsAlive = True Then shutdownT = False
                End If
            End If
            If shutdownT = True Then
                If Not dlw Is Nothing Then
                    If dlw.IsAlive = True Then shutdownT = False
                End If
            End If
            If shutdownT = True Then
                If Not syn Is Nothing Then
                    If syn.IsAlive = True Then shutdownT = False
                End If
            End If
            If shutdownT = True Then
                If Not voc Is Nothing Then
                    If voc.IsAlive = True Then shutdownT = False
                End If
            End If
            If shutdownT = True Then
                If Not gst Is Nothing Then
                    If gst.IsAlive = True Then shutdownT = False
                End If
            End If

            If shutdownT = True Then
                If Not tft Is Nothing Then
                    If tft.IsAlive = True Then shutdownT = False
                End If
            End If

            If shutdownT = True Then
                If Not wts Is Nothing Then
                    If wts.IsAlive = True Then shutdownT = False
                End If
            End If

            If shutdownT = True Then
                If Not imt Is Nothing Then
                    If imt.IsAlive = True Then shutdownT = False
                End If
            End If

            If shutdownT = True Then
                If Not omt Is Nothing Then
                    If omt.IsAlive = True Then shutdownT = False
                End If
            End If
            If shutdownT = True Then
                If Not scq Is Nothing Then
                    If scq.IsAlive = True Then shutdownT = False
                End If
            End If
        Loop
        LogMessage(ASA_Data.ASAAppData, "Completed Shutting Down Threads..", , False)
        ' After the timeout every listed thread that is set is aborted and its field cleared.
        If shutdownT = False Then
            ' Reached only when the wait ran out with at least one thread still alive.
            LogMessage(ASA_Data.ASAAppData, "With Errors Terminating Threads", , False)
            If Not wxt Is Nothing AndAlso wxt.IsAlive = True Then wxt.Abort()
            If Not wxt Is Nothing Then wxt = Nothing
            If Not syt Is Nothing AndAlso syt.IsAlive = True Then syt.Abort()
            If Not syt Is Nothing Then syt = Nothing

            If Not dlt Is Nothing AndAlso dlt.IsAlive = True Then dlt.Abort()
            If Not dlt Is Nothing Then dlt = Nothing

            If Not dlw Is Nothing AndAlso dlw.IsAlive = True Then dlw.Abort()
            If Not dlw Is Nothing Then dlw = Nothing

            If Not syn Is Nothing AndAlso syn.IsAlive = True Then syn.Abort()
            If Not syn Is Nothing Then syn = Nothing

            If Not voc Is Nothing AndAlso voc.IsAlive = True Then voc.Abort()
            If Not voc Is Nothing Then voc = Nothing

            If Not gst Is Nothing AndAlso gst.IsAlive = True Then gst.Abort()
            If Not gst Is Nothing Then gst = Nothing

            If Not tft Is Nothing AndAlso tft.IsAlive = True Then tft.Abort()
            If Not tft Is Nothing Then tft = Nothing

            If Not wts Is Nothing AndAlso wts.IsAlive = True Then wts.Abort()
            If Not wts Is Nothing Then wts = Nothing

            If Not imt Is Nothing AndAlso imt.IsAlive = True Then imt.Abort()
            If Not imt Is Nothing Then imt = Nothing

            If Not omt Is Nothing AndAlso omt.IsAlive = True Then omt.Abort()
            If Not omt Is Nothing Then omt = Nothing

            If Not scq Is Nothing AndAlso scq.IsAlive = True Then scq.Abort()
            If Not scq Is Nothing Then scq = Nothing
        End If
        LogMessage(ASA_Data.ASAAppData, "Closing simulator application", , False)
        '----------------------------------------------
        If Not ASA_SimEvents.mConnect Is Nothing Then
            ASA_SimEvents.mConnect.FSClose()
            ASA_SimEvents.mConnect = Nothing
        End If
        '----------------------------------------------
        LogMessage(ASA_Data.ASAAppData, "Closing all forms..", , False)
        '----------------------------------------------
        If Not ASA_Data.mMap Is Nothing Then ASA_Data.mMap = Nothing
        ' Panel references are only set to Nothing here; no Dispose call is made on them.
        If Not ASA_Data.mWxFinder Is Nothing Then ASA_Data.mWxFinder = Nothing
        If Not ASA_Data.mWxConfig Is Nothing Then ASA_Data.mWxConfig = Nothing
        If Not ASA_Data.mReports Is Nothing Then ASA_Data.mReports = Nothing
        If Not ASA_Data.mBriefing Is Nothing Then ASA_Data.mBriefing = Nothing
        If Not ASA_Data.mDownload Is Nothing Then ASA_Data.mDownload = Nothing
        If Not ASA_Data.mSigmet Is Nothing Then ASA_Data.mSigmet = Nothing
        '----------------------------------------------
        LogMessage(ASA_Data.ASAAppData, "Finishing & Shutting Down ASA Application.", , False)
        ' The remaining steps run only when ASA_ShuttingDown is set: they save the options file,
        ' clear the main and options panel references, mark cleanup done and, if ASARestart is
        ' set, restart the application.
        If ASA_Data.ASA_ShuttingDown = True Then
            ASA_Data.ForceShutDown = True
            LogMessage(ASA_Data.ASAAppData, "Cleaning up messages.txt", , False)
            LogMessage(ASA_Data.ASAAppData, "Saving options file", , False)
            If Not ASA_Data.ASAOptions Is Nothing Then ASA_Data.ASAOptions.SaveConfigFile()
            LogMessage(ASA_Data.ASAAppData, "Threading tidy-up", , False)
            If Not ASA_Data.mOptions Is Nothing Then ASA_Data.mOptions = Nothing
            If Not ASA_Data.mMain Is Nothing Then ASA_Data.mMain = Nothing

            LogMessage(ASA_Data.ASAAppData, "*** CLOSING DOWN ***", , False)

            bCleanedUp = True
            ' The restart is requested only inside the shutting-down branch, after the options
            ' file has been saved.
            If ASA_Data.ASARestart Then
                LogMessage(ASA_Data.ASAAppData, "Restarting..", , False)
                Application.Restart()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Scale relative to 96 dpi: 120 dpi gives 1.25 and 144 gives 1.5.
    ''' </summary>
    Private Sub GetScaleValue()
        ASA_Data.autoScaleSize = ASA_Data.currDPIValue / 96
    End Sub

    ''' <summary>
    ''' Creates every panel except the graphics capture panel, in this order. Each loader skips
    ''' creation when its panel already exists, apart from the refresh calls some loaders make on
    ''' every call.
    ''' </summary>
    Public Shared Sub loadControls()
        LoadMainControl()
        LoadOptionsControl()
        LoadWxConfigControl()
        LoadWxFinderControl()
        LoadDownloadControl()
        LoadMapControl()
        LoadReportsControl()
        LoadBriefingControl()
        LoadSigmetControl()
    End Sub

    ''' <summary>
    ''' Takes the panel key or the description Main_UI.LoadControls passes for it. Unknown names
    ''' do nothing.
    ''' </summary>
    Public Shared Sub popControls(ByVal ctlName As String)
        Select Case ctlName
            Case "MainUI", "Initialization"
                LoadMainControl()
            Case "OptionsUI", "Configure Program Options"
                LoadOptionsControl()
            Case "MapUI"
                LoadMapControl()
            Case "ReportsUI", "Generate a Metar and Taf"
                LoadReportsControl()
            Case "BriefingUI", "Briefing or Destination Station Information"
                LoadBriefingControl()
            Case "WxConfigUI", "Load Configuration Manager Control"
                LoadWxConfigControl()
            Case "WxFinderUI", "Search and find the nearest reporting stations"
                LoadWxFinderControl()
            Case "DownloadUI", "Download Subscription Weather Control"
                LoadDownloadControl()
            Case "SigmetUI", "Sigmet and Gamet Advisories"
                LoadSigmetControl()
            Case "GraphicsCaptureUI", "Game Engine Weather Capture"
                LoadGraphicsCaptureControl()
        End Select
    End Sub

    ''' <summary>
    ''' Panel offset, scaled with the form's client origin: the free area of Main_UI right of its
    ''' button column (which ends near x 125) and below its header (near y 50); the panels are
    ''' 853 x 599 in a 1023 x 717 client. ControlLocation (10, 20) at
    ''' autoScaleSize 1.5 gives Left 15, Top 30.
    ''' </summary>
    Private Shared ControlLocation As Point = New Point(165, 72)
    ''' <summary>
    ''' Each Load*Control method follows one pattern: create the panel only when its field is
    ''' Nothing, place it at the scaled client origin plus ControlLocation, add it to Main_UI and
    ''' run its one-time setup. At autoScaleSize 1.25, Left = CInt(165 * 1.25) = CInt(206.25) = 206
    ''' and Top = CInt(72 * 1.25) = 90.
    ''' </summary>
    Private Shared Sub LoadMainControl()
        If ASA_Data.mMain Is Nothing Then
            ASA_Data.mMain = New Main_Control
            ASA_Data.mMain.Left = CInt((ASA_Data.mMainUI.ClientRectangle.X * ASA_Data.autoScaleSize) + (ControlLocation.X * ASA_Data.autoScaleSize))
            ASA_Data.mMain.Top = CInt((ASA_Data.mMainUI.ClientRectangle.Y * ASA_Data.autoScaleSize) + (ControlLocation.Y * ASA_Data.autoScaleSize))
            ASA_Data.mMainUI.Controls.Add(ASA_Data.mMain)
            ASA_Data.mMain.SetUpTreeView()
            ASA_Data.mMain.Invalidate()
        End If
    End Sub

    Private Shared Sub LoadOptionsControl()
        If ASA_Data.mOptions Is Nothing Then
            ASA_Data.mOptions = New Options_Control
            ASA_Data.mOptions.Left = CInt((ASA_Data.mMainUI.ClientRectangle.X * ASA_Data.autoScaleSize) + (ControlLocation.X * ASA_Data.autoScaleSize))
            ASA_Data.mOptions.Top = CInt((ASA_Data.mMainUI.ClientRectangle.Y * ASA_Data.autoScaleSize) + (ControlLocation.Y * ASA_Data.autoScaleSize))
            ASA_Data.mMainUI.Controls.Add(ASA_Data.mOptions)
            ASA_Data.mOptions.PopOptionsFiles()
        End If
        ' Runs on every call, outside the creation block, so the version shown on the options
        ' panel is refreshed each time the panel is requested.
        ASA_Data.mOptions.GetFSVersion()
    End Sub

    Public Shared Sub LoadMapControl(Optional ByVal noseek As Boolean = False)
        If ASA_Data.mMap Is Nothing Then
            ASA_Data.mMap = New Map_Control
            ASA_Data.mMap.Left = CInt((ASA_Data.mMainUI.ClientRectangle.X * ASA_Data.autoScaleSize) + (ControlLocation.X * ASA_Data.autoScaleSize))
            ASA_Data.mMap.Top = CInt((ASA_Data.mMainUI.ClientRectangle.Y * ASA_Data.autoScaleSize) + (ControlLocation.Y * ASA_Data.autoScaleSize))
            ASA_Data.mMainUI.Controls.Add(ASA_Data.mMap)
            ' noseek is passed through to WeatherMap_UI_Loadit. A saved zoom level below 0 leaves
            ' the zoom bar at its default.
            ASA_Data.mMap.LoadWeather()
            ASA_Data.mMap.WeatherMap_UI_Loadit(noseek)
            If ASA_Data.ASAOptions.SavedZoomLevel >= 0 Then ASA_Data.mMap.ZoomBar.Value = ASA_Data.ASAOptions.SavedZoomLevel
        End If
    End Sub

    Public Shared Sub LoadReportsControl()
        If ASA_Data.mReports Is Nothing Then
            ASA_Data.mReports = New Report_Control
            ASA_Data.mReports.Left = CInt((ASA_Data.mMainUI.ClientRectangle.X * ASA_Data.autoScaleSize) + (ControlLocation.X * ASA_Data.autoScaleSize))
            ASA_Data.mReports.Top = CInt((ASA_Data.mMainUI.ClientRectangle.Y * ASA_Data.autoScaleSize) + (ControlLocation.Y * ASA_Data.autoScaleSize))
            ASA_Data.mMainUI.Controls.Add(ASA_Data.mReports)
            ASA_Data.mReports.WeatherReport_UI_Load()
        End If
    End Sub
    Public Shared Sub LoadBriefingControl()
        If ASA_Data.mBriefing Is Nothing Then
            ASA_Data.mBriefing = New Briefing_Control
            ASA_Data.mBriefing.Left = CInt((ASA_Data.mMainUI.ClientRectangle.X * ASA_Data.autoScaleSize) + (ControlLocation.X * ASA_Data.autoScaleSize))
            ASA_Data.mBriefing.Top = CInt((ASA_Data.mMainUI.ClientRectangle.Y * ASA_Data.autoScaleSize) + (ControlLocation.Y * ASA_Data.autoScaleSize))
            ASA_Data.mMainUI.Controls.Add(ASA_Data.mBriefing)
        End If
    End Sub


    Private Shared Sub LoadWxConfigControl()
        If ASA_Data.mWxConfig Is Nothing Then
            ASA_Data.mWxConfig = New Wx_Config_Control
            ASA_Data.mWxConfig.Left = CInt((ASA_Data.mMainUI.ClientRectangle.X * ASA_Data.autoScaleSize) + (ControlLocation.X * ASA_Data.autoScaleSize))
            ASA_Data.mWxConfig.Top = CInt((ASA_Data.mMainUI.ClientRectangle.Y * ASA_Data.autoScaleSize) + (ControlLocation.Y * ASA_Data.autoScaleSize))
            ASA_Data.mMainUI.Controls.Add(ASA_Data.mWxConfig)
        End If
    End Sub

    Private Shared Sub LoadWxFinderControl()
        If ASA_Data.mWxFinder Is Nothing Then
            ASA_Data.mWxFinder = New Wx_Finder_Control
            ASA_Data.mWxFinder.Left = CInt((ASA_Data.mMainUI.ClientRectangle.X * ASA_Data.autoScaleSize) + (ControlLocation.X * ASA_Data.autoScaleSize))
            ASA_Data.mWxFinder.Top = CInt((ASA_Data.mMainUI.ClientRectangle.Y * ASA_Data.autoScaleSize) + (ControlLocation.Y * ASA_Data.autoScaleSize))
            ASA_Data.mMainUI.Controls.Add(ASA_Data.mWxFinder)
        End If
        ' Refreshed on every call, whether the panel is new or already existed.
        ASA_Data.mWxFinder.PopWxFinder()
    End Sub

    Public Shared Sub LoadDownloadControl()
        If ASA_Data.mDownload Is Nothing Then
            ASA_Data.mDownload = New Download_Control
            ASA_Data.mDownload.Left = CInt((ASA_Data.mMainUI.ClientRectangle.X * ASA_Data.autoScaleSize) + (ControlLocation.X * ASA_Data.autoScaleSize))
            ASA_Data.mDownload.Top = CInt((ASA_Data.mMainUI.ClientRectangle.Y * ASA_Data.autoScaleSize) + (ControlLocation.Y * ASA_Data.autoScaleSize))
            ASA_Data.mMainUI.Controls.Add(ASA_Data.mDownload)
            ASA_Data.mDownload.ConfigureDownloadScreen()
        End If
    End Sub

    Private Shared Sub LoadSigmetControl()
        If ASA_Data.mSigmet Is Nothing Then
            ASA_Data.mSigmet = New Sigmet_Control
            ASA_Data.mSigmet.Left = CInt((ASA_Data.mMainUI.ClientRectangle.X * ASA_Data.autoScaleSize) + (ControlLocation.X * ASA_Data.autoScaleSize))
            ASA_Data.mSigmet.Top = CInt((ASA_Data.mMainUI.ClientRectangle.Y * ASA_Data.autoScaleSize) + (ControlLocation.Y * ASA_Data.autoScaleSize))
            ASA_Data.mMainUI.Controls.Add(ASA_Data.mSigmet)
        End If
        ' The grid is repopulated on every call, whether the panel is new or already existed.
        ASA_Data.mSigmet.PopulateDataGrid()
    End Sub

    Private Shared Sub LoadGraphicsCaptureControl()
        If ASA_Data.mGraphics Is Nothing Then
            ASA_Data.mGraphics = New Graphics_Control
            ASA_Data.mGraphics.Left = CInt((ASA_Data.mMainUI.ClientRectangle.X * ASA_Data.autoScaleSize) + (ControlLocation.X * ASA_Data.autoScaleSize))
            ASA_Data.mGraphics.Top = CInt((ASA_Data.mMainUI.ClientRectangle.Y * ASA_Data.autoScaleSize) + (ControlLocation.Y * ASA_Data.autoScaleSize))
            ASA_Data.mMainUI.Controls.Add(ASA_Data.mGraphics)
            ASA_Data.mGraphics.LoadGraphicsControl()
        End If
        ' Called on every call, with Nothing as the capture name.
        ASA_Data.mGraphics.SelectNodeByCaptureName(Nothing)
    End Sub

    ''' <summary>
    ''' Index map: 0 main, 1 reports, 2 map, 3 briefing, 4 weather config, 5 finder, 6 options, 7
    ''' download, 8 sigmet, 9 graphics engine window, 10 graphics capture. The chosen panel is made
    ''' visible first, so it must already be loaded or a NullReferenceException follows; index 9
    ''' makes nothing visible here.
    ''' </summary>
    Public Shared Sub HideControls(ByVal except As Integer)
        Select Case except
            Case 0
                ASA_Data.mMain.Visible = True
            Case 1
                ASA_Data.mReports.Visible = True
            Case 2
                ASA_Data.mMap.Visible = True
            Case 3
                ASA_Data.mBriefing.Visible = True
            Case 4
                ASA_Data.mWxConfig.Visible = True
            Case 5
                ASA_Data.mWxFinder.Visible = True
            Case 6
                ASA_Data.mOptions.Visible = True
            Case 7
                ASA_Data.mDownload.Visible = True
            Case 8
                ASA_Data.mSigmet.Visible = True
            Case 9
            Case 10
                ASA_Data.mGraphics.Visible = True
        End Select
        ' Every other index is then handled. Main, briefing and options are only hidden and keep
        ' their state; the others are disposed and set to Nothing, so their Load* call rebuilds
        ' them next time. HideControls(2) therefore hides main, briefing and options, disposes
        ' reports, config, finder, download, sigmet and capture, and hides the engine window.
        ' Values outside 0 to 10 act on all eleven entries.
        For looper As Integer = 0 To 10
            If looper <> except Then
                Select Case looper
                    Case 0
                        If Not ASA_Data.mMain Is Nothing Then
                            ASA_Data.mMain.Visible = False
                        End If
                    Case 1
                        If Not ASA_Data.mReports Is Nothing Then
                            ASA_Data.mReports.Dispose()

                        End If
                        ASA_Data.mReports = Nothing
                    Case 2
                        If Not ASA_Data.mMap Is Nothing Then
                            ASA_Data.mMap.Dispose()

                        End If
                        ASA_Data.mMap = Nothing
                    Case 3
                        If Not ASA_Data.mBriefing Is Nothing Then _
                            ASA_Data.mBriefing.Visible = False
                    Case 4
                        If Not ASA_Data.mWxConfig Is Nothing Then
                            ASA_Data.mWxConfig.Dispose()
                        End If
                        ASA_Data.mWxConfig = Nothing
                    Case 5
                        If Not ASA_Data.mWxFinder Is Nothing Then
                            ASA_Data.mWxFinder.Dispose()
                        End If
                        ASA_Data.mWxFinder = Nothing
                    Case 6
                        If Not ASA_Data.mOptions Is Nothing Then
                            ASA_Data.mOptions.Visible = False
                        End If
                    Case 7
                        If Not ASA_Data.mDownload Is Nothing Then
                            ASA_Data.mDownload.Dispose()
                        End If
                        ASA_Data.mDownload = Nothing
                    Case 8
                        If Not ASA_Data.mSigmet Is Nothing Then
                            ASA_Data.mSigmet.Dispose()
                        End If
                        ASA_Data.mSigmet = Nothing
                    Case 9
                        ' When 9 is not the selected index, the graphics check timer is stopped
                        ' and the engine's main form is hidden.
                        ASA_Data.mMainUI.Timer_GraphicsCheck.Enabled = False
                        FSXE_Engine.mainForm.Hide()
                    Case 10
                        If Not ASA_Data.mGraphics Is Nothing Then
                            ASA_Data.mGraphics.Dispose()
                        End If
                        ASA_Data.mGraphics = Nothing
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Starts the simulator executable for the current version from its install folder: for "FSX",
    ''' fsx.exe when SimSelection is 0 and fsxe.exe otherwise; for "FS9", fs9.exe. The process
    ''' current directory is switched to that folder for the start and set back to ASAAppPath
    ''' afterwards. Any other version leaves FileName empty, so Start throws into the Catch, which
    ''' ignores every exception.
    ''' </summary>
    Public Shared Sub LaunchFS()
        Try
            Dim Launch_fs_x As New System.Diagnostics.Process
            Select Case ASA_Data.fsVersion
                Case "FSX"
                    If ASA_Data.SimSelection = 0 Then
                        IO.Directory.SetCurrentDirectory(ASA_Data.FSXPath)
                        Launch_fs_x.StartInfo.FileName = ASA_Data.FSXPath & "\fsx.exe"
                        Launch_fs_x.StartInfo.WorkingDirectory = ASA_Data.FSXPath
                    Else
                        IO.Directory.SetCurrentDirectory(ASA_Data.FSXPath)
                        Launch_fs_x.StartInfo.FileName = ASA_Data.FSXPath & "\fsxe.exe"
                        Launch_fs_x.StartInfo.WorkingDirectory = ASA_Data.FSXPath
                    End If
                Case "FS9"
                    IO.Directory.SetCurrentDirectory(ASA_Data.FS9Path)
                    Launch_fs_x.StartInfo.FileName = ASA_Data.FS9Path & "\fs9.exe"
                    Launch_fs_x.StartInfo.WorkingDirectory = ASA_Data.FS9Path
            End Select
            Launch_fs_x.Start()
            IO.Directory.SetCurrentDirectory(ASA_Data.ASAAppPath)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' When the ASAAdvancedRadar option is off, crops a 373 x 281 window from the centre of the
    ''' current map image. It overlays the range, layer markers, the winds level, and decoded
    ''' weather for the nearest station and the flight plan destination, then writes the result to
    ''' liveclouds.jpg in the simulator's private data folder.
    ''' </summary>
    Public Shared Sub RadarFormat_and_Output(ByVal Tog_MET As Boolean, ByVal Tog_DST As Boolean)
        If Not ASA_Data.ASAOptions("ASAAdvancedRadar") Then
            Try
                Dim newImage As New Bitmap(373, 281, PixelFormat.Format32bppArgb)
                Dim dstRect As New Rectangle(0, 0, 373, 281)

                Dim fX = CType(newImage.Width / ASA_Data.ASAMapImage.ThisImage.Width, Single)
                Dim fY = CType(newImage.Height / ASA_Data.ASAMapImage.ThisImage.Height, Single)

                ' The source window is centred on the map image and moved 10 pixels down. Source
                ' and destination are the same size, so nothing is scaled. For an 800 x 600 map,
                ' the Double results 213.5 and 169.5 are rounded to even, giving X 214 and Y 170.
                Dim srcRect As New Rectangle(
                    (ASA_Data.ASAMapImage.ThisImage.Width / 2) - (newImage.Width / 2),
                    (ASA_Data.ASAMapImage.ThisImage.Height / 2) - (newImage.Height / 2) + 10, newImage.Width, newImage.Height)

                Dim g As Graphics = Graphics.FromImage(newImage)
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear


                g.DrawImage(ASA_Data.ASAMapImage.ThisImage, dstRect, srcRect, GraphicsUnit.Pixel)

                '-------------------------------------------------
                ' WINDOWS PANEL
                '-------------------------------------------------
                Dim BR_Font As New Font("TCW Mono", 8)
                Dim BR_Font_x9 As New Font("Courier New", 8)
                Dim fBrush As New SolidBrush(Color.Yellow)
                Dim fBrushA As New SolidBrush(Color.AliceBlue)
                Dim backBrush As New SolidBrush(Color.FromArgb(125, 0, 0, 0))
                Dim backBrushGreen As New SolidBrush(Color.LightGreen)
                ' Translucent black strips: 8 pixels on the left for layer markers, 7 pixels
                ' starting 14 from the right edge for the other markers, and a 55 x 32 box at the
                ' top right for the range label.
                g.FillRectangle(backBrush, New Rectangle(0, 0, 8, newImage.Height))
                g.FillRectangle(backBrush, New Rectangle(newImage.Width - 14, 0, 7, newImage.Height))
                g.FillRectangle(backBrush, New Rectangle(newImage.Width - 69, 0, 55, 32))
                g.DrawString("Range", BR_Font, fBrush, 318, 0)

                Dim pad As Integer = 0
                Dim H As Integer = 0
                ' The displayed range is a third of the map range, truncated to tens: Range 1000
                ' gives 333.3, then 33, then 330.
                Dim SS As String = (Int((ASA_Data.ASAMapImage.Range / 3) / 10) * 10).ToString("n0")
                Dim newL As Integer = SS.Length


                ' Keeps the number right-aligned by moving it left as it gets longer: "330" gives
                ' pad 2 and H 4, so x = 348 - 16 + 4 = 336; "20" gives x = 348 - 8 + 2 = 342.
                pad = newL - 1

                H = 2 * pad

                g.DrawString((Int((ASA_Data.ASAMapImage.Range / 3) / 10) * 10).ToString("n0"), BR_Font, fBrush, 348 - pad * BR_Font.Size + H, 16)
                ' Green markers on the left strip show which map layers are switched on, each at a
                ' fixed height.
                If ASA_Data.ASAMapImage.Toggle_Stations = True Then g.FillRectangle(backBrushGreen, New Rectangle(0, 5, 8, 10))
                If ASA_Data.ASAMapImage.Toggle_Airports = True Then g.FillRectangle(backBrushGreen, New Rectangle(0, 38, 8, 10))
                If ASA_Data.ASAMapImage.Toggle_Route = True Then g.FillRectangle(backBrushGreen, New Rectangle(0, 75, 8, 10))
                If ASA_Data.ASAMapImage.Toggle_VORNDBs = True Then g.FillRectangle(backBrushGreen, New Rectangle(0, 113, 8, 10))
                If ASA_Data.ASAMapImage.Toggle_METREPs = True Then g.FillRectangle(backBrushGreen, New Rectangle(0, 150, 8, 10))
                If ASA_Data.ASAMapImage.Toggle_Clouds = True Then g.FillRectangle(backBrushGreen, New Rectangle(0, 186, 8, 10))
                If ASA_Data.ASAMapImage.Toggle_Precip = True Then g.FillRectangle(backBrushGreen, New Rectangle(0, 222, 8, 10))
                If ASA_Data.ASAMapImage.Toggle_Vis = True Then g.FillRectangle(backBrushGreen, New Rectangle(0, 260, 8, 10))
                If Tog_MET = True Then g.FillRectangle(backBrushGreen, New Rectangle(newImage.Width - 14, 40, 7, 10))
                If Tog_DST = True Then g.FillRectangle(backBrushGreen, New Rectangle(newImage.Width - 14, 75, 7, 10))
                ' This marker near the bottom of the right strip is drawn with no condition.
                g.FillRectangle(backBrushGreen, New Rectangle(newImage.Width - 14, 260, 7, 10))
                '
                If ASA_Data.ASAMapImage.Toggle_Winds = True Then
                    g.FillRectangle(backBrushGreen, New Rectangle(newImage.Width - 14, 5, 7, 10))
                    g.FillRectangle(backBrush, New Rectangle(newImage.Width - 69, 32, 55, 32))
                    g.DrawString("Winds", BR_Font, fBrushA, 314, 30)

                    Dim ltext As String = Nothing

                    ' Level 0 is labelled MSL and drawn 4 pixels further left; levels 1 to 11 map
                    ' to the fixed labels below.
                    Select Case ASA_Data.ASAMapImage.WindsLevel
                        Case 0
                            ltext = "MSL"
                        Case 1
                            ltext = "1000'"
                        Case 2
                            ltext = "3000'"
                        Case 3
                            ltext = "6000"
                        Case 4
                            ltext = "9000'"
                        Case 5
                            ltext = "12000'"
                        Case 6
                            ltext = "18000'"
                        Case 7
                            ltext = "24000'"
                        Case 8
                            ltext = "30000'"
                        Case 9
                            ltext = "34000'"
                        Case 10
                            ltext = "39000'"
                        Case 11
                            ltext = "0000'"
                    End Select
                    Dim adj As Integer = 0
                    If ASA_Data.ASAMapImage.WindsLevel = 0 Then adj = 4

                    g.DrawString(ltext, BR_Font, fBrushA, 336 - adj, 43)
                End If
                If Tog_MET = True Then
                    ' Uses the closest station recorded in the station index; when no closest
                    ' station is set, no text block is drawn.
                    If WorldData.Station.ClosestStations.Closest.ICAOID IsNot Nothing Then
                        Dim tempStation As WorldData.Station.StationStruct
                        tempStation = WorldData.Station.IndexedStationData(WorldData.Station.ClosestStations.Closest.StationLIndex).StationData(WorldData.Station.ClosestStations.Closest.StationDataIndex)
                        If tempStation.ICAOID IsNot Nothing Then

                            Dim mWS As WorldData.Weather.WeatherType
                            ' Weather is interpolated at the station's position at altitude 0,
                            ' made non-specific, decoded to text and printed in the top-left 250 x
                            ' 130 box.
                            mWS = ASA_Interpolation.GetInterpolatedWx(tempStation.Latitude, tempStation.Longitude, 0, False, tempStation.ICAOID, False, False, False)
                            mWS = ASA_Interpolation.SetNonSpecific(mWS)
                            Dim dTexter As String = ASA_Decoding.DecodedTextString(mWS, True)
                            g.FillRectangle(backBrush, 8, 0, 250, 130)
                            g.DrawString(dTexter, BR_Font_x9, Brushes.AliceBlue, New RectangleF(10, 0, 245, 130))
                        End If
                    End If
                End If
                ' The destination block looks up the flight plan's destination ICAO like any
                ' station and fills the box directly below the station block.
                If Tog_DST And User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportICAO IsNot Nothing Then
                    Dim tempStation2 As WorldData.Station.StationStruct
                    Dim mDestStation As String = User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportICAO
                    tempStation2 = WorldData.Station.StationLookup(mDestStation, False)
                    If tempStation2.ICAOID IsNot Nothing Then

                        Dim mWSs As WorldData.Weather.WeatherType
                        mWSs = ASA_Interpolation.GetInterpolatedWx(tempStation2.Latitude, tempStation2.Longitude, 0, False, tempStation2.ICAOID, False, False, False)
                        mWSs = ASA_Interpolation.SetNonSpecific(mWSs)
                        Dim dTexters As String = ASA_Decoding.DecodedTextString(mWSs, True)
                        g.FillRectangle(backBrush, 8, 130, 250, 130)
                        g.DrawString(dTexters, BR_Font_x9, Brushes.AliceBlue, New RectangleF(10, 130, 245, 130))
                    End If
                End If
                ' The first Graphics object is released before the image is copied onto the second
                ' bitmap.
                g.Dispose()

                ' Redrawn onto an RGB bitmap, which has no alpha (32-bit RGB: Mono's GDI+ cannot draw
                ' on 16-bit RGB565). The translucent backBrush areas were already blended in the
                ' 32-bit image, and any transparent pixels come out black.
                Dim newImage2 As New Bitmap(373, 281, PixelFormat.Format32bppRgb)
                g = Graphics.FromImage(newImage2)
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear

                g.DrawImage(newImage, 0, 0)

                g.Dispose()

                newImage.Dispose()


                ' Overwrites the same file on every call. The path's "\" separators are put in the
                ' system's form for GDI+ (FSImaging.FilePath.Local, as for every image file).
                Dim dummyFileName As String = ASA_FilesClass.GetFSPrivateDataPath(False) & "/liveclouds.jpg"
                newImage2.Save(FSImaging.FilePath.Local(dummyFileName), ImageFormat.Jpeg)


                newImage2.Dispose()

            Catch ex As Exception
                ' Any drawing or save error is logged together with the simulator version, and the
                ' rest of the method is skipped.
                LogMessage(ASA_Data.ASAAppData, "Error in RadarFormat_and_Output(1) " & CStr(ASA_Data.fsVersion) & ": " & ex.Message, , False)
            End Try
        End If

    End Sub

End Class

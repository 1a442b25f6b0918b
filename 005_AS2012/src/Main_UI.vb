' Runs the main window of the weather tool. It switches the content panel through ASA_Engine,
' shows connection, time and progress status, and starts and stops the background work.
' Main_UI_Load builds the first panel, starts the IPC engine and then ASAMainThread_Proc, which
' waits for InitComplete and afterwards polls every 10 seconds to connect to the simulator and
' update the closest station. Timer1 drives all periodic UI work through tick counters and passes
' simulator time to Update_SimTime, which can call RefreshWx. A disabled btn_Graphics_App marks
' that the graphics form (mainForm) is open, and many handlers test it to keep that form in front
' at a fixed scaled offset. The exit button, the tray Close item and an AltF4 close all go through
' ShutDownASX, which frees IPC, sets ForceShutDown, saves options and closes the form.
Imports System.IO
Imports System.Security
Imports System.Threading
Imports System.Runtime.InteropServices
Imports PeldaTo
Imports PeldaTo.HiFi_Util_Msg
Imports PeldaTo.HiFi_Logging
Imports ElbeVel.FSXE_Data_Class
Imports ElbeVel
Imports WorldData
Imports User_FlightPlan

Public Class Main_UI

#Region " Variable Initialization "

    ''' <summary>
    ''' Added to the cursor position in MouseMove to get the form's new top-left corner; MouseUp
    ''' resets it to (-300,-100).
    ''' </summary>
    Dim mouse_offset As Point    'point drag offset for moving the form with the mouse
    Dim mTooltip As ToolTip
    Dim bLoading As Boolean             '   Flag to indicate: form is being loaded
    ''' <summary>
    ''' ASAMainThread_Proc checks this once a second and does no connection work until it is True.
    ''' </summary>
    Public InitComplete As Boolean
    ''' <summary>
    ''' Counts gated Timer1 passes; Refresh_DT runs when it reaches 10 and the counter resets, so
    ''' once every 11 passes.
    ''' </summary>
    Private DTRefreshCtr As Integer
    ''' <summary>
    ''' Progress values read by Update_Progbars; any nonzero value shows the matching label, and
    ''' values above 100 are written back as 100.
    ''' </summary>
    Public progSynthesis As Integer
    Public progDownload As Integer
    Public progDepict As Integer
    ''' <summary>
    ''' Record whether each progress label was shown on the previous pass, so a label is hidden and
    ''' repainted only once when its value drops to zero.
    ''' </summary>
    Dim prevDepictActive As Boolean
    Dim prevSynActive As Boolean
    Dim prevDLActive As Boolean
    ''' <summary>
    ''' progctr and proglmt throttle the label work in Update_Progbars; progctr2 and proglmt2 wrap
    ''' the same way.
    ''' </summary>
    Dim progctr, proglmt, progctr2, proglmt2 As Integer
    Dim doingbyx As Boolean
    ''' <summary>
    ''' Counts gated Timer1 passes while sim-time sync is checked; the simulator clock is read once
    ''' it reaches 20.
    ''' </summary>
    Dim trctr As Integer
    ''' <summary>
    ''' Nothing until the first Update_SimTime call with a sim time; each new sim time is compared
    ''' with it to decide on a weather refresh.
    ''' </summary>
    Private LastSimTime As Date     '   used to detect when a change in simtime has occured based on FSX/FS9
    ''' <summary>
    ''' When set, the next gated Timer1 pass enables the main buttons once and then clears the flag.
    ''' </summary>
    Public EnableTrigger As Boolean
    Private ASAMainThread As Thread
    ''' <summary>
    ''' When True, FormClosing cancels the close and runs ShutDownASX instead; ShutDownASX clears it
    ''' first so its own Close call is not cancelled again.
    ''' </summary>
    Private AltF4 As Boolean
    ''' <summary>
    ''' File path handed to LWF_Thread; it must be set before lwf is started because the thread
    ''' reads it.
    ''' </summary>
    Public lwf_name As String
    Public lwf As Thread
    Public debug_form As DebugForm
    ''' <summary>
    ''' Created in Main_UI_Load; Timer1 sends its pending responses and ShutDownASX shuts it down.
    ''' </summary>
    Public IPC_Instance As ASE_WMIPC
    ''' <summary>
    ''' While ipc_freepending is True, Timer1 counts ticks in ipc_fctr and calls Free_Mem when the
    ''' count reaches 10, on the eleventh tick; ShutDownASX frees at once if still pending.
    ''' </summary>
    Public ipc_fctr As Integer
    Public ipc_freepending As Boolean
    ''' <summary>
    ''' Position of mainForm relative to this form's top-left before scaling by autoScaleSize; with
    ''' autoScaleSize 2 it lands 330 px right and 144 px down.
    ''' </summary>
    Private GraphicsCoordinateOffset As Point = New Point(165, 72)
    ''' <summary>
    ''' True while the cursor is over a control that set it on MouseEnter; MouseMove then shows the
    ''' No cursor instead of SizeAll in the top strip.
    ''' </summary>
    Dim inbadmovespot As Boolean
    ''' <summary>
    ''' tctr counts Timer1 ticks; the main block runs when tctr exceeds tlmt and then resets it, so
    ''' it runs every tlmt+2 ticks, every second tick when tlmt is 0.
    ''' </summary>
    Private tctr As Integer
    Private tlmt As Integer
#End Region


#Region " Main UI "

    ''' <summary>
    ''' Shows the tray context menu at the cursor when one particular message code arrives; every
    ''' message, that one included, is still passed to the base handler so normal processing is
    ''' kept.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' WMessage sent by the system when the user right-clicks the icon in the system-tray. Pop up the context menu!
        If m.Msg = 787 Then
            Dim posX As Integer = System.Windows.Forms.Cursor.Position.X - 0
            Dim posY As Integer = System.Windows.Forms.Cursor.Position.Y - 0
            NotifyMenu.Show(posX, posY)
        End If
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Rebuilds the tooltip set: any earlier ToolTip is disposed so its registrations do not
    ''' linger, and the new one is set up and filled before being switched on. AutoPopDelay keeps a
    ''' tip up for 10 seconds; InitialDelay and ReshowDelay are half a second.
    ''' </summary>
    Private Sub setTooltips()
        If Not (mTooltip Is Nothing) Then mTooltip.Dispose()

        mTooltip = New System.Windows.Forms.ToolTip
        '   Set tooltip parameters
        mTooltip.AutoPopDelay = 10000
        mTooltip.InitialDelay = 500
        mTooltip.ReshowDelay = 500
        mTooltip.ShowAlways = False
        '   Reset show always flag to force update
        mTooltip.ShowAlways = True
        ' Kept inactive while the SetToolTip calls run, and switched on after the last one.
        mTooltip.Active = False

        '   Add Tooltips
        mTooltip.SetToolTip(btn_quick_start, "Choose a flight from SimConnect MyFlights")
        mTooltip.SetToolTip(btn_briefing, "Displays the briefing for the selected station")
        mTooltip.SetToolTip(btn_map, "Displays the map for the selected station")
        mTooltip.SetToolTip(btn_report, "Displays the Metar and Taf information for the selected station")
        mTooltip.SetToolTip(btn_options, "Allows  you to configure ASX settings")
        mTooltip.SetToolTip(btn_download, "Downloads ASX weather database to your local computer")
        mTooltip.SetToolTip(btn_Graphics_App, "Enable Graphics Engine")
        mTooltip.SetToolTip(btn_Graphics_Capture, "Configurator for Capturing Weather")
        mTooltip.SetToolTip(btn_open, "Allows you to load a saved weather file")
        mTooltip.SetToolTip(btn_save, "Allows you to save the current weather conditions on your computer")
        mTooltip.SetToolTip(btn_help, "Will display the ASX help guide")
        mTooltip.SetToolTip(btn_fsx_start, "Launches your Flight Simulator")
        mTooltip.SetToolTip(btn_refresh, "Refresh in-game weather update")
        mTooltip.SetToolTip(btn_Sigmet, "Displays the Sigmets and Gamets for the selected station.")
        mTooltip.SetToolTip(btn_wx_config, "Allows you to change the weather elements for the selected station")
        mTooltip.SetToolTip(btn_wx_finder, "Displays a list of the nearest reporting stations in relation to your current location")
        mTooltip.SetToolTip(btn_Send_To_Tooltray, "Sends the main screen away but also displays the tooltray icon for ASX")
        mTooltip.SetToolTip(btn_minimise, "Minimises the ASX window")
        mTooltip.SetToolTip(btn_exit, "Exits as the application")
        mTooltip.SetToolTip(RadioButton2, "Displays the selected time in ZULU")
        mTooltip.SetToolTip(RadioButton1, "Displays the selected time in local time")
        mTooltip.SetToolTip(opt_SyncSimTime, "Uses time set by Flight Simulator")
        mTooltip.SetToolTip(opt_SyncReal, "Uses your computers time")

        '   Activate Tooltips
        mTooltip.Active = True
        '   Reset show always flag to force update
        mTooltip.ShowAlways = False
        mTooltip.ShowAlways = True
    End Sub

    ''' <summary>
    ''' Enables all eleven panel buttons except the one whose index equals except, which marks the
    ''' panel now showing. Indices follow the LoadControls callers: 0 quick start, 1 report, 2 map,
    ''' 3 briefing, 4 config, 5 finder, 6 options, 7 download, 8 Sigmet, 9 graphics, 10 capture. A
    ''' value outside 0 to 10 leaves every button enabled. The launch button is then set on its own
    ''' by EnableFSButton.
    ''' </summary>
    Public Sub EnableButtons(ByVal except As Integer)
        ' IIf returns Object, so CType converts it back to Boolean; the button is False only when
        ' its index matches except.
        btn_quick_start.Enabled = CType(IIf(except = 0, False, True), Boolean)
        btn_report.Enabled = CType(IIf(except = 1, False, True), Boolean)
        btn_map.Enabled = CType(IIf(except = 2, False, True), Boolean)
        btn_briefing.Enabled = CType(IIf(except = 3, False, True), Boolean)
        btn_wx_config.Enabled = CType(IIf(except = 4, False, True), Boolean)
        btn_wx_finder.Enabled = CType(IIf(except = 5, False, True), Boolean)
        btn_options.Enabled = CType(IIf(except = 6, False, True), Boolean)
        btn_download.Enabled = CType(IIf(except = 7, False, True), Boolean)
        btn_Sigmet.Enabled = CType(IIf(except = 8, False, True), Boolean)
        btn_Graphics_App.Enabled = CType(IIf(except = 9, False, True), Boolean)
        btn_Graphics_Capture.Enabled = CType(IIf(except = 10, False, True), Boolean)

        EnableFSButton()
    End Sub

    ''' <summary>
    ''' Enables the launch button only when the executable exists under the simulator path for the
    ''' active fsVersion and bFSNonLocal is False; for any other fsVersion the button keeps its
    ''' current state.
    ''' </summary>
    Private Sub EnableFSButton()
        Select Case fsVersion
            Case AS_FSX
                If SimSelection = 0 Then
                    If System.IO.File.Exists(FSXPath & FSX_EXE) And Not bFSNonLocal Then
                        btn_fsx_start.Enabled = True
                    Else
                        btn_fsx_start.Enabled = False
                    End If
                Else
                    If System.IO.File.Exists(FSXPath & FSX_EXE) And Not bFSNonLocal Then
                        btn_fsx_start.Enabled = True
                    Else
                        btn_fsx_start.Enabled = False
                    End If
                End If
                Exit Select
            Case AS_FS9
                If System.IO.File.Exists(FS9Path & FS9_EXE) And Not bFSNonLocal Then
                    btn_fsx_start.Enabled = True
                Else
                    btn_fsx_start.Enabled = False
                End If
                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' Picks a description text for panel indices 0 to 5; any other index leaves txt empty.
    ''' </summary>
    Private Sub popDescriptionLabel(ByVal index As Integer)
        Dim txt As String = String.Empty
        Select Case index
            Case 0
                txt = "Prepare weather for 3 hours ahead for selected airports in your current Flight Simulator Active Sequence."
                Exit Select
            Case 1
                txt = "Select the weather for the selected airport (ICAO) at the desired date/time."
                Exit Select
            Case 2
                txt = "Downloads ASX weather database to your local computer so missing information can restored with valid information. Ensure you have activated your subscription."
                Exit Select
            Case 3
                txt = "Displays the selected briefing for departure/enroute/arrival."
                Exit Select
            Case 4
                txt = "Configures user adjustable weather elements such as pack 1 and pack 2."
                Exit Select
            Case 5
                txt = "This button will next to the nearest reporting station in reference to your current location."
                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' Common path for switching panels: records the panel name in currControl, lets ASA_Engine
    ''' fill the controls for that name and hide the others by index, then disables the button for
    ''' that index. The index must match the EnableButtons numbering or the wrong button is
    ''' disabled.
    ''' </summary>
    Private Sub LoadControls(ByVal name As String, ByVal index As Integer)
        currControl = name
        ASA_Engine.popControls(currControl)
        ASA_Engine.HideControls(index)
        EnableButtons(index)
        popDescriptionLabel(index)
    End Sub

    ''' <summary>
    ''' Does the label work only on every (proglmt+1)th call, with progctr as the counter. For each
    ''' value, nonzero shows and repaints its label and marks it active; zero hides it only if it
    ''' was active, so an idle label is not repainted on every pass.
    ''' </summary>
    Private Sub Update_Progbars()
        If progctr >= proglmt Then
            progctr = 0
            If progSynthesis <> 0 Then
                ' The cap is written into the public field itself, so later readers also see at
                ' most 100.
                If progSynthesis > 100 Then progSynthesis = 100
                lbl_synth_prog.Visible = True
                lbl_synth_prog.Text = "Synthesis"
                lbl_synth_prog.ForeColor = Color.LightSkyBlue
                lbl_synth_prog.Update()
                prevSynActive = True
            Else
                If prevSynActive Then
                    prevSynActive = False
                    lbl_synth_prog.Visible = False
                    lbl_synth_prog.Update()
                End If
            End If
            If progDepict <> 0 Then
                If progDepict > 100 Then progDepict = 100
                lbl_depict_prog.Visible = True
                lbl_depict_prog.Text = "Rendering Map"
                lbl_depict_prog.ForeColor = Color.LightSkyBlue
                lbl_depict_prog.Update()
                prevDepictActive = True
            Else
                If prevDepictActive Then
                    prevDepictActive = False
                    lbl_depict_prog.Visible = False
                    lbl_depict_prog.Update()
                End If
            End If
            If progDownload <> 0 Then
                If progDownload > 100 Then progDownload = 100
                lbl_download_prog.Visible = True
                lbl_download_prog.Text = "Download"
                lbl_download_prog.ForeColor = Color.LightSkyBlue
                lbl_download_prog.Update()
                prevDLActive = True
            Else
                If prevDLActive Then
                    prevDLActive = False
                    lbl_download_prog.Visible = False
                    lbl_download_prog.Update()
                End If
            End If
        Else
            progctr += 1
        End If
        If progctr2 >= proglmt2 Then
            progctr2 = 0
        Else
            progctr2 += 1
        End If
    End Sub

    ''' <summary>
    ''' Runs the full shutdown. The graphics form is closed first; then, when the option is set and
    ''' fastexit is False, a running simulator process brings up a warning. Otherwise IPC memory is
    ''' freed and the engine shut down, the graphics timer stopped, ForceShutDown set so
    ''' ASAMainThread_Proc leaves its loop after its current sleep, active options saved and the
    ''' form closed.
    ''' </summary>
    Private Sub ShutDownASX(Optional ByVal fastexit As Boolean = False)
        '   Primary Shutdown Process for ASX
        Dim proc As Process
        ' Cleared before the Close at the end so FormClosing does not cancel that close and
        ' re-enter this method.
        AltF4 = False
        ' Any exception in this block is swallowed, so an error closing mainForm or listing
        ' processes does not stop the shutdown.
        Try
            '   Close FSXE
            Call mainForm.Close()
            If ASAOptions("False") And Not fastexit Then
                Dim iproc As New Diagnostics.Process()
                Dim procs() As Process = Process.GetProcesses
                ' Only the first matching simulator process produces a warning; the loop ends
                ' after one dialog either way.
                For Each proc In procs
                    If proc.ProcessName = FS9_PROC Or proc.ProcessName = FSX_PROC Then
                        Dim t As HiFi_Util_Msg = New HiFi_Util_Msg(autoScaleSize)
                        t.StartPosition = FormStartPosition.CenterScreen
                        t.Message = "FS is still running. Close it first!"
                        t.Title = GENERAL_DLG_TITLE
                        t.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OK_Only
                        t.MessageIcon = HiFi_Util_Msg.eMessageIcon.hifi_exclamation
                        t.ShowDialog()
                        ' Pressing OK returns from ShutDownASX without shutting down, leaving the
                        ' application running with the graphics form already closed.
                        If t.ButtonDialogResult = HiFi_Util_Msg.eResult.hifi_ok Then
                            If Not t.IsDisposed Then
                                t.Close()
                                t.Dispose()
                            End If
                            Exit Sub
                        End If
                        If t.IsDisposed Then
                            Exit For
                        End If
                        t.Close()
                        t.Dispose()
                        Exit For
                    End If
                Next
            End If
        Catch e As Exception
        End Try
        '   Shutdown IPC engine if it is up
        If ipc_freepending Then
            ' Frees pending IPC memory at once instead of waiting for Timer1's tick count.
            IPC_Instance.Free_Mem()
            ipc_freepending = False
        End If
        Timer_GraphicsCheck.Enabled = False
        ' ForceShutDown is set right after this, so the polling thread stops trying to connect
        ' once the IPC engine is down.
        IPC_Instance.ShutDown_IPC()
        '   Make sure thread shuts down
        ForceShutDown = True
        '   Save Active Settings
        ASAOptions.SaveActiveItems()
        Try
        Catch ex As Exception
        End Try
        ' Set before Close, so it is already True while the form's closing events run.
        ASA_ShuttingDown = True
        Close()
        Exit Sub
    End Sub

#End Region


#Region " ASAMainThread_Proc "

    ''' <summary>
    ''' Background loop at below-normal priority. It waits for InitComplete in 1-second steps, then
    ''' every 10 seconds tries a SimConnect connection when mConnect exists but FS_Connected is
    ''' False, and updates the closest station whether connected or not. ForceShutDown is only
    ''' checked at the top of each cycle, so the loop can take up to 10 seconds to end.
    ''' </summary>
    Private Sub ASAMainThread_Proc()
        Thread.CurrentThread.Priority = ThreadPriority.BelowNormal
        While Not InitComplete
            Thread.Sleep(1000)
        End While
        While Not ForceShutDown
            '   Check if connected to server
            If Not mConnect Is Nothing Then
                If Not FS_Connected Then
                    Attempt_SimConnect_Connection()
                End If
            End If
            Update_ClosestStation()
            Thread.Sleep(10000)
        End While
        Exit Sub
    End Sub

    ''' <summary>
    ''' Creates a new thread for ASAMainThread_Proc, logs the start and runs it; any previous thread
    ''' reference is replaced.
    ''' </summary>
    Public Sub ASA_Initialization()
        '   Start the Main App loop and check thread
        '   shutdown is called when forcing a total shutdown
        If Not (ASAMainThread Is Nothing) Then
            ASAMainThread = Nothing
        End If

        ASAMainThread = New Thread(AddressOf ASAMainThread_Proc)
        LogMessage(ASAAppData, _
            "Starting ASAMainThread_Proc", _
            "ASAMain.LoadFSXE", True, True)
        ASAMainThread.Start()
    End Sub

    ''' <summary>
    ''' Rebuilds the date, time and cloud labels. The time shown is Now shifted by
    ''' ActiveDateTime_Modifier minutes, replaced by StoreSimTime in local time when sim-time sync
    ''' is on and a sim time exists, and converted to UTC when Zulu display is chosen. Real-time
    ''' sync first sets the modifier to 0. With neither sync option checked, a modifier of -30 at
    ''' 14:05 local shows 13:35 Local Time.
    ''' </summary>
    Public Sub Refresh_DT()
        Dim dt As Date
        '   Set Date/Time
        If opt_SyncReal.Checked = True Then
            dt = Now
            ActiveDateTime_Modifier = 0
            If RadioButton1.Checked = True Then dt = dt.ToUniversalTime
        End If
        dt = DateAdd(DateInterval.Minute, ActiveDateTime_Modifier, Now)
        If opt_SyncSimTime.Checked = True And Not StoreSimTime = Nothing Then
            '   sync the game time in this section
            dt = StoreSimTime.ToLocalTime
        End If
        '   Convert to Zulu if required
        If RadioButton2.Checked = True Then
            dt = dt.ToUniversalTime
        End If

        Label_Date.Text = dt.ToShortDateString
        ' Hours and minutes are padded to two digits, so 9:05 reads 09:05.
        Label_Time.Text = dt.Hour.ToString("00") & ":" & dt.Minute.ToString("00")

        If RadioButton1.Checked = True Then
            Label_Time.Text += " Local Time"
        Else
            Label_Time.Text += "  Zulu Time"
        End If

        ' Both texts show FS_GroundAltitude formatted with STD_NUM_FMT; FS_InCloud only adds the
        ' word above.
        If FS_InCloud Then
            txt_incloud.Text = "Inside Cloud Layer above " & FS_GroundAltitude.ToString(STD_NUM_FMT) & " FT MSL"
        Else
            txt_incloud.Text = "Inside Cloud Layer " & FS_GroundAltitude.ToString(STD_NUM_FMT) & " FT MSL"
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Worker body started by btn_open_Click. It resets lastcomptime, takes dlmonth from two
    ''' characters of the file name and then calls Load_Weather_File on lwf_name, all off the UI
    ''' thread.
    ''' </summary>
    Private Sub LWF_Thread()
        LogMessage(ASAAppData, "Starting LWF_Thread " & lwf_name, _
            "ASAMain.LWF_Thread", True, True)
        lastcomptime = Nothing
        '   Get download month from the name
        Try
            ' The two characters read start 12 places from the end of the name, at offset 5 of its
            ' last 17 characters; Val gives 0 when they are not digits. A name shorter than 17
            ' characters leaves dlmonth unchanged.
            If lwf_name.Length >= 17 Then
                ' + \Day_01\ASAX_2010-03_13XX.weather
                '   get the last months worth
                Dim Store As String = lwf_name.Substring(lwf_name.Length - 17)
                '   get the month
                Dim yrstore As String = Store.Substring(5, 2)
                Dim mnth As Integer = CInt(Val(yrstore))
                dlmonth = mnth
            End If
        Catch ex As Exception
            ' Any failure while reading the name sets dlmonth to 0, and the file is still loaded.
            dlmonth = 0
        End Try

        Load_Weather_File(lwf_name)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Resets the drag offset to (-300,-100) whenever a mouse button is released over the form.
    ''' </summary>
    Private Sub Main_UI_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        mouse_offset.Y = -100
        mouse_offset.X = -300
    End Sub

    ''' <summary>
    ''' With the left button down and the negated Y offset under 65, the form follows the cursor:
    ''' its top-left becomes the cursor position plus mouse_offset, so (-300,-100) puts it 300 px
    ''' left of and 100 px above the cursor. When the graphics form is open it moves to the same
    ''' scaled offset and is raised. With no drag, the top 65 px show SizeAll or, over a flagged
    ''' control, No; elsewhere the default cursor shows.
    ''' </summary>
    Private Sub Main_UI_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        If e.Button = MouseButtons.Left And (0 - mouse_offset.Y) < 65 Then
            'relative movement
            Dim mousePos As Point = MousePosition

            mousePos.Offset(mouse_offset.X, mouse_offset.Y)
            Me.Location = mousePos

            'move graphics form
            If Not btn_Graphics_App.Enabled Then

                Dim loc As Point
                loc = New Point
                loc.X = Location.X + GraphicsCoordinateOffset.X * autoScaleSize
                loc.Y = Location.Y + GraphicsCoordinateOffset.Y * autoScaleSize
                mainForm.Location = loc

                mainForm.BringToFront()
            End If
        ElseIf e.Y < 65 Then
            If inbadmovespot Then
                Me.Cursor = Cursors.No
            Else
                Me.Cursor = Cursors.SizeAll
            End If
        Else
            Me.Cursor = Cursors.Default
        End If

    End Sub

#End Region


#Region " Main_UI_Load Form Constructor "

    ''' <summary>
    ''' Start-up order: show the assembly build number, build tooltips, show the Initialization
    ''' panel (index 0), create and start the IPC engine, then start the polling thread. A failing
    ''' haze texture install is ignored. The welcome dialog shows only when the marker file is
    ''' missing; writing INCOMPLETE to that file afterwards keeps it from showing at the next start,
    ''' and a failed write just means it shows again.
    ''' </summary>
    Private Sub Main_UI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '   Trap the build of the current DLL

        Dim asm As System.Reflection.AssemblyName
        asm = System.Reflection.Assembly.GetExecutingAssembly().GetName()
        Dim bldnum As String = asm.Version.Build.ToString
        lbl_build.Text = "BLD " & bldnum

        '   Initialize Tooltips for the primary form
        setTooltips()
        currControl = "Initialization"
        ASA_Engine.popControls(currControl)
        ' Unlike LoadControls, no button state changes here; Timer1 enables the buttons when
        ' EnableTrigger is set.
        ASA_Engine.HideControls(0)
        popDescriptionLabel(0)

        '   Start up IPC Engine for Debugger
        IPC_Instance = New ASE_WMIPC
        IPC_Instance.Init_IPC()
        '   The main loop that connects to the simulator once start-up is complete
        ASA_Initialization()
        Try
            ASA_Graphics_Capture.InstallFSXDisableHazeLayerTexture()
        Catch ex As Exception
        End Try
        If Not File.Exists(ASAAppData & WELCOME_FILE) Then
            Dim wsf As New Welcome
            wsf.ShowDialog()
            wsf.Close()
            wsf.Dispose()
            Try
                Dim filenum As Integer = FreeFile()
                FileOpen(filenum, (ASAAppData & WELCOME_FILE), OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
                PrintLine(filenum, "INCOMPLETE")
                FileClose(filenum)
            Catch ex As Exception
            End Try
        End If

        '   Test Graphics Checkpoint

        If Command.Contains("nowx") Then
            ' The in-cloud text box is shown only when the command line contains nowx.
            txt_incloud.Visible = True
        Else
            txt_incloud.Visible = False
        End If

    End Sub

#End Region


#Region " Main 1000ms Timer "

    ''' <summary>
    ''' IPC work runs on every tick: responses are sent and pending memory is freed after 10 counted
    ''' ticks. Everything else runs only on gated passes (tctr above tlmt): debugger refresh,
    ''' one-time button enabling, status labels while the window is normal and visible, date refresh
    ''' every 11th pass, and the active time recomputed from the modifier and stored in UTC. With
    ''' sim-time sync it also reads the simulator clock into StoreSimTime and calls Update_SimTime.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If Not IPC_Instance Is Nothing Then
            '   Process responses
            If IPC_Instance.ResponsePending Then
                ' The 200 ms pause blocks the UI thread before each reply is sent.
                Thread.Sleep(200)
                IPC_Instance.Send_Response(IPC_Instance.returnstring)
                IPC_Instance.ResponsePending = False
            End If
            If ipc_freepending Then
                If ipc_fctr >= 10 Then
                    ipc_fctr = 0
                    ipc_freepending = False
                    IPC_Instance.Free_Mem()
                Else
                    ipc_fctr += 1
                End If
            End If
        End If
        If tctr > tlmt Then
            tctr = 0

            '   Update The Debugger (if need be)
            If Not mMain Is Nothing Then
                ' Debugger items are refreshed only while that form is visible.
                If mMain.Visible Then
                    Call mMain.Update_Form_Items()
                End If
            End If

            '   Enable Buttons and Labels after initialization
            If EnableTrigger Then
                ' Timer1 is stopped while the buttons are enabled and restarted afterwards, and
                ' EnableTrigger is cleared so this runs once per trigger.
                Timer1.Enabled = False
                EnableButtons(0)
                btn_save.Enabled = True
                btn_open.Enabled = True
                btn_refresh.Enabled = True
                btn_help.Enabled = True
                EnableTrigger = False
                Timer1.Enabled = True
            End If
            '   If App not closing out...
            If Me.WindowState = FormWindowState.Normal And Me.Visible Then
                '   Update Progress bar Status
                Update_Progbars()
                ' A simulator path containing (Lite) changes the mode label and launch text;
                ' otherwise fsVersion is shown as it is.
                If FSXPath.Contains("(Lite)") Then
                    lbl_FSMode.Text = "Lite"
                    btn_fsx_start.Text = "Launch FSX Lite"
                Else
                    lbl_FSMode.Text = fsVersion
                End If
                If FS_Connected Then
                    lbl_ConnectedStatus.Text = "Connected to FS"
                    lbl_ConnectedStatus.ForeColor = Color.LightCyan
                Else
                    lbl_ConnectedStatus.Text = "Local Mode"
                    lbl_ConnectedStatus.ForeColor = Color.DarkGray
                End If

                '   Update In-Use queue items
                lbl_queueitems.Text = "Queue Items: " & SCQueue.Count.ToString
            End If
            '   update 20 every
            If DTRefreshCtr >= 10 Then
                DTRefreshCtr = 0
                Refresh_DT()
                ' disabletimecheckboxes is one-shot: it clears both sync options on the next date
                ' refresh and resets itself.
                If disabletimecheckboxes Then
                    disabletimecheckboxes = False
                    opt_SyncReal.Checked = False
                    opt_SyncSimTime.Checked = False
                End If
            Else
                DTRefreshCtr += 1
            End If

            '   Update active time
            Dim dt As Date = DateAdd(DateInterval.Minute, ActiveDateTime_Modifier, Now)
            '   Store in zulu
            StoreActiveTime = dt.ToUniversalTime

            '   Update timer on if checked Sim Time is chosen
            If opt_SyncSimTime.Checked = True Then
                ' trctr is not reset in this block, so after 20 counted passes the simulator clock
                ' is read on every gated pass while sync stays checked.
                If trctr >= 20 Then
                    If Not mConnect Is Nothing Then
                        If FS_Connected Then
                            '   Graphics should use the store sim time in zulu, but store
                            '   it in the correct format to feed into debugger time form
                            If FS_Time > 0 Then
                                ' When FS_Time is 0 or less the conversion is skipped and
                                ' StoreSimTime keeps its last value, but Update_SimTime still
                                ' runs.
                                Dim dy As Integer = FS_Day
                                Dim mnt As Integer = FS_Month
                                Dim yr As Integer = FS_Year

                                Dim hr As Integer = 0
                                Dim min As Integer = 0
                                Dim tmp_min As Integer = FS_Time
                                Dim sec As Integer = 0
                                Dim msec As Integer = 0
                                Dim hrctr, minctr As Integer

                                '   Calculate hours/minutes
                                minctr = tmp_min
                                ' FS_Time is split by 60 twice: min becomes FS_Time mod 60, hrctr
                                ' becomes (FS_Time \ 60) mod 60 and sec becomes FS_Time \ 3600.
                                ' For 4000 that gives min 40, hrctr 6, sec 1.
                                While minctr > 59
                                    minctr -= 60
                                    hrctr += 1
                                End While
                                min = minctr
                                minctr = hrctr
                                While minctr > 59
                                    minctr -= 60
                                    sec += 1
                                End While
                                hrctr = minctr

                                ' The string is parsed as the date yr/mnt/dy followed by
                                ' sec:hrctr:min, so with 4000 the time part reads 01:06:40;
                                ' DateTime.Parse reads it with the current culture.
                                dt = DateTime.Parse(yr.ToString(SHORT_YR_FMT) & FWD_SLASH_DELIM & mnt.ToString("00") & FWD_SLASH_DELIM & dy.ToString("00") & SPACE_DELIM & sec.ToString("00") & COLON_DELIM & hrctr.ToString("00") & COLON_DELIM & min.ToString)
                                '   FSX intial value set to 5:2006, set to same as now
                                If dt < #1/1/2006# Then
                                    ' A parsed date earlier than the limit is treated as invalid:
                                    ' only the time part is parsed, which takes today's date, and
                                    ' if sync is still on the user is warned and sync is switched
                                    ' off.
                                    dt = DateTime.Parse(sec.ToString("00") & COLON_DELIM & hrctr.ToString("00") & COLON_DELIM & min.ToString)
                                    If opt_SyncSimTime.Checked Then
                                        ' Timer1 is stopped while the modal warning is open so no
                                        ' tick re-enters this code, then restarted.
                                        Timer1.Enabled = False
                                        Dim d As HiFi_Util_Msg = New HiFi_Util_Msg(autoScaleSize)
                                        d.StartPosition = FormStartPosition.CenterScreen
                                        d.Message = "Invalid Sim Time. Using Current Local Time instead."
                                        d.Title = GENERAL_DLG_TITLE
                                        d.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OK_Only
                                        d.MessageIcon = HiFi_Util_Msg.eMessageIcon.hifi_exclamation
                                        d.ShowDialog()
                                        d.Close()
                                        opt_SyncSimTime.Checked = False
                                        Timer1.Enabled = True
                                    End If
                                End If
                                ' A sim time later than the current UTC time is clamped to now.
                                If dt > Now.ToUniversalTime Then
                                    dt = Now.ToUniversalTime
                                End If
                                ' StoreSimTime is what Refresh_DT shows and what Update_SimTime
                                ' turns into the active time.
                                StoreSimTime = dt
                            End If

                        End If
                    End If
                    Update_SimTime()
                Else
                    trctr += 1
                End If
            End If
        Else
            tctr += 1
        End If
    End Sub

#End Region


#Region " Update_SimTime "

    ''' <summary>
    ''' Makes StoreSimTime the active time and sets ActiveDateTime_Modifier to the minutes from now
    ''' (UTC) back to it: sim 10:00Z with now 12:30Z gives a DateDiff of 150 and a modifier of -150.
    ''' Nothing changes while StoreSimTime is unset.
    ''' </summary>
    Private Sub Update_SimTime()

        Dim updated_SimTime As Date = StoreSimTime

        '   If sim time is checked...
        If Not updated_SimTime = Nothing Then
            '   Update the Active Time
            StoreActiveTime = updated_SimTime
            '   Update the Modifier
            Dim str As Date = updated_SimTime
            Dim stc As Date = Now.ToUniversalTime
            ActiveDateTime_Modifier = -1 * DateDiff(DateInterval.Minute, str, stc)

            '   Only Force a Weather Update If...
            '       1) First Time Into A Sim
            '       2) A Time Change of 5 Minutes or More Has Occured
            If LastSimTime = Nothing Or Math.Abs(DateDiff(DateInterval.Minute, updated_SimTime, LastSimTime)) > 5 Then
                ' A refresh runs on the first sim time and when the new time differs from
                ' LastSimTime by more than 5 minutes; a gap of exactly 5 does not trigger one.
                LastSimTime = updated_SimTime
                RefreshWx(False)
            End If
            ' LastSimTime follows every new sim time, so the 5-minute test compares consecutive
            ' readings: a clock that moves 3 minutes between calls never triggers another refresh.
            If Not LastSimTime = Nothing Then
                LastSimTime = updated_SimTime
            End If
        End If
        Exit Sub
    End Sub

#End Region


#Region " Exit_Click "

    ''' <summary>
    ''' Marks that the exit button started the shutdown before the full ShutDownASX path runs.
    ''' </summary>
    Private Sub btn_exit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_exit.Click
        doingbyx = True
        ShutDownASX()
    End Sub

    ''' <summary>
    ''' Returning to the Initialization panel first re-enables btn_Graphics_App, so the handlers
    ''' stop raising mainForm; then the window minimises.
    ''' </summary>
    Private Sub btn_minimise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_minimise.Click
        btn_quick_start_Click(sender, e)
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' When the graphics form is open the panel is reset to Initialization first; then the window
    ''' hides and only the tray icon remains.
    ''' </summary>
    Private Sub btn_Send_To_Tooltray_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Send_To_Tooltray.Click
        If Not btn_Graphics_App.Enabled Then
            btn_quick_start_Click(sender, e)
        End If
        Me.Hide()
        ASANotify.Visible = True
    End Sub

#End Region


#Region " Button Clicks "

    Private Sub btn_quick_start_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_quick_start.Click

        LoadControls("Initialization", 0)

    End Sub

    Public Sub btn_report_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_report.Click
        LoadReportsControl()
        LoadControls("Generate a Metar and Taf", 1)

    End Sub


    Private Sub btn_Sigmet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sigmet.Click
        LoadControls("Sigmet and Gamet Advisories", 8)
    End Sub

    ''' <summary>
    ''' Builds the map panel directly instead of through LoadControls. The station comes from the
    ''' reports control's location box when that control exists, otherwise SeekStation keeps its
    ''' value. Unless mMap.RadioButton1 is checked, the map reference latitude and longitude are set
    ''' from that station; a lookup with no ICAOID keeps the previous reference. The map is then
    ''' redrawn and panel 2's button disabled.
    ''' </summary>
    Private Sub btn_map_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_map.Click
        LoadMapControl(False)

        '   Get Map Location
        If Not mReports Is Nothing Then
            SeekStation = mReports.ReportsLocID.Text
        End If
        mMap.mapLoc.Text = SeekStation
        '   Draw Map
        If Not mMap.RadioButton1.Checked Then
            Dim stn_struct As Station.StationStruct = Station.StationLookup(SeekStation, True)
            If Not stn_struct.ICAOID Is Nothing Then
                ASAMapImage.RefLat = stn_struct.Latitude
                ASAMapImage.RefLon = stn_struct.Longitude
            End If
        End If
        mMap.Refresh_Map()

        ASA_Engine.HideControls(2)
        EnableButtons(2)
    End Sub

    Public Sub btn_briefing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_briefing.Click
        LoadControls("Briefing or Destination Station Information", 3)
    End Sub

    ''' <summary>
    ''' After the panel switch the config control is filled with SeekStation and its current
    ''' weather, accept-only is disabled, and each combo box with no selection is set to its first
    ''' entry.
    ''' </summary>
    Public Sub btn_wx_config_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_wx_config.Click
        LoadControls("Load Configuration Manager Control", 4)
        mWxConfig.WxConfigCurrStation = SeekStation
        mWxConfig.loadCurrWeather()
        mWxConfig.SIDLabel.Text = SeekStation
        mWxConfig.AcceptOnlyRadio.Enabled = False
        If mWxConfig.ComboBox1.SelectedIndex < 0 Then
            mWxConfig.ComboBox1.SelectedIndex = 0
        End If
        If mWxConfig.ComboBox2.SelectedIndex < 0 Then
            mWxConfig.ComboBox2.SelectedIndex = 0
        End If
    End Sub

    Private Sub btn_wx_finder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_wx_finder.Click
        LoadControls("Search and find the nearest reporting stations", 5)
    End Sub

    Private Sub btn_Graphics_Capture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Graphics_Capture.Click
        LoadControls("Game Engine Weather Capture", 10)
    End Sub

    ''' <summary>
    ''' Opens the graphics form at the scaled offset from this form, starts Timer_GraphicsCheck to
    ''' keep it in front, hides the panels for index 9 and disables btn_Graphics_App; that disabled
    ''' button is what other handlers test to know graphics mode is on. currControl is set, but
    ''' ASA_Engine.popControls is not called.
    ''' </summary>
    Private Sub btn_Graphics_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Graphics_App.Click
        '   Test ElbeVel App

        currControl = "Load Interactive Game Engine Control"
        Timer_GraphicsCheck.Enabled = True
        mainForm.StartPosition = FormStartPosition.Manual
        Dim loc As Point
        loc = New Point
        loc.X = Location.X + GraphicsCoordinateOffset.X * autoScaleSize
        loc.Y = Location.Y + GraphicsCoordinateOffset.Y * autoScaleSize
        mainForm.Location = loc
        mainForm.Show()
        mainForm.BringToFront()
        ASA_Engine.HideControls(9)
        EnableButtons(9)
        mainForm.BringToFront()
        Exit Sub
    End Sub

    Private Sub btn_options_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_options.Click
        LoadControls("Configure Program Options", 6)
    End Sub

    ''' <summary>
    ''' Drops the Program Files (x86) folder from the application path and starts HELP_EXE with that
    ''' path and HELP_CHM appended, so C:\Program Files (x86)\App\ becomes C:\App\. Launch errors
    ''' are ignored.
    ''' </summary>
    Private Sub btn_help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_help.Click
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
        Try
            ' Substitute drive root for current working drive for help file location
            Dim drvstr As String = Replace(ASAAppPath, ":\Program Files (x86)\", ":\")
            Dim val As String = HELP_EXE & drvstr & HELP_CHM
            System.Diagnostics.Process.Start(val)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Picks the executable for the active version, the Lite one when the path contains (Lite), and
    ''' calls LaunchFS only if that file exists. For any other fsVersion val stays Nothing and
    ''' File.Exists returns False, so nothing launches.
    ''' </summary>
    Private Sub btn_fsx_start_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_fsx_start.Click
        Dim val As String = Nothing
        Select Case fsVersion
            Case AS_FSX
                If FSXPath.Contains("(Lite)") Then
                    val = FSXPath & LITE_EXE
                Else
                    val = FSXPath & FSX_EXE
                End If
                Exit Select
            Case AS_FS9
                val = FS9Path & FS9_EXE
                Exit Select
        End Select
        If File.Exists(val) Then
            LaunchFS()
        End If
    End Sub

#End Region


#Region " ASA Notify Icon "

    ''' <summary>
    ''' Restores from the tray: shows the form, un-minimises it and hides the tray icon.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        '   Show ASX's debug / main form.
        mMainUI.Show()
        If mMainUI.WindowState = FormWindowState.Minimized Then
            mMainUI.WindowState = FormWindowState.Normal
        End If
        ASANotify.Visible = False
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        '   Close ASA "peer-OOP-erly"...
        ShutDownASX()
    End Sub

    ''' <summary>
    ''' Moves the window to screen point (100,100), so a window placed out of view can be brought
    ''' back, then restores it from the tray.
    ''' </summary>
    Private Sub ResetScreenLocationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetScreenLocationToolStripMenuItem.Click
        '   Show ASX's debug / main form.
        mMainUI.Location = New Point(100, 100)
        mMainUI.WindowState = FormWindowState.Normal
        mMainUI.Show()
        ASANotify.Visible = False
    End Sub

    ''' <summary>
    ''' Only a hidden window is shown; double-clicking the icon while the window is visible does
    ''' nothing.
    ''' </summary>
    Private Sub ASANotify_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ASANotify.MouseDoubleClick
        '   Show ASX's debug / main form.
        If Me.Visible Then
        Else
            Me.Show()
            ASANotify.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Right clicks are left to the context menu; any other button restores a hidden window.
    ''' </summary>
    Private Sub ASANotify_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ASANotify.MouseClick
        '   Show ASX's debug / main form.
        If Not Me.Visible And Not e.Button = Windows.Forms.MouseButtons.Right Then
            Me.Show()
            ASANotify.Visible = False
        End If
    End Sub

#End Region


#Region " Save Button Click Handler "

    ''' <summary>
    ''' Refuses to save, with a log entry and message box, when Weather.IndexedPointData(104) holds
    ''' no point data. Otherwise a save dialog opens in the weather folder, filtered to WEATHER_EXT,
    ''' with a default name of the UTC date in yyyy-MM-dd form, an underscore and ASAX_WEATHER_EXT,
    ''' and Save_Weather_File writes the chosen path on OK.
    ''' </summary>
    Public Sub btn_save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_save.Click
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
        If Weather.IndexedPointData(104).PointData Is Nothing Then
            LogMessage(ASAAppData, _
                "No weather data in memory to store to local drive", _
                "ASAMain.btn_save_Click", True, True)
            MsgBox("Unable to save weather file, no weather data found in memory.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim weathersavefile As New SaveFileDialog()
        Dim result As DialogResult

        '   Set the initial target folder to the \Weather folder
        weathersavefile.InitialDirectory = Get_ASA_Weather_Folder()
        '   Set the extension to .weather files only
        weathersavefile.Filter = ASA_WX & " |*" & WEATHER_EXT
        weathersavefile.DefaultExt = WEATHER_EXT_NO_PERIOD
        '   Set the filename to the current zulu time
        weathersavefile.FileName = Now.ToUniversalTime.ToString("yyyy-MM-dd") & "_" & ASAX_WEATHER_EXT

        '   Launch dialog
        result = weathersavefile.ShowDialog()

        If result = DialogResult.OK Then
            '   If none selected during cancellation...
            If weathersavefile.FileName Is Nothing Then
            Else
                Save_Weather_File(weathersavefile.FileName)
            End If
        End If
        Exit Sub
    End Sub

#End Region


#Region " Open Button Click Handler "

    ''' <summary>
    ''' Lets the user pick one weather file and loads it on a new highest-priority thread through
    ''' LWF_Thread, so the UI stays responsive. A load still running is aborted first, so only the
    ''' latest file is loaded.
    ''' </summary>
    Public Sub btn_open_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_open.Click
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
        Dim weatherloadfile As New OpenFileDialog()
        Dim result As DialogResult

        weatherloadfile.InitialDirectory = Get_ASA_Weather_Folder()
        weatherloadfile.Filter = ASA_WX & " |*" & WEATHER_EXT
        weatherloadfile.Multiselect = False

        '   Call Open File Dialog
        result = weatherloadfile.ShowDialog()

        '   Open the file

        If result = DialogResult.OK Then
            weatherloadfile.Dispose()

            '   If none selected during cancellation...
            If weatherloadfile.FileName Is Nothing Then
            Else
                '   Use a thread to load the file
                If Not lwf Is Nothing Then
                    '   Thread still exists
                    If lwf.IsAlive Then
                        ' The old thread is aborted before lwf_name changes, so a running load
                        ' does not pick up the new name.
                        lwf.Abort()
                    End If
                End If
                ' lwf_name must be assigned before Start because LWF_Thread reads it when it
                ' begins.
                lwf_name = weatherloadfile.FileName
                lwf = New Thread(AddressOf LWF_Thread)
                lwf.Priority = ThreadPriority.Highest
                lwf.Start()
            End If
        End If
        Exit Sub
    End Sub

#End Region


#Region " Download Button Click Handler "

    Private Sub btn_download_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_download.Click
        LoadControls("Download Subscription Weather Control", 7)
    End Sub

#End Region


#Region " Refresh Button Click Handler "

    ''' <summary>
    ''' Raises the graphics form if open, logs, then reloads weather with RefreshWx(False), the same
    ''' call Update_SimTime makes.
    ''' </summary>
    Private Sub btn_refresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_refresh.Click
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
        LogMessage(ASAAppData, _
            "Refreshing Weather Information", _
            "ASAMain.btn_refresh_Click", True, True)
        RefreshWx(False)
        Exit Sub
    End Sub

#End Region


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub

    ''' <summary>
    ''' Checking one sync option unchecks the other; unchecking one leaves both off, which
    ''' Refresh_DT and Timer1 handle as neither sync mode.
    ''' </summary>
    Private Sub opt_SyncReal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_SyncReal.CheckedChanged
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
        If opt_SyncReal.Checked Then
            opt_SyncSimTime.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Mirror of opt_SyncReal_CheckedChanged, so the two options never stay checked together.
    ''' </summary>
    Private Sub opt_SyncSimTime_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_SyncSimTime.CheckedChanged
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
        If opt_SyncSimTime.Checked Then
            opt_SyncReal.Checked = False
        End If
    End Sub

#Region " FSX Main - Form Closing "

    ''' <summary>
    ''' Only when AltF4 is True is the close cancelled and sent to ShutDownASX; otherwise the form
    ''' closes normally, as it does at the end of ShutDownASX.
    ''' </summary>
    Private Sub Main_UI_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If AltF4 Then
            e.Cancel = True
            ShutDownASX()
        End If
    End Sub

#End Region


#Region " NotifyMenu.Opening "

    Private Sub NotifyMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles NotifyMenu.Opening

    End Sub

#End Region


#Region " All Control Hover Handlers "

    ''' <summary>
    ''' Like the click handlers below, raises mainForm when graphics mode is on, so clicking this
    ''' form does not leave it hidden.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()

    End Sub

    Private Sub Label17_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
    End Sub

    Private Sub lbl_FSMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_FSMode.Click
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
    End Sub

    Private Sub Label_Date_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label_Date.Click
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
    End Sub

    Private Sub Label_Time_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label_Time.Click
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
    End Sub

    Private Sub Label7_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
    End Sub

    Private Sub Label9_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
    End Sub

    Private Sub Label15_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
    End Sub

    Private Sub Label3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
    End Sub

    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
    End Sub

    Private Sub Label6_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
    End Sub

    Private Sub Label13_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
    End Sub

    Private Sub Label16_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()
    End Sub

    Private Sub Label2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()

    End Sub

    Private Sub Label8_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()

    End Sub

    Private Sub Label10_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()

    End Sub

    Private Sub Label11_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()

    End Sub

    Private Sub Label12_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()

    End Sub

    Private Sub Label4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()

    End Sub

    Private Sub Label5_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()

    End Sub

    ''' <summary>
    ''' Progress labels raise mainForm on click in the same way.
    ''' </summary>
    Private Sub lbl_synth_prog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_synth_prog.Click
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()

    End Sub

    Private Sub lbl_depict_prog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_depict_prog.Click
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()

    End Sub

    Private Sub lbl_download_prog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_download_prog.Click
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()

    End Sub

    Private Sub lbl_queueitems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_queueitems.Click
        If Not btn_Graphics_App.Enabled Then mainForm.BringToFront()

    End Sub


    ''' <summary>
    ''' While graphics mode is on, raises mainForm whenever it lacks focus, except while
    ''' MsgBoxActive is set, so an open message box is not covered.
    ''' </summary>
    Private Sub Timer_GraphicsCheck_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_GraphicsCheck.Tick
        If (Not btn_Graphics_App.Enabled) And (Not mainForm.Focused) And Not MsgBoxActive Then
            mainForm.BringToFront()
        End If
    End Sub

#End Region

#Region " Bad Movement Spot Mouse Settings "

    ''' <summary>
    ''' Status labels in the drag strip set inbadmovespot so MouseMove shows the No cursor over
    ''' them; leaving restores SizeAll.
    ''' </summary>
    Private Sub lbl_FSMode_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_FSMode.MouseEnter
        inbadmovespot = True
        Me.Cursor = Cursors.No
    End Sub

    Private Sub lbl_FSMode_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_FSMode.MouseLeave
        inbadmovespot = False
        Me.Cursor = Cursors.SizeAll
    End Sub

    Private Sub lbl_ConnectedStatus_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_ConnectedStatus.MouseEnter
        inbadmovespot = True
        Me.Cursor = Cursors.No
    End Sub

    Private Sub lbl_ConnectedStatus_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_ConnectedStatus.MouseLeave
        inbadmovespot = False
        Me.Cursor = Cursors.SizeAll
    End Sub

    Private Sub label_Date_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label_Date.MouseEnter
        inbadmovespot = True
        Me.Cursor = Cursors.No
    End Sub

    Private Sub label_Date_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label_Date.MouseLeave
        inbadmovespot = False
        Me.Cursor = Cursors.SizeAll
    End Sub

    Private Sub label_Time_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label_Time.MouseEnter
        inbadmovespot = True
        Me.Cursor = Cursors.No
    End Sub

    Private Sub label_Time_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label_Time.MouseLeave
        inbadmovespot = False
        Me.Cursor = Cursors.SizeAll
    End Sub

    ''' <summary>
    ''' Interactive controls also set inbadmovespot but show the default cursor while hovered;
    ''' leaving switches back to SizeAll.
    ''' </summary>
    Private Sub RadioButton2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.MouseEnter
        inbadmovespot = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub RadioButton2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.MouseLeave
        inbadmovespot = False
        Me.Cursor = Cursors.SizeAll
    End Sub

    Private Sub RadioButton1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.MouseEnter
        inbadmovespot = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub RadioButton1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.MouseLeave
        inbadmovespot = False
        Me.Cursor = Cursors.SizeAll
    End Sub

    Private Sub Opt_SyncSimTime_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_SyncSimTime.MouseEnter
        inbadmovespot = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Opt_SyncSimTime_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_SyncSimTime.MouseLeave
        inbadmovespot = False
        Me.Cursor = Cursors.SizeAll
    End Sub

    Private Sub Opt_SyncReal_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_SyncReal.MouseEnter
        inbadmovespot = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Opt_SyncReal_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_SyncReal.MouseLeave
        inbadmovespot = False
        Me.Cursor = Cursors.SizeAll
    End Sub

    Private Sub btn_Send_To_Tooltray_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Send_To_Tooltray.MouseEnter
        inbadmovespot = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btn_Send_To_Tooltray_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Send_To_Tooltray.MouseLeave
        inbadmovespot = False
        Me.Cursor = Cursors.SizeAll
    End Sub

    Private Sub btn_minimise_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_minimise.MouseEnter
        inbadmovespot = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btn_minimise_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_minimise.MouseLeave
        inbadmovespot = False
        Me.Cursor = Cursors.SizeAll
    End Sub

    Private Sub btn_exit_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_exit.MouseEnter
        inbadmovespot = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btn_exit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_exit.MouseLeave
        inbadmovespot = False
        Me.Cursor = Cursors.SizeAll
    End Sub

    ''' <summary>
    ''' Leaving the form resets the cursor; inbadmovespot keeps its last value.
    ''' </summary>
    Private Sub Main_UI_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub
#End Region

End Class

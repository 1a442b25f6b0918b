' Manages startup, unattended installs and shutdown for a tool that installs texture themes into a
' flight simulator. The constructor reads the command line and picks either the interactive start
' or an unattended weather-driven install. Both paths find the simulator's install and data
' folders, trying saved settings first, then the registry, then a folder-browse prompt, before
' they load settings and build the main form. Each panel user control is held in a shared field,
' built once by popControls and shown or hidden by HideControls. Timers poll the weather file, the
' shutdown flag and the shared install result fResult, which fTimer_Tick acts on once it is set.
Imports System.IO
Imports System.Diagnostics
Imports Microsoft.Win32.Registry
Imports Microsoft.VisualBasic.FileSystem

<Global.System.Reflection.Obfuscation(Feature:="renaming", ApplyToMembers:=True)> _
Public Class FSXE_Engine

    ''' <summary>
    ''' Shared form that the panel loaders add controls to and whose buttons the timer handlers
    ''' toggle, so it must exist before popControls runs or any timer ticks.
    ''' </summary>
    Public Shared mainForm As frmMain
    ''' <summary>
    ''' Each panel field holds at most one instance: the loaders create it on first use and reuse it
    ''' afterwards, so state persists across panel switches.
    ''' </summary>
    Private Shared mMain As main_control
    Public Shared mSelector As Selector
    Private Shared mOptions As options_control
    Public Shared mEdit As Recolor
    Private Shared mSkyEdit As sky_edit

    ''' <summary>
    ''' Instance timer that turns the FSXE_ShuttingDown flag into an actual shutdown, checking once
    ''' per second.
    ''' </summary>
    Private mShutdownTimer As New Timer
    ''' <summary>
    ''' Shared so the shared InstallASXWxInfluenced can pause and resume weather polling around an
    ''' install.
    ''' </summary>
    Private Shared mASXTimer As New Timer
    Public Event FSXE_Closing()
    Private licValid As Boolean
    ''' <summary>
    ''' Declared WithEvents so fTimer_Tick handles it; InstallASXWxInfluenced starts it at 500 ms to
    ''' wait for an install result.
    ''' </summary>
    Public Shared WithEvents fTimer As New Timer

    ''' <summary>
    ''' When True, fTimer_Tick skips the success dialog for one completed install and then clears
    ''' this flag.
    ''' </summary>
    Public Shared AutoGenerateInProgress As Boolean
    Public Shared InstallUnderway As Boolean
    Public Shared SoundEffectsEnabled As Boolean
    ''' <summary>
    ''' Offset added to the form's client origin before scaling, used to position every panel.
    ''' </summary>
    Private Shared ControlCoordinates As Point

    ''' <summary>
    ''' The dpi default of 96 gives autoScaleSize 1. Command() returns the whole argument string, so
    ''' the two install switches match only when given alone and exactly.
    ''' </summary>
    Public Sub New(Optional ByVal dpi As Single = 96)

        'launch via FSX Wx Influenced App Sync
        currDPIValue = dpi

        ' An exact, case-sensitive match. "/AUTOINSTALL" or a switch followed by other arguments
        ' falls through to the interactive path.
        If Command() = "/autoinstall" Then
            bFromASX = True
            FSXEInitAsx()
        ElseIf Command() = "/asaautoinstall" Then
            ' The second switch also sets bFromASA but runs the same unattended start as the
            ' first.
            bFromASX = True
            bFromASA = True
            FSXEInitAsx()
        Else
            bFromASX = False
            FSXEInitMain()
        End If

    End Sub

    ''' <summary>
    ''' File.Copy here does not overwrite, so it throws if config.xml exists; the caller calls this
    ''' only when config.xml is absent. Without a default file, nothing is copied.
    ''' </summary>
    Private Sub Default_Config_Parameters()
        If File.Exists(FSXEAppData + "\default_config.xml") Then
            File.Copy(FSXEAppData + "\default_config.xml", FSXEAppData + "\config.xml")
        End If
    End Sub
    ''' <summary>
    ''' Order matters here. The shutdown timer starts first so a cancelled folder prompt, which only
    ''' sets FSXE_ShuttingDown, still leads to shutdown. LoadPathInfo sets FSXEAppData, which every
    ''' config path below depends on. The form must exist before popControls and before the weather
    ''' timer's first tick, since both touch its controls.
    ''' </summary>
    Private Sub FSXEInitMain()

        StartShutdownTimer()
        LoadPathInfo()

        If Command() IsNot Nothing Then
            ' Upper-casing before Contains makes the switch case-insensitive and lets it appear
            ' anywhere among other arguments.
            If Command.ToUpper.Contains("/DISABLEGFX") Then
                DisableGFX = True
                LogMessage("GFX Encyrption/Decryption Disabled", "Graphics_Log.txt")
            End If
        End If

        LogMessage("Populating Application Settings", "Graphics_Log.txt")
        ' A default config is seeded only on first run, so PopAppSettings reads either the user's
        ' saved file or a fresh copy of the default.
        If File.Exists(FSXEAppData + "\config.xml") = False Then
            Default_Config_Parameters()
        End If
        PopAppSettings()

        LogMessage("FSX/P3D Path Value = " + FSXPath, "Graphics_Log.txt")
        Dim FSX_Exe As String
        ' The executable name depends only on whether the path contains "3D": a path such as
        ' "D:\Games\X3D\" selects the alternate executable, and any other path selects the default
        ' one.
        If FSXPath.Contains("3D") Then
            FSX_Exe = FSXPath & "Prepar3D.exe"
        Else
            FSX_Exe = FSXPath + "fsx.exe"
        End If

        ' If the saved path has no executable, the registry is tried next, then the user is asked
        ' to browse.
        If File.Exists(FSX_Exe) = False Then
            LogMessage("FSX/P3D Path Value Invalid - Retrieve From Registry", "Graphics_Log.txt")
            LoadFSXPathInfo()
            ' The shutdown check stops a second prompt after the user has already cancelled the
            ' one inside LoadFSXPathInfo.
            If FSXE_ShuttingDown = False AndAlso File.Exists(FSX_Exe) = False Then
                LogMessage("LoadFSXPathInfo error not trapped", "Graphics_Log.txt")
                wrongFSXPath()
            End If
        End If


        Dim FSX_AppData As String
        If FSXPath.Contains("3D") Then
            FSX_AppData = FSXAppData & "Prepar3D.CFG"
        Else
            FSX_AppData = FSXAppData & "fsx.CFG"
        End If

        ' The data folder is valid only if the simulator's config file is in it; wrongFSXAppData
        ' then tries the per-user default folder before prompting.
        If File.Exists(FSX_AppData) = False Then
            LogMessage("LoadFSXAppDataInfo error not trapped", "Graphics_Log.txt")
            wrongFSXAppData()
        End If

        LogMessage("Carrying out Startup Checks", "Graphics_Log.txt")
        StartupChecks()

        mainForm = New frmMain
        GetScaleValue()

        LogMessage("Populating Theme Names", "Graphics_Log.txt")
        PopSetNamesArray()

        LogMessage("Set up Slideshow Timer", "Graphics_Log.txt")
        ' The weather timer's first tick comes a second later, after the form exists; the selector
        ' panel is built a few lines down, still before any tick can run.
        StartTimers()

        LogMessage("Select currently installed theme", "Graphics_Log.txt")
        ' The selection starts as the currently installed theme, so the selector opens on what the
        ' simulator is using.
        CurrSelName = CurrName

        LogMessage("Read current set xml", "Graphics_Log.txt")
        PopCurrSetDetails()

        LogMessage("Populating Controls", "Graphics_Log.txt")
        ' currControl records the active panel; popControls builds the selector, which must exist
        ' before Selector_Init is called on it.
        currControl = "Selector"
        popControls(currControl)
        mSelector.Selector_Init()

        LogMessage("Startup Complete", "Graphics_Log.txt")

    End Sub

    ''' <summary>
    ''' Unattended start: the same path resolution as the interactive start, without seeding
    ''' config.xml, plus the install config. It then reads the current weather and installs at once,
    ''' without starting the weather-polling handler.
    ''' </summary>
    Private Sub FSXEInitAsx()

        StartShutdownTimer()
        LoadPathInfo()

        LogMessage("launched from AS", "Graphics_Log.txt")

        PopAppSettings()

        ' Read after PopAppSettings, so the install choices are loaded over the general settings.
        ReadInstallConfig()

        LogMessage("FSX/P3D Path Value = " + FSXPath, "Graphics_Log.txt")
        Dim FSX_Exe As String
        If FSXPath.Contains("3D") Then
            FSX_Exe = FSXPath + "Prepar3D.exe"
        Else
            FSX_Exe = FSXPath + "fsx.exe"
        End If

        If File.Exists(FSX_Exe) = False Then
            LogMessage("FSX/P3D Path Value Invalid - Retrieve From Registry", "Graphics_Log.txt")
            LoadFSXPathInfo()
            If FSXE_ShuttingDown = False AndAlso File.Exists(FSX_Exe) = False Then
                LogMessage("LoadFSXPathInfo crapped out but error not trapped so get user to navigate", "Graphics_Log.txt")
                wrongFSXPath()
            End If
        End If

        Dim FSX_AppData As String
        If FSXPath.Contains("3D") Then
            FSX_AppData = FSXAppData + "Prepar3D.CFG"
        Else
            FSX_AppData = FSXAppData + "fsx.CFG"
        End If

        ' wrongFSXAppData replaces FSXAppData, so the config file path is rebuilt before the
        ' second check. A further prompt happens only if the file is still missing and no shutdown
        ' is pending.
        If File.Exists(FSX_AppData) = False Then
            wrongFSXAppData()
            If FSXPath.Contains("3D") Then
                FSX_AppData = FSXAppData + "Prepar3D.CFG"
            Else
                FSX_AppData = FSXAppData + "fsx.CFG"
            End If
            If FSXE_ShuttingDown = False AndAlso File.Exists(FSX_AppData) = False Then
                LogMessage("LoadFSXAppDataInfo crapped out but error not trapped so get user to navigate", "Graphics_Log.txt")
                wrongFSXAppData()
            End If
        End If

        ' The install below reports through mainForm's buttons and sizes its progress dialog by the
        ' screen scale, so both exist here too, though the form is never shown.
        mainForm = New frmMain
        GetScaleValue()

        ' As at a normal start, the selection begins from the installed theme; the weather picks
        ' below replace only the textures they cover.
        CurrSelName = CurrName
        PopCurrSetDetails()

        ' Loads the active weather conditions that InstallASXWxInfluenced selects textures from.
        GetWeatherData()

        InstallASXWxInfluenced()

    End Sub

    ''' <summary>
    ''' Only the interactive start registers this handler, with a 1000 ms interval.
    ''' </summary>
    Private Sub StartTimers()

        AddHandler mASXTimer.Tick, AddressOf ASXTimerEventProcessor
        mASXTimer.Interval = 1000
        mASXTimer.Start()

    End Sub

    ''' <summary>
    ''' Runs every second. While the weather info file exists, the handler re-reads the weather and
    ''' enables the weather buttons. It installs only when the file's write time moves past the
    ''' stored ASXFileDate. If the file is gone, those buttons are disabled.
    ''' </summary>
    Private Sub ASXTimerEventProcessor(ByVal myObject As Object, ByVal myEventArgs As EventArgs)

        If File.Exists(FSXAppData + "as2012-wx-info.dat") Then

            currFiledate = File.GetLastWriteTime(FSXAppData & "as2012-wx-info.dat")
            ' A stored date of 1/1/2007 means no file has been seen yet. The first sighting is
            ' adopted without installing. For example, a first tick seeing 10:00 just stores
            ' 10:00, and a later tick seeing 10:05 stores 10:05 and may install.
            If ASXFileDate = CDate("1/1/2007") Then ASXFileDate = currFiledate

            ' Weather data is re-read on every tick while the file exists, changed or not, so the
            ' displayed conditions stay current.
            GetWeatherData()

            If ASXFileDate < currFiledate Then
                ASXFileDate = currFiledate
                If bASXAutoInstall = True Then
                    ' The timer is paused for the install so ticks processed while its dialogs
                    ' pump messages cannot start a second install.
                    mASXTimer.Stop()
                    InstallASXWxInfluenced()
                    mASXTimer.Start()
                End If
            End If

            ' Skipped while the options panel has not been built yet.
            If Not mOptions Is Nothing Then mOptions.btn_InstallWxInfluenced.Enabled = True

            ' The form's update button is enabled only when the Main or Options panel is not
            ' active; the missing-file branch below disables it whatever panel is shown.
            If Not currControl = "Main" And Not currControl = "Options" Then
                mainForm.btn_Update_Wx_Influenced.Enabled = True
            End If
        Else
            If Not mOptions Is Nothing Then mOptions.btn_InstallWxInfluenced.Enabled = False
            mainForm.btn_Update_Wx_Influenced.Enabled = False
        End If

    End Sub

    Private Sub StartShutdownTimer()
        AddHandler mShutdownTimer.Tick, AddressOf ShutdownTimerProcessor
        mShutdownTimer.Interval = 1000
        mShutdownTimer.Start()
    End Sub

    ''' <summary>
    ''' The prompts set FSXE_ShuttingDown instead of exiting. This handler acts on the next tick and
    ''' stops its timer first, so shutdown runs once.
    ''' </summary>
    Private Sub ShutdownTimerProcessor(ByVal myObject As Object, ByVal myEventArgs As EventArgs)
        If FSXE_ShuttingDown = True Then
            mShutdownTimer.Stop()
            FSXE_ShutDown()
        End If
    End Sub

    ''' <summary>
    ''' Polls every 500 ms and does nothing until the install sets fResult. "True" means success: it
    ''' records the new installed theme, marks it for saving and normally shows a confirmation.
    ''' "Aborted" reports nothing, and any other value is logged as the error text. Every outcome
    ''' then passes through the common cleanup at escape.
    ''' </summary>
    Private Shared Sub fTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fTimer.Tick
        Dim themeMsg As New FSXE_Msg

        If fResult IsNot Nothing Then

            ' Stopped before any dialog is shown, so a modal dialog's message loop cannot fire
            ' this handler again with the same result.
            fTimer.Stop()

            Dim msgIcon As FSXE_Msg.eMessageIcon
            Dim messageOut As String

            Select Case fResult
                Case "True"     '   copy successful
                    installedSetChanged = True
                    CurrName = CurrSelName
                    If AutoGenerateInProgress = False Then
                        messageOut = "Graphics Theme " + CurrName + " has been successfuly installed"
                        msgIcon = FSXE_Msg.eMessageIcon.msgInformation
                        Dim msgTitle As String = "Theme Install Complete"
                        themeMsg.Title = msgTitle
                        themeMsg.Message = messageOut
                        themeMsg.MessageIcon = msgIcon
                        themeMsg.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
                        themeMsg.TopMost = True
                        themeMsg.StartPosition = FormStartPosition.CenterScreen
                        themeMsg.ShowDialog()
                    Else : themeMsg.Dispose()
                        AutoGenerateInProgress = False
                    End If
                Case "Aborted"
                    GoTo escape
                Case Else
                    LogError(fResult, "Theme Install Failed")
            End Select

escape:
            ' This cleanup runs for all three outcomes. It re-enables both install buttons and
            ' clears the flags that mark an install or message box as active.
            mainForm.btn_install.Enabled = True
            mainForm.btn_Install_WXInfluenced.Enabled = True
            ' Cycling the window state minimized then normal returns the form to its normal state
            ' after the install.
            mainForm.WindowState = FormWindowState.Minimized
            mainForm.WindowState = FormWindowState.Normal

            MsgBoxActive = False
            InstallUnderway = False

            ' The simulator is launched only when the option is on, the install succeeded and the
            ' simulator is not non-local. Both branches clear fResult so a later restart of fTimer
            ' does not act on this result again.
            If bLaunchFSXAfterThemeInstall = True And fResult = "True" And bFSXNonLocal = False Then
                fResult = Nothing
                LaunchFSX()
            Else
                ' The unattended start has no visible panels to refresh.
                If Not bFromASX Then popControls(currControl)
                fResult = Nothing
            End If

        End If
    End Sub

    ''' <summary>
    ''' Example: 144 dpi gives 1.5 and 120 dpi gives 1.25; the panel loaders multiply positions by
    ''' this factor.
    ''' </summary>
    Private Sub GetScaleValue()
        'allows us to program relative to the designtime dpi setting but handle different dpi's at runtime

        autoScaleSize = (currDPIValue / 96)

    End Sub

    ''' <summary>
    ''' Tries the native registry view first, then the Wow6432Node view. It appends a trailing
    ''' backslash so file names can be joined straight onto the path. Only the default executable
    ''' name counts as found here, and any miss falls through to the browse prompt.
    ''' </summary>
    Private Sub LoadFSXPathInfo()

        FSXPath = GetRegSetting("SetupPath", "Software\\Microsoft\\Microsoft Games\\Flight Simulator\\10.0\\", LocalMachine)

        ' A Nothing result from the first lookup, whether from a missing key or a caught
        ' exception, triggers the second view.
        If FSXPath Is Nothing Then FSXPath = GetRegSetting("SetupPath", "Software\\Wow6432Node\\Microsoft\\Microsoft Games\\Flight Simulator\\10.0\\", LocalMachine)

        If FSXPath IsNot Nothing Then
            If Not FSXPath.EndsWith("\") Then FSXPath += "\"

            LogMessage("FSX Registry Path Read: " & FSXPath, "Graphics_Log.txt")
        End If

        If File.Exists(FSXPath + "fsx.exe") = True Then
            LogMessage("FSX Registry Setting Valid - FSX Installation Found", "Graphics_Log.txt")
            Exit Sub
        Else
            LogMessage("FSX Registry Setting Path Is Invalid - User Navigate to Installation", "Graphics_Log.txt")
            wrongFSXPath()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Opens the key read-only and returns its value as a string. It returns Nothing when the key
    ''' is missing, and logs any exception to error_log.txt before returning Nothing.
    ''' </summary>
    Friend Shared Function GetRegSetting(stringVal As String, keyVal As String, keyType As Microsoft.Win32.RegistryKey) As String
        Try
            Dim regKey As Microsoft.Win32.RegistryKey = keyType.OpenSubKey(keyVal, False)

            If regKey IsNot Nothing Then
                GetRegSetting = CStr(regKey.GetValue(stringVal))

                LogMessage("Registry Retreive for FSX Path = " & GetRegSetting, "Graphics_Log.txt")
                regKey.Close()
            Else
                GetRegSetting = Nothing
            End If
        Catch e As Exception
            LogMessage(e.Message, "error_log.txt")
            GetRegSetting = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Loops until the executable exists in FSXPath, each pass explaining the problem and then
    ''' opening a folder browser. The chosen folder gets a trailing backslash, and the executable
    ''' name is picked again from it. Cancelling shows a closing message, sets FSXE_ShuttingDown and
    ''' returns with FSXPath unchanged.
    ''' </summary>
    Private Sub wrongFSXPath()
        Dim fNavigate As New FSXE_Msg
        Dim strFSXExe As String

        Dim FSXNavigate = New FolderBrowserDialog
        If FSXPath.Contains("3D") Then
            strFSXExe = FSXPath + "Prepar3D.exe"
        Else
            strFSXExe = FSXPath + "fsx.exe"
        End If

        While File.Exists(strFSXExe) = False
            LogMessage("User Navigate to FSX/P3D Installation", "Graphics_Log.txt")
            fNavigate.Message = "FSX/P3D installation path read error...." + vbCrLf + "Navigate to your Flight Simulator X/P3D Folder in the next screen (See documentation section 'Using Graphics' for details)."
            fNavigate.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
            fNavigate.MessageIcon = FSXE_Msg.eMessageIcon.msgError
            fNavigate.ShowDialog()

            With FSXNavigate
                .RootFolder = Environment.SpecialFolder.Desktop
                .Description = "Select your Flight Simulator X/P3D Installation Directory"
                If .ShowDialog() = DialogResult.OK Then
                    FSXPath = (.SelectedPath + "\")
                    LogMessage("FSXPath = " + FSXPath, "Graphics_Log.txt")
                    If FSXPath.Contains("3D") Then
                        strFSXExe = FSXPath + "Prepar3D.exe"
                    Else
                        strFSXExe = FSXPath + "fsx.exe"
                    End If
                Else : LogMessage("Navigate Cancelled!", "Graphics_Log.txt")
                    fNavigate.Message = "A Valid FSX/P3D Installation Was Not Found...." + vbCrLf + "Graphics Will Now Close!!!!"
                    fNavigate.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
                    fNavigate.MessageIcon = FSXE_Msg.eMessageIcon.msgExclamation
                    fNavigate.ShowDialog()
                    LogMessage("No Valid FSX/P3D Path Was Found - Graphics Closed!!!", "Graphics_Log.txt")
                    FSXE_ShuttingDown = True
                    Exit Sub
                End If
            End With
        End While

    End Sub

    ''' <summary>
    ''' First resets FSXAppData to the simulator's usual folder under the per-user roaming
    ''' application data, so no prompt appears when the config file is there. Otherwise it runs the
    ''' same browse loop as wrongFSXPath; cancelling sets FSXE_ShuttingDown.
    ''' </summary>
    Private Sub wrongFSXAppData()
        Dim strFSX_AppData As String
        If FSXPath.Contains("3D") Then
            FSXAppData = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Lockheed Martin\Prepar3D\"
            strFSX_AppData = FSXAppData & "Prepar3D.CFG"
        Else
            FSXAppData = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Microsoft\FSX\"
            strFSX_AppData = FSXAppData & "fsx.CFG"
        End If


        While File.Exists(strFSX_AppData) = False
            Dim fNavigate As New FSXE_Msg
            Dim FSXNavigate = New FolderBrowserDialog
            LogMessage("User Navigate to the FSX/P3D Application Data Folder", "Graphics_Log.txt")
            fNavigate.Message = "FSX/P3D Application Data Folder read error...." + vbCrLf + "Navigate to your FSX/P3D AppData Folder in the next screen (See documentation section 'Using Graphics' for details)."
            fNavigate.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
            fNavigate.MessageIcon = FSXE_Msg.eMessageIcon.msgError
            fNavigate.ShowDialog()

            With FSXNavigate
                .RootFolder = Environment.SpecialFolder.Desktop
                .Description = "Select your FSX/P3D Application Data directory/share name"
                If .ShowDialog() = DialogResult.OK Then
                    FSXAppData = (.SelectedPath + "\")
                    LogMessage("FSXAppData = " + FSXAppData, "Graphics_Log.txt")
                    If FSXPath.Contains("3D") Then
                        strFSX_AppData = FSXAppData & "Prepar3D.CFG"
                    Else
                        strFSX_AppData = FSXAppData & "fsx.CFG"
                    End If
                Else : LogMessage("Navigate Cancelled!", "Graphics_Log.txt")
                    fNavigate.Message = "A Valid FSX/P3D Application Data Folder Was Not Found...." + vbCrLf + "Graphics Will Now Close!!!!"
                    fNavigate.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
                    fNavigate.MessageIcon = FSXE_Msg.eMessageIcon.msgExclamation
                    fNavigate.ShowDialog()
                    LogMessage("No Valid FSX/P3D Application Data Folder Was Found - Graphics Closed!!!", "Graphics_Log.txt")
                    FSXE_ShuttingDown = True
                    Exit Sub
                End If
            End With
        End While
    End Sub

    ''' <summary>
    ''' Returns Nothing for Nothing or strings of length 0 or 1. Otherwise it adds a trailing
    ''' backslash and collapses doubled backslashes: "C:\\Sim" becomes "C:\Sim\".
    ''' </summary>
    Private Function FormatPath(ByVal inpath As String) As String
        If Not inpath Is Nothing AndAlso inpath.Length > 1 Then
            If Not inpath.EndsWith("\") Then
                inpath = inpath & "\"
            End If
            If InStr(inpath, "\\") > 0 Then
                inpath = Replace(inpath, "\\", "\")
            End If
            Return inpath
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Sets the roaming data folder and creates the local backup folder, parent first. The previous
    ''' run's Graphics_Log.txt is deleted before the first LogMessage, so each run starts a new log.
    ''' </summary>
    Private Sub LoadPathInfo()

        FSXEAppData = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\HiFi\AS2012"
        FSXEBackupAppData = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\HiFi\AS2012"
        If Not Directory.Exists(FSXEBackupAppData) Then
            If Not Directory.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\HiFi") Then
                Directory.CreateDirectory(System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\HiFi")
            End If
            Directory.CreateDirectory(FSXEBackupAppData)
        End If
        If File.Exists(FSXEAppData + "\Graphics_Log.txt") Then Kill(FSXEAppData + "\Graphics_Log.txt")

        LogMessage("Loading Application Data Path", "Graphics_Log.txt")
        LogMessage("Application Data Path = " + FSXEAppData, "Graphics_Log.txt")

        LogMessage("Loading Application Executable Path", "Graphics_Log.txt")
        ' Kept so LaunchFSX can restore the current directory after starting the simulator.
        AppPath = Application.StartupPath

        LogMessage("Application Executable Path = " + AppPath, "Graphics_Log.txt")

    End Sub

    ''' <summary>
    ''' Rebuilds setNames from the folder names under sets, skipping Temp and growing the array by
    ''' one per name. For example, folders A, Temp and B give {"A","B"}. With no folders setNames
    ''' stays Nothing rather than an empty array, and the order is whatever the file system returns.
    ''' </summary>
    Public Shared Sub PopSetNamesArray()
        Dim di As New IO.DirectoryInfo(FSXEAppData + "\sets\")

        Dim dra As IO.DirectoryInfo
        Dim ctr As Integer

        setNames = Nothing

        For Each dra In di.GetDirectories
            If Not dra.Name = "Temp" Then
                ReDim Preserve setNames(ctr)
                setNames(ctr) = dra.Name
                ctr = ctr + 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes each setting back to config.xml with its own load-and-save. The installed theme is
    ''' written only if an install succeeded this session. Boolean settings are passed to the String
    ''' parameter and stored as "True" or "False".
    ''' </summary>
    Private Sub CleanUp()
        Dim FSXPathResult, FSXAppDataResult, CloudSizeResult, CirrusSizeResult, WavesSizeResult, WaterSizeResult, CloudOutputResult, WavesOutputResult, RunwayOutputResult, ignoreSaveResult, CurrSetResult, LaunchFSXResult As String

        If installedSetChanged = True Then
            'changes made, need to update installed set
            CurrSetResult = Save_Config_Parameter("CurrInstalledSet", CurrName)
            If CurrSetResult = "ERROR" Then
            End If
        End If

        'save and exit

        ignoreSaveResult = Save_Config_Parameter("IgnoreSave", ignoreSave)

        FSXPathResult = Save_Config_Parameter("FSXPath", FSXPath)
        FSXAppDataResult = Save_Config_Parameter("FSXAppData", FSXAppData)

        CloudSizeResult = Save_Config_Parameter("CloudSize", cloudSize)
        CirrusSizeResult = Save_Config_Parameter("CirrusSize", cirrusSize)
        WavesSizeResult = Save_Config_Parameter("WavesSize", wavesSize)
        WaterSizeResult = Save_Config_Parameter("WaterSize", watercolorSize)
        CloudOutputResult = Save_Config_Parameter("CloudOutput", cloudOutput)
        WavesOutputResult = Save_Config_Parameter("WavesOutput", wavesOutput)
        RunwayOutputResult = Save_Config_Parameter("RunwayOutput", runwayOutput)
        LaunchFSXResult = Save_Config_Parameter("LaunchFSXAfterThemeInstall", bLaunchFSXAfterThemeInstall)

        WriteInstallConfig()

    End Sub

    ''' <summary>
    ''' Loads config.xml if it exists and finds the add element whose key attribute equals MyKey. It
    ''' updates that element's value, or appends a new key/value add element under
    ''' /configuration/appSettings, building that skeleton if the document is empty. It returns ""
    ''' on success and "ERROR" when an existing document has no appSettings, but it saves the file
    ''' either way.
    ''' </summary>
    Private Function Save_Config_Parameter(ByVal MyKey As String, ByVal MyValue As String) As String

        Dim xDoc As New Xml.XmlDocument
        Dim xAttr As Xml.XmlNode
        Dim xAddNode As Xml.XmlNode = Nothing
        Save_Config_Parameter = ""

        If File.Exists(FSXEAppData + "\config.xml") Then

            xDoc.Load(FSXEAppData + "\config.xml")

            xAddNode = xDoc.DocumentElement.SelectSingleNode("/configuration/appSettings/add[@key=" & Chr(34) & MyKey & Chr(34) & "]")

        End If

        If xAddNode Is Nothing Then
            'config setting doesn't exist - add to xml
            If xDoc.DocumentElement Is Nothing Then
                ' Only a missing or empty file reaches this point with no root, so the new
                ' skeleton gives the append below a parent.
                xDoc.AppendChild(xDoc.CreateElement("configuration")).AppendChild(xDoc.CreateElement("appSettings"))
            End If

            xAddNode = xDoc.CreateNode(Xml.XmlNodeType.Element, "add", "")
            xAttr = xDoc.CreateNode(Xml.XmlNodeType.Attribute, "key", "")
            xAttr.Value = MyKey
            xAddNode.Attributes.SetNamedItem(xAttr)

            Dim xParamValue As Xml.XmlNode = xDoc.CreateNode(Xml.XmlNodeType.Attribute, "value", "")
            xParamValue.Value = MyValue
            xAddNode.Attributes.SetNamedItem(xParamValue)

            Dim xNode As Xml.XmlNode
            xNode = xDoc.DocumentElement.SelectSingleNode("/configuration/appSettings")

            If Not xNode Is Nothing Then
                xNode.AppendChild(xAddNode)
            Else
                Save_Config_Parameter = "ERROR"
            End If

        Else

            ' Updating the value in place keeps the element's position and any other attributes it
            ' has.
            xAddNode.Attributes.GetNamedItem("value").Value = MyValue

        End If

        xDoc.Save(FSXEAppData + "\config.xml")
        xDoc = Nothing

    End Function


    ''' <summary>
    ''' Starts the simulator with its install folder as both the working directory and the process
    ''' current directory. Any exception is swallowed, so a failed launch shows no message.
    ''' </summary>
    Public Shared Sub LaunchFSX()

        Try
            Dim fsxProcess As New Process

            'need to set current directory (note this is reset to the default)
            'afterwards as file operations will use relative paths

            Directory.SetCurrentDirectory(FSXPath)

            fsxProcess.StartInfo.FileName = FSXPath & "\fsx.exe"
            fsxProcess.StartInfo.WorkingDirectory = FSXPath
            fsxProcess.Start()

            'set current directory back to default
            Directory.SetCurrentDirectory(AppPath)


        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Reached only from ShutdownTimerProcessor, after its timer is stopped.
    ''' </summary>
    Private Sub FSXE_ShutDown()
        Finalize()
    End Sub

    ''' <summary>
    ''' Builds the named panel if needed. Unknown names are ignored. Main, Options and SkyEdit
    ''' reload their content on every call, while Selector and Edit are only created. Visibility is
    ''' left to HideControls.
    ''' </summary>
    Public Shared Sub popControls(ByVal ctlName As String)
        Select Case ctlName
            Case "Main"
                LoadMainControl()
            Case "Selector"
                LoadSelectorControl()
            Case "Options"
                LoadOptionsControl()
            Case "SkyEdit"
                LoadSkyEditControl()
            Case "Edit"
                LoadEditControl()
        End Select
    End Sub
    Private Shared Sub LoadMainControl()
        If mMain Is Nothing Then
            mMain = New main_control()
            ' Position is (client origin + ControlCoordinates) times autoScaleSize, with CInt
            ' rounding halves to even: an X of 10 at scale 1.25 gives 12.5, which becomes 12.
            mMain.Left = CInt(mainForm.ClientRectangle.X * autoScaleSize + ControlCoordinates.X * autoScaleSize)
            mMain.Top = CInt(mainForm.ClientRectangle.Y * autoScaleSize + ControlCoordinates.Y * autoScaleSize)
            mainForm.Controls.Add(mMain)
        End If
        mMain.LoadImages()
    End Sub
    Private Shared Sub LoadSelectorControl()
        If mSelector Is Nothing Then
            mSelector = New Selector()
            mSelector.Left = CInt(mainForm.ClientRectangle.X * autoScaleSize + ControlCoordinates.X * autoScaleSize)
            mSelector.Top = CInt(mainForm.ClientRectangle.Y * autoScaleSize + ControlCoordinates.Y * autoScaleSize)
            mainForm.Controls.Add(mSelector)
        End If
    End Sub
    Private Shared Sub LoadOptionsControl()
        If mOptions Is Nothing Then
            mOptions = New options_control()
            mOptions.Left = CInt(mainForm.ClientRectangle.X * autoScaleSize + ControlCoordinates.X * autoScaleSize)
            mOptions.Top = CInt(mainForm.ClientRectangle.Y * autoScaleSize + ControlCoordinates.Y * autoScaleSize)
            mainForm.Controls.Add(mOptions)
        End If
        mOptions.popLogsCombo()
        mOptions.setTooltips()
    End Sub
    Private Shared Sub LoadSkyEditControl()
        If mSkyEdit Is Nothing Then
            mSkyEdit = New sky_edit()
            mSkyEdit.Left = CInt(mainForm.ClientRectangle.X * autoScaleSize + ControlCoordinates.X * autoScaleSize)
            mSkyEdit.Top = CInt(mainForm.ClientRectangle.Y * autoScaleSize + ControlCoordinates.Y * autoScaleSize)
            mainForm.Controls.Add(mSkyEdit)
        End If
        mSkyEdit.PopSkyEdit()
    End Sub
    Private Shared Sub LoadEditControl()
        If mEdit Is Nothing Then
            mEdit = New Recolor()
            mEdit.Left = CInt(mainForm.ClientRectangle.X * autoScaleSize + ControlCoordinates.X * autoScaleSize)
            mEdit.Top = CInt(mainForm.ClientRectangle.Y * autoScaleSize + ControlCoordinates.Y * autoScaleSize)
            mainForm.Controls.Add(mEdit)
        End If
    End Sub
    ''' <summary>
    ''' Shows the panel given in except, which must already have been built by popControls, then
    ''' hides every other panel that exists. The loop covers values 0 to 10, so each Ctl value must
    ''' fall in that range. Options, Selector and Edit set setting True, which hides the weather
    ''' update button; SkyEdit also hides the theme buttons.
    ''' </summary>
    Public Shared Sub HideControls(ByVal except As Integer)
        Dim setting As Boolean
        Dim bSkyEditActive As Boolean

        Select Case except
            Case Ctl.Main
                mMain.Visible = True
                setting = False
            Case Ctl.Options
                mOptions.Visible = True
                setting = True
            Case Ctl.SkyEdit
                mSkyEdit.Visible = True
                setting = False
                bSkyEditActive = True
            Case Ctl.Selector
                mSelector.Visible = True
                setting = True
            Case Ctl.Edit
                mEdit.Visible = True
                setting = True
        End Select

        For i As Integer = 0 To 10
            Select Case i
                Case Ctl.Main
                    If mMain IsNot Nothing Then
                        If i <> except Then
                            mMain.Visible = False
                        End If
                    End If
                Case Ctl.Options
                    If mOptions IsNot Nothing Then
                        If i <> except Then
                            mOptions.Visible = False
                        End If
                    End If
                Case Ctl.SkyEdit
                    If mSkyEdit IsNot Nothing Then
                        If i <> except Then
                            mSkyEdit.Visible = False
                        End If
                    End If
                Case Ctl.Selector
                    If mSelector IsNot Nothing Then
                        If i <> except Then
                            mSelector.Visible = False
                        End If
                    End If
                Case Ctl.Edit
                    If mEdit IsNot Nothing Then
                        If i <> except Then
                            mEdit.Visible = False
                        End If
                    End If
            End Select
        Next

        HideGlobalControls(setting, False, bSkyEditActive)
    End Sub

    ''' <summary>
    ''' Install is enabled only while installConfigTrueCount is above zero. With bSounds True, only
    ''' randomize and the install state are touched. Otherwise value True hides the weather update
    ''' button, and bSkyEdit True hides the favourites and theme-management controls.
    ''' </summary>
    Public Shared Sub HideGlobalControls(ByVal value As Boolean, Optional bSounds As Boolean = False, Optional bSkyEdit As Boolean = False)
        mainForm.btn_Randomize.Visible = True
        mainForm.btn_install.Enabled = IIf(FSXE_Data_Class.installConfigTrueCount > 0, True, False)
        If bSounds = False Then
            mainForm.btn_Update_Wx_Influenced.Visible = IIf(value = True, False, True)
            mainForm.cbo_Favs.Visible = IIf(bSkyEdit = True, False, True)
            mainForm.Label3.Visible = IIf(bSkyEdit = True, False, True)
            mainForm.btn_NewTheme.Visible = IIf(bSkyEdit = True, False, True)
            mainForm.btn_update.Visible = IIf(bSkyEdit = True, False, True)
            mainForm.btn_delete.Visible = IIf(bSkyEdit = True, False, True)
            mainForm.btn_install.Visible = IIf(bSkyEdit = True, False, True)
        End If
    End Sub

    ''' <summary>
    ''' The non-modal wait message is shown and refreshed so it paints before the selection runs on
    ''' the UI thread. The picks are then saved as the "Custom" theme and the install buttons
    ''' disabled. fResult is cleared before fTimer starts so a stale result cannot be reported, and
    ''' fTimer_Tick re-enables the buttons once the copy sets a result.
    ''' </summary>
    Public Shared Sub InstallASXWxInfluenced()

        Dim themeMsg As New FSXE_Msg
        themeMsg.Title = "Selecting Wx Influenced Textures"
        themeMsg.Message = "Now selecting Wx Influenced Textures based on active weather conditions..." + vbCrLf + "Please Wait............"
        themeMsg.MessageIcon = FSXE_Msg.eMessageIcon.msgInformation
        themeMsg.ButtonStyle = FSXE_Msg.eButtonStyle.None

        themeMsg.Show()
        themeMsg.BringToFront()
        themeMsg.Refresh()

        InstallWxInfluenced()

        MsgBoxActive = False
        themeMsg.Close()
        themeMsg = Nothing

        ' With tempTheme True, UpdateTheme asks nothing and saves straight to "Custom".
        UpdateTheme(True, True)

        mainForm.btn_install.Enabled = False
        mainForm.btn_Install_WXInfluenced.Enabled = False

        mASXTimer.Stop()
        fResult = Nothing
        fTimer.Interval = 500
        fTimer.Start()

        CopyTexturesToFSX()

        mASXTimer.Start()

    End Sub

    ''' <summary>
    ''' Asks for a name and, on OK, creates the set from NewName. It reloads the set names before
    ''' rebuilding the combo so the new set can be listed and selected.
    ''' </summary>
    Public Shared Sub CreateNewTheme()
        Dim themeMsg As New FSXE_Msg
        themeMsg.Message = "Please enter the name for the new theme you are creating"
        themeMsg.Title = "Enter Theme Name"
        themeMsg.ButtonStyle = FSXE_Msg.eButtonStyle.OkCancel
        themeMsg.MessageIcon = FSXE_Msg.eMessageIcon.msgInformation
        themeMsg.TextboxRequired = True

        themeMsg.ShowDialog()

        If themeMsg.ButtonDialogResult = FSXE_Msg.eResult.OK Then
            CurrSelName = NewName
            CreateNewSet(CurrSelName, True)
            IsDirty = False
            themeMsg.Message = "We have created " + CurrSelName + " with your new texture selections."
            themeMsg.Title = "Texture Set Creation Complete"
            themeMsg.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
            themeMsg.MessageIcon = FSXE_Msg.eMessageIcon.msgInformation
            themeMsg.ShowDialog()
            popControls(currControl)
            PopSetNamesArray()
            mainForm.popSetCombo()
            mainForm.SelectCurrentSet(CurrSelName)
        End If
    End Sub

    ''' <summary>
    ''' The second argument to CreateNewSet is True only when no folder exists for the name, so an
    ''' existing set such as "Custom" is reused. The unattended start skips the UI refresh because
    ''' its form is never shown.
    ''' </summary>
    Public Shared Sub CreateNewTheme(ByVal themeName As String)
        Dim themeMsg As New FSXE_Msg
        CurrSelName = themeName
        If Directory.Exists(FSXEAppData + "\sets\" + CurrSelName) Then
            CreateNewSet(CurrSelName, False)
        Else
            CreateNewSet(CurrSelName, True)
        End If
        IsDirty = False
        If Not bFromASX Then
            popControls(currControl)
            PopSetNamesArray()
            mainForm.popSetCombo()
            mainForm.SelectCurrentSet(CurrSelName)
        End If
    End Sub

    ''' <summary>
    ''' Where the current selections are saved: a temporary save goes straight to "Custom". For a
    ''' named theme the user is asked, and OK overwrites that theme while any other answer saves to
    ''' "Custom". For "Default", unchanged selections offer to create a new named theme, while
    ''' changes go to "Custom" without asking.
    ''' </summary>
    Public Shared Sub UpdateTheme(changesMade As Boolean, Optional tempTheme As Boolean = False)
        Dim themeMsg As New FSXE_Msg
        If Not tempTheme Then
            If CurrSelName <> "Default" Then
                If changesMade = True Then
                    themeMsg.Message = "You have made changes to " + CurrSelName + ".  Do you wish to save the changes before continuing?"
                Else
                    themeMsg.Message = "Are you sure you wish update theme " + CurrSelName + "?  This will override any current settings and cannot be undone "
                End If

                themeMsg.Title = "Update " + CurrSelName + "?"
                themeMsg.ButtonStyle = FSXE_Msg.eButtonStyle.YesNo
                themeMsg.MessageIcon = FSXE_Msg.eMessageIcon.msgQuestion

                themeMsg.ShowDialog()
                ' Any result other than OK, including declining, still saves the selections, but
                ' to "Custom" and not to this theme.
                If themeMsg.ButtonDialogResult = FSXE_Msg.eResult.OK Then
                    CreateNewSet(CurrSelName, False)
                    themeMsg.Message = "We have updated theme " + CurrSelName + " with your new texture selections."
                    themeMsg.Title = "Theme Update Complete"
                    themeMsg.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
                    themeMsg.MessageIcon = FSXE_Msg.eMessageIcon.msgInformation
                    themeMsg.ShowDialog()
                    popControls(currControl)
                Else
                    CreateNewTheme("Custom")
                End If
            Else
                If changesMade = False Then
                    themeMsg.Message = "You cannot change the default theme!" + vbCrLf + "Do you wish to save this as a new theme?"
                    themeMsg.Title = "Create new theme?"
                    themeMsg.ButtonStyle = FSXE_Msg.eButtonStyle.YesNo
                    themeMsg.MessageIcon = FSXE_Msg.eMessageIcon.msgQuestion
                    themeMsg.ShowDialog()
                    If themeMsg.ButtonDialogResult = FSXE_Msg.eResult.OK Then
                        CreateNewTheme()
                    End If
                Else
                    CreateNewTheme("Custom")
                End If
            End If
        Else
            CreateNewTheme("Custom")
        End If
    End Sub
End Class

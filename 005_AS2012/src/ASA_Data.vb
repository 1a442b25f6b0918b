' Holds the application's global state as shared fields and has no methods of its own. It gathers
' startup and restart flags, references to the UI controls and graphics engine, simulator
' telemetry, simulator and data folder paths, and flags and timestamps for weather downloads,
' synthesis, interpolation and writes. Because every member is Shared, each field has one copy
' that other classes read and write directly. Initializers run once, when the class is first used.
' Fields without an initializer start at their type's default, which is Nothing for references and
' arrays.
Imports ElbeVel.FSXE_Engine
Imports WorldData
Imports WorldData.Weather
Imports WorldData.AirSegment
Imports WorldData.Terrain_Altitudes
Imports AvMath

Public Class ASA_Data
  'In FS_Connect use Fs_Connected to refer to whether we are connected to FSX before using the data or executing code
  'While running the app, use FS_SimIsRunning to refer to whether we are connected to FSX and Aircraft is loaded and ready to be run
  'If FS_SimIsRunning is not true, do not rely on the variables.

  Public Shared fsVersion As String = "FSX"
  Public Shared currOptionsFile As String = Nothing
  ''' <summary>
  ''' With no As clause this field is typed Object, so it holds a boxed Boolean rather than a
  ''' Boolean.
  ''' </summary>
  Public Shared chooseFSVersionatStartup = False


  Public Shared ASARestart As Boolean = False

  Friend Shared mSplash As ASASplash
  Public Shared Init_Message As String = "Initializing"
  Public Shared Init_Progress As Integer = 0
  Public Shared bASASwitchtoGlobal As Boolean = False
  Public Shared ForceSimConnectSP1Mode As Boolean = False
  Public Shared ForceCfgSave As Boolean = False
  Public Shared lockstorage As Boolean = True
  ''' <summary>
  ''' Fields initialized with Now hold the moment the class's shared fields were initialized, not
  ''' the time of each read.
  ''' </summary>
  Public Shared ReportTrackUpdateTime As DateTime = Now
  Public Shared IPCLoggingFlag As Boolean = False
  Public Shared HideOptionsProfileAtStartup As Boolean = False
  Public Shared ShowSimSelectionAtStartup As Boolean = False
  Public Shared SimSelection As Integer = 0

  Public Shared SessionStartTime As DateTime = Now
  Public Shared SmoothCloudAutoRefreshSequence As Integer = 0

  Public Shared PlanSpeed As Integer = 120
  'FSXE Related Variables
  Public Shared mMainUI As Main_UI
  ''' <summary>
  ''' These control and engine references are Nothing until assigned elsewhere, so code reading them
  ''' must run after that assignment.
  ''' </summary>
  Public Shared mMain As Main_Control
  Public Shared mOptions As Options_Control
  Public Shared mMap As Map_Control
  Public Shared mWxFinder As Wx_Finder_Control
  Public Shared mWxConfig As Wx_Config_Control
  Public Shared mReports As Report_Control
  Public Shared mBriefing As Briefing_Control
  Public Shared mDownload As Download_Control
  Public Shared mSigmet As Sigmet_Control
  Public Shared mGraphics As Graphics_Control
  Public Shared mGraphicsApp As ElbeVel.FSXE_Engine
  Public Shared WMMObject As WorldData.WMM
  Public Shared ASAMapImage As ASA_Imagery

  Public Shared ASAOptions As ASA_Options

  ''' <summary>
  ''' Unlike the control references above, ASAVoice is created together with the class, so it is
  ''' already set on first use.
  ''' </summary>
  Public Shared ASAVoice As ASA_Voice = New ASA_Voice
  'Flightsim Communication Variables
  Friend Shared FS_Connected As Boolean
  Friend Shared FS_SimIsRunning As Boolean
  Friend Shared FS_True_Heading As Double
  Friend Shared FS_Crashed As Boolean
  Friend Shared FS_Latitude As Double
  Friend Shared FS_Longitude As Double
  Friend Shared FS_Altitude As Double
  Friend Shared FS_Elevation As Double  ' This will be the WGS84 ellipsoidal equivalent of Red Book Topo Elevation, calculated from Geoid (mean sea level) of the given lat/lon
  Friend Shared FS_GroundAltitude As Double ' This will be the ground altitude as seen by FS
  Friend Shared FS_FS9AGL As Double 'This will be the Above Ground elevation as recorded by FS9
  Friend Shared FS_LocationChanged As Boolean
  Friend Shared FS_SimOnGround As Boolean
  Friend Shared FS_Weight As Double
  Friend Shared FS_ATCID As String
  Friend Shared FS_InCloud As Boolean
  Friend Shared FS_AmbTemperature As Single
  Friend Shared FS_GroundSpeed As Integer
  ''' <summary>
  ''' LocalAC stays Nothing until an array is assigned, so its length cannot be read before then.
  ''' </summary>
  Friend Shared LocalAC() As LocalACType

  Friend Shared FS_Com1Frequency As Double
  Friend Shared FS_Com2Frequency As Double
  Friend Shared FS_ComReceiveAll As Boolean
  Friend Shared FS_Com1Status As Byte
  Friend Shared FS_Com2Status As Byte
  Friend Shared FS_Com1Transmit As Boolean
  Friend Shared FS_Com2Transmit As Boolean

  Friend Shared FS_Day As Integer
  Friend Shared FS_Month As Integer
  Friend Shared FS_Year As Integer
  Friend Shared FS_Time As Integer
  'HiFi Variables

  Friend Shared ASA_ShuttingDown As Boolean = False
  ''' <summary>
  ''' A Windows Forms timer raises Tick on the thread that owns the message loop it was created on.
  ''' </summary>
  Friend Shared mShutdownTimer As System.Windows.Forms.Timer

  Friend Shared currControl As String

  Public Shared RequiredSimConnectVersion As String
  Private Const numSimconnectVersions As Integer = 2
  ''' <summary>
  ''' The initializer holds two empty strings, the same count as numSimconnectVersions.
  ''' </summary>
  Public Shared SimConnectVersions() As String = {"", ""}
  ''' <summary>
  ''' A VB array bound is the upper index, so vdvalid has ten entries, 0 through 9, all False at
  ''' start.
  ''' </summary>
  Public Shared vdvalid(9) As Boolean

  Friend Shared FSXInstalled As Boolean = False
  Friend Shared FS9Installed As Boolean = False
  Friend Shared FSAutoConnect As Boolean = False
  Public Shared DebugPauseWrite As Boolean = False
  Friend Shared bFSNonLocal As Boolean = False
  Friend Shared bInstallGePro As Boolean = False

  ''' <summary>
  ''' Eleven entries, indices 0 through 10, all zero at start.
  ''' </summary>
  Friend Shared MonitoredGroundAlt(10) As Long

  Public Shared DiscoFlag As Boolean = False

  Public Shared NewHurricaneSynthFlag As Boolean = False

  Public Shared UserOverride As Boolean = False

  Public Shared StraightToModuleNumber As Integer = -1
  Public Shared ForceShutDown As Boolean = False
  Public Shared GlobalRootFolder As String = Nothing
  ''' <summary>
  ''' Path fields have no initializer and are Nothing until set.
  ''' </summary>
  Friend Shared FSXPath As String
  Friend Shared FSXAppDataPath As String
  Friend Shared ASAAppPath As String
  Friend Shared ASAAppData As String
  Friend Shared ASAWxFilesPath As String
  Friend Shared ASASnapshotPath As String
  Friend Shared HiFiAppData As String
  Friend Shared FSXMyDocsPath As String

  Friend Shared FS9Path As String
  Friend Shared FS9AppDataPath As String
  Friend Shared FS9MyDocsPath As String
  Friend Shared fsVersionPath As String
  Public Shared ForcedScanRange As Integer = 500
  ''' <summary>
  ''' CDate(Nothing) is the default DateTime value, which reads as unset until assigned.
  ''' </summary>
  Public Shared StoreSimTime As DateTime = CDate(Nothing)
  Public Shared StoreActiveTime As DateTime = Now
  'App Data
  Public Shared ActiveDateTime_Modifier As Single
  Public Shared SeekStation As String = "starttime"
  Public Shared teststring As String = "success"
  Public Shared disabletimecheckboxes As Boolean = False
  Public Shared dlmonth As Integer = 0
  Public Shared ForceDownload As Boolean = False
  Public Shared offloadtoggle As Boolean = True
  Public Shared ClearFlag As Boolean = True
  Public Shared SynthRunInProgress As Boolean = False
  Public Shared SynthResetForce As Boolean = False
  Public Shared StartedInject As Boolean = False
  Public Shared WriteThreadState As Boolean = False
  Public Shared WxUpdateTimeTracker As DateTime = Now
  Public Shared WxWriteTimeTracker As DateTime = Now
  Public Shared IntUpdateTimeTracker As DateTime = Now
  ''' <summary>
  ''' The run-state flags around here start False, except FirstLoad, which starts True.
  ''' </summary>
  Public Shared FirstLoad As Boolean = True
  Public Shared WriteRunInProgress As Boolean = False
  Public Shared InterpRunInProgress As Boolean = False
  Public Shared PerformedFirstWrite As Boolean = False
  Public Shared ImBuilding As Boolean = False

  Public Shared myprog As Integer = 0
  Public Shared ResetWriteFlag As Boolean = False
  Public Shared autoScaleSize As Single
  Public Shared currDPIValue As Single
  ''' <summary>
  ''' The field is declared but no ArrayList is created here, so it is Nothing until assigned, and
  ''' calling a member on it before then throws NullReferenceException.
  ''' </summary>
  Public Shared DownloadStationsDisabledList As Collections.ArrayList
  Public Shared fdownload As Boolean = True
End Class

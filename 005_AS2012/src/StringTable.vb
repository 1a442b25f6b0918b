''' <summary>
''' Named texts of the weather-influenced graphics install (ASA_WxInfluenced): file names, the INI
''' section and keys of a capture's settings file, log names, the weather types and messages. The
''' conditions file is the one 001's FSXE_Wx_Influenced reads (key=value lines, "//" and "[" lines
''' skipped). (StringTable.Lookup(id), the hidden-string call, is in stubs/HiddenStringNames.vb.)
''' </summary>
Partial Public NotInheritable Class StringTable
    ' files (appended to ASAAppData or the simulator's private data folder)
    Public Const AutomationInstallFilename As String = "\autoinstall.txt"
    Public Const AutomationConditionsFilename As String = "\as2012-wx-info.dat"
    Public Const AutomationPoolFilename As String = "\as2012-wx-info.tmp"
    ' conditions file lines
    Public Const AutoInstallVersion As String = "// weather conditions, version 1"
    Public Const Autoinstall As String = "AutoInstall=True"
    Public Const ManInstall As String = "AutoInstall=False"
    Public Const NonStandardTraffic As String = "SkyScapeMode=True"
    Public Const StandardTraffic As String = "SkyScapeMode=False"
    Public Const CloudCoverCond As String = "AvgCloudCover="
    Public Const SurfaceWindSpeedCond As String = "AvgSurfaceWindSpeed="
    Public Const AloftWindSpeedCond As String = "AvgAloftWindSpeed="
    Public Const RainIntensityCond As String = "AvgRainIntensity="
    Public Const SnowIntensityCond As String = "AvgSnowIntensity="
    Public Const SurfaceVisCond As String = "AvgSurfaceVis="
    Public Const IntegerFormat As String = "0"
    ' a capture's settings file: <capture folder>.ini, section [Snapshot]
    Public Const snapinifileext As String = ".ini"
    Public Const INISnapshotSection As String = "Snapshot"
    Public Const WxConditions As String = "WxConditions"
    Public Const AuthorCredit As String = "Author"
    Public Const AutoAuthor As String = "Auto"
    ' weather types (NotSet also matches any weather)
    Public Const Rain As String = "Rain"
    Public Const Snow As String = "Snow"
    Public Const Storm As String = "Storm"
    Public Const Fog As String = "Fog"
    Public Const Overcast As String = "Overcast"
    Public Const Clear As String = "Clear"
    Public Const NotSet As String = "notset"
    ' log names
    Public Const Debug As String = "Automation"
    Public Const Automation_Wx_Conditions_Written As String = "Automation"
    Public Const ErrorLevel As String = "Automation"
    ' log lines and messages
    Public Const Automation_Determining_WX_Type As String = "Weather type for the capture: "
    Public Const Automation_WX_Type_Snaps As String = "Capture chosen: '"
    Public Const Automation_CheckpointStartInstall As String = "Installing the capture."
    Public Const Automation_NoSnapShotsAvailable As String = "No capture fits the current weather."
    Public Const Automation_IncompatibleSource As String = "No Capture Available"
    Public Const Automation_AbortNoSnapShot As String = "Capture install stopped: no capture fits the weather."
    Public Const Automation_SnapshotsAvailable As String = "Captures found: "
    Public Const Automation_satisfyconditions As String = " fit the weather."
    Public Const Automation_UnableToDetermineSnaps As String = "Unable to list the captures: "
    Public Const Automation_Unable_to_Print_Pool_File As String = "Unable to write the weather conditions file: "
    Public Const PleaseselectFP As String = "Please load a flight plan first."
    Public Const NoFPLLoaded As String = "No Flight Plan Loaded"
    ' the external ground-texture tool: its arguments per weather, registry key and files
    Public Const FairWx As String = "fair"
    Public Const FewWx As String = "few"
    Public Const ScatteredWx As String = "scattered"
    Public Const BrokenWx As String = "broken"
    Public Const OvercastWx As String = "overcast"
    Public Const GEProkey As String = "SOFTWARE\GEPro"
    Public Const GEProValue As String = "Path"
    Public Const ESPath As String = "\Scenery"
    Public Const ESWeatherPath As String = "\Weather"
    Public Const LinkTex As String = "\LinkTex.exe"
    Public Const runas As String = "runas"
    Public Const LnkTexNotFound As String = "The ground texture tool was not found."
    Public Const GEProNotFound As String = "Ground Textures Not Found"
End Class

''' <summary>
''' Names of the options (the keys of the options file that ASA_Options reads and writes), and the
''' values of the smoothing option. A key the Options panel saves is the name its Update_Form (and
''' the engine) reads back; an Option_* name the weather engine reads is the key of the panel
''' setting it stands for (same meaning and value form); the others are their own names.
''' </summary>
Partial Public Class ASA_Options
    ''' <summary>
    ''' Lookups compare names after UCase, so a new key must not differ from an existing one only by
    ''' case. It also must not contain "=" or begin with ";" or "'", because LoadOptions skips such
    ''' lines. No key in this class breaks these rules.
    ''' </summary>
    Public Const ALLOW_NO_HAZE_LAYER As String = "ALLOW_NO_HAZE_LAYER"
    Public Const ALLOW_SPECIAL_FOG_LAYER As String = "ALLOW_SPECIAL_FOG_LAYER"
    ''' <summary>
    ''' Here and in several entries below, the stored key text differs from the constant's name.
    ''' When searching the options file, search for the string value, not the constant name.
    ''' </summary>
    Public Const ALLOW_SYNTHS_REAL_WX As String = "LocalWriteswithDWC"
    Public Const AUTOMATIC_DOWNLOADS As String = "CheckGE"
    Public Const AUTO_REFRESH_AI As String = "AutoRefreshAI"
    Public Const CAVOK_GENERATION As String = "CAVOK_Generation"
    Public Const CHK_OVERCAST_ENHANCEMENT As String = "OVC_ENHANCEMENT"
    Public Const CHK_VIS_GRADUATION As String = "CHK_VIS_GRADUATION"
    Public Const CIRRUS_GENERATION As String = "CIRR_Generation"
    Public Const CLOUD_ICING_MAX As String = "Max_Cloud_Icing"
    Public Const CLOUD_ICING_MIN As String = "Min_Cloud_Icing"
    Public Const CLOUD_LAYERS As String = "Max_Cloud_Layers"
    Public Const CLOUD_TURBULENCE_MAX As String = "Max_Cloud_Turbulence"
    Public Const CLOUD_TURBULENCE_MIN As String = "Min_Cloud_Turbulence"
    ''' <summary>
    ''' The key is the text "Off" itself, and it is matched like any other name by the
    ''' case-insensitive lookup.
    ''' </summary>
    Public Const CREATE_VIRTUAL_STATIONS As String = "Off"
    Public Const DAT_FILE_MERGE As String = "DAT_FILE_MERGE"
    Public Const DEPICT_HURRICANE As String = "Hurricanes"
    Public Const DISABLE_GROUND_UPDATES As String = "ENABLE_GND_UPDATE"
    Public Const DISABLE_WINDS_ALOFT As String = "DisableWindsAloft"
    Public Const DRAFT_GENERATION As String = "Draft_Generation"
    Public Const ENABLE_DIRECT_WIND_CONTROL As String = "Enable_Direct_Wind_Control"
    Public Const ENHANCED_ROUTE_COVERAGE As String = "ENHANCED_ROUTE_COVERAGE"
    Public Const FORCE_DESTINATION_WX_ZONE As String = "Destination_Forcing"
    Public Const FORCE_HI_PRIORITY As String = "FORCE_HIGH_PRIORITY"
    Public Const FORCE_WIND_LOCK As String = "Force_Wind_Lock"
    Public Const FS_VERSION_RUNNING As String = "FS_VERSION_RUNNING"
    Public Const HAZE_GRADUATION_CEILING As String = "HAZE_GRADUATION_CEILING"
    Public Const LOCALWX_DOWNLOAD_INTERVAL As String = "DOWNLOAD_TIMER"
    Public Const LOCAL_RANGE_SUPPRESSION As String = "LOCALRANGESUPP"
    Public Const LOCAL_SUPPRESSION_RANGE As String = "SUPP_RANGE"
    Public Const MAXIMUM_SURFACE_WIND As String = "GND_WIND"
    Public Const MAX_DOWNDRAFT_RATE As String = "Max_Downdraft_Rate"
    Public Const MAX_UPDRAFT_RATE As String = "Max_Updraft_Thermal_Rate"
    Public Const NONE_GENERATION As String = "NoDataCloudGeneration"
    ''' <summary>
    ''' Each Option_* constant set to another constant is the same string, so both names read and
    ''' write a single entry, and changing the base key's text moves both. Option_EnableNoStratus,
    ''' Option_GenerateBackgroundMetars and Option_Smoothing hold keys of their own.
    ''' </summary>
    Public Const Option_CAVOKGeneration As String = CAVOK_GENERATION
    Public Const Option_CirrusCloudGeneration As String = CIRRUS_GENERATION
    Public Const Option_CloudIcingMaximum As String = CLOUD_ICING_MAX
    Public Const Option_CloudIcingMinimum As String = CLOUD_ICING_MIN
    Public Const Option_CloudTurbulenceMaximum As String = CLOUD_TURBULENCE_MAX
    Public Const Option_CloudTurbulenceMinimum As String = CLOUD_TURBULENCE_MIN
    Public Const Option_EnableMultiLayerOvercast As String = CHK_OVERCAST_ENHANCEMENT
    Public Const Option_EnableNoStratus As String = "Option_EnableNoStratus"
    Public Const Option_GenerateBackgroundMetars As String = "Option_GenerateBackgroundMetars"
    ''' <summary>
    ''' These refer to constants declared further down. Visual Basic resolves class constants
    ''' regardless of declaration order, so the order of these lines can change freely.
    ''' </summary>
    Public Const Option_LayerTurbulenceMaximum As String = WIND_TURBULENCE_MAX
    Public Const Option_LayerTurbulenceMinimum As String = WIND_TURBULENCE_MIN
    Public Const Option_MaximumLayerCount As String = CLOUD_LAYERS
    Public Const Option_MaximumSurfaceWindKT As String = MAXIMUM_SURFACE_WIND
    Public Const Option_MaximumVisibility As String = VIS_X_VISIBILITY
    Public Const Option_MinimumVisibility As String = VIS_M_VISIBILITY
    Public Const Option_NonPrecipCloudLayout As String = STRATUS_GENERATION
    ''' <summary>
    ''' SaveOptions writes each value with ToString, and LoadOptions turns "true" or "false" in any
    ''' case back into Booleans. Any other text, numbers included, is reloaded as a trimmed string.
    ''' </summary>
    Public Const Option_Smoothing As String = "Option_Smoothing"
    Public Const Option_UnSpecifiedCloudGeneration As String = NONE_GENERATION
    Public Const Option_UseFogLayerGeneration As String = ALLOW_SPECIAL_FOG_LAYER
    Public Const Option_UseNoFogButMistPref As String = USE_STRATUS_CLOUDS_FOR_LAYER
    Public Const Option_WindShearMaximum As String = WIND_SHEAR_MAX
    Public Const Option_WindShearMinimum As String = WIND_SHEAR_MIN
    Public Const PLAY_STARTUP_SOUND As String = "Play_Sound"
    Public Const PREVENT_CLOUD_REDRAWS As String = "Prevent_Cloud_Redraws"
    Public Const REAL_WEATHER_MIN_STANDARD_RATE As String = "DynamicRateOfChange"
    Public Const REDUCE_VIS_IN_CLOUD As String = "REDUCE_VIS_IN_CLOUD"
    Public Const SHOW_MESSAGES As String = "MSGS"
    Public Const STRATOCUMULUS_REPLACES_CUMULUS As String = "StratoCumulus"
    Public Const STRATUS_GENERATION As String = "Stratus_Generation"
    Public Const SUPPRESSOR_CEILING As String = "Suppression_Ceiling"
    Public Const THERMAL_GENERATION As String = "Thermal_Generation"
    Public Const THUNDERSTORM_CB As String = "Depict_Tstorms_with_CB"
    Public Const USE_POSTPLAN_GRAPHICS As String = "PostPlanGraphics"
    Public Const USE_STRATUS_CLOUDS_FOR_LAYER As String = "USE_STRATUS_CLOUDS_FOR_LAYER"
    Public Const USE_VATSIM_WX As String = "VATSIM_WX"
    Public Const VIS_M_VISIBILITY As String = "VIS_M_VISIBILITY"
    Public Const VIS_UP_VISIBILITY As String = "VIS_UP_VISIBILITY"
    Public Const VIS_X_VISIBILITY As String = "VIS_X_VISIBILITY"
    Public Const VOICE_ATIS As String = "Voice_ATIS"
    Public Const WAKE_STRENGTH As String = "WakeStrength"
    Public Const WEATHER_PATCHING As String = "Station_Display_Method"
    Public Const WIND_SHEAR_MAX As String = "Max_Wind_Shear"
    Public Const WIND_SHEAR_MIN As String = "Min_Wind_Shear"
    Public Const WIND_TURBULENCE_MAX As String = "Max_Wind_Turbulence"
    Public Const WIND_TURBULENCE_MIN As String = "Min_Wind_Turbulence"
    Public Const USE_CUMULUS_FILLIN As String = "Smooth"
    Public Const USE_DWC_INTERACTION As String = "DWC"
    Public Const USE_STANDARD_DEPICTION As String = "Standard"
    Public Const UYTrafficFile As String = "UYTrafficFile"
    ' values of Option_Smoothing
    Public Const Smoothing_None As String = "None"
    Public Const Smoothing_Forced As String = "Forced"
    ' option names grouped under another name (Sigmet_Control)
    Public NotInheritable Class ASAOptionOrder
        ''' <summary>
        ''' This is referenced as ASA_Options.ASAOptionOrder.AddOnlineConnection. The store keeps
        ''' one flat list of names with no groups, so this key sits alongside every other option
        ''' under its own name.
        ''' </summary>
        Public Const AddOnlineConnection As String = "AddOnlineConnection"
    End Class
End Class

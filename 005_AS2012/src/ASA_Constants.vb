''' <summary>
''' Names, file names and formats the main window uses (Main_UI): simulator versions as held in
''' fsVersion, the simulators' executable and process names, the weather file extension, the
''' welcome marker and help file, and the pieces a date string is joined from.
''' </summary>
Public Module ASA_Constants
    ' fsVersion values
    Public Const AS_FSX As String = "FSX"
    Public Const AS_FS9 As String = "FS9"
    ' executables, appended to FSXPath / FS9Path
    Public Const FSX_EXE As String = "\fsx.exe"
    Public Const FS9_EXE As String = "\fs9.exe"
    Public Const LITE_EXE As String = "\fsxe.exe"
    ' process names (Process.ProcessName has no extension)
    Public Const FSX_PROC As String = "fsx"
    Public Const FS9_PROC As String = "fs9"
    ' first-run marker, appended to ASAAppData
    Public Const WELCOME_FILE As String = "\welcome.txt"
    ' help: viewer and help file, joined around the install folder
    Public Const HELP_EXE As String = "hh.exe "
    Public Const HELP_CHM As String = "\Help\help.chm"
    Public Const GENERAL_DLG_TITLE As String = "Weather Engine"
    ' weather files
    Public Const ASA_WX As String = "Weather Files"
    Public Const WEATHER_EXT_NO_PERIOD As String = "weather"
    Public Const WEATHER_EXT As String = "." & WEATHER_EXT_NO_PERIOD
    Public Const ASAX_WEATHER_EXT As String = "ASAX" & WEATHER_EXT
    ' formats and delimiters
    Public Const STD_NUM_FMT As String = "n0"
    Public Const SHORT_YR_FMT As String = "00"
    Public Const FWD_SLASH_DELIM As String = "/"
    Public Const SPACE_DELIM As String = " "
    Public Const COLON_DELIM As String = ":"
    ' fsVersion values under the other names the code uses (FS10 is FSX)
    Public Const FSX As String = AS_FSX
    Public Const FS9 As String = AS_FS9
    Public Const FS10 As String = AS_FSX
    Public Const FSX_Steam As String = "FSXSE"
    Public Const FSXSE_Vers As String = FSX_Steam
    Public Const fs2004 As String = AS_FS9
    Public Const fs2002 As String = "FS2002"
    ' the simulators' own data file, tested before switching version
    Public Const FSX_DAT_FILENAME As String = "sx.exe"
    Public Const FS9_DAT_FILENAME As String = "s9.exe"
    ' a path beginning with this is on another machine (as ASA_Paths.CheckIsNonLocal)
    Public Const currentDrive As String = "\"
    ' options files (currOptionsFile, without ".ini")
    Public Const FSX_OPTIONS_CONFIG As String = "FSX_Options"
    Public Const FS9_OPTIONS_CONFIG As String = "FS9_Options"
    Public Const SCRIPTED_FILENAME As String = "Scripted_Options"
    ' thermals file under ASAAppData: one thermal a line, fields split by PARAM_DELIM, REMARK_CHAR
    ' starts a comment line
    Public Const ASA_THERMALS_FILENAME As String = "	hermals.txt"
    Public Const PARAM_DELIM As String = ","
    Public Const REMARK_CHAR As String = ";"
    Public Const VIS_X_UNITS As String = " SM"
    ' station files edited on the Options panel (the names Options_Control.Events gives selectedEditFile)
    Public Const UGA_file As String = "airports.Weather.Txt"
    Public Const Download_Stations_file As String = "downloadedstations.Weather.txt"
    Public Const VOR_Stations_file As String = "vorstations.txt"
    Public Const NDB_Stations_file As String = "ndbstations.Txt"
    Public Const WX_Mapping_File As String = "wx.mapping.txt"
    ' no capture installed (graphics.ini)
    Public Const NONE As String = "NONE"
    ' weather-influence groups of the capture tree, in the order CreateNewWxInfList writes them
    Public Const CAVUIFR As String = "Sunny"
    Public Const HZ_2 As String = "Active PACNWLsight"
    Public Const HZ_3 As String = "Active PACNWMsight"
    Public Const HZ_4 As String = "Winter Blows Cold"
    Public Const HZ_5 As String = "Rainy Season"
    Public Const HZ_6 As String = "Active ALSKAsight"
    Public Const HZ_7 As String = "Calm Hurricane with eyes"
    ' log names (LogMessage's logname)
    Public Const MESSAGE_CAPTION As String = "ASA"
    Public Const LogSource As String = "Synthesis"
    Public Const msgcomp As String = "WeatherOutput"
    Public Const AS2012_Data_Label As String = "VirtualStations"
    Public Const LOGIDGeneralError As String = "Decoding"
    Public Const Options_Control_Error As String = "Options"
End Module

''' <summary>
''' fsVersion values by simulator version number.
''' </summary>
Public NotInheritable Class AS2012_FS_Version
    Public Const V9 As String = ASA_Constants.AS_FS9
    Public Const V10 As String = ASA_Constants.AS_FSX
End Class

''' <summary>
''' Log names passed as LogMessage's logname (the log file under the given folder).
''' </summary>
Public NotInheritable Class LogTypes
    Public Const Critical As String = "Critical"
End Class

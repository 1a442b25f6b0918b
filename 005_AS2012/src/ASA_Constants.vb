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
End Module

''' <summary>
''' Log names passed as LogMessage's logname (the log file under the given folder).
''' </summary>
Public NotInheritable Class LogTypes
    Public Const Critical As String = "Critical"
End Class

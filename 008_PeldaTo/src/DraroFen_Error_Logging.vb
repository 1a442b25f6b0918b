Imports PeldaTo.DraroFen_Logging
Public Class DraroFen_Error_Logging

#Region "Variable Declarations"


    ' Log File Declarations ************************************************************

    ' Message and title of the last error that was logged
    Private Shared ErrorLoggingMessage As String
    Private Shared ErrorTitle As String

#End Region

#Region "Error Logging Methods"

    ' LogError Method ******************************************************************
    ' This method is used for the specific purpose of logging errors 
    '   -- this method is used instead of using the public LogMessage function 
    '      with parameters because it allows for logging to the error file 
    '      regardless of the users selection of log files to maintain in 
    '      the configuration file, i.e. Save No Log Files.  This insures that 
    '      errors are still reported in an error log even though the user has 
    '      indicated they do not care about the other log files.

    Public Shared Sub LogError(ByVal path As String, ByVal message As String, ByVal title As String)
        ' Only the message reaches the file; the title is kept in ErrorTitle but is not written.
        ' Both fields are shared, so each call overwrites the previous values.
        ErrorTitle = title
        ErrorLoggingMessage = message

        CreateErrorLogFile(path)

    End Sub

    ''' <summary>
    ''' Always writes to UtilErrors.txt in logPath, whatever log files the configuration selects.
    ''' </summary>
    Private Shared Sub CreateErrorLogFile(ByVal logPath As [Object])
        LogMessage(CStr(logPath), ErrorLoggingMessage, "UtilErrors.txt", False, True)
    End Sub

#End Region

End Class

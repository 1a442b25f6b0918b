' Records an error by writing its message to error_log.txt through the logging class, then shows
' it to the user in a modal dialog with an error icon, an OK button and a note pointing to the
' log.
Imports System

<System.Reflection.Obfuscation(Feature:="renaming", applyToMembers:=True)> _
Public Class FSXE_Error_Logging

    Private Shared MsgBox As New FSXE_Msg

    Private Shared errMessage As String
    Private Shared errTitle As String

    Private Shared errIcon As FSXE_Msg.eMessageIcon = FSXE_Msg.eMessageIcon.msgError
    Private Shared errButtons As FSXE_Msg.eButtonStyle = FSXE_Msg.eButtonStyle.OkOnly

    ''' <summary>
    ''' Logs before showing the dialog, so the entry is written even if the dialog is never
    ''' dismissed.
    ''' </summary>
    Public Shared Sub LogError(ByVal message As String, ByVal title As String)
        errTitle = title
        errMessage = message

        WriteToLog()
        ShowErrMsg()

    End Sub

    Private Shared Sub WriteToLog()
        FSXE_Logging.LogMessage(errMessage, "error_log.txt")
    End Sub

    Private Shared Sub ShowErrMsg()
        MsgBox.Title = errTitle
        MsgBox.Message = errMessage & vbNewLine & "Please see error log for details"
        MsgBox.ButtonStyle = errButtons
        MsgBox.MessageIcon = errIcon
        MsgBox.ShowDialog()
    End Sub

End Class

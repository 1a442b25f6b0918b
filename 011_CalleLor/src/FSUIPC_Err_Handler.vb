Imports PeldaTo.DraroFen_Logging
Imports PeldaTo.DraroFen_Util
Imports AvMath.AvMath

''' <summary>
''' Maps an FSUIPC result code to a log message and decides whether the caller may keep going.
''' </summary>
Public Class FSUIPC_Err_Handler

    ''' <summary>
    ''' Returns False only for codes 2, 3, 7, 8, 9 and 12, which makes callers raise
    ''' connectionClosed. Every other code, including unknown ones, returns True.
    ''' </summary>
    Friend Shared Function procError(ByVal ferr As Integer, ByVal strErrMsg As String) As Boolean
        ' Every branch of the Select, Case Else included, assigns errContinue, so it never falls
        ' back to the Boolean default of False; any new Case must set it explicitly.
        Dim errContinue As Boolean
        ' Every branch also assigns errMsg, so LogMessage never gets Nothing from this method. The
        ' caller's prefix is concatenated with &, so a Nothing prefix just leaves the fixed text.
        Dim errMsg As String = Nothing

        ' Codes are matched one value at a time with no ranges, so the order of the Cases doesn't
        ' matter. Adding a code means adding its own Case with both assignments.
        Select Case ferr
            ' Codes 1 and 2 log identical text but differ in outcome: 1 continues and 2 stops.
            ' Only the return value tells them apart.
            Case 1
                ' The caller's text is prefixed with no separator added here.
                errMsg = strErrMsg & "This error should never happen in the final product !"
                errContinue = True
            Case 2
                errMsg = strErrMsg & "This error should never happen in the final product !"
                errContinue = False
            Case 3
                errMsg = strErrMsg & "ERROR: Flight Simulator (FS98) not running or SIMCONNECT.DLL not available!"
                errContinue = False
            Case 4
                errMsg = strErrMsg & "ERROR: No range has been mapped in the FSUIPC prior to the call to IPC_READW or WRITEW!"
                errContinue = True
            Case 5
                errMsg = strErrMsg & "WARNING: You are connected to FSUIPC but sharing is refused - perhaps you attempted to open another session?"
                errContinue = True
            Case 6
                errMsg = strErrMsg & "ERROR: You are not connected to FSUIPC and tried to make fsUIPC call on one of the many IPC_ functions before calling IPC_OPEN!"
                errContinue = True
            Case 7
                errMsg = strErrMsg & "WARNING: The time since the last IPC_OPEN has been less than 2 seconds. Should be more than that. You could try adding a time-delay!"
                ' Code 7 is worded as a WARNING yet stops the caller, like the errors 8 and 9. The
                ' wording of the message never drives errContinue.
                errContinue = False
            Case 8
                errMsg = strErrMsg & "ERROR: Failed to register shared memory - try rebooting?"
                errContinue = False
            Case 9
                errMsg = strErrMsg & "ERROR: Failed to register a message to receive updates from Windows"
                errContinue = False
            Case 10
                errMsg = strErrMsg & "ERROR: One of the address ranges requested lies in a reserved area - should never happen!"
                errContinue = True
            Case 11
                ' Code 11 continues while the matching write-side code 12 stops, even though their
                ' texts differ only in READW/WRITEW and ERROR/WARNING.
                errMsg = strErrMsg & "ERROR: The groupwise parameters in a FSUIPC_READW were not in an expected format - should never happen!"
                errContinue = True
            Case 12
                errMsg = strErrMsg & "WARNING: The groupwise parameters in a FSUIPC_WRITEW were not in an expected format - should never happen!"
                errContinue = False
            Case 13
                errMsg = strErrMsg & "ERROR: Action not permitted - should never happen!"
                errContinue = True
            Case 14
                errMsg = strErrMsg & "ERROR: Not a type of operation supported. Should be either 'F' or 'C for Flight or Cockpit modes respectively."
                errContinue = True
            Case 15
                errMsg = strErrMsg & "ERROR: The required item has not been calibrated (e.g scaling ranges, servo gaps) in FSUIPC"
                errContinue = True
            Case 16
                errMsg = strErrMsg & "WARNING: One of the data writes failed. This reports simple malfunctions!"
                errContinue = True
            ' Also covers the -1 set in the callers' Catch blocks, so an exception with no earlier
            ' code never closes the connection.
            Case Else
                ' For example, ferr = 42 with prefix "Read: " logs "Read: Error code is
                ' unrecognized: 42". The & operator turns the integer into its decimal text.
                errMsg = strErrMsg & "Error code is unrecognized: " & ferr
                errContinue = True
        End Select

        ' Logged for every code, including those that let the caller continue.
        LogMessage(mLoggingPath, errMsg, "FSUIPC_Err_Handler.procError", False, True)
        ' Only the flag goes back to the caller. The built message is not returned, so it is
        ' visible only through the log written just above.
        Return errContinue

    End Function

    ' The callers' other names for procError.
    Friend Shared Function CheckFSUIPCError(ByVal ferr As Integer, ByVal strErrMsg As String) As Boolean
        ' Each of these wrappers passes both arguments through unchanged. Editing the code table
        ' in procError therefore changes the result of every one of them at once.
        Return procError(ferr, strErrMsg)
    End Function
    Friend Shared Function fsuipc_err(ByVal ferr As Integer, ByVal strErrMsg As String) As Boolean
        Return procError(ferr, strErrMsg)
    End Function
    Friend Shared Function FunE_ErrorHandler(ByVal ferr As Integer, ByVal strErrMsg As String) As Boolean
        Return procError(ferr, strErrMsg)
    End Function
    Friend Shared Function HandleError(ByVal ferr As Integer, ByVal strErrMsg As String) As Boolean
        Return procError(ferr, strErrMsg)
    End Function
    Friend Shared Function FSUIPC_Error_Handler(ByVal ferr As Integer, ByVal strErrMsg As String) As Boolean
        Return procError(ferr, strErrMsg)
    End Function
End Class

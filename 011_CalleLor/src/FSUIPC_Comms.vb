Option Strict On
Option Explicit On 
Imports System.Runtime.InteropServices

''' <summary>
''' Reads both COM frequencies and the COM flag byte in one FSUIPC round trip per tick.
''' </summary>
Public Class FSUIPC_Comms

    Public Event sendData(ByVal value As FSUIPC_Structs.Struct9)
    Public Event connectionClosed()

    Private mReturnCode As Integer
    ''' <summary>
    ''' Request IDs from the three Read subs: slot 0 is COM1, 1 is COM2 and 2 is the flag. Each
    ''' Convert gets its value through the slot its Read filled.
    ''' </summary>
    Private mOffsets(2) As Integer

    Friend Function Timer_tick() As Integer
        Read_COM1frequency()
        Read_COM2frequency()
        Read_COMflag()

        ' Order matters: all three reads are queued first, this single Process serves them all,
        ' and the Converts that fetch the values must come after it.
        Dim processCode As Integer = 0
        If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mReturnCode)
            processCode = mReturnCode
        End If

        Convert_COM1frequency()
        Convert_COM2frequency()
        Convert_COMflag()

        ' Raised every tick, even after an error. A field whose Get failed keeps its value from
        ' the previous tick.
        RaiseEvent sendData(FSUIPC_Data.mStruct9)

        ' A failed Process is returned. Otherwise this reflects only the last step: the Converts
        ' set mReturnCode to 0 on a normal pass, so an earlier nonzero code is not carried into it.
        If processCode <> 0 Then Return processCode
        Return mReturnCode
    End Function

    Private Sub Read_COM1frequency()
        'read the COMpresent with an Read_Integer request
        'store the response in an int array

        Dim reqID As Integer = 0
        Dim offset As Integer = &H34E    'com frequency #1
        Dim size As Integer = 2 'length of data (bytes) in FSUIPC memory that we want to read
        Dim strErr As String = Nothing

        Dim SDK_success As Boolean = False
        Dim processResult As Integer

        reqID = 0                    'set the request ID to 0 for the first request

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then

                '2. send a request to the dll
                SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, CType(size, Integer), reqID, processResult)

                'place in the Dll array that contains the values to be returned to the requesting class
                'at this point the desired data is in the Dll memory, 
                'you need to retrieve it. It will stay in Dll memory untill
                'you request it to be updated
                mOffsets(0) = reqID ''put in the available ID for the calling function.
                ' mReturnCode is shared by all six subs, and this overwrites whatever the previous
                ' step left.
                mReturnCode = processResult

            End If

        Catch ex As Exception
            strErr = ex.Message
            ' Keeps a code already set by an earlier step and uses -1 only when nothing had failed
            ' before.
            If mReturnCode = 0 Then mReturnCode = -1 'set to error
        End Try

        If mReturnCode <> 0 Then
            ' Only a False return from the handler raises connectionClosed. On True, the tick
            ' carries on with the next step.
            If FSUIPC_Err_Handler.FSUIPC_Error_Handler(mReturnCode, "COM1frequency " & strErr) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub
    Private Sub Convert_COM1frequency()

        Dim processResult As Integer = mReturnCode
        Dim strErr As String = Nothing

        Dim SDK_success As Boolean = False
        Dim result As UShort


        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then

                '4. retrieve the data for the request
                SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mOffsets(0), result)

                ' If the Get fails, com1frequency keeps its last value. processResult starts as the
                ' code left by Process, so a Process failure is handled below.
                If SDK_success Then
                    FSUIPC_Data.mStruct9.com1frequency = result
                End If

                'perform any required conversions
                ' place into local Structure

                mReturnCode = processResult

            End If

        Catch ex As Exception
            strErr = ex.Message
            If mReturnCode = 0 Then mReturnCode = -1 'set to error
        End Try

        If mReturnCode <> 0 Then
            If FSUIPC_Err_Handler.FSUIPC_Error_Handler(mReturnCode, "COM1frequency " & strErr) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    Private Sub Read_COM2frequency()
        'read the COMpresent with an Read_Integer request
        'store the response in an int array

        Dim reqID As Integer = 0
        Dim offset As Integer = &H3118    'com frequency #2
        Dim size As Integer = 2 'length of data (bytes) in FSUIPC memory that we want to read
        Dim strErr As String = Nothing

        Dim SDK_success As Boolean = False
        Dim processResult As Integer

        reqID = 0                    'set the request ID to 0 for the first request

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then

                '2. send a request to the dll
                SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, CType(size, Integer), reqID, processResult)

                'place in the Dll array that contains the values to be returned to the requesting class
                'at this point the desired data is in the Dll memory, 
                'you need to retrieve it. It will stay in Dll memory untill
                'you request it to be updated
                mOffsets(1) = reqID ''put in the available ID for the calling function.
                ' Slot 1 pairs this request with Convert_COM2frequency.
                mReturnCode = processResult

            End If

        Catch ex As Exception
            strErr = ex.Message
            If mReturnCode = 0 Then mReturnCode = -1 'set to error
        End Try

        If mReturnCode <> 0 Then
            If FSUIPC_Err_Handler.FSUIPC_Error_Handler(mReturnCode, "COM2frequency " & strErr) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub
    Private Sub Convert_COM2frequency()

        Dim processResult As Integer
        Dim strErr As String = Nothing

        Dim SDK_success As Boolean = False
        Dim result As UShort


        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then

                '4. retrieve the data for the request
                SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mOffsets(1), result)

                ' As with COM1, a failed Get keeps the old value. processResult is never
                ' assigned here, so mReturnCode ends at 0.
                If SDK_success Then
                    FSUIPC_Data.mStruct9.com2frequency = result
                End If

                'perform any required conversions
                ' place into local Structure

                mReturnCode = processResult

            End If

        Catch ex As Exception
            strErr = ex.Message
            If mReturnCode = 0 Then mReturnCode = -1 'set to error
        End Try

        If mReturnCode <> 0 Then
            If FSUIPC_Err_Handler.FSUIPC_Error_Handler(mReturnCode, "COM2frequency " & strErr) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    Private Sub Read_COMflag()
        'read the COMpresent with an Read_Integer request
        'store the response in an int array

        Dim reqID As Integer = 0
        Dim offset As Integer = &H3122    'com flag
        ' A single byte, received into the Byte result in Convert_COMflag.
        Dim size As Integer = 1 'length of data (bytes) in FSUIPC memory that we want to read
        Dim strErr As String = Nothing

        Dim SDK_success As Boolean = False
        Dim processResult As Integer

        reqID = 0                    'set the request ID to 0 for the first request

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then

                '2. send a request to the dll
                SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, CType(size, Integer), reqID, processResult)

                'place in the Dll array that contains the values to be returned to the requesting class
                'at this point the desired data is in the Dll memory, 
                'you need to retrieve it. It will stay in Dll memory untill
                'you request it to be updated
                mOffsets(2) = reqID ''put in the available ID for the calling function.
                mReturnCode = processResult

            End If

        Catch ex As Exception
            strErr = ex.Message
            If mReturnCode = 0 Then mReturnCode = -1 'set to error
        End Try

        If mReturnCode <> 0 Then
            If FSUIPC_Err_Handler.FSUIPC_Error_Handler(mReturnCode, "COMpresent " & strErr) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub
    Private Sub Convert_COMflag()

        Dim processResult As Integer
        Dim strErr As String = Nothing

        Dim SDK_success As Boolean = False
        Dim result As Byte


        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then

                '4. retrieve the data for the request
                SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mOffsets(2), result)

                ' Each pair of values differs only by &H20, and that bit alone decides
                ' comreceiveall: &H40 and &H60 set COM2 transmit, &H80 and &HA0 set COM1. Any
                ' other byte, including one with further bits set, clears all three flags.
                Select Case result
                    Case CType(&H40, Byte) 'com2
                        ' Every assignment is guarded, so after a failed Get all three flags keep
                        ' their previous values even though the Select still runs.
                        If SDK_success Then mStruct9.com1transmit = False
                        If SDK_success Then mStruct9.com2transmit = True
                        If SDK_success Then mStruct9.comreceiveall = False
                    Case CType(&H60, Byte) 'com2
                        If SDK_success Then mStruct9.com1transmit = False
                        If SDK_success Then mStruct9.com2transmit = True
                        If SDK_success Then mStruct9.comreceiveall = True
                    Case CType(&H80, Byte) 'com1
                        If SDK_success Then mStruct9.com1transmit = True
                        If SDK_success Then mStruct9.com2transmit = False
                        If SDK_success Then mStruct9.comreceiveall = False
                    Case CType(&HA0, Byte) 'com1
                        If SDK_success Then mStruct9.com1transmit = True
                        If SDK_success Then mStruct9.com2transmit = False
                        If SDK_success Then mStruct9.comreceiveall = True
                    Case Else
                        If SDK_success Then mStruct9.com1transmit = False
                        If SDK_success Then mStruct9.com2transmit = False
                        If SDK_success Then mStruct9.comreceiveall = False
                End Select

                'perform any required conversions
                ' place into local Structure

                mReturnCode = processResult

            End If

        Catch ex As Exception
            strErr = ex.Message
            If mReturnCode = 0 Then mReturnCode = -1 'set to error
        End Try

        If mReturnCode <> 0 Then
            If FSUIPC_Err_Handler.FSUIPC_Error_Handler(mReturnCode, "COMpresent " & strErr) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

End Class

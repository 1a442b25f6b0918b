Option Strict On
Option Explicit On 
Imports System.Runtime.InteropServices

''' <summary>
''' Polls speedbrake, flap and gear state into mStruct6 and hands a copy to sendData.
''' </summary>
Public Class FSUIPC_Controls

    Public Event sendData(ByVal value As FSUIPC_Structs.Struct6)
    Public Event connectionClosed()

    Private mReturnCode As Integer

    ''' <summary>
    ''' Raw count from the last successful read. mStruct6.numFlapSettings holds the derived value.
    ''' </summary>
    Private numFlapSettings As Short

    ''' <summary>
    ''' Readers run in a fixed order, and the chain stops at the first nonzero code.
    ''' Read_Num_Flap_Settings must run before Read_Flap_Posn, which scales by the count it stores.
    ''' </summary>
    Friend Sub Timer_tick()

        Read_SpeedbrakePosn()
        If mReturnCode = 0 Then
            Read_Num_Flap_Settings()
        Else
            ' A reader that caught an exception has already raised connectionClosed itself and
            ' left -1, so it is not raised again here.
            If mReturnCode <> -1 Then RaiseEvent connectionClosed()
            Exit Sub
        End If

        If mReturnCode = 0 Then
            Read_Flap_Posn()
        Else
            If mReturnCode <> -1 Then RaiseEvent connectionClosed()
            Exit Sub
        End If

        If mReturnCode = 0 Then
            Read_GearPosn()
        Else
            If mReturnCode <> -1 Then RaiseEvent connectionClosed()
            Exit Sub
        End If

        ' If mFSUIPCFunctions is Nothing, no reader touches mReturnCode, so a zero left from an
        ' earlier tick lets the unchanged structure be sent.
        If mReturnCode = 0 Then

            RaiseEvent sendData(FSUIPC_Data.mStruct6)
        ElseIf mReturnCode <> -1 Then
            RaiseEvent connectionClosed()
        End If

    End Sub

    Private Sub Read_SpeedbrakePosn()
        'read the SpeedbrakePosn with an Read_double request
        'store the response in an double

        Dim reqID As Integer = 0
        Dim offset As Integer = &HBC8 'brake position
        ' Matches the 2-byte Short result. Change one and you must change the other.
        Dim size As Integer = 2 'length of data (bytes) in FSUIPC memory that we want to read

        Dim SDK_success As Boolean = False
        Dim processResult As Integer
        Dim result As Short
        reqID = 0

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                'see global/private here https://msdn.microsoft.com/en-us/library/c768s715.aspx
                '1. Send a request to the FSUIPC dll
                SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, CType(size, Integer), reqID, processResult)

                '2. Tell the Dll to process the request
                'at this point the desired data is in the Dll memory, 
                'you need to retrieve it. It will stay in Dll memory untill
                'you request it to be updated
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(processResult)
                End If

                ' retrieve the data for the request
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(reqID, result)
                End If

                If SDK_success = True Then

                    ' Stored raw, with no scaling.
                    FSUIPC_Data.mStruct6.brakePosition = result
                End If

                'perform any required conversions
                'no conversions
                'place into local Structure

                mReturnCode = processResult

            End If

        Catch ex As Exception
            mReturnCode = -1 'set to error
            ' Timer_tick sees -1 and does not raise connectionClosed again.
            RaiseEvent connectionClosed()
        End Try

    End Sub

    Private Sub Read_Num_Flap_Settings()
        'read the SpeedbrakePosn with an Read_double request
        'store the response in an double

        Dim reqID As Integer = 0
        Dim offset As Integer = &H3BFA
        Dim size As Integer = 2 'length of data (bytes) in FSUIPC memory that we want to read

        Dim SDK_success As Boolean = False
        Dim processResult As Integer
        Dim result As Short
        reqID = 0

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                'see global/private here https://msdn.microsoft.com/en-us/library/c768s715.aspx
                '1. Send a request to the FSUIPC dll
                SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, CType(size, Integer), reqID, processResult)

                '2. Tell the Dll to process the request
                'at this point the desired data is in the Dll memory, 
                'you need to retrieve it. It will stay in Dll memory untill
                'you request it to be updated
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(processResult)
                End If

                ' retrieve the data for the request
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(reqID, result)
                End If

                If SDK_success = True Then

                    numFlapSettings = result
                    ' The division runs before the +1 and is floating-point, and CInt then rounds.
                    ' Example: a raw 4096 gives 16383 / 4096 + 1 = 4.9998, stored as 5. A raw 0
                    ' means no flaps and stores 0.
                    If numFlapSettings = 0 Then
                        FSUIPC_Data.mStruct6.numFlapSettings = 0
                    Else
                        FSUIPC_Data.mStruct6.numFlapSettings = CInt(16383 / numFlapSettings + 1)
                    End If

                End If

                'perform any required conversions
                'no conversions
                'place into local Structure

                mReturnCode = processResult

            End If

        Catch ex As Exception
            mReturnCode = -1 'set to error
            RaiseEvent connectionClosed()
        End Try

    End Sub

    Private Sub Read_Flap_Posn()
        'read the SpeedbrakePosn with an Read_double request
        'store the response in an double

        Dim reqID As Integer = 0
        Dim offset As Integer = &HBDC 'flap position
        ' 4 bytes, received into the Integer result.
        Dim size As Integer = 4 'length of data (bytes) in FSUIPC memory that we want to read

        Dim SDK_success As Boolean = False
        Dim processResult As Integer

        Dim flapsPosn As Integer = 0
        Dim result As Integer
        reqID = 0

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                'see global/private here https://msdn.microsoft.com/en-us/library/c768s715.aspx
                '1. Send a request to the FSUIPC dll
                SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, CType(size, Integer), reqID, processResult)

                '2. Tell the Dll to process the request
                'at this point the desired data is in the Dll memory, 
                'you need to retrieve it. It will stay in Dll memory untill
                'you request it to be updated
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(processResult)
                End If

                ' retrieve the data for the request
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(reqID, result)
                End If

                If SDK_success = True Then
                    ' Both ends are pinned exactly: 0 is the lowest setting, and 16383 is the
                    ' highest index, numFlapSettings - 1.
                    If result = 0 Then
                        FSUIPC_Data.mStruct6.flapsPosn = 0
                    ElseIf result = 16383 Then
                        ' Relies on the count read earlier in this tick. While that count is still
                        ' 0, the top position comes out as -1.
                        FSUIPC_Data.mStruct6.flapsPosn = FSUIPC_Data.mStruct6.numFlapSettings - 1
                    Else
                        ' Other values are first rounded to a whole percent, then scaled to an
                        ' index and rounded again. With numFlapSettings = 5, a raw 8192 gives 50
                        ' percent, then 4 / 100 * 50 = 2. A raw 6000 gives 37 percent and then
                        ' 1.48, stored as 1. Values outside 0 to 16383 also land here and are not
                        ' clamped.
                        Dim flaps As Single
                        flaps = CInt(result / 16383 * 100) 'percent of max
                        flaps = CSng((FSUIPC_Data.mStruct6.numFlapSettings - 1) / 100 * flaps)
                        ' CInt rounds halves to even, so 2.5 becomes 2 and 3.5 becomes 4.
                        FSUIPC_Data.mStruct6.flapsPosn = CInt(flaps)
                    End If
                End If

                'perform any required conversions
                'no conversions
                'place into local Structure

                mReturnCode = processResult

            End If

        Catch ex As Exception
            mReturnCode = -1 'set to error
            RaiseEvent connectionClosed()
        End Try

    End Sub

    Private Sub Read_Aileron_Deflection()
        'read the SpeedbrakePosn with an Read_double request
        'store the response in an double

        Dim reqID As Integer = 0
        Dim offset As Integer = &H2EA8 'AILERON DEFLECTION
        ' A full 8-byte Double, received into the Double result.
        Dim size As Integer = 8 'length of data (bytes) in FSUIPC memory that we want to read

        Dim SDK_success As Boolean = False
        Dim processResult As Integer

        Dim result As Double
        reqID = 0

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                'see global/private here https://msdn.microsoft.com/en-us/library/c768s715.aspx
                '1. Send a request to the FSUIPC dll
                SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, CType(size, Integer), reqID, processResult)

                '2. Tell the Dll to process the request
                'at this point the desired data is in the Dll memory, 
                'you need to retrieve it. It will stay in Dll memory untill
                'you request it to be updated
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(processResult)
                End If

                ' retrieve the data for the request
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(reqID, result)
                End If

                If SDK_success = True Then
                    ' Stored as read, with the sign unchanged.
                    FSUIPC_Data.mStruct6.aileronDeflection = result
                End If

                'perform any required conversions
                'no conversions
                'place into local Structure

                mReturnCode = processResult

            End If

        Catch ex As Exception
            mReturnCode = -1 'set to error
            RaiseEvent connectionClosed()
        End Try

    End Sub

    Private Sub Read_Rudder_Deflection()
        'read the SpeedbrakePosn with an Read_double request
        'store the response in an double

        Dim reqID As Integer = 0
        Dim offset As Integer = &H2EB8 'RUDDER DEFLECTION -/+
        ' 8 bytes into the Double result. The value is stored as read, sign included.
        Dim size As Integer = 8 'length of data (bytes) in FSUIPC memory that we want to read

        Dim SDK_success As Boolean = False
        Dim processResult As Integer

        Dim result As Double
        reqID = 0

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                'see global/private here https://msdn.microsoft.com/en-us/library/c768s715.aspx
                '1. Send a request to the FSUIPC dll
                SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, CType(size, Integer), reqID, processResult)

                '2. Tell the Dll to process the request
                'at this point the desired data is in the Dll memory, 
                'you need to retrieve it. It will stay in Dll memory untill
                'you request it to be updated
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(processResult)
                End If

                ' retrieve the data for the request
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(reqID, result)
                End If

                If SDK_success = True Then
                    FSUIPC_Data.mStruct6.rudderDeflection = result
                End If

                'perform any required conversions
                'no conversions
                'place into local Structure

                mReturnCode = processResult

            End If

        Catch ex As Exception
            mReturnCode = -1 'set to error
            RaiseEvent connectionClosed()
        End Try

    End Sub

    Private Sub Read_Elevator_Deflection()
        'read the SpeedbrakePosn with an Read_double request
        'store the response in an double

        Dim reqID As Integer = 0
        Dim offset As Integer = &H2E98 'ELEVATOR DEFLECTION -/+
        ' 8 bytes into the Double result. The value is stored as read, sign included.
        Dim size As Integer = 8 'length of data (bytes) in FSUIPC memory that we want to read

        Dim SDK_success As Boolean = False
        Dim processResult As Integer

        Dim result As Double
        reqID = 0

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                'see global/private here https://msdn.microsoft.com/en-us/library/c768s715.aspx
                '1. Send a request to the FSUIPC dll
                SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, CType(size, Integer), reqID, processResult)

                '2. Tell the Dll to process the request
                'at this point the desired data is in the Dll memory, 
                'you need to retrieve it. It will stay in Dll memory untill
                'you request it to be updated
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(processResult)
                End If

                ' retrieve the data for the request
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(reqID, result)
                End If

                If SDK_success = True Then
                    FSUIPC_Data.mStruct6.elevatorDeflection = result
                End If

                'perform any required conversions
                'no conversions
                'place into local Structure

                mReturnCode = processResult

            End If

        Catch ex As Exception
            mReturnCode = -1 'set to error
            RaiseEvent connectionClosed()
        End Try

    End Sub

    Private Sub Read_GearPosn()
        'read the SpeedbrakePosn with an Read_double request
        'store the response in an double

        Dim reqID As Integer = 0
        Dim offset As Integer = &HBE8 'gear position
        Dim size As Integer = 4 'length of data (bytes) in FSUIPC memory that we want to read

        Dim SDK_success As Boolean = False
        Dim processResult As Integer
        Dim result As Integer
        reqID = 0

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                'see global/private here https://msdn.microsoft.com/en-us/library/c768s715.aspx
                '1. Send a request to the FSUIPC dll
                SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, CType(size, Integer), reqID, processResult)

                '2. Tell the Dll to process the request
                'at this point the desired data is in the Dll memory, 
                'you need to retrieve it. It will stay in Dll memory untill
                'you request it to be updated
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(processResult)
                End If

                ' retrieve the data for the request
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(reqID, result)
                End If

                If SDK_success = True Then
                    ' Only a positive raw value counts as True. Zero or a negative value gives
                    ' False.
                    FSUIPC_Data.mStruct6.gearPosn = (result > 0)

                End If

                'perform any required conversions
                'no conversions
                'place into local Structure

                mReturnCode = processResult

            End If

        Catch ex As Exception
            mReturnCode = -1 'set to error
            RaiseEvent connectionClosed()
        End Try

    End Sub

    Private Sub Read_gear_retractable()
        'read the SpeedbrakePosn with an Read_double request
        'store the response in an double

        Dim reqID As Integer = 0
        Dim offset As Integer = &H60E 'gear retractable flag
        ' 2 bytes, received into the Short result.
        Dim size As Integer = 2 'length of data (bytes) in FSUIPC memory that we want to read

        Dim SDK_success As Boolean = False
        Dim processResult As Integer
        Dim result As Short
        reqID = 0

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                'see global/private here https://msdn.microsoft.com/en-us/library/c768s715.aspx
                '1. Send a request to the FSUIPC dll
                SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, CType(size, Integer), reqID, processResult)

                '2. Tell the Dll to process the request
                'at this point the desired data is in the Dll memory, 
                'you need to retrieve it. It will stay in Dll memory untill
                'you request it to be updated
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(processResult)
                End If

                ' retrieve the data for the request
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(reqID, result)
                End If

                If SDK_success = True Then
                    ' As with the gear position, only a positive value gives True.
                    FSUIPC_Data.mStruct6.gearRetractable = (result > 0)
                End If

                'perform any required conversions
                'no conversions
                'place into local Structure

                mReturnCode = processResult

            End If

        Catch ex As Exception
            mReturnCode = -1 'set to error
            RaiseEvent connectionClosed()
        End Try

    End Sub

    Private Sub Read_Flaps_Available()
        'read the SpeedbrakePosn with an Read_double request
        'store the response in an double

        Dim reqID As Integer = 0
        Dim offset As Integer = &H778 'flaps available flag
        Dim size As Integer = 4 'length of data (bytes) in FSUIPC memory that we want to read

        Dim SDK_success As Boolean = False
        Dim processResult As Integer
        Dim result As Integer
        reqID = 0

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                'see global/private here https://msdn.microsoft.com/en-us/library/c768s715.aspx
                '1. Send a request to the FSUIPC dll
                SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(offset, CType(size, Integer), reqID, processResult)

                '2. Tell the Dll to process the request
                'at this point the desired data is in the Dll memory, 
                'you need to retrieve it. It will stay in Dll memory untill
                'you request it to be updated
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(processResult)
                End If

                ' retrieve the data for the request
                If SDK_success = True Then
                    SDK_success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(reqID, result)
                End If

                If SDK_success = True Then
                    ' Unlike the gear flags, any nonzero value, negative included, gives True.
                    FSUIPC_Data.mStruct6.flapsAvailable = CBool(result <> 0)
                End If

                'perform any required conversions
                'no conversions
                'place into local Structure

                mReturnCode = processResult

            End If

        Catch ex As Exception
            mReturnCode = -1 'set to error
            RaiseEvent connectionClosed()
        End Try

    End Sub

End Class

Option Strict On
Option Explicit On

''' <summary>
''' Queues nine reads, exchanges them in one FSUIPC_Process call, then collects each answer by its
''' token and raises sendData with mStruct3. Every Proc step must run before FSUIPC_Process and
''' every Fun step after it, because a Get only sees data the exchange has brought back. sendData is
''' raised on every call whose exchange succeeded, even after errors in a step. A value whose Get
''' failed keeps its previous content in mStruct3.
''' </summary>
Public Class FSUIPC_Instruments

    '--------------------------------------------------------------------------
    '
    '  Events
    '
    '--------------------------------------------------------------------------
    Public Event sendData(ByVal value As FSUIPC_Structs.Struct3)
    ''' <summary>
    ''' Each failing step can raise this on its own, so one Process call may raise it several times
    ''' and still raise sendData afterwards.
    ''' </summary>
    Public Event connectionClosed()

    '--------------------------------------------------------------------------
    '
    '  Enumerations
    '
    '--------------------------------------------------------------------------

    '--------------------------------------------------------------------------
    '
    '  Constants
    '
    '--------------------------------------------------------------------------

    '--------------------------------------------------------------------------
    '
    '  Instance Variables
    '
    '--------------------------------------------------------------------------
    Dim FSUIPCReturnValue As Integer

    ' Temporary value holding areas - one read token for each of the nine values
    Private FSUIPCGetData(8) As Integer

    '--------------------------------------------------------------------------
    '
    '  Constructor(s)
    '
    '--------------------------------------------------------------------------

    '--------------------------------------------------------------------------
    '
    '  Public Methods
    '
    '--------------------------------------------------------------------------

    '**** Process ****
    Friend Function Process() As Integer
        '-------------------------- Start of a function section ------------------------------------
        '--- FSUIPC processing ---

        ' Ground Speed
        Call ProcB_GroundSpeed()
        ' True Airspeed
        Call ProcC_Airspeed()
        ' Airspeed Indicated
        Call ProcC_AirspeedIndicated()

        ' Parking Brake
        Call ProcA_ParkingBrake()

        ' Stall warning
        Call ProcB_StallWarning()
        ' Overspeed warning
        Call ProcC_OverspeedWarning()

        ' On Ground indicator
        Call ProcD_SimulationOnGround()

        ' Vertical Speed
        Call ProcD_VerticalSpeed()

        ' Indicated Altitude
        Call ProcE_IndicatedAltitude()

        '-------------------------------------------------------------------------------------------------
        '--- Process FSUIPC requests ---
        Call mFSUIPCFunctions.FSUIPC_Process(FSUIPCReturnValue)
        ' Handle a process error before the Get steps replace the code, and send no stale data
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST05RW: FSUIPC Process Error") Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
            Return FSUIPCReturnValue
        End If

        '-------------------------------------------------------------------------------------------------
        ' FSUIPC translations and processing

        ' Get Ground Speed
        Call FunF_GroundSpeed()
        ' Get True Airspeed
        Call FunF_Airspeed()
        ' Get Airspeed Indicated
        Call FunF_AirspeedIndicated()

        ' Get Parking Brake
        Call FunG_ParkingBrake()

        ' Get Stall warning
        Call FunG_StallWarning()
        ' Get Overspeed warning
        Call FunG_OverspeedWarning()

        ' Get On Ground indicator
        Call FunG_SimulationOnGround()

        ' Get Vertical Speed
        Call FunF_VerticalSpeed()

        ' Get Indicated Altitude
        Call FunG_IndicatedAltitude()

        '-------------------------- End of a function section --------------------------------------

        '--- Raise Struct3 Send Event ---
        RaiseEvent sendData(mStruct3)

        ' Holds the code last written by a step, normally FunG_IndicatedAltitude, the final one.
        Return FSUIPCReturnValue

    End Function

    '--------------------------------------------------------------------------
    '
    '  Private Methods
    '
    '--------------------------------------------------------------------------

#Region "Process Methods"


    ' ******** PROCEDURE B ********
    ' Variable construction
    ' FSUIPC Read Ground Speed
    ' Request value from FSUIPC
    Private Sub ProcB_GroundSpeed()
        Dim FSUIPCGetValue, FSUIPCReadOffset, FSUIPCResult, FSUIPCReadOffsetSize As Integer
        Dim strErrMessage As String = Nothing

        Dim FSUIPCSuccess As Boolean = Nothing

        ' Initialise GetValue
        FSUIPCGetValue = Nothing

        ' FSUIPC Get top of queue from read block
        FSUIPCReadOffset = &H2B4
        ' Four bytes, matching the Integer that FunF_GroundSpeed receives through token slot 0.
        FSUIPCReadOffsetSize = 4
        Dim FSUIPCToken As Integer = 0

        ' FSUIPC Read Ground Speed
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Read(FSUIPCReadOffset, FSUIPCReadOffsetSize, FSUIPCToken, FSUIPCResult)
                ' Slot 0 ties this request to FunF_GroundSpeed. Each slot index must stay paired
                ' between its Proc and Fun method, and a slot is overwritten on every call.
                FSUIPCGetData(0) = FSUIPCToken
                ' FSUIPCReturnValue is shared by all nine steps, so this replaces whatever code an
                ' earlier step left.
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            ' Only a zero code becomes -1, so an existing nonzero code is kept rather than masked.
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a read error
        If FSUIPCReturnValue <> 0 Then
            ' connectionClosed is raised only when FunE_ErrorHandler returns False. Without an
            ' exception, strErrMessage is Nothing and the message carries no exception text. When
            ' mFSUIPCFunctions is Nothing, a code left by an earlier step is handled again here.
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST05RW: Airspeed GET Read Process Error - " & strErrMessage) Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ' Get Ground Speed from FSUIPC
    ' Translate value to knots for struct3.
    Private Sub FunF_GroundSpeed()
        Dim FSUIPCResult As Integer
        Dim strErrMessage As String = Nothing
        Dim FSUIPCSuccess As Boolean = Nothing
        Dim FSUIPCGroundSpeed As Integer

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                ' Uses the token stored by ProcB_GroundSpeed. FSUIPC_Process must have run since
                ' that Read.
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Get(FSUIPCGetData(0), FSUIPCGroundSpeed)
                ' The raw value is metres per second times 65536. CDec keeps the product out of
                ' Integer arithmetic, which would overflow above raw 596523, about 9.1 m/s.
                ' Example: raw 655360 = 10 m/s = 36000 m/h = 19.44 knots. On failure groundSpeed
                ' keeps its previous value.
                If FSUIPCSuccess Then
                    ' Metres per second * 65536 converted to knots
                    mStruct3.groundSpeed = CSng(((CDec(FSUIPCGroundSpeed) * 3600 / 65536) / 1852))
                End If
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a get error
        If FSUIPCReturnValue <> 0 Then
            ' Get errors go through the same handler as read errors, so a failure here can also
            ' raise connectionClosed.
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST05RW: Ground Speed GET Process Error - " & strErrMessage) Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ' *** PROCEDURE C ***
    ' Variable construction
    ' FSUIPC Read True Airspeed (TAS)
    ' Request value from FSUIPC
    Private Sub ProcC_Airspeed()
        Dim FSUIPCGetValue, FSUIPCReadOffset, FSUIPCResult, FSUIPCReadOffsetSize As Integer
        Dim strErrMessage As String = Nothing

        Dim FSUIPCSuccess As Boolean = Nothing

        ' Initialise GetValue
        FSUIPCGetValue = Nothing

        ' FSUIPC Get top of queue from read block
        FSUIPCReadOffset = &H2B8
        ' Four bytes into the Integer that FunF_Airspeed reads through slot 1.
        FSUIPCReadOffsetSize = 4
        Dim FSUIPCToken As Integer = 0

        ' FSUIPC Read Airspeed
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Read(FSUIPCReadOffset, FSUIPCReadOffsetSize, FSUIPCToken, FSUIPCResult)
                ' Slot 1 pairs this request with FunF_Airspeed.
                FSUIPCGetData(1) = FSUIPCToken
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a read error
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST04RW: Airspeed GET Read Process Error - " & strErrMessage) Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ' Get True Airspeed from FSUIPC
    ' Translate value (knots * 128) to knots for struct3.
    Private Sub FunF_Airspeed()
        Dim FSUIPCResult As Integer
        Dim strErrMessage As String = Nothing
        Dim FSUIPCSuccess As Boolean = Nothing
        Dim FSUIPCAirspeedTrue As Integer

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Get(FSUIPCGetData(1), FSUIPCAirspeedTrue)
                If FSUIPCSuccess Then
                    ' VB "/" divides in Double, so fractions survive. Example: raw 19264 / 128 =
                    ' 150.5 knots.
                    mStruct3.airspeedTrue = CSng(FSUIPCAirspeedTrue / 128)
                End If
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a get error
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST04RW: True Airspeed GET Process Error - " & strErrMessage) Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ' *** PROCEDURE C ***
    ' Variable construction
    ' FSUIPC Read Indicated Airspeed (IAS)
    ' Request value from FSUIPC
    Private Sub ProcC_AirspeedIndicated()
        Dim FSUIPCGetValue, FSUIPCReadOffset, FSUIPCResult, FSUIPCReadOffsetSize As Integer
        Dim strErrMessage As String = Nothing

        Dim FSUIPCSuccess As Boolean = Nothing

        ' Initialise GetValue
        FSUIPCGetValue = Nothing

        ' FSUIPC Get top of queue from read block
        FSUIPCReadOffset = &H2BC
        ' Four bytes into the Integer that FunF_AirspeedIndicated reads through slot 2.
        FSUIPCReadOffsetSize = 4
        Dim FSUIPCToken As Integer = 0

        ' FSUIPC Read Airspeed
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Read(FSUIPCReadOffset, FSUIPCReadOffsetSize, FSUIPCToken, FSUIPCResult)
                ' Slot 2 pairs this request with FunF_AirspeedIndicated.
                FSUIPCGetData(2) = FSUIPCToken
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a read error
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST04RW: Airspeed GET Read Process Error - " & strErrMessage) Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ' Get Indicated Airspeed from FSUIPC
    ' Translate value (knots * 128) to knots for struct3.
    Private Sub FunF_AirspeedIndicated()
        Dim FSUIPCResult As Integer
        Dim strErrMessage As String = Nothing
        Dim FSUIPCSuccess As Boolean = Nothing
        Dim FSUIPCAirspeedIndicated As Integer

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Get(FSUIPCGetData(2), FSUIPCAirspeedIndicated)
                If FSUIPCSuccess Then
                    ' Same scaling as true airspeed. Example: raw 12800 / 128 = 100 knots.
                    mStruct3.airspeedIndicated = CSng(FSUIPCAirspeedIndicated / 128)
                End If
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a get error
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST04RW: Indicated Airspeed GET Process Error - " & strErrMessage) Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ' ******** PROCEDURE D *******
    ' Request value for Vertical speed.
    Private Sub ProcD_VerticalSpeed()
        Dim FSUIPCGetValue, FSUIPCReadOffset, FSUIPCResult, FSUIPCReadOffsetSize As Integer
        Dim strErrMessage As String = Nothing

        Dim FSUIPCSuccess As Boolean = Nothing

        ' Initialise GetValue
        FSUIPCGetValue = Nothing

        ' FSUIPC Get top of queue from read block
        FSUIPCReadOffset = &H2C8
        ' Read as a signed four-byte Integer, so a negative raw value gives a negative vertical
        ' speed.
        FSUIPCReadOffsetSize = 4
        Dim FSUIPCToken As Integer = 0

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                ' FSUIPC Read Vertical Speed
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Read(FSUIPCReadOffset, FSUIPCReadOffsetSize, FSUIPCToken, FSUIPCResult)
                ' Slot 3 pairs this request with FunF_VerticalSpeed.
                FSUIPCGetData(3) = FSUIPCToken
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a read error
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST0705RW: Ground Speed GET Read Process Error - " & strErrMessage) Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ' Get response value for Vertical speed.
    ' Formula to calculate the Vertical Speed
    Private Sub FunF_VerticalSpeed()
        Dim FSUIPCResult As Integer
        Dim strErrMessage As String = Nothing
        Dim FSUIPCSuccess As Boolean = Nothing
        Dim FSUIPCVerticalSpeed As Integer

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                ' FSUIPC Get Vertical Speed Processing
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Get(FSUIPCGetData(3), FSUIPCVerticalSpeed)
                If FSUIPCSuccess Then
                    ' Raw / 256 gives metres per second, and 3.2808399 is feet per metre. Example:
                    ' raw 1280 / 256 = 5, and 5 * 3.2808399 = 16.40.
                    mStruct3.verticalSpeed = CSng(CDbl(FSUIPCVerticalSpeed / 256) * 3.2808399)
                End If
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a get error
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST0705RW: Vertical Speed GET Process Error - " & strErrMessage) Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    '********************* Function F *************************
    '
    '**** STRUCTURE 3 - SIMULATION INFORAMTION ***************

    '*** PROCEDURE A - Parking Brake ***
    Private Sub ProcA_ParkingBrake()
        Dim FSUIPCGetValue, FSUIPCReadOffset, FSUIPCResult, FSUIPCReadOffsetSize As Integer
        Dim strErrMessage As String = Nothing

        Dim FSUIPCSuccess As Boolean = Nothing

        'Initialise FSUIPCGetValue
        FSUIPCGetValue = Nothing

        ' FSUIPC Get top of queue from read block - Get simulation information
        FSUIPCReadOffset = &HBC8
        ' Two bytes, matching the Short that FunG_ParkingBrake reads through slot 4.
        FSUIPCReadOffsetSize = 2
        Dim FSUIPCToken As Integer = 0

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                ' FSUIPC Read Parking Brake - Call the FSUIPC dll.
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Read(FSUIPCReadOffset, FSUIPCReadOffsetSize, FSUIPCToken, FSUIPCResult)
                ' Slot 4 pairs this request with FunG_ParkingBrake.
                FSUIPCGetData(4) = FSUIPCToken
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a read error
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST07RW: Parking Brake GET Read Process Error - " & strErrMessage) Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    '*** Get Parking Brake ***
    Private Sub FunG_ParkingBrake()
        Dim FSUIPCResult As Integer
        Dim strErrMessage As String = Nothing
        Dim FSUIPCSuccess As Boolean = Nothing
        Dim FSUIPCSimParkingBrake As Short

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                '   FSUIPC Get Parking Brake Processing - Call the FSUIPC dll.
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Get(FSUIPCGetData(4), FSUIPCSimParkingBrake)
                If FSUIPCSuccess Then
                    ' Any positive value counts as set. Zero and negative values give False.
                    mStruct3.ParkingBrake = (FSUIPCSimParkingBrake > 0)
                End If
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a get error
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST07RW: Parking Brake GET Process Error - " & strErrMessage) Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    '*** PROCEDURE B - stall Warning ***
    Private Sub ProcB_StallWarning()
        Dim FSUIPCGetValue, FSUIPCReadOffset, FSUIPCResult, FSUIPCReadOffsetSize As Integer
        Dim strErrMessage As String = Nothing

        Dim FSUIPCSuccess As Boolean = Nothing

        ' Initialise FSUIPCGetValue
        FSUIPCGetValue = Nothing

        ' FSUIPC Get top of queue from read block - Get simulation information
        FSUIPCReadOffset = &H36C
        ' Two bytes, matching the Short that FunG_StallWarning reads through slot 5.
        FSUIPCReadOffsetSize = 2
        Dim FSUIPCToken As Integer = 0

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                ' FSUIPC Read Stall Warning - Call the FSUIPC dll.
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Read(FSUIPCReadOffset, FSUIPCReadOffsetSize, FSUIPCToken, FSUIPCResult)
                ' Slot 5 pairs this request with FunG_StallWarning.
                FSUIPCGetData(5) = FSUIPCToken
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a read error
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST07RW: Stall Warning GET Read Process Error - " & strErrMessage) Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    '*** Get stall Warning ***
    Private Sub FunG_StallWarning()
        Dim FSUIPCResult As Integer
        Dim strErrMessage As String = Nothing
        Dim FSUIPCSuccess As Boolean = Nothing
        Dim FSUIPCStallWarning As Short

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                '   FSUIPC stallWarning Processing - Call the FSUIPC dll.
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Get(FSUIPCGetData(5), FSUIPCStallWarning)
                If FSUIPCSuccess Then
                    ' Only a low byte of exactly 1 gives True. Any other value, including other
                    ' nonzero ones, gives False, unlike the parking brake test.
                    mStruct3.stallWarning = ((FSUIPCStallWarning And &HFF) = 1)
                End If
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a get error
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST07RW: Stall Warning GET Process Error - " & strErrMessage) Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    '*** PROCEDURE C - overspeed Warning ***
    Private Sub ProcC_OverspeedWarning()
        Dim FSUIPCGetValue, FSUIPCReadOffset, FSUIPCResult, FSUIPCReadOffsetSize As Integer
        Dim strErrMessage As String = Nothing

        Dim FSUIPCSuccess As Boolean = Nothing

        ' Initialise FSUIPCGetValue
        FSUIPCGetValue = Nothing

        ' FSUIPC Get top of queue from read block - Get simulation information
        FSUIPCReadOffset = &H36D
        ' Two bytes, matching the Short that FunG_OverspeedWarning reads through slot 6.
        FSUIPCReadOffsetSize = 2
        Dim FSUIPCToken As Integer = 0

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                ' FSUIPC Read Overspeed Warning - Call the FSUIPC dll.
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Read(FSUIPCReadOffset, FSUIPCReadOffsetSize, FSUIPCToken, FSUIPCResult)
                ' Slot 6 pairs this request with FunG_OverspeedWarning.
                FSUIPCGetData(6) = FSUIPCToken
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a read error
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST07RW: Overspeed Warning GET Read Process Error - " & strErrMessage) Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    '*** Get overspeed Warning ***
    Private Sub FunG_OverspeedWarning()
        Dim FSUIPCResult As Integer
        Dim strErrMessage As String = Nothing
        Dim FSUIPCSuccess As Boolean = Nothing
        Dim FSUIPCOverspeedWarning As Short

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                '   FSUIPC overspeedWarning Processing - Call the FSUIPC dll.
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Get(FSUIPCGetData(6), FSUIPCOverspeedWarning)
                If FSUIPCSuccess Then
                    ' Same exact-1 test as the stall warning. Any other nonzero value gives False.
                    mStruct3.overspeedWarning = (FSUIPCOverspeedWarning = 1)
                End If
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a get error
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST07RW: Overspeed Warning GET Process Error - " & strErrMessage) Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub


    '*** PROCEDURE D - Simulation on Ground ***
    Private Sub ProcD_SimulationOnGround()
        Dim FSUIPCGetValue, FSUIPCReadOffset, FSUIPCResult, FSUIPCReadOffsetSize As Integer
        Dim strErrMessage As String = Nothing

        Dim FSUIPCSuccess As Boolean = Nothing

        ' Initialise FSUIPCGetValue
        FSUIPCGetValue = Nothing

        ' FSUIPC Get top of queue from read block - Get simulation information
        FSUIPCReadOffset = &H366
        ' Two bytes, matching the Short that FunG_SimulationOnGround reads through slot 7.
        FSUIPCReadOffsetSize = 2
        Dim FSUIPCToken As Integer = 0

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                ' FSUIPC Read On Ground indicator - Call the FSUIPC dll.
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Read(FSUIPCReadOffset, FSUIPCReadOffsetSize, FSUIPCToken, FSUIPCResult)
                ' Slot 7 pairs this request with FunG_SimulationOnGround.
                FSUIPCGetData(7) = FSUIPCToken
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a read error
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST08RW: Simulation on Ground GET Read Process Error - " & strErrMessage) Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    '*** Get Simulation on Ground ***
    Private Sub FunG_SimulationOnGround()
        Dim FSUIPCResult As Integer
        Dim strErrMessage As String = Nothing
        Dim FSUIPCSuccess As Boolean = Nothing
        Dim FSUIPCSimOnGround As Short

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                '   FSUIPC Simulation on Ground Processing - Call the FSUIPC dll.
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Get(FSUIPCGetData(7), FSUIPCSimOnGround)
                If FSUIPCSuccess Then
                    ' Same exact-1 test. A nonzero value other than 1 gives False.
                    mStruct3.simOnGround = (FSUIPCSimOnGround = 1)
                End If
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a get error
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST08RW: Simulation on Ground GET Process Error - " & strErrMessage) Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    '*** PROCEDURE E - Indicated Altitude ***
    Private Sub ProcE_IndicatedAltitude()
        Dim FSUIPCGetValue, FSUIPCReadOffset, FSUIPCResult, FSUIPCReadOffsetSize As Integer
        Dim strErrMessage As String = Nothing

        Dim FSUIPCSuccess As Boolean = Nothing

        ' Initialise FSUIPCGetValue
        FSUIPCGetValue = Nothing

        ' FSUIPC Get top of queue from read block - Get simulation information
        FSUIPCReadOffset = &H574
        ' Four bytes into the Integer that FunG_IndicatedAltitude reads through slot 8, so only
        ' whole units arrive.
        FSUIPCReadOffsetSize = 4
        Dim FSUIPCToken As Integer = 0

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                ' FSUIPC Read Altitude - Call the FSUIPC dll.
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Read(FSUIPCReadOffset, FSUIPCReadOffsetSize, FSUIPCToken, FSUIPCResult)
                ' Slot 8 is the last of the nine token slots.
                FSUIPCGetData(8) = FSUIPCToken
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a read error
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST09RW: Indicated Altitude GET Read Process Error - " & strErrMessage) Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    '*** Get Indicated Altitude ***
    Private Sub FunG_IndicatedAltitude()
        Dim FSUIPCResult As Integer
        Dim strErrMessage As String = Nothing
        Dim FSUIPCSuccess As Boolean = Nothing
        Dim FSIndicatedAltitude As Integer

        Try
            If Not mFSUIPCFunctions Is Nothing Then
                '   FSUIPC Indicated Altitude Processing - Call the FSUIPC dll.
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Get(FSUIPCGetData(8), FSIndicatedAltitude)
                If FSUIPCSuccess Then
                    ' Integer times Double yields Double. Example: raw 1000 metres * 3.2808399 =
                    ' 3280.84 feet.
                    mStruct3.indicatedAltitude = FSIndicatedAltitude * 3.2808399  ' Feet
                End If
                FSUIPCReturnValue = FSUIPCResult
            End If

        Catch FSUIPCGetError As Exception
            strErrMessage = FSUIPCGetError.Message
            If FSUIPCReturnValue = 0 Then FSUIPCReturnValue = -1
        End Try

        ' Handle a get error
        If FSUIPCReturnValue <> 0 Then
            If Not FSUIPC_Err_Handler.FunE_ErrorHandler(FSUIPCReturnValue, "TEST09RW: Indicated Altitude GET Process Error - " & strErrMessage) Then
                ' Send Event
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub


#End Region

End Class

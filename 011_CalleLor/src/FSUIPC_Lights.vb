Option Strict On
Option Explicit On

''' <summary>
''' Reads the light-switch word once per Process call and turns its low ten bits into the boolean
''' light flags of mStruct2. Each call raises exactly one event: sendData or connectionClosed.
''' </summary>
Public Class FSUIPC_Lights

    '--------------------------------------------------------------------------
    '
    '  Events
    '
    '--------------------------------------------------------------------------
    ' Send Data Event
    Public Event sendData(ByVal value As FSUIPC_Structs.Struct2)

    ' Connection Closed Event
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
    Friend Sub Process()
        '--- FSUIPC Processing ---
        Call ProcL_Lights()

        '--- Translate FSUIPC into Struct2 ---
        If FSUIPCReturnValue = 0 Then
            ' Decoding runs only on a zero result, so the flags are never built from a failed
            ' read.
            Call ProcM_Lights()
        Else
            ' Send Event
            RaiseEvent connectionClosed()
            ' Returning here keeps the second check below from raising connectionClosed a second
            ' time.
            Return
        End If

        '--- Raise Send Data Event ---
        If FSUIPCReturnValue = 0 Then
            ' Checked again because ProcM_Lights sets -1 when decoding throws. Zero here means
            ' both the read and the decode passed.
            RaiseEvent sendData(mStruct2)
        Else
            RaiseEvent connectionClosed()
        End If
    End Sub


    '--------------------------------------------------------------------------
    '
    '  Private Methods
    '
    '--------------------------------------------------------------------------

    '*** PROCEDURE L - Lights FSUIPC ***
    Private Sub ProcL_Lights()
        Dim FSUIPCGetValue, FSUIPCReadOffset, FSUIPCResult, FSUIPCReadOffsetSize As Integer
        Dim LightsSwitches As Int16
        Dim FSUIPCSuccess As Boolean = False

        '**** VARIABLE CONSTRUCTION ****
        FSUIPCGetValue = Nothing
        FSUIPCReadOffset = &HD0C
        ' The size must stay 2 to match the Int16 that FSUIPC_Get fills.
        FSUIPCReadOffsetSize = 2
        Dim FSUIPCToken As Integer = 0

        ' FSUIPC Get Light Status
        Try
            If Not mFSUIPCFunctions Is Nothing Then
                ' Read only queues the request, Process performs the exchange and Get copies the
                ' answer out. Each step runs only if the one before succeeded, so on any failure
                ' lightsStates keeps its previous value.
                FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Read(FSUIPCReadOffset, FSUIPCReadOffsetSize, FSUIPCToken, FSUIPCResult)
                If FSUIPCSuccess Then FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Process(FSUIPCResult)
                If FSUIPCSuccess Then FSUIPCSuccess = mFSUIPCFunctions.FSUIPC_Get(FSUIPCToken, LightsSwitches)
                If FSUIPCSuccess Then
                    mStruct2.lightsStates = LightsSwitches
                End If
                ' Process tests this code, not the Get success flag. When mFSUIPCFunctions is
                ' Nothing the field is set to -1 below.
                FSUIPCReturnValue = FSUIPCResult
            Else
                FSUIPCReturnValue = -1
            End If
        Catch FSUIPCGetError As Exception
            ' Any exception maps to -1, which Process reports as connectionClosed.
            FSUIPCReturnValue = -1
            Exit Sub
        End Try
    End Sub

    '*** PROCEDURE M - Lights Switches Status ***
    '    Switch(x) is zero based, 0-9, meaning switch '1'=Switch(0), 2=1 ... 0=9
    Private Sub ProcM_Lights()
        Dim Switch(9), BitPosition As Integer
        Dim bFlag As Long
        Dim FSUIPCGetError As System.Exception

        '**** VARIABLE CONSTRUCTION ****
        Try
            ' Initialisation
            Call FunJm_LightsInitialise()
            ' Widening the Int16 to Long sign-extends when bit 15 is set, but only bits 0 to 9 are
            ' tested.
            bFlag = mStruct2.lightsStates
            ' Bit mask value to give logical 0 or 1.
            For BitPosition = 0 To Switch.Length - 1
                ' Masking leaves 0 or exactly 2^n, so the quotient is 0 or 1. Example:
                ' lightsStates = 5 gives Switch(0) = 1, Switch(1) = 0 and Switch(2) = 1, so nav
                ' and landing are on.
                Switch(BitPosition) = CInt((bFlag And CLng(2 ^ BitPosition)) / 2 ^ BitPosition)
            Next

            ' FSUIPC Light On Processing
            mStruct2.navOn = CBool(Switch(0))   ' 0x01 Navigation Lights
            mStruct2.beaconOn = CBool(Switch(1))   ' 0x02 Beacon Lights
            mStruct2.landingOn = CBool(Switch(2))   ' 0x04 Landing Lights
            mStruct2.taxiOn = CBool(Switch(3))   ' 0x08 Taxi Light
            mStruct2.strobeOn = CBool(Switch(4))   ' 0x10 Strobe Lights
            mStruct2.panelOn = CBool(Switch(5))   ' 0x20 Panel Lights
            mStruct2.recognitionOn = CBool(Switch(6))   ' 0x40 Recognition
            mStruct2.wingOn = CBool(Switch(7))   ' 0x80 Wing
            mStruct2.logoOn = CBool(Switch(8))   ' 0x100 Logo
            mStruct2.cabinOn = CBool(Switch(9))   ' 0x200 Cabin

        Catch FSUIPCGetError
            ' A decode failure leaves every flag False from the reset while lightsStates still
            ' holds the raw word. Process then raises connectionClosed, not sendData.
            FSUIPCReturnValue = -1
            Exit Sub

        End Try

    End Sub

    '** PROCEDURE Ma - Lights Initialisation **
    Private Sub FunJm_LightsInitialise()
        ' Initialise the data in the structure
        mStruct2.beaconOn = False
        mStruct2.cabinOn = False
        mStruct2.landingOn = False
        mStruct2.logoOn = False
        mStruct2.navOn = False
        mStruct2.panelOn = False
        mStruct2.recognitionOn = False
        mStruct2.strobeOn = False
        mStruct2.taxiOn = False
        mStruct2.wingOn = False
    End Sub

End Class

' Links the program to the simulator through FSUIPC: it opens and closes a shared-memory session,
' runs the read sequence on the data sub-modules, queues writes for weather, messages and payload,
' and passes the sub-modules' results to the form through its own events. Connect releases any
' earlier session with FSUIPC_Close, clears the buffers with Reset_data and then calls
' FSUIPC_Open, which finds the simulator window, creates a uniquely named atom and file mapping,
' and checks the FSUIPC version. Handles, buffers and the shared FSUIPC_Functions instance live in
' FSUIPC_Data, so Open, Close, Reset_data and every sub-module read or write use the same state.
' Several Send methods queue one or more writes and then call FSUIPC_Process once, and only when
' every earlier step returned 0.
Option Explicit On
Imports PeldaTo.DraroFen_Logging
Imports CalleLor.FSUIPC_Structs

Public Class FSUIPC_Main
    ''' <summary>
    ''' Raised with True after a successful Connect and after each Receive pass whose steps all
    ''' return 0. Raised with False on a failed Connect, on Close of an open session, and from the
    ''' error and connection-closed paths.
    ''' </summary>
    Public Event simConnected(ByVal value As Boolean)          'Flag incase connection is lost or Sim is unavailable 
    Public Event SimIsRunning(ByVal Value As Boolean)
    Public Event simCrashed()
    Public Event sendSimMessage(ByVal value As String)         'Flag to Form1 that to display message to user
    Public Event sendWeatherData(ByVal value As String)        'User message box in Form1
    Public Event sendControlData(ByVal value As Struct6)       'Constrols Information
    Public Event sendEnvironmentData(ByVal value As Struct5)   'Environment Information
    Public Event sendEngineData(ByVal value As Struct4)        'Aircraft Engine Data
    Public Event sendInstrumentData(ByVal value As Struct3)    'Instruments Information
    Public Event sendLightingData(ByVal value As Struct2)      'Lighting Information
    Public Event sendGeneralData(ByVal value As Struct1)       'General Aircraft Information
    Public Event sendPayloadData(ByVal value As Struct7)       'Read Payload
    Public Event sendCofGData(ByVal value As Struct8)          'CofG Data
    Public Event sendCommsData(ByVal value As Struct9)         'Communications Data
    Public Event sendLocalAC(ByVal value As Struct11)          'Local aircraft overview
    ''' <summary>
    ''' Only re-raised from the weather module's own FSUIPCErr event; this class never raises it for
    ''' its own errors.
    ''' </summary>
    Public Event FSUIPCErr(ByVal mModule As String, ByVal mClass As String, ByVal msg As String)
    ''' <summary>
    ''' Raised by Receive when a read step returns a nonzero result. Receive does not call
    ''' FSUIPC_Close itself, so closing is left to the listener.
    ''' </summary>
    Public Event KillFSUIPC()

    ''' <summary>
    ''' Interval is set to 500 ms in the constructor. Connect starts the timer only when
    ''' manualReceive is False, and FSUIPC_Close stops it.
    ''' </summary>
    Dim WithEvents mTimer As New Windows.Forms.Timer            'Timer to send data to the Form1
    ''' <summary>
    ''' Each WithEvents sub-module raises sendData, which a handler below forwards unchanged as this
    ''' class's matching public event. Most of them also raise connectionClosed, which is turned
    ''' into simConnected(False) and SimIsRunning(False).
    ''' </summary>
    Dim WithEvents mFSUIPCBaseData As New FSUIPC_BaseData
    Dim WithEvents mFSUIPCInstruments As New FSUIPC_Instruments
    Dim WithEvents mFSUIPCLights As New FSUIPC_Lights
    Dim WithEvents mFSUIPCEngines As New FSUIPC_Engines
    Dim WithEvents mFSUIPCEnvironment As New FSUIPC_Environment
    Dim WithEvents mFSUIPCControls As New FSUIPC_Controls
    Dim WithEvents mFSUIPCCofG As New FSUIPC_CofG
    Dim WithEvents mFSUIPCComms As New FSUIPC_Comms
    Dim WithEvents mFSUIPCReadPayload As New FSUIPC_Read_Payload
    Dim WithEvents mFSUIPCWx As New FSUIPC_Wx_Main
    Dim WithEvents mFSUIPCOtherAircraft As New FSUIPC_OtherAircraft

    ''' <summary>
    ''' Declared without WithEvents, so this class only calls into these two and handles no events
    ''' from them.
    ''' </summary>
    Dim mFSUIPCWritePayload As New FSUIPC_Write_Payload
    Dim mFSUIPCSendEvent As New FSUIPC_Send_Event
    ''' <summary>
    ''' Every change to this flag in Connect and FSUIPC_Close is copied into
    ''' FSUIPC_Data.backupConnectedFlag.
    ''' </summary>
    Dim mFSUIPCConnected As Boolean
    ''' <summary>
    ''' Increases by one on each FSUIPC_Open call that gets past message registration, so repeated
    ''' opens in one process build different atom and mapping names.
    ''' </summary>
    Dim m_atomno As Integer = 0

    ''' <summary>
    ''' Must run before Receive or FSUIPC_Open. Receive does nothing while
    ''' FSUIPC_Data.mFSUIPCFunctions is Nothing, and FSUIPC_Open reads and writes through it.
    ''' </summary>
    Public Sub New(ByVal loggingPath As String)
        FSUIPC_Data.mFSUIPCFunctions = New FSUIPC_Functions
        'Read and write FSUIPC function class
        FSUIPC_Data.mLoggingPath = loggingPath
        'Set logging files connection
        mTimer.Interval = 500
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mTimer.Tick

    End Sub

    ''' <summary>
    ''' One polling pass. It is called by the caller directly when Connect was given manualReceive =
    ''' True.
    ''' </summary>
    Public Sub Receive()
        Dim ret As Boolean = True

        Dim dwResult As Integer
        If FSUIPC_Data.mFSUIPCFunctions Is Nothing = False Then
            Try 'receiving information from the simulation
                dwResult = mFSUIPCBaseData.FSUIPCRead_UpdateSettingdata() 'fetch general information
                ' The base-data read can set killingconnect. The flag is cleared first so the next
                ' pass starts clean, and the throw sends control to the Catch block's disconnect
                ' path.
                If mFSUIPCBaseData.killingconnect = True Then
                    mFSUIPCBaseData.killingconnect = False
                    Throw New Exception("Closing FSUIPC started 1")
                End If
                RaiseEvent SimIsRunning(FSUIPC_Data.bReadyFly)
                'send flag to Form1 that sim is ready

                If FSUIPC_Data.bReadyFly Or ret Then 'if sim is ready to fly, do the following
                    ' Steps are chained through dwResult: each one runs only while the previous
                    ' result is 0. For example, if the environment step returns 5, the instrument
                    ' and comms steps are skipped and the close path below runs.
                    dwResult = mFSUIPCBaseData.FSUIPCReadSnapshot()
                    'Adding "If dwResult = 0 Then" means that it will retry on a spurious error

                    If dwResult = 0 Then dwResult = mFSUIPCEnvironment.ProcessFSUIPC()
                    'fetch environment information
                    If dwResult = 0 Then dwResult = mFSUIPCInstruments.Process()
                    'fetch instrument information

                    If dwResult = 0 Then dwResult = mFSUIPCComms.Timer_tick()
                    ' simConnected(True) is raised only when the snapshot, environment, instrument
                    ' and comms steps all returned 0.
                    If dwResult = 0 Then
                        RaiseEvent simConnected(True)
                        'retrieve communications information
                    End If

                    ' Any nonzero result logs the close and raises KillFSUIPC, and nothing more
                    ' runs in this pass.
                    If dwResult <> 0 Then
                        LogMessage(FSUIPC_Data.mLoggingPath, "Closing FSUIPC in Time", "FSUIPC_Main.Receive", False, True)
                        RaiseEvent KillFSUIPC()
                        Exit Sub
                    End If
                End If

            Catch ex As Exception
                ' dwResult holds whatever the last step returned before the exception, or 0 if the
                ' throw came from the killingconnect check, and that value is passed to the error
                ' handler. When the handler returns False, both status events are raised with
                ' False. The log line and simConnected(False) then follow in every case.
                Dim mMessage As String = ex.Message
                If FSUIPC_Err_Handler.FSUIPC_Error_Handler(dwResult, "Error found in sending/receiving P3D data: " & mMessage) = False Then
                    RaiseEvent simConnected(False)
                    RaiseEvent SimIsRunning(False)
                End If
                LogMessage(FSUIPC_Data.mLoggingPath, "Closing FSUIPC in Error", "FSUIPC_Main.Receive", False, True)
                RaiseEvent simConnected(False)
                RaiseEvent SimIsRunning(FSUIPC_Data.bReadyFly)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' A session left open is closed first, so calling Connect twice does not leak the atom,
    ''' mapping or view.
    ''' </summary>
    Public Sub Connect(ByVal manualReceive As Boolean)
        ' Releases a session still open, then clears handles and buffers, because FSUIPC_Open
        ' refuses to run while m_pView is non-zero.
        If FSUIPC_Data.m_atom <> 0 Or FSUIPC_Data.m_hMap <> 0 Or FSUIPC_Data.m_pView <> 0 Then
            FSUIPC_Close()
        End If
        ' FSUIPC_Close releases the handles but leaves the IPC buffers as they were, so Reset_data
        ' also wipes the request buffers before the new session.
        Reset_data()
        Dim ret As Int32
        ' FSUIPC_Open puts a numeric failure code into ret, but only the generic message reaches
        ' the user.
        If FSUIPC_Open(0, ret) = False Then
            RaiseEvent sendSimMessage("Could not establish connection, check that the Sim is running")
            mFSUIPCConnected = False
            FSUIPC_Data.backupConnectedFlag = False 'setting connection parameters between FSUIPC and Sim to false
            RaiseEvent simConnected(False)
            'send connection error to the user
        Else
            RaiseEvent sendSimMessage("Connection has been established with FS")
            ' With manualReceive True the timer stays stopped, and the caller is expected to call
            ' Receive itself.
            If manualReceive = False Then
                mTimer.Start()
            End If
            mFSUIPCConnected = True
            FSUIPC_Data.backupConnectedFlag = True
            RaiseEvent simConnected(mFSUIPCConnected)
            'send connection information to the user
        End If
    End Sub

#Region "Toggle Code"

    ''' <summary>
    ''' All three overloads change the caller's variable through ByRef. Zero becomes 1 and any
    ''' nonzero value becomes 0, so toggling 5 twice gives 1, not 5.
    ''' </summary>
    Public Sub Toggle(ByRef Arg1 As Byte)   'Sub Toggles Values Between Zero and Not Zero
        If Arg1 = 0 Then    'Not Zero
            Arg1 = 1
        Else                'Zero
            Arg1 = 0
        End If
    End Sub

    Public Sub Toggle(ByRef Arg1 As Short)  'Sub Toggles Values Between Zero and Not Zero
        If Arg1 = 0 Then    'Not Zero
            Arg1 = 1
        Else                'Zero
            Arg1 = 0
        End If
    End Sub

    Public Sub Toggle(ByRef Arg1 As Integer)    'Sub Toggles Values Between Zero and Not Zero
        If Arg1 = 0 Then    'Not Zero
            Arg1 = 1
        Else                'Zero
            Arg1 = 0
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Always raises the disconnect message and stops the timer. It is also used to clean up a
    ''' half-finished FSUIPC_Open, so each handle is released only when it is nonzero.
    ''' </summary>
    Public Sub FSUIPC_Close()
        RaiseEvent sendSimMessage("Disconnection from FS")
        mTimer.Stop()
        FSUIPC_Data.m_hWnd = 0 : FSUIPC_Data.m_msg = 0 : FSUIPC_Data.m_pNext = 0
        ' The atom is deleted, then the view is unmapped, then the mapping handle is closed. The
        ' view is unmapped before its handle closes, and each field is zeroed so a second Close
        ' does nothing.
        If FSUIPC_Data.m_atom Then
            FSUIPC_Declares.GlobalDeleteAtom(FSUIPC_Data.m_atom)
            FSUIPC_Data.m_atom = 0
        End If
        If FSUIPC_Data.m_pView Then
            Dim myPtr As New System.IntPtr(FSUIPC_Data.m_pView)
            FSUIPC_Declares.UnmapViewOfFile(myPtr)
            FSUIPC_Data.m_pView = 0
        End If
        If FSUIPC_Data.m_hMap Then
            FSUIPC_Declares.CloseHandle(FSUIPC_Data.m_hMap)
            FSUIPC_Data.m_hMap = 0
        End If
        ' simConnected(False) is raised only if a session was open, so closing an already-closed
        ' link does not report a new disconnect.
        If mFSUIPCConnected Then
            mFSUIPCConnected = False
            FSUIPC_Data.backupConnectedFlag = False
            RaiseEvent simConnected(mFSUIPCConnected)
        End If
    End Sub

    ''' <summary>
    ''' Zeroes IPC and IPCdr for every index from 0 to 65568 inclusive and clears IPCAlloc and every
    ''' handle field, which leaves FSUIPC_Open a blank state.
    ''' </summary>
    Private Sub Reset_data()
        Dim n As Integer = 0
        For n = 0 To 65568
            FSUIPC_Data.IPC(n) = 0 : FSUIPC_Data.IPCdr(n) = False
        Next
        FSUIPC_Data.IPCAlloc = 0
        FSUIPC_Data.m_hWnd = 0
        FSUIPC_Data.m_msg = 0
        FSUIPC_Data.m_atom = 0
        FSUIPC_Data.m_hMap = 0
        FSUIPC_Data.m_pView = 0
        FSUIPC_Data.m_pNext = 0
    End Sub

    ''' <summary>
    ''' Returns True with dwResult = 0 on success. Each failure point sets its own dwResult code and
    ''' returns False, and after the atom exists every failure path also calls FSUIPC_Close.
    ''' </summary>
    Public Function FSUIPC_Open(ByVal dwFSReq As Integer, ByRef dwResult As Integer) As Boolean
        'This opens the Main Sub routine that process the Open command
        Dim ValueFS1 As Integer
        Dim ValueFS2 As Integer
        Dim ValueLib As Integer
        Dim Checked As Boolean = False

        Dim loops As Integer = 0
        Dim mReady As Boolean

        FSUIPC_Data.FSUIPC_Version = 0
        FSUIPC_Data.FSUIPC_FS_Version = 0

        ' A nonzero m_pView means a view is still mapped, so Open refuses with code 1 instead of
        ' creating a second mapping.
        If FSUIPC_Data.m_pView Then
            dwResult = 1
            FSUIPC_Open = False
            Exit Function
        End If

        'find Simulator window

        'Tries to find the Simulator Window
        'Detects if the Simulation is running
        FSUIPC_Data.m_hWnd = FSUIPC_Declares.FindWindowEx(0, 0, "Microsoft Flight Simulator - FS2002", "")
        ' The window with the FS2002 title is tried first, and a window with the shorter title is
        ' the fallback. Checked records that the fallback was used, which later selects code 14
        ' instead of 7 when the version check fails.
        If FSUIPC_Data.m_hWnd = 0 Then
            FSUIPC_Data.m_hWnd = FSUIPC_Declares.FindWindowEx(0, 0, "Microsoft Flight Simulator", "")
            Checked = True
            If FSUIPC_Data.m_hWnd = 0 Then
                dwResult = 2 'Simulator not running
                FSUIPC_Open = False
                Exit Function
            End If
        End If

        ' A registered message value of 0 means registration failed, and nothing has been
        ' allocated yet, so Open returns without calling Close.
        FSUIPC_Data.m_msg = FSUIPC_Declares.RegisterWindowMessage("FsasmLib:" & "FSUIPC")
        If FSUIPC_Data.m_msg = 0 Then
            dwResult = 3
            FSUIPC_Open = False
            Exit Function
        End If

        m_atomno += 1

        'Create name unique to this Application
        Dim name As String = "FSUIPC:" & Hex(FSUIPC_Declares.GetCurrentProcessId()) & "-" & Hex(m_atomno) & ":"
        ' A name longer than 23 characters is cut to 23 and given a trailing colon. For process id
        ' 0x1A2B and counter 1 the name is "FSUIPC:1A2B-1:", which is 14 characters and is not
        ' cut.
        If name.Length > 23 Then
            name = name.Substring(0, 23) + ":"
        End If

        FSUIPC_Data.m_atom = FSUIPC_Declares.GlobalAddAtom(name) 'sends to atom 

        If FSUIPC_Data.m_atom = 0 Then 'wrong connection to Sim
            dwResult = 4
            FSUIPC_Close()
            FSUIPC_Open = False
            Exit Function
        End If

        ' Creates a 32768-byte mapping backed by the page file. Win32 error 183,
        ' ERROR_ALREADY_EXISTS, means the name is already in use, so that mapping is rejected just
        ' like a zero handle.
        FSUIPC_Data.m_hMap = FSUIPC_Declares.CreateFileMapping(-1, Nothing, 4, 0, 32768, name) 'finds memory in Map

        If FSUIPC_Data.m_hMap = 0 Or FSUIPC_Declares.GetLastError() = 183 Then 'wrong connection to Sim
            dwResult = 5
            FSUIPC_Close()
            FSUIPC_Open = False
            Exit Function
        End If

        ' Maps the whole mapping for writing. m_pNext starts at the view base, and the queued
        ' reads and writes are built from there.
        FSUIPC_Data.m_pView = FSUIPC_Declares.MapViewOfFile(FSUIPC_Data.m_hMap, 2, 0, 0, 0) 'Maps to View

        If FSUIPC_Data.m_pView = 0 Then 'wrong connection to Sim
            dwResult = 6
            FSUIPC_Close()
            FSUIPC_Open = False
            Exit Function
        End If

        FSUIPC_Data.m_pNext = FSUIPC_Data.m_pView

        ' Up to five passes, 100 ms apart. A pass queues reads of both version values, runs
        ' FSUIPC_Process and copies the results out with FSUIPC_Get. The loop ends early once both
        ' values are nonzero.
        Do
            loops += 1
            If FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(&H3304, 4, ValueFS1, dwResult) = False Then
                FSUIPC_Close()
                FSUIPC_Open = False
                Exit Function
            End If

            If FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(&H3308, 4, ValueFS2, dwResult) = False Then
                FSUIPC_Close()
                FSUIPC_Open = False
                Exit Function
            End If

            ' The library version is written only on the first pass, where loops is 1.
            If loops < 2 AndAlso Not FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(&H330A, 2, ValueLib, dwResult) Then
                FSUIPC_Close()
                FSUIPC_Open = False
                Exit Function
            End If

            If FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult) = False Then
                FSUIPC_Close()
                FSUIPC_Open = False
                Exit Function
            End If

            ' FSUIPC_Get comes after FSUIPC_Process because the queued reads are filled in only by
            ' that call.
            mReady = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(ValueFS1, FSUIPC_Data.FSUIPC_Version)
            mReady = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(ValueFS2, FSUIPC_Data.FSUIPC_FS_Version)
            mReady = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(ValueLib, FSUIPC_Data.FSUIPC_Lib_Version)

            FSUIPC_Declares.Sleep(100)
        Loop Until (loops >= 5 Or (FSUIPC_Data.FSUIPC_Version <> 0 And FSUIPC_Data.FSUIPC_FS_Version <> 0))

        ' The FSUIPC version must be at least &H19980005, and the upper 16 bits of the FS version
        ' must equal &HFADE. For example, &HFADE0008 passes this test, while &H00000008 fails it
        ' with code 7, or with code 14 if the fallback window was used.
        If FSUIPC_Data.FSUIPC_Version < &H19980005 Or (FSUIPC_Data.FSUIPC_FS_Version And &HFFFF0000) <> &HFADE0000 Then
            If Checked Then
                dwResult = 14
            Else
                dwResult = 7
            End If
            FSUIPC_Close() 'wrong version is installed
            FSUIPC_Open = False
            Exit Function
        End If

        ' Keeps only the low 16 bits, so &HFADE0008 becomes 8.
        FSUIPC_Data.FSUIPC_FS_Version = (FSUIPC_Data.FSUIPC_FS_Version And ((2 ^ 16) - 1))

        ' A dwFSReq of 0 accepts any FS version. Connect always passes 0, so code 8 appears only
        ' for callers that ask for a specific version.
        If dwFSReq <> 0 And dwFSReq <> FSUIPC_Data.FSUIPC_FS_Version Then
            dwResult = 8
            FSUIPC_Close()
            FSUIPC_Open = False
            Exit Function
        End If

        dwResult = 0
        FSUIPC_Open = True
    End Function
#Region "Function calls to simulation"

    ''' <summary>
    ''' Three weather writes are queued in order, each only if the one before it returned 0, and
    ''' they are sent together by a single FSUIPC_Process call.
    ''' </summary>
    Public Sub SendDynamics(ByVal dynValue As UInt16, ByVal signature As UInt32)
        Dim lResult As Integer = mFSUIPCWx.WriteAvStep(dynValue)

        If lResult = 0 Then lResult = mFSUIPCWx.WriteCommand(4)

        If lResult = 0 Then lResult = mFSUIPCWx.WriteSignature(signature)

        If lResult = 0 Then FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(lResult)
    End Sub

    ''' <summary>
    ''' A single queued write, which is processed only if it returned 0.
    ''' </summary>
    Public Sub SendThermaltoFS(ByVal fpm As Int32)
        Dim lResult As Integer = mFSUIPCWx.WriteAvStep(fpm)

        If lResult = 0 Then FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(lResult)
    End Sub

    ''' <summary>
    ''' Both writes must succeed before FSUIPC_Process runs. If the first fails, the second is not
    ''' attempted.
    ''' </summary>
    Public Sub SendDWC(ByVal dir As Int32, ByVal speed As Int32)
        Dim mResult As Integer = mFSUIPCWx.Write_WindDirection(dir)

        If mResult = 0 Then
            mResult = mFSUIPCWx.Write_Clouds(speed)
            If mResult = 0 Then FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mResult)
        End If
    End Sub

    ''' <summary>
    ''' A single visibility write, processed only when it returned 0.
    ''' </summary>
    Public Sub SendDVC(ByVal vis As Single)
        Dim lResult As Integer = mFSUIPCWx.Write_Visibility(vis)

        If lResult = 0 Then FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(lResult)
    End Sub

    Public Sub SendRotation(ByVal s10 As Struct10)
        Dim lResult As Integer
        lResult = 0
        lResult = mFSUIPCWx.Write_Visibility(s10.RotationZ)
        'Rotates the Graphic Planes on the Map
        If lResult = 0 Then FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(lResult)
    End Sub

    ''' <summary>
    ''' Command 3 and the signature are queued and processed together, each step only after a 0
    ''' result from the one before.
    ''' </summary>
    Public Sub SendClearWeather(ByVal dynValue As UInt16, ByVal signature As UInt32)
        'clear function
        Dim lResult As Integer = mFSUIPCWx.WriteCommand(3)

        If lResult = 0 Then lResult = mFSUIPCWx.WriteSignature(signature)

        If lResult = 0 Then FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(lResult)
    End Sub

    ''' <summary>
    ''' Passes the event and its optional value straight to FSUIPC_Send_Event.
    ''' </summary>
    Public Sub SendEvents(ByVal eventID As Integer, Optional ByVal value As String = Nothing)
        mFSUIPCSendEvent.SendEvent(eventID, value)
    End Sub

    ''' <summary>
    ''' If the stored weather read returns Nothing, no weather is written.
    ''' </summary>
    Public Sub SendRepeatWeather(ByVal id As String)
        Dim xwx() As Byte = mFSUIPCWx.FSUIPC_Read_Weather(id)
        If xwx Is Nothing = False Then
            mFSUIPCWx.WriteByteArrWx(xwx)
        End If
    End Sub

    Public Sub SendWeather(ByVal mStoreType As Store_Type)
        mFSUIPCWx.FSUIPC_new_weather_write(mStoreType)
    End Sub

    ''' <summary>
    ''' The result of FSUIPC_Process is checked. If the error handler returns True the method ends
    ''' quietly; otherwise the simulator is reported as disconnected and not running.
    ''' </summary>
    Public Sub SendActivate()
        Dim lResult As Integer = mFSUIPCWx.WriteCommand(256)
        'Enables weather settings in the Main.Display Form
        If lResult = 0 Then FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(lResult)

        If (lResult) Then
            If FSUIPC_Err_Handler.FSUIPC_Error_Handler(lResult, "Error found in Activate Commad : ") = True Then Exit Sub
            RaiseEvent simConnected(False)
            RaiseEvent SimIsRunning(False)
        End If
    End Sub

    Public Sub SendTime(ByVal seconds As Integer)
        mFSUIPCBaseData.FSUIPCSendTime(seconds)
    End Sub

    ''' <summary>
    ''' Both payload methods pass their arguments unchanged to FSUIPC_Write_Payload.
    ''' </summary>
    Public Sub SetPayloadData(ByVal stationArray() As Double, ByVal numStations As Integer, ByVal emptyWeight As Double)
        mFSUIPCWritePayload.UpdatePayloadData(stationArray, numStations, emptyWeight)
    End Sub

    Public Sub RefreshPayloadData(ByVal stationArray() As Double, ByVal numStations As Integer, ByVal emptyWeight As Double)
        mFSUIPCWritePayload.RefreshPayloadData(stationArray, numStations, emptyWeight)
    End Sub

    ''' <summary>
    ''' Sends up to 128 characters to the message area at &amp;H3380, then queues the display time
    ''' through TriggerFSMessage, and sends both with one FSUIPC_Process call.
    ''' </summary>
    Public Sub SendScrollMessage(ByVal strMessage As String)
        Dim k(128) As Byte
        Dim i, destn, offset, length, msgLength As Int32
        Dim mReady As Boolean = False
        i = 0
        destn = &H3380
        length = 128
        Dim mR As Integer = 0 'send error code
        offset = 0
        ' Only the first 128 characters are sent. For example, a 200-character string loses
        ' characters 129 to 200, and a 10-character string leaves bytes 10 to 127 at zero.
        If strMessage.Length > 128 Then
            'adjusting length to 128
            msgLength = 128
        Else
            msgLength = strMessage.Length
        End If

        For m1 As Integer = 0 To msgLength - 1
            ' Any character above code 255 is sent as "?". Messages
            ' over 128 characters are cut to 128, and shorter ones leave zero bytes after the
            ' text.
            k(m1) = (Convert.ToByte(If(AscW(strMessage.Chars(m1)) > 255, "?"c, strMessage.Chars(m1))))
        Next
        ' The write length is always 128 bytes, even when the text is shorter, so the zero bytes
        ' after the text are written too.
        mReady = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(destn, length, k, mR, offset)
        'write error code or replace offset
        'Writing Text string to the 128-byte output scrolling message area in Airport and GPS Windows 
        TriggerFSMessage()

        ' offset, which was 0 for the write, is reused here to receive the process result, and a
        ' nonzero value goes to the error handler.
        mReady = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(offset)
        If (offset) Then
            If FSUIPC_Err_Handler.FSUIPC_Error_Handler(offset, "Error found in sending scroll message") = True Then Exit Sub
            RaiseEvent simConnected(False)
            RaiseEvent SimIsRunning(False)
        End If
    End Sub

    ''' <summary>
    ''' Only queues the display-time value for &amp;H32FA and checks that write's result. It does
    ''' not call FSUIPC_Process, so SendScrollMessage's processing call is what sends it.
    ''' </summary>
    Private Sub TriggerFSMessage()
        Dim i, destn, dwResult, length As Int32
        Dim mReady As Boolean = False
        i = 0
        destn = &H32FA
        length = 2
        Dim msgTime As Short
        Dim token As Integer = 0
        dwResult = 0
        msgTime = -10
        'Display time of the scrolling message
        mReady = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(destn, msgTime, token, dwResult)
        If (dwResult) Then
            If FSUIPC_Err_Handler.FSUIPC_Error_Handler(dwResult, "Error found in sending message display time") = True Then Exit Sub
            RaiseEvent simConnected(False)
            RaiseEvent SimIsRunning(False)
        End If
    End Sub

    ''' <summary>
    ''' Results come back through the sub-module's sendData event, which Handle_Struct11 re-raises
    ''' as sendLocalAC.
    ''' </summary>
    Public Sub Request_LocalAC()
        'Fetches information regarding local aircraft
        mFSUIPCOtherAircraft.Read()
    End Sub

#End Region

#Region "Event handlers for fetched FS data"

    'Raise event to Form1
    Private Sub Handle_Struct1(ByVal value As Struct1) Handles mFSUIPCBaseData.sendData
        ' Each handler in this region forwards its sub-module's struct as received, with no
        ' buffering, so the form sees data in the order the sub-modules raise it.
        RaiseEvent sendGeneralData(value)
    End Sub

    'Raise event to Form1
    Private Sub Handle_Struct6(ByVal value As Struct6) Handles mFSUIPCControls.sendData
        RaiseEvent sendControlData(value)
    End Sub

    'Raise event to Form1
    Private Sub Handle_Struct4(ByVal value As Struct4) Handles mFSUIPCEngines.sendData
        RaiseEvent sendEngineData(value)
    End Sub

    'Raise event to Form1
    Private Sub Handle_Struct5(ByVal value As Struct5) Handles mFSUIPCEnvironment.sendData
        RaiseEvent sendEnvironmentData(value)
    End Sub

    'Raise event to Form1
    Private Sub Handle_Struct11(ByVal value As Struct11) Handles mFSUIPCOtherAircraft.sendData
        RaiseEvent sendLocalAC(value)
    End Sub

    'Raise event to Form1
    Private Sub Handle_Struct3(ByVal value As Struct3) Handles mFSUIPCInstruments.sendData
        RaiseEvent sendInstrumentData(value)
    End Sub

    'Raise event to Form1
    Private Sub Handle_Struct2(ByVal value As Struct2) Handles mFSUIPCLights.sendData
        RaiseEvent sendLightingData(value)
    End Sub

    'Raise event to Form1
    Private Sub Handle_Struct8(ByVal value As Struct8) Handles mFSUIPCCofG.sendData
        RaiseEvent sendCofGData(value)
    End Sub

    'Raise event to Form1
    Private Sub Handle_Struct9(ByVal value As Struct9) Handles mFSUIPCComms.sendData
        RaiseEvent sendCommsData(value)
    End Sub

    'Raise event to Form1
    Private Sub Handle_Struct7(ByVal value As Struct7) Handles mFSUIPCReadPayload.sendData
        RaiseEvent sendPayloadData(value)
    End Sub

    'Raise event to Form1
    Private Sub Handle_ConnectionClosed() Handles mFSUIPCBaseData.connectionClosed
        ' The connection-closed handlers below all raise simConnected(False) and then
        ' SimIsRunning(False). They do not stop the timer or release handles.
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)
    End Sub

    'Raise event to Form1
    Private Sub Handle_ConnectionClosed_Lights() Handles mFSUIPCLights.connectionClosed
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)
    End Sub

    'Raise event to Form1
    Private Sub Handle_ConnectionClosed_Instruments() Handles mFSUIPCInstruments.connectionClosed
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)
    End Sub

    'Raise event to Form1
    Private Sub Handle_ConnectionClosed_Environment() Handles mFSUIPCEnvironment.connectionClosed
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)
    End Sub

    'Raise event to Form1
    Private Sub Handle_ConnectionClosed_Engines() Handles mFSUIPCEngines.connectionClosed
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)
    End Sub

    'Raise event to Form1
    Private Sub Handle_ConnectionClosed_Control() Handles mFSUIPCControls.connectionClosed
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)
    End Sub

    'Raise event to Form1
    Private Sub Handle_ConnectionClosed_CofG() Handles mFSUIPCCofG.connectionClosed
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)
    End Sub

    'Raise event to Form1
    Private Sub Handle_ConnectionClosed_Comms() Handles mFSUIPCComms.connectionClosed
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)
    End Sub

    'Raise event to Form1
    Private Sub Handle_Simulation_Crash() Handles mFSUIPCBaseData.crashed
        ' A crash reports the simulator as not running but does not raise simConnected, so the
        ' connection status stays unchanged.
        RaiseEvent simCrashed()
        RaiseEvent SimIsRunning(False)
    End Sub

    'Raise event to Form1
    Private Sub Handle_Connection_Error() Handles mFSUIPCWx.connectionClosed
        ' Unlike the other connection-closed handlers, this one also clears backupConnectedFlag.
        ' It leaves mFSUIPCConnected as it was, so a later FSUIPC_Close still raises
        ' simConnected(False).
        RaiseEvent simConnected(False)
        RaiseEvent SimIsRunning(False)
        FSUIPC_Data.backupConnectedFlag = False
    End Sub

    Private Sub Handle_FSUIPCErr(ByVal mModule As String, ByVal mClass As String, ByVal mstring As String) Handles mFSUIPCWx.FSUIPCErr
        RaiseEvent FSUIPCErr(mModule, mClass, mstring)
    End Sub

#End Region


End Class

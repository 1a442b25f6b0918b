' Implements a window-message server: Init_IPC creates a hidden STATIC window titled "AS IPC
' Server" and subclasses it so VB_WindowProc receives WM_COPYDATA requests carrying a station code
' or a latitude and longitude. Each request gets an answer in returnstring: a METAR, a
' simulator-encoded string or a status message. The sender's window handle, mode and payload are
' stored alongside it. Send_Response later echoes that stored request with its text replaced by
' the reply and sends it to the stored handle as WM_COPYDATA. Unmanaged buffers from one response
' are held until the next Send_Response or Free_Mem, and ShutDown_IPC restores the original window
' procedure.
Option Strict On
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Reflection.Emit
Imports System
Imports System.Reflection
Imports System.Runtime.InteropServices.Marshal
Imports System.Text

Public Class ASE_WMIPC
    ''' <summary>
    ''' Name passed to RegisterWindowMessage; any process registering the same string receives the
    ''' same message number.
    ''' </summary>
    Public Const MSG_ASWX As String = "MCL_AS_WX"
    ''' <summary>
    ''' Title of the hidden server window, so a client can locate it by title with FindWindow.
    ''' </summary>
    Public Const WINDOWTITLE_SERVER As String = "AS IPC Server"
    Public Const WINDOWTITLE_CLIENT As String = "AS IPC Client"
    Public Const GWL_WNDPROC As Integer = (-4)
    Public Const WM_COPYDATA As Integer = &H4A
    ''' <summary>
    ''' Window procedure in place before Init_IPC subclassed the window; unhandled messages are
    ''' forwarded to it and ShutDown_IPC puts it back.
    ''' </summary>
    Public hOldProc As IntPtr
    ''' <summary>
    ''' Held in a field so the delegate handed to native code stays reachable and is not
    ''' garbage-collected while the window can still call it.
    ''' </summary>
    Public ObjDelegate As WndProc
    Public ObjDelegate_Client As WndProc_Client
    Public hServerWnd As IntPtr
    Public Const _messageID As Integer = 10

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Registers the custom message on first use and caches the number in a Static local; a zero
    ''' result (registration failure) is not cached, so the next call tries again.
    ''' </summary>
    Public Function WM_MCL_ASWX() As Integer
        Static m_WM_MCL_ASWX As Integer
        If m_WM_MCL_ASWX = 0 Then
            m_WM_MCL_ASWX = RegisterWindowMessage(MSG_ASWX)
        End If

        Return m_WM_MCL_ASWX
    End Function


    Private Declare Function RegisterWindowMessage Lib "user32.dll" Alias "RegisterWindowMessageA" (ByVal lpString As String) As Integer
    Private Declare Function CreateWindowEx Lib "user32.dll" Alias "CreateWindowExA" (ByVal dwExStyle As Integer, ByVal lpClassName As String, ByVal lpWindowName As String, ByVal dwStyle As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hWndParent As Integer, ByVal hMenu As Integer, ByVal hInstance As IntPtr, ByVal lpParam As IntPtr) As IntPtr
    Private Declare Function CallWindowProc Lib "user32.dll" Alias "CallWindowProcA" (ByVal lpPrevWndFunc As Integer, ByVal hwnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    Friend Declare Function SetWindowLong Lib "user32.dll" Alias "SetWindowLongA" (ByVal hwnd As IntPtr, ByVal nIndex As Integer, ByVal NewProc As WndProc) As IntPtr
    Friend Declare Function SetWindowLongC Lib "user32.dll" Alias "SetWindowLongA" (ByVal hwnd As IntPtr, ByVal nIndex As Integer, ByVal NewProc As WndProc_Client) As IntPtr
    Friend Declare Function SetWindowLong2 Lib "user32.dll" Alias "SetWindowLongA" (ByVal hwnd As IntPtr, ByVal nIndex As Integer, ByVal nnint As IntPtr) As IntPtr
    Public Declare Function SendMessageLong Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean
    Public Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean
    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    'declare as Private Structure (Optional)
    Private Structure IPCStruct
        ''' <summary>
        ''' Laid out like the Win32 COPYDATASTRUCT: this first field occupies its dwData slot and is
        ''' used here as a request mode (2 and 3 select special handling), followed by the byte
        ''' count and data pointer.
        ''' </summary>
        Dim ptToReceiver As IntPtr
        Dim cbData As Integer
        Dim lpData As IntPtr
    End Structure
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode, Size:=9, Pack:=4)> _
    Private Structure SentData_AS
        ''' <summary>
        ''' Four-byte ASCII station code; a shorter code leaves NUL bytes, which VB_WindowProc
        ''' treats as no code at all.
        ''' </summary>
        <FieldOffset(0), MarshalAs(UnmanagedType.ByValArray, SizeConst:=3 + 1)> Dim icao() As Byte
        <FieldOffset(4)> Dim lat As Double
        <FieldOffset(12)> Dim lon As Double
        ''' <summary>
        ''' 1024-byte text buffer; in replies it carries the response text, padded with zero bytes.
        ''' </summary>
        <FieldOffset(20), MarshalAs(UnmanagedType.ByValArray, SizeConst:=1023 + 1)> Dim req() As Byte

    End Structure
    ''' <summary>
    ''' VB_WindowProc only sets this reply text; Send_Response sends whatever string it is given.
    ''' </summary>
    Public returnstring As String = ""
    ''' <summary>
    ''' Raised on every WM_COPYDATA that passes the size check; nothing in this class lowers it
    ''' again.
    ''' </summary>
    Public ResponsePending As Boolean = False
    ''' <summary>
    ''' RequestedData, requestedmode and requestedhwnd record the last request's payload, mode and
    ''' sender window so Send_Response can address and echo the reply.
    ''' </summary>
    Private RequestedData As SentData_AS
    Public requestedmode As Integer = 1
    Public requestedhwnd As Integer
    ''' <summary>
    ''' Buffers from the last Send_Response, kept after SendMessage returns and released by the next
    ''' Send_Response or by Free_Mem.
    ''' </summary>
    Private FreeMemPtr1 As IntPtr
    Private FreeMemPtr2 As IntPtr

    ''' <summary>
    ''' Creates a zero-sized STATIC window with style 0, so it is never shown, under this module's
    ''' instance handle, just to have a handle that can receive messages.
    ''' </summary>
    Public Function CreateCommunicationWindowServer() As IntPtr
        Dim OurHandle As Integer

        Dim OurIPCWindow As String = WINDOWTITLE_SERVER


        'Get our own handle so we can create a non-visible window
        OurHandle = System.Runtime.InteropServices.Marshal.GetHINSTANCE(System.Reflection.[Assembly].GetExecutingAssembly().GetModules()(0)).ToInt32()

        'Now create the window
        CreateCommunicationWindowServer = CreateWindowEx(0, "STATIC", OurIPCWindow, 0, 0, 0, 0, 0, 0, 0, CType(OurHandle, IntPtr), Nothing)
    End Function
    ''' <summary>
    ''' Same as the server version except for the window title.
    ''' </summary>
    Public Function CreateCommunicationWindowClient() As IntPtr
        Dim OurHandle As Integer

        Dim OurIPCWindow As String = WINDOWTITLE_CLIENT


        'Get our own handle so we can create a non-visible window
        OurHandle = System.Runtime.InteropServices.Marshal.GetHINSTANCE(System.Reflection.[Assembly].GetExecutingAssembly().GetModules()(0)).ToInt32()

        'Now create the window
        CreateCommunicationWindowClient = CreateWindowEx(0, "STATIC", OurIPCWindow, 0, 0, 0, 0, 0, 0, 0, CType(OurHandle, IntPtr), Nothing)
    End Function


    ''' <summary>
    ''' Window procedure installed by Init_IPC: returns -1 when a request was answered with weather
    ''' or the mode-switch text, 0 when it was rejected, and defers all other messages to the
    ''' original procedure.
    ''' </summary>
    Public Function VB_WindowProc(ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
        Select Case wMsg
            ' The registered message matches here but has no body, so control leaves the Select
            ' and the function returns the Integer default of 0.
            Case WM_MCL_ASWX()


            Case WM_COPYDATA
                ' Per WM_COPYDATA, lParam points to the sender's COPYDATASTRUCT and wParam carries
                ' the sender's window handle.
                Dim rawStruct As Object = PtrToStructure(lParam, GetType(IPCStruct))
                Dim myIPCStruct As IPCStruct = CType(rawStruct, IPCStruct)
                ' Rejects null or short payloads before reading them, so PtrToStructure never
                ' reads beyond the cbData bytes the sender supplied.
                If myIPCStruct.lpData = IntPtr.Zero OrElse myIPCStruct.cbData < SizeOf(GetType(SentData_AS)) Then
                    Return CInt(0)
                End If
                Dim rawData As Object = PtrToStructure(myIPCStruct.lpData, GetType(SentData_AS))
                Dim myIPCStruct_Data As SentData_AS = CType(rawData, SentData_AS)
                Dim hwndCalleraddress As String = wParam.ToString()
                If ASA_Data.IPCLoggingFlag Then
                    PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Received hWnd: " & hwndCalleraddress, "IPC", True, True)
                End If
                ResponsePending = True
                ' Every unusable code collapses to "KSFO", which then serves as the marker for no
                ' code: bytes "EGLL" stay as they are, while "KSF" plus a NUL byte becomes "KSFO"
                ' and goes to the latitude and longitude path.
                Dim reqtostring As String = UnicodeEncoding.ASCII.GetString(myIPCStruct_Data.icao)
                If reqtostring Is Nothing Then
                    reqtostring = "KSFO"
                End If

                If reqtostring = String.Empty Then
                    reqtostring = "KSFO"
                End If
                If reqtostring = Chr(&H0S) Then
                    reqtostring = "KSFO"
                End If
                If reqtostring = Nothing Then
                    reqtostring = "KSFO"
                End If
                If reqtostring.Contains(Chr(&H0S)) Then
                    reqtostring = "KSFO"
                End If

                ' Requests are served only once injection has started; otherwise the sender gets
                ' the halted message and a 0 result.
                If ASA_Data.StartedInject Then
                    ' Mode 3 asks only for the mode status, so no weather is computed.
                    If myIPCStruct.ptToReceiver = CType(3, IntPtr) Then

                        If ASA_Data.bASASwitchtoGlobal Then
                            returnstring = "Weather Only Mode"
                        Else
                            returnstring = "SWITCH TO AS GLOBAL"
                        End If

                        RequestedData = myIPCStruct_Data
                        requestedmode = CInt(myIPCStruct.ptToReceiver)
                        requestedhwnd = CInt(wParam)
                        Return -1
                    Else


                        ' Only a four-character code other than KSFO is looked up as a station, so
                        ' a literal KSFO request is served from the lat and lon fields just like a
                        ' missing code.
                        If reqtostring.Length = CInt(4) And Not reqtostring = "KSFO" Then
                            Dim stn As WorldData.Station.StationStruct = WorldData.Station.StationLookup(reqtostring, True)
                            ' An unknown station comes back with a null ICAOID and is answered
                            ' with Invalid Request and a 0 result.
                            If stn.ICAOID IsNot Nothing Then
                                Dim wx2 As WorldData.Weather.WeatherType = ASA_Interpolation.NewGetInterpolatedWx(stn.Latitude, stn.Longitude, stn.ICAOID, False, False)

                                returnstring = wx2.SourceStrings.METAR
                                ' Mode 2 replaces the METAR with the simulator encoding, using the
                                ' station's elevation; any other mode keeps the METAR.
                                If myIPCStruct.ptToReceiver = CType(2, IntPtr) Then
                                    returnstring = ZalnoBex.Sim_Encoding.EncodeforFSX(wx2, stn.ElevationM, 200, False, False, False, False, 0, 0, 0.0F, 0.0F, False, 0.0F, 0, False, False, 0, 0)
                                End If
                            Else
                                returnstring = "Invalid Request"
                                RequestedData = myIPCStruct_Data
                                requestedmode = CInt(myIPCStruct.ptToReceiver)
                                requestedhwnd = CInt(wParam)
                                Return CInt(0)
                            End If
                        Else
                            ' Preset so this text remains if the Try block fails; any exception
                            ' during interpolation or encoding returns 0 with it.
                            returnstring = "Location not recognized. Request One as 'XXXX', or (Lat)*(Lon)"
                            Try
                                Dim encodelat As Single = CSng(myIPCStruct_Data.lat)
                                Dim encodelon As Single = CSng(myIPCStruct_Data.lon)
                                Dim wx2 As WorldData.Weather.WeatherType = ASA_Interpolation.NewGetInterpolatedWx(encodelat, encodelon, Nothing, False, False)
                                returnstring = wx2.SourceStrings.METAR

                                If myIPCStruct.ptToReceiver = CType(2, IntPtr) Then
                                    ' Coordinate requests have no station elevation, so 0 is
                                    ' passed in its place.
                                    returnstring = ZalnoBex.Sim_Encoding.EncodeforFSX(wx2, 0, 200, False, False, False, False, 0, 0, 0.0F, 0.0F, False, 0.0F, 0, False, False, 0, 0)
                                End If
                            Catch ex As Exception
                                returnstring = "Location not recognized. Request One as 'XXXX', or (Lat)*(Lon)"
                                RequestedData = myIPCStruct_Data
                                requestedmode = CInt(myIPCStruct.ptToReceiver)
                                requestedhwnd = CInt(wParam)
                                Return CInt(0)
                            End Try
                        End If
                    End If
                Else
                    returnstring = "IPC Receipt Halted. AS Global Not Started"
                    RequestedData = myIPCStruct_Data
                    requestedmode = CInt(myIPCStruct.ptToReceiver)
                    requestedhwnd = CInt(wParam)
                    Return CInt(0)
                End If
                ' Every successful path falls through to here to record the request for
                ' Send_Response before returning -1.
                RequestedData = myIPCStruct_Data
                requestedmode = CInt(myIPCStruct.ptToReceiver)
                requestedhwnd = CInt(wParam)
                Return CInt(-1)

            Case Else

                ' hOldProc is narrowed to 32 bits to fit this CallWindowProc declaration's Integer
                ' parameter.
                Return CallWindowProc(hOldProc.ToInt32(), hwnd, wMsg, wParam, lParam)
        End Select
    End Function
    ''' <summary>
    ''' Echoes the stored request's code and coordinates with ResponseString as the text field, and
    ''' sends it to requestedhwnd as WM_COPYDATA, with the server window as wParam and requestedmode
    ''' as the mode field.
    ''' </summary>
    Public Sub Send_Response(ByVal ResponseString As String)
        Dim sendStruct As IPCStruct
        Dim ipcStruct_Data As SentData_AS
        Dim ipcToReceiver As IntPtr
        Dim lpDataPtr As IntPtr
        Dim receiverPtr As IntPtr
        Dim hClientWnd As Integer

        ipcStruct_Data = New SentData_AS
        ipcStruct_Data.icao = RequestedData.icao
        ipcStruct_Data.lat = RequestedData.lat
        ipcStruct_Data.lon = RequestedData.lon


        ' Encoding to ASCII and then resizing to exactly 1024 bytes pads with zeros or truncates
        ' to fit the fixed ByValArray size: "Invalid Request" (15 bytes) becomes 15 text bytes
        ' plus 1009 zeros, while a 2000-byte reply keeps only its first 1024.
        ipcStruct_Data.req = UnicodeEncoding.ASCII.GetBytes(ResponseString)
        System.Array.Resize(ipcStruct_Data.req, 1024)
        receiverPtr = CType(CType(requestedmode, System.IntPtr), System.IntPtr)
        'Build the struct
        sendStruct = New IPCStruct

        ' Releases the previous response's buffers before allocating new ones; on the first call
        ' both pointers are IntPtr.Zero, which FreeHGlobal ignores.
        Free_Mem()
        ipcToReceiver = AllocHGlobal(SizeOf(sendStruct))
        lpDataPtr = AllocHGlobal(SizeOf(ipcStruct_Data))
        StructureToPtr(ipcStruct_Data, lpDataPtr, True)

        sendStruct.ptToReceiver = receiverPtr
        sendStruct.cbData = SizeOf(ipcStruct_Data)
        sendStruct.lpData = lpDataPtr

        StructureToPtr(sendStruct, ipcToReceiver, True)

        hClientWnd = CInt(requestedhwnd)

        ' SendMessage is synchronous, so the receiver has handled the copy by the time it returns;
        ' its True or False result only decides which line is logged.
        If SendMessageLong(CType(CType(hClientWnd, System.IntPtr), System.IntPtr), WM_COPYDATA, hServerWnd, ipcToReceiver) Then
            If ASA_Data.IPCLoggingFlag Then
                PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Send Message Result: " & bytes_to_string(ipcStruct_Data.req), "IPC", True, True)
            End If
        Else
            If ASA_Data.IPCLoggingFlag Then
                PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Send Message Failed to: " & hClientWnd.ToString, "IPC", True, True)
            End If
        End If

        ' The new buffers are kept rather than freed here and are released on the next call or by
        ' Free_Mem.
        FreeMemPtr1 = ipcToReceiver
        FreeMemPtr2 = lpDataPtr

    End Sub
    ''' <summary>
    ''' Builds a string from bytes up to the first zero byte, since comparing a Byte to Nothing
    ''' compares it to 0; returns Nothing when the array is empty or starts with a zero.
    ''' </summary>
    Public Function bytes_to_string(ByVal inbytes() As Byte) As String
        Dim outstring As String = Nothing
        For Each b In inbytes
            If b <> Nothing Then
                outstring &= Chr(b)
            End If
            If b = Nothing Then
                Exit For
            End If
        Next
        Return outstring
    End Function
    ''' <summary>
    ''' Zeroing the pointers after freeing means a later call, or the next Send_Response, never
    ''' frees the same block twice.
    ''' </summary>
    Public Sub Free_Mem()
        'call this at app deinit
        FreeHGlobal(FreeMemPtr1)
        FreeHGlobal(FreeMemPtr2)
        FreeMemPtr1 = IntPtr.Zero
        FreeMemPtr2 = IntPtr.Zero
    End Sub
    ''' <summary>
    ''' Must run before any request can arrive; running it again creates a second window and
    ''' overwrites hServerWnd and hOldProc.
    ''' </summary>
    Public Sub Init_IPC()
        hServerWnd = CreateCommunicationWindowServer()
        ObjDelegate = New WndProc(AddressOf VB_WindowProc)
        hOldProc = SetWindowLong(hServerWnd, Me.GWL_WNDPROC, ObjDelegate) 'only do this once - obviously!!!!
    End Sub
    ''' <summary>
    ''' Puts the original window procedure back; the window itself is left in place.
    ''' </summary>
    Public Sub ShutDown_IPC()
        SetWindowLong2(hServerWnd, Me.GWL_WNDPROC, hOldProc) 'and this towards the end 
    End Sub
    Public Delegate Function WndProc(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    Public Delegate Function WndProc_Client(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
End Class

Imports System.Runtime.InteropServices

''' <summary>
''' The request layer over the simulator's shared-memory interface. FSUIPC_Read and FSUIPC_Write
''' only queue a record in the mapped view at m_pNext: a read record (FS6IPC_READSTATEDATA_HDR
''' followed by room for the data) or a write record (FS6IPC_WRITESTATEDATA_HDR followed by the
''' data). FSUIPC_Process ends the queue with a zero id, sends the registered message with the atom
''' that names the view, and copies every read record's data into IPC at its token. FSUIPC_Get
''' then takes a value from IPC by token. Writes keep a copy of their data in IPC too, so a Get on
''' a write token returns the value written.
''' </summary>
Public Class FSUIPC_Functions

    ' Record ids and the reply the simulator gives when it has served every record.
    Private Const FS6IPC_READSTATEDATA_ID As Integer = 1
    Private Const FS6IPC_WRITESTATEDATA_ID As Integer = 2
    Private Const FS6IPC_MESSAGE_SUCCESS As Integer = 1
    Private Const SMTO_BLOCK As Integer = 1
    Private Const PROCESS_TIMEOUT_MS As Integer = 2000
    ' Size of the view FSUIPC_Open maps.
    Private Const VIEW_SIZE As Integer = 32768

    ' Result codes beyond those FSUIPC_Open sets (1 to 8, 14).
    Private Const ERR_NOTOPEN As Integer = 9
    Private Const ERR_TIMEOUT As Integer = 11
    Private Const ERR_SENDMSG As Integer = 12
    Private Const ERR_DATA As Integer = 13
    Private Const ERR_SIZE As Integer = 15

    ''' <summary>Byte count of each token's data in IPC.</summary>
    Private ReadOnly mTokenSize As New Dictionary(Of Integer, Integer)

    Private Shared ReadOnly ReadHdrSize As Integer = Marshal.SizeOf(GetType(FSUIPC_Structs.FS6IPC_READSTATEDATA_HDR))
    Private Shared ReadOnly WriteHdrSize As Integer = Marshal.SizeOf(GetType(FSUIPC_Structs.FS6IPC_WRITESTATEDATA_HDR))

    ''' <summary>
    ''' Checks that the link is open and that a record of recordSize bytes (plus the closing zero
    ''' id) fits in the view, and dataSize bytes in IPC. Sets dwResult and returns the token.
    ''' </summary>
    Private Function Reserve(ByVal recordSize As Integer, ByVal dataSize As Integer, ByRef dwResult As Integer) As Integer
        If FSUIPC_Data.m_pView = 0 Then
            dwResult = ERR_NOTOPEN
            Return -1
        End If
        If dataSize < 0 OrElse (FSUIPC_Data.m_pNext - FSUIPC_Data.m_pView) + recordSize + 4 > VIEW_SIZE _
            OrElse FSUIPC_Data.IPCAlloc + dataSize > FSUIPC_Data.IPC.Length Then
            dwResult = ERR_SIZE
            Return -1
        End If
        Dim token As Integer = FSUIPC_Data.IPCAlloc
        FSUIPC_Data.IPCAlloc += dataSize
        FSUIPC_Data.IPCdr(token) = False
        mTokenSize(token) = dataSize
        dwResult = 0
        Return token
    End Function

    Public Function FSUIPC_Read(ByVal dwOffset As Integer, ByVal dwSize As Integer, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Dim t As Integer = Reserve(ReadHdrSize + dwSize, dwSize, dwResult)
        If t < 0 Then Return False
        Dim hdr As FSUIPC_Structs.FS6IPC_READSTATEDATA_HDR
        hdr.dwId = FS6IPC_READSTATEDATA_ID
        hdr.dwOffset = dwOffset
        hdr.nBytes = dwSize
        hdr.pDest = New IntPtr(t)
        Marshal.StructureToPtr(hdr, New IntPtr(FSUIPC_Data.m_pNext), False)
        FSUIPC_Data.m_pNext += ReadHdrSize + dwSize
        Token = t
        Return True
    End Function

    Public Function FSUIPC_Write(ByVal dwOffset As Integer, ByVal dwSize As Integer, ByRef param() As Byte, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Dim t As Integer = Reserve(WriteHdrSize + dwSize, dwSize, dwResult)
        If t < 0 Then Return False
        Dim hdr As FSUIPC_Structs.FS6IPC_WRITESTATEDATA_HDR
        hdr.dwId = FS6IPC_WRITESTATEDATA_ID
        hdr.dwOffset = dwOffset
        hdr.nBytes = dwSize
        Marshal.StructureToPtr(hdr, New IntPtr(FSUIPC_Data.m_pNext), False)
        Marshal.Copy(param, 0, New IntPtr(FSUIPC_Data.m_pNext + WriteHdrSize), dwSize)
        Array.Copy(param, 0, FSUIPC_Data.IPC, t, dwSize)
        FSUIPC_Data.IPCdr(t) = True
        FSUIPC_Data.m_pNext += WriteHdrSize + dwSize
        Token = t
        Return True
    End Function

    Public Function FSUIPC_Write(ByVal dwOffset As Integer, ByVal param As Byte, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Return FSUIPC_Write(dwOffset, 1, New Byte() {param}, Token, dwResult)
    End Function
    Public Function FSUIPC_Write(ByVal dwOffset As Integer, ByVal param As Short, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Return FSUIPC_Write(dwOffset, 2, BitConverter.GetBytes(param), Token, dwResult)
    End Function
    Public Function FSUIPC_Write(ByVal dwOffset As Integer, ByVal param As UShort, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Return FSUIPC_Write(dwOffset, 2, BitConverter.GetBytes(param), Token, dwResult)
    End Function
    Public Function FSUIPC_Write(ByVal dwOffset As Integer, ByVal param As Integer, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Return FSUIPC_Write(dwOffset, 4, BitConverter.GetBytes(param), Token, dwResult)
    End Function
    Public Function FSUIPC_Write(ByVal dwOffset As Integer, ByVal param As UInteger, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Return FSUIPC_Write(dwOffset, 4, BitConverter.GetBytes(param), Token, dwResult)
    End Function
    Public Function FSUIPC_Write(ByVal dwOffset As Integer, ByVal param As Long, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Return FSUIPC_Write(dwOffset, 8, BitConverter.GetBytes(param), Token, dwResult)
    End Function
    Public Function FSUIPC_Write(ByVal dwOffset As Integer, ByVal param As Single, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Return FSUIPC_Write(dwOffset, 4, BitConverter.GetBytes(param), Token, dwResult)
    End Function
    Public Function FSUIPC_Write(ByVal dwOffset As Integer, ByVal param As Double, ByRef Token As Integer, ByRef dwResult As Integer) As Boolean
        Return FSUIPC_Write(dwOffset, 8, BitConverter.GetBytes(param), Token, dwResult)
    End Function

    ''' <summary>
    ''' Sends every queued record in one exchange and copies the read results into IPC. The queue
    ''' starts again at the top of the view whatever the outcome.
    ''' </summary>
    Public Function FSUIPC_Process(ByRef dwResult As Integer) As Boolean
        If FSUIPC_Data.m_pView = 0 Then
            dwResult = ERR_NOTOPEN
            Return False
        End If
        If FSUIPC_Data.m_pNext = FSUIPC_Data.m_pView Then
            dwResult = 0
            Return True
        End If
        Marshal.WriteInt32(New IntPtr(FSUIPC_Data.m_pNext), 0)
        FSUIPC_Data.m_pNext = FSUIPC_Data.m_pView
        FSUIPC_Data.IPCAlloc = 0

        Dim dwError As Integer = 0
        If FSUIPC_Declares.SendMessageTimeout(FSUIPC_Data.m_hWnd, FSUIPC_Data.m_msg, FSUIPC_Data.m_atom, 0, SMTO_BLOCK, PROCESS_TIMEOUT_MS, dwError) = 0 Then
            dwResult = If(FSUIPC_Declares.GetLastError() = 0, ERR_TIMEOUT, ERR_SENDMSG)
            Return False
        End If
        If dwError <> FS6IPC_MESSAGE_SUCCESS Then
            dwResult = ERR_DATA
            Return False
        End If

        ' Walk the records the simulator has served and copy each read's data to its token.
        Dim p As Integer = FSUIPC_Data.m_pView
        Do
            Dim id As Integer = Marshal.ReadInt32(New IntPtr(p))
            If id = FS6IPC_READSTATEDATA_ID Then
                Dim hdr As FSUIPC_Structs.FS6IPC_READSTATEDATA_HDR = CType(Marshal.PtrToStructure(New IntPtr(p), GetType(FSUIPC_Structs.FS6IPC_READSTATEDATA_HDR)), FSUIPC_Structs.FS6IPC_READSTATEDATA_HDR)
                Dim t As Integer = hdr.pDest.ToInt32()
                Marshal.Copy(New IntPtr(p + ReadHdrSize), FSUIPC_Data.IPC, t, hdr.nBytes)
                FSUIPC_Data.IPCdr(t) = True
                p += ReadHdrSize + hdr.nBytes
            ElseIf id = FS6IPC_WRITESTATEDATA_ID Then
                p += WriteHdrSize + Marshal.ReadInt32(New IntPtr(p + 8))
            Else
                Exit Do
            End If
        Loop
        dwResult = 0
        Return True
    End Function

    ''' <summary>
    ''' Copies a token's data into a zeroed 8-byte buffer: a value narrower than the data takes its
    ''' low bytes, a wider one is zero-extended. False when the token holds no data.
    ''' </summary>
    Private Function TokenBytes(ByVal Token As Integer, ByVal size As Integer, ByRef buf() As Byte) As Boolean
        If Token < 0 OrElse Token >= FSUIPC_Data.IPCdr.Length OrElse Not FSUIPC_Data.IPCdr(Token) Then Return False
        buf = New Byte(Math.Max(size, 8) - 1) {}
        Array.Copy(FSUIPC_Data.IPC, Token, buf, 0, Math.Min(size, mTokenSize(Token)))
        Return True
    End Function

    Public Function FSUIPC_Get(ByRef Token As Integer, ByVal dwSize As Integer, ByRef Result() As Byte) As Boolean
        Dim buf() As Byte = Nothing
        If Not TokenBytes(Token, dwSize, buf) Then Return False
        Array.Copy(buf, Result, Math.Min(dwSize, Result.Length))
        Return True
    End Function

    Public Function FSUIPC_Get(ByRef Token As Integer, ByRef Result As Byte) As Boolean
        Dim buf() As Byte = Nothing
        If Not TokenBytes(Token, 1, buf) Then Return False
        Result = buf(0)
        Return True
    End Function
    Public Function FSUIPC_Get(ByRef Token As Integer, ByRef Result As Short) As Boolean
        Dim buf() As Byte = Nothing
        If Not TokenBytes(Token, 2, buf) Then Return False
        Result = BitConverter.ToInt16(buf, 0)
        Return True
    End Function
    Public Function FSUIPC_Get(ByRef Token As Integer, ByRef Result As UShort) As Boolean
        Dim buf() As Byte = Nothing
        If Not TokenBytes(Token, 2, buf) Then Return False
        Result = BitConverter.ToUInt16(buf, 0)
        Return True
    End Function
    Public Function FSUIPC_Get(ByRef Token As Integer, ByRef Result As Integer) As Boolean
        Dim buf() As Byte = Nothing
        If Not TokenBytes(Token, 4, buf) Then Return False
        Result = BitConverter.ToInt32(buf, 0)
        Return True
    End Function
    Public Function FSUIPC_Get(ByRef Token As Integer, ByRef Result As UInteger) As Boolean
        Dim buf() As Byte = Nothing
        If Not TokenBytes(Token, 4, buf) Then Return False
        Result = BitConverter.ToUInt32(buf, 0)
        Return True
    End Function
    Public Function FSUIPC_Get(ByRef Token As Integer, ByRef Result As Long) As Boolean
        Dim buf() As Byte = Nothing
        If Not TokenBytes(Token, 8, buf) Then Return False
        Result = BitConverter.ToInt64(buf, 0)
        Return True
    End Function
    Public Function FSUIPC_Get(ByRef Token As Integer, ByRef Result As Single) As Boolean
        Dim buf() As Byte = Nothing
        If Not TokenBytes(Token, 4, buf) Then Return False
        Result = BitConverter.ToSingle(buf, 0)
        Return True
    End Function
    Public Function FSUIPC_Get(ByRef Token As Integer, ByRef Result As Double) As Boolean
        Dim buf() As Byte = Nothing
        If Not TokenBytes(Token, 8, buf) Then Return False
        Result = BitConverter.ToDouble(buf, 0)
        Return True
    End Function
End Class

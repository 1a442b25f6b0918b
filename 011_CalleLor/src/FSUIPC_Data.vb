Option Strict On
Option Explicit On 

''' <summary>
''' Shared state for all readers. While mFSUIPCFunctions is Nothing, every reader skips its request
''' and leaves its fields unchanged.
''' </summary>
Module FSUIPC_Data
    Public mFSUIPC_Version As Integer
    Public mSimVersion As Integer
    Public mReturnCode As Integer
    Public mFSUIPCFunctions As FSUIPC_Functions 'for FSUIPC_DLL support
    Public strerr As String
    Public mStruct0 As FSUIPC_Structs.Struct0
    Public mStruct1 As FSUIPC_Structs.Struct1
    Public mStruct2 As FSUIPC_Structs.Struct2
    Public mStruct3 As FSUIPC_Structs.Struct3
    Public mStruct4 As FSUIPC_Structs.Struct4
    Public mStruct6 As FSUIPC_Structs.Struct6
    Public mStruct7 As FSUIPC_Structs.Struct7
    Public mStruct8 As FSUIPC_Structs.Struct8
    Public mStruct9 As FSUIPC_Structs.Struct9
    Public mStruct5 As FSUIPC_Structs.Struct5
    Public mLoggingPath As String
    ' Link handles: simulator window, registered message, atom naming the view, mapping, view
    ' address and the place in the view where the next request record goes.
    Public m_hWnd, m_msg, m_atom, m_hMap, m_pView, m_pNext As Integer
    ' Request results by token, a data-ready flag per token, and the next free token.
    Public IPC(65568) As Byte
    Public IPCdr(65568) As Boolean
    Public IPCAlloc As Integer
    Public FSUIPC_Version, FSUIPC_FS_Version, FSUIPC_Lib_Version As Integer
    Public bReadyFly, backupConnectedFlag As Boolean
    Public recvdlat, recvdlon As Boolean
End Module

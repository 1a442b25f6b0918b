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
End Module

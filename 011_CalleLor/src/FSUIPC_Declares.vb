' Declares Win32 entry points in kernel32 and user32 for the rest of the program. They cover
' zeroing and copying raw memory, sleeping, finding windows, registering window messages, global
' atoms, named file mappings and their views, closing handles, and sending a message with a
' timeout. The "A" aliases take ANSI strings, which matches the default string marshalling of a
' Declare that has no Ansi/Unicode modifier.
Option Strict On
Option Explicit On 

''' <summary>
''' Every member is a Declare statement, and Declare statements are implicitly Shared, so callers
''' use FSUIPC_Declares.Name without creating an instance.
''' </summary>
Public Class FSUIPC_Declares
    Public Declare Sub ZeroMemory Lib "kernel32.dll" Alias "RtlZeroMemory" (ByVal Destination As IntPtr, ByVal Length As Integer)
    ''' <summary>
    ''' RtlMoveMemory copies ByteLen bytes correctly even when the source and destination ranges
    ''' overlap.
    ''' </summary>
    Public Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByVal pDest As IntPtr, ByVal pSrc As IntPtr, ByVal ByteLen As Integer)
    Public Declare Sub Sleep Lib "kernel32" Alias "Sleep" (ByVal dwMilliseconds As Integer)
    Public Declare Function FindWindowEx Lib "user32" Alias "FindWindowExA" (ByVal hWnd1 As Integer, ByVal hWnd2 As Integer, ByVal lpsz1 As String, ByVal lpsz2 As String) As Integer
    Public Declare Function RegisterWindowMessage Lib "user32" Alias "RegisterWindowMessageA" (ByVal lpString As String) As Integer
    Public Declare Function GetCurrentProcessId Lib "kernel32" Alias "GetCurrentProcessId" () As Integer
    Public Declare Function GlobalAddAtom Lib "kernel32" Alias "GlobalAddAtomA" (ByVal lpString As String) As Integer
    ''' <summary>
    ''' Handles and sizes are passed as Integer, so the high size word and the low size word must be
    ''' split by the caller.
    ''' </summary>
    Public Declare Function CreateFileMapping Lib "kernel32" Alias "CreateFileMappingA" (ByVal hFile As Integer, ByVal lpFileMappigAttributes As Integer, ByVal flProtect As Integer, ByVal dwMaximumSizeHigh As Integer, ByVal dwMaximumSizeLow As Integer, ByVal lpName As String) As Integer
    Public Declare Function GetLastError Lib "kernel32" Alias "GetLastError" () As Integer
    ''' <summary>
    ''' The mapped view's address comes back as an Integer, while UnmapViewOfFile and CopyMemory
    ''' take IntPtr, so callers convert between the two.
    ''' </summary>
    Public Declare Function MapViewOfFile Lib "kernel32" Alias "MapViewOfFile" (ByVal hFileMappingObject As Integer, ByVal dwDesiredAccess As Integer, ByVal dwFileOffsetHigh As Integer, ByVal dwFileOffsetLow As Integer, ByVal dwNumberOfBytesToMap As Integer) As Integer
    Public Declare Function MapViewOfFileEx Lib "kernel32" Alias "MapViewOfFileEx" (ByVal hFileMappingObject As Integer, ByVal dwDesiredAccess As Integer, ByVal dwFileOffsetHigh As Integer, ByVal dwFileOffsetLow As Integer, ByVal dwNumberOfBytesToMap As Integer, ByVal lpBaseAddress As IntPtr) As Integer
    Public Declare Function GlobalDeleteAtom Lib "kernel32" Alias "GlobalDeleteAtom" (ByVal nAtom As Integer) As Integer
    Public Declare Function UnmapViewOfFile Lib "kernel32" Alias "UnmapViewOfFile" (ByVal lpBaseAddress As IntPtr) As Integer
    Public Declare Function CloseHandle Lib "kernel32" Alias "CloseHandle" (ByVal hObject As Integer) As Integer
    ''' <summary>
    ''' The return value is zero when sending fails or the timeout expires; the target window's
    ''' reply arrives through lpdwResult.
    ''' </summary>
    Public Declare Function SendMessageTimeout Lib "user32" Alias "SendMessageTimeoutA" (ByVal hwnd As Integer, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer, ByVal fuFlags As Integer, ByVal uTimeout As Integer, ByRef lpdwResult As Integer) As Integer
End Class

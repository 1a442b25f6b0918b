' Turns numeric event ids into writes to simulator offsets through the shared
' FSUIPC_Data.mFSUIPCFunctions object. SendEvent is the only public entry point and picks one
' private handler for each id. Each handler queues one value with FSUIPC_Write and then calls
' FSUIPC_Process in the same method, so every event goes out on its own round trip and is not
' batched with others. The handlers that take no argument write a fixed 4-byte Integer to offset
' &H3110. The four waypoint handlers parse a hexadecimal string into a Short and write it to their
' own offset, and no handler keeps state between calls.
Imports System.Runtime.InteropServices

Imports CalleLor.FSUIPC_Structs
Imports CalleLor.FSUIPC_Write_Payload

Imports AvMath
Imports PeldaToities


''' <summary>
''' Has no fields, so any instance behaves the same as any other.
''' </summary>
Public Class FSUIPC_Send_Event


    ''' <summary>
    ''' The ids do not follow the handler order: 10 selects RotateLeft while 0 selects RotateRight.
    ''' Negative ids, 12 to 15 and anything above 19 match no case and return without writing. Only
    ''' ids 16 to 19 use value; the other ids ignore it, so Nothing can be passed for them.
    ''' </summary>
    Public Sub SendEvent(ByVal eventid As Integer, Optional ByVal value As String = Nothing)
        Select Case eventid
            Case 10
                RotateLeft()
            Case 0
                RotateRight()
            Case 1
                RotateUp()
            Case 2
                RotateDown()
            Case 3
                RotateTiltleft()
            Case 6
                RotateTiltRight()
            Case 8
                IncThrottles()
            Case 9
                DecThrottles()
            Case 4
                FlapsDn()
            Case 5
                FlapsUp()
            Case 7
                Parkingbrake()
            ' Id 11 has a case with no body, so it returns without writing anything.
            Case 11
            Case 16
                SendWayPointCommand(value)
            Case 17
                GetWayPointCommand(value)
            Case 18
                PutWayPointCommand(value)
            Case 19
                PutExitWayPointCommand(value)
        End Select
    End Sub
    ''' <summary>
    ''' Writes the parsed value as a 16-bit number to offset &amp;H34E. The first character is
    ''' always dropped, then every comma is removed, and the rest is read as hexadecimal, so "x1,2A"
    ''' becomes "12A", which is 298.
    ''' </summary>
    Private Sub SendWayPointCommand(ByVal value As String)
        Dim offset, add, dataLen As Integer
        Dim newvalue As Short
        Dim result As Boolean = False
        offset = &H0
        add = &H34E
        dataLen = &H2
        Dim object1 As Integer = &H0
        Dim dwResult As Integer = &H0
        ' When value is Nothing, newvalue keeps its default of 0, so a zero is still written
        ' rather than the call being skipped.
        If Not (value Is Nothing) Then
            ' An empty string throws here because Substring(1) is past its end. A one-character
            ' string leaves nothing for Convert.ToInt16, which then throws.
            value = value.Substring(1)
            value = Replace(value, ",", String.Empty)
            ' Base 16 reads up to four hex digits as two's complement, so "FFFF" yields -1 and
            ' "7FFF" yields 32767. Five or more significant digits, or a non-hex character, throw
            ' instead of being truncated.
            newvalue = Convert.ToInt16(value, 16)
        End If
        ' FSUIPC_Write only queues the value, and FSUIPC_Process on the next line sends it. Both
        ' calls must run, in this order, for the offset to change.
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(add, newvalue, object1, dwResult)
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
    End Sub
    ''' <summary>
    ''' Parses value in the same way as SendWayPointCommand and also writes it rather than reading
    ''' it, here to offset &amp;H3118.
    ''' </summary>
    Private Sub GetWayPointCommand(ByVal value As String)
        Dim offset, add, dataLen As Integer
        Dim newvalue As Short
        Dim result As Boolean = False
        offset = &H0
        add = &H3118
        dataLen = &H2
        Dim object1 As Integer = &H0
        Dim dwResult As Integer = &H0
        If Not (value Is Nothing) Then
            value = value.Substring(1)
            value = Replace(value, ",", String.Empty)
            newvalue = Convert.ToInt16(value, 16)
        End If
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(add, newvalue, object1, dwResult)
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
    End Sub
    ''' <summary>
    ''' Parses value in the same way and writes it to &amp;H350, two bytes above the &amp;H34E used
    ''' by SendWayPointCommand, so the two 2-byte values sit next to each other.
    ''' </summary>
    Private Sub PutWayPointCommand(ByVal value As String)
        Dim offset, add, dataLen As Integer
        Dim newvalue As Short
        Dim result As Boolean = False
        offset = &H0
        add = &H350
        dataLen = &H2
        Dim object1 As Integer = &H0
        Dim dwResult As Integer = &H0
        If Not (value Is Nothing) Then
            value = value.Substring(1)
            value = Replace(value, ",", String.Empty)
            newvalue = Convert.ToInt16(value, 16)
        End If
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(add, newvalue, object1, dwResult)
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
    End Sub
    ''' <summary>
    ''' &amp;H352 completes that run: &amp;H34E, &amp;H350 and &amp;H352 are three consecutive
    ''' 2-byte slots, written by ids 16, 18 and 19.
    ''' </summary>
    Private Sub PutExitWayPointCommand(ByVal value As String)
        Dim offset, add, dataLen As Integer
        Dim newvalue As Short
        Dim result As Boolean = False
        offset = &H0
        add = &H352
        dataLen = &H2
        Dim object1 As Integer = &H0
        Dim dwResult As Integer = &H0
        If Not (value Is Nothing) Then
            value = value.Substring(1)
            value = Replace(value, ",", String.Empty)
            newvalue = Convert.ToInt16(value, 16)
        End If
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(add, newvalue, object1, dwResult)
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
    End Sub
    ''' <summary>
    ''' Reached through id 10. This handler and the ten after it write to the same offset &amp;H3110
    ''' and differ only in the constant in new_value. Adding an event means copying one of them,
    ''' changing the constant and adding a case to SendEvent.
    ''' </summary>
    Private Sub RotateLeft()
        Dim offset As Integer = &H0
        Dim add As Integer = &H3110
        Dim dataLen As Integer = &H4
        Dim dwResult As Integer = &H0
        Dim object1 As Integer = &H0
        Dim result As Boolean = False
        Dim new_value As Integer = &H10355
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(add, new_value, object1, dwResult)
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
    End Sub
    ''' <summary>
    ''' Reached through id 0 and writes &amp;H10309.
    ''' </summary>
    Private Sub RotateRight()
        Dim offset As Integer = &H0
        Dim add As Integer = &H3110
        Dim dataLen As Integer = &H4
        Dim dwResult As Integer = &H0
        Dim object1 As Integer = &H0
        Dim result As Boolean = False
        Dim new_value As Integer = &H10309
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(add, new_value, object1, dwResult)
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
    End Sub
    ''' <summary>
    ''' Reached through id 1 and writes &amp;H1030A.
    ''' </summary>
    Private Sub RotateUp()
        Dim offset As Integer = &H0
        Dim add As Integer = &H3110
        Dim dataLen As Integer = &H4
        Dim dwResult As Integer = &H0
        Dim object1 As Integer = &H0
        Dim result As Boolean = False
        Dim new_value As Integer = &H1030A
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(add, new_value, object1, dwResult)
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
    End Sub
    ''' <summary>
    ''' Reached through id 2 and writes &amp;H1030B.
    ''' </summary>
    Private Sub RotateDown()
        Dim offset As Integer = &H0
        Dim add As Integer = &H3110
        Dim dataLen As Integer = &H4
        Dim dwResult As Integer = &H0
        Dim object1 As Integer = &H0
        Dim result As Boolean = False
        Dim new_value As Integer = &H1030B
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(add, new_value, object1, dwResult)
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
    End Sub
    ''' <summary>
    ''' Reached through id 3 and writes &amp;H1030C.
    ''' </summary>
    Private Sub RotateTiltleft()
        Dim offset As Integer = &H0
        Dim add As Integer = &H3110
        Dim dataLen As Integer = &H4
        Dim dwResult As Integer = &H0
        Dim object1 As Integer = &H0
        Dim result As Boolean = False
        Dim new_value As Integer = &H1030C
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(add, new_value, object1, dwResult)
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
    End Sub
    ''' <summary>
    ''' Reached through id 6 and writes &amp;H10302.
    ''' </summary>
    Private Sub RotateTiltRight()
        Dim offset As Integer = &H0
        Dim add As Integer = &H3110
        Dim dataLen As Integer = &H4
        Dim dwResult As Integer = &H0
        Dim object1 As Integer = &H0
        Dim result As Boolean = False
        Dim new_value As Integer = &H10302
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(add, new_value, object1, dwResult)
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
    End Sub
    ''' <summary>
    ''' Reached through id 9 and writes &amp;H10306, while IncThrottles below is id 8 with
    ''' &amp;H10305.
    ''' </summary>
    Private Sub DecThrottles()
        Dim offset As Integer = &H0
        Dim add As Integer = &H3110
        Dim dataLen As Integer = &H4
        Dim dwResult As Integer = &H0
        Dim object1 As Integer = &H0
        Dim result As Boolean = False
        Dim new_value As Integer = &H10306
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(add, new_value, object1, dwResult)
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
    End Sub
    Private Sub IncThrottles()
        Dim offset As Integer = &H0
        Dim add As Integer = &H3110
        Dim dataLen As Integer = &H4
        Dim dwResult As Integer = &H0
        Dim object1 As Integer = &H0
        Dim result As Boolean = False
        Dim new_value As Integer = &H10305
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(add, new_value, object1, dwResult)
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)

    End Sub
    ''' <summary>
    ''' Reached through id 4 and writes &amp;H10304.
    ''' </summary>
    Private Sub FlapsDn()
        Dim offset As Integer = &H0
        Dim add As Integer = &H3110
        Dim dataLen As Integer = &H4
        Dim dwResult As Integer = &H0
        Dim object1 As Integer = &H0
        Dim result As Boolean = False
        Dim new_value As Integer = &H10304
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(add, new_value, object1, dwResult)
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
    End Sub
    ''' <summary>
    ''' Reached through id 5 and writes &amp;H10303.
    ''' </summary>
    Private Sub FlapsUp()
        Dim offset As Integer = &H0
        Dim add As Integer = &H3110
        Dim dataLen As Integer = &H4
        Dim dwResult As Integer = &H0
        Dim object1 As Integer = &H0
        Dim result As Boolean = False
        Dim new_value As Integer = &H10303
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(add, new_value, object1, dwResult)
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
    End Sub
    ''' <summary>
    ''' Reached through id 7 and writes &amp;H10301.
    ''' </summary>
    Private Sub Parkingbrake()
        Dim offset As Integer = &H0
        Dim add As Integer = &H3110
        Dim dataLen As Integer = &H4
        Dim dwResult As Integer = &H0
        Dim object1 As Integer = &H0
        Dim result As Boolean = False
        Dim new_value As Integer = &H10301
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(add, new_value, object1, dwResult)
        result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
    End Sub
End Class

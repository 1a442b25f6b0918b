Imports CalleLor.FSUIPC_Structs
Imports CalleLor.FSUIPC_Structs.DWORD

Imports AvMath
Imports PeldaToities
''' <summary>
''' Writes the aircraft's payload: station count, station weights, empty weight and loaded weight.
''' </summary>
Public Class FSUIPC_Write_Payload

    Friend Sub UpdatePayloadData(ByVal stationArray() As Double, ByVal numStations As Integer, ByVal emptyWeight As Double)
        Dim payload As Double = 0
        For i As Integer = 0 To numStations - 1
            payload += stationArray(i)
        Next
        write_numPayloadStations(numStations)
        write_emptyWeight(emptyWeight)
        write_payloadStations(numStations, stationArray)
        write_actualWeight(emptyWeight + payload)
        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mResult)
        If mResult <> 0 Then FSUIPC_Err_Handler.procError(mResult, "Error found in writing payload: ")
    End Sub
    Public Sub RefreshPayloadData(ByVal stationArray() As Double, ByVal numStations As Integer, ByVal emptyWeight As Double)
        ' Writes the stations again only when the simulator's loaded weight no longer matches them.
        Dim payload As Double = 0
        For i As Integer = 0 To numStations - 1
            payload += stationArray(i)
        Next
        If Math.Abs(read_actualWeight() - (emptyWeight + payload)) > 0.5 Then UpdatePayloadData(stationArray, numStations, emptyWeight)
    End Sub
    Private Function read_actualWeight() As Double
        Dim token As Integer, weight As Double
        If FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(LOADED_WEIGHT, 8, token, mResult) AndAlso
           FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mResult) Then
            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(token, weight)
        End If
        Return weight
    End Function
    Private Sub write_actualWeight(ByVal weight As Double)
        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(LOADED_WEIGHT, weight, mToken, mResult)
    End Sub

    Private Sub write_numPayloadStations(ByVal weight As Double)
        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(STATION_COUNT, CInt(weight), mToken, mResult)
    End Sub
    Private Sub write_emptyWeight(ByVal weight As Double)
        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(EMPTY_WEIGHT, weight, mToken, mResult)
    End Sub
    Private Sub write_payloadStations(ByVal numstations As Integer, ByVal stationArray() As Double)
        ' Each station is a 48-byte entry whose first 8 bytes are its weight in pounds.
        For i As Integer = 0 To numstations - 1
            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(STATIONS + i * 48, stationArray(i), mToken, mResult)
        Next
    End Sub

    ' Offsets: payload station count, station table, loaded weight and empty weight (pounds).
    Private Const STATION_COUNT As Integer = &H13FC
    Private Const STATIONS As Integer = &H1400
    Private Const LOADED_WEIGHT As Integer = &H30C0
    Private Const EMPTY_WEIGHT As Integer = &H1330
    Private mToken, mResult As Integer
End Class

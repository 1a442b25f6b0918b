Imports CalleLor.FSUIPC_Structs
Imports CalleLor.FSUIPC_Structs.DWORD

Imports AvMath
Imports PeldaToities
''' <summary>
''' Every routine here has an empty body, so calling any of them changes nothing.
''' </summary>
Public Class FSUIPC_Write_Payload

    Friend Sub UpdatePayloadData(ByVal stationArray() As Double, ByVal numStations As Integer, ByVal emptyWeight As Double)
    End Sub
    Public Sub RefreshPayloadData(ByVal stationArray() As Double, ByVal numStations As Integer, ByVal emptyWeight As Double)
    End Sub
    ''' <summary>
    ''' With no Return statement, this function always yields 0.0.
    ''' </summary>
    Private Function read_actualWeight() As Double

    End Function
    Private Sub write_actualWeight(ByVal weight As Double)
    End Sub

    Private Sub write_numPayloadStations(ByVal weight As Double)
    End Sub
    Private Sub write_emptyWeight(ByVal weight As Double)

    End Sub
    Private Sub write_payloadStations(ByVal numstations As Integer, ByVal stationArray() As Double)


    End Sub
End Class

' Read accepts a count but acts on none, so sendData never fires.
Imports CalleLor.FSUIPC_Structs
Public Class FSUIPC_Read_Payload
    Public Event sendData(ByVal value As CalleLor.FSUIPC_Structs.Struct7)

    Friend Sub Read(ByVal _tmp As Int32)
        If _tmp > 0 Then

        End If
    End Sub
End Class

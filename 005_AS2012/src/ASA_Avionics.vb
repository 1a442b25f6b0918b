''' <summary>
''' Re-raises each base-class OffsetBroadcast through its own shadowing event, passing the same
''' three arguments unchanged.
''' </summary>
Public Class ASA_Avionics
    Shadows Event OffsetBroadcast(ByVal LSVar As Long, ByVal ASAPrms As OffsetBroadcastData, ByVal bBase2 As Boolean)

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub ASA_Avionics_OffsetBroadcast(ByVal LSVar As Long, ByVal ASAPrms As OffsetBroadcastData, ByVal bBase2 As Boolean) Handles MyBase.OffsetBroadcast
        RaiseEvent OffsetBroadcast(LSVar, ASAPrms, bBase2)
    End Sub
End Class

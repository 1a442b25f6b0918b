''' <summary>
''' Clicking HiFiButton1 calls Close on this instance, dismissing it.
''' </summary>
Public Class Welcome

    Private Sub HiFiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HiFiButton1.Click
        Close()
    End Sub
End Class

''' <summary>
''' Callers set the three public fields; a timer started on load copies them into the caption and
''' labels.
''' </summary>
Public Class MapPopUp_Dialog
    Public IDString As String = Nothing
    Public METARString As String = Nothing
    Public DecodedString As String = Nothing

    Private Sub MapPopUp_Dialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Runs only when the caption differs from IDString, so changing the other two fields under
        ' the same ID shows nothing.
        If Not Text = IDString Then
            Me.Text = IDString
            Me.Label_Name.Text = IDString
            Label_METAR.Text = METARString
            Label_Decoded.Text = DecodedString
            If Me.Visible Then Me.Update()
        End If
    End Sub
End Class

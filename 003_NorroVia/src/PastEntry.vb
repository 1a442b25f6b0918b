Public Class PastEntry

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        'purge the old license
        TextBox1.Text = Nothing

        canceled = True
        Me.Close()
    End Sub


    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        'don't purge the old license (forward it)
        canceled = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' Callers read this after the dialog closes; True means TextBox1 was cleared.
    ''' </summary>
    Public canceled As Boolean = False

    ''' <summary>
    ''' The box that holds the previous licence key.
    ''' </summary>
    Public Function GetNameBox() As TextBox
        Return TextBox1
    End Function
End Class

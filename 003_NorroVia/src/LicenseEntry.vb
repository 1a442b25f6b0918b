' The licence key dialog that Verify and Perform_Online_Activation show in a loop: after it closes
' they read ThisKey, test it, and show it again with a message in Label1 until the key is good or
' Cancel is set.
Public Class LicenseEntry

    ''' <summary>
    ''' True once the user cancels: the Cancel button, or closing the window any other way than OK.
    ''' </summary>
    Public Cancel As Boolean = False

    ''' <summary>
    ''' The key typed in the box, read after the dialog closes; Nothing after a cancel.
    ''' </summary>
    Public ThisKey As String = Nothing

    Private _accepted As Boolean = False

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ThisKey = KeyTextBox.Text.Trim()
        _accepted = True
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    Private Sub LicenseEntry_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        _accepted = False
        KeyTextBox.Focus()
    End Sub

    Private Sub LicenseEntry_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not _accepted Then
            Cancel = True
            ThisKey = Nothing
        End If
    End Sub

End Class

''' <summary>
''' Debug window whose buttons call mConnect to switch between theme, custom and global modes. It
''' loads a preset string into TextBox1 and passes TextBox1's text to SendDebugStringtoFS. The
''' number sent with it comes from TextBox2 through Val, so "12abc" sends 12 and non-numeric text
''' sends 0. One button resumes dlw and then closes the form.
''' </summary>
Public Class DebugForm
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        mConnect.SetModeTheme(String.Empty)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TextBox1.Text = g.av(1018873173)


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim strtext As String = TextBox1.Text
        mConnect.SendDebugStringtoFS(strtext, CInt(Val(TextBox2.Text)))
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        mConnect.SetModeCustom()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        mConnect.SetModeGlobal()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        dlw.Resume()
        Me.Close()
    End Sub
End Class

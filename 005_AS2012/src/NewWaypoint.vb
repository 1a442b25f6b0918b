Public Class NewWaypoint
    ''' <summary>
    ''' Stays Nothing after Cancel.
    ''' </summary>
    Public mID As String = Nothing

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        If Not mID Is Nothing Then
            txt_ID.Text = mID
        End If
        
    End Sub



    Private Sub btn_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ok.Click
        ' Trimmed length must be 2 or more or the dialog stays open; mID keeps the untrimmed text.
        If txt_ID.Text.Trim.Length > 1 Then
            mID = txt_ID.Text
            Me.Close()
        End If

 
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub
End Class

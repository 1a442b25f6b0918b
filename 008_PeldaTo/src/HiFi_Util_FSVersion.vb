Public Class HiFi_Util_FSVersion
    Public Enum eResult
        OK
        Cancel
    End Enum
    Private mSelectedFSVersion As String
    Private mAutoScaleSize As Single = 1.0F
    Public Sub New(autoScaleSize As Single)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        mAutoScaleSize = autoScaleSize
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Holds Nothing until PopFSVersionCombo has filled the list.
    ''' </summary>
    Public ReadOnly Property FsVersion As String
        Get
            Return mSelectedFSVersion
        End Get
    End Property
    Public Sub PopFSVersionCombo(fsVersionArray() As String)
        If Not (fsVersionArray Is Nothing) AndAlso fsVersionArray.Length > 0 Then
            For arrayIndex As Integer = 0 To fsVersionArray.Length - 1
                VersionCombo.Items.Add(fsVersionArray(arrayIndex))
            Next
            ' Setting the index raises SelectedIndexChanged, which stores the first entry as the
            ' result. An empty array takes the default list below instead.
            VersionCombo.SelectedIndex = 0
        Else
            VersionCombo.Items.Add("FS2002")
            VersionCombo.Items.Add("FS2004")
            VersionCombo.SelectedIndex = 0
        End If
    End Sub
    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub
    Private Sub VersionCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles VersionCombo.SelectedIndexChanged
        ' Runs for every selection change, including the first one set in PopFSVersionCombo.
        mSelectedFSVersion = CType(VersionCombo.Items.Item(VersionCombo.SelectedIndex), String)
    End Sub
    Private Sub OkButton_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OkButton.KeyUp
        If e.KeyCode = Keys.Enter Then
            OkButton_Click(sender, e)
        End If
    End Sub
    Private Sub VersionCombo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles VersionCombo.KeyUp
        If e.KeyCode = Keys.Enter Then
            OkButton_Click(sender, e)
        End If
    End Sub

End Class

' Records the user's install choice in a dialog, leaving it in mInstallType for the caller to read
' after the form closes.
Option Strict On
Option Explicit On

Public Class PostPlanQuestion

    Public Enum InstallTypes
        AS2012
        Snapshot
        None
    End Enum

    ''' <summary>
    ''' Keeps its AS2012 default unless a button handler overwrites it.
    ''' </summary>
    Public mInstallType As InstallTypes = InstallTypes.AS2012

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        mInstallType = InstallTypes.None
        Me.Close()
    End Sub

    Private Sub btn_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ok.Click
        If RadioButton1.Checked Then
            mInstallType = InstallTypes.AS2012
        Else
            mInstallType = InstallTypes.Snapshot
        End If
        Me.Close()
    End Sub
End Class

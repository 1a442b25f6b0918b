''' <summary>
''' Asks which installed simulator to use when both are found (or the choice is asked for at every
''' start): sets ASA_Data.SimSelection, 0 for FSX, 1 for Prepar3D, and whether to ask again.
''' </summary>
Public Class FSXOrP3D
    Inherits Form

    Friend WithEvents opt_FSX As New RadioButton With {.Text = "Microsoft Flight Simulator X", .Location = New Point(20, 40), .AutoSize = True}
    Friend WithEvents opt_P3D As New RadioButton With {.Text = "Lockheed Martin Prepar3D", .Location = New Point(20, 65), .AutoSize = True}
    Friend WithEvents chk_AskAtStartup As New CheckBox With {.Text = "Ask at every start", .Location = New Point(20, 100), .AutoSize = True}
    ''' <summary>
    ''' Because its DialogResult is OK, pressing this button closes the dialog when it is shown
    ''' modally; the Click handler below still runs and saves the choice.
    ''' </summary>
    Friend WithEvents btn_OK As New Button With {.Text = "OK", .Location = New Point(200, 130), .DialogResult = DialogResult.OK}

    Public Sub New()
        Text = "Select Simulator"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(290, 170)
        Controls.Add(New Label With {.Text = "Both simulators are installed. Use:", .Location = New Point(20, 12), .AutoSize = True})
        Controls.AddRange(New Control() {opt_FSX, opt_P3D, chk_AskAtStartup, btn_OK})
        ' Lets the Enter key press OK.
        AcceptButton = btn_OK
        ' Any SimSelection other than 0 preselects Prepar3D, so exactly one option starts checked.
        opt_FSX.Checked = (ASA_Data.SimSelection = 0)
        opt_P3D.Checked = (ASA_Data.SimSelection <> 0)
        chk_AskAtStartup.Checked = ASA_Data.ShowSimSelectionAtStartup
    End Sub

    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_OK.Click
        ' Stores 1 when Prepar3D is checked and 0 otherwise.
        ASA_Data.SimSelection = If(opt_P3D.Checked, 1, 0)
        ASA_Data.ShowSimSelectionAtStartup = chk_AskAtStartup.Checked
        Close()
    End Sub
End Class

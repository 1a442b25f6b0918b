''' <summary>
''' Lets the user choose a panels options profile: Continue either keeps panels.cfg or copies one of
''' three stored variants over it under ASA_Data.ASAAppData, then closes the form. The checkbox
''' mirrors ASA_Data.HideOptionsProfileAtStartup, read on load and written back on each change.
''' </summary>
Public Class OptionProfile

    Private Sub OptionProfile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        chk_dontshowagain.Checked = ASA_Data.HideOptionsProfileAtStartup

    End Sub

    ''' <summary>
    ''' Despite its name, this handler only writes the checkbox state to the shared startup flag,
    ''' and does so on every toggle without waiting for Continue.
    ''' </summary>
    Private Sub OnWeightChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_dontshowagain.CheckedChanged

        ASA_Data.HideOptionsProfileAtStartup = chk_dontshowagain.Checked


    End Sub

    Private Sub OnContinue(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_continue.Click
        ' Keeping closes without touching panels.cfg, but there is no Exit Sub here, so the later
        ' checks still run.
        If radio_keep.Checked = True Then
            Me.Close()
        End If

        If radio_high_alt.Checked = True Then

            Dim P3Dremplacer As String = ASA_Data.ASAAppData & "Options_Profiles\panels.cfg_HAK"
            Dim P3Dremplace As String = ASA_Data.ASAAppData & "Options_Profiles\panels.cfg"
            ' FileCopy overwrites panels.cfg; if it throws, Me.Close is never reached and the form
            ' stays open.
            FileCopy(P3Dremplacer, P3Dremplace)

            Me.Close()

            Exit Sub
        End If

        If radio_low_alt.Checked = True Then

            Dim P3Dremplacer As String = ASA_Data.ASAAppData & "Options_Profiles\panels.cfg_LAS"
            Dim P3Dremplace As String = ASA_Data.ASAAppData & "Options_Profiles\panels.cfg"
            FileCopy(P3Dremplacer, P3Dremplace)
            Me.Close()
            Exit Sub

        End If

        If radio_standard.Checked = True Then

            Dim P3Dremplacer As String = ASA_Data.ASAAppData & "Options_Profiles\panels.cfg_STD"
            Dim P3Dremplace As String = ASA_Data.ASAAppData & "Options_Profiles\panels.cfg"
            FileCopy(P3Dremplacer, P3Dremplace)
            Me.Close()
            Exit Sub

        End If


    End Sub

End Class

Option Explicit On

Imports AS2012.ASA_Data

Partial Public Class Options_Control
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Selects the current FS version in the version list on the form.
    ''' </summary>
    Public Sub GetFSVersion()

        Dim i As Integer

        ' bLoading stays True until after ShowPanels, because assigning SelectedIndex raises
        ' SelectedIndexChanged and this selection comes from code rather than from the user.
        bLoading = True

        ' With an empty list the bounds are 0 To -1, so the loop body never runs and the current
        ' selection is left unchanged.
        For i = 0 To (cbo_FSVersion.Items.Count - 1)
            ' The first item equal to fsVersion wins, and later duplicates are never reached. If
            ' no item matches, SelectedIndex keeps whatever value it had before.
            If fsVersion = cbo_FSVersion.Items(i) Then
                cbo_FSVersion.SelectedIndex = i
                Exit For
            End If
        Next i

        ' ShowPanels runs whether or not a match was found, and it still runs with bLoading set.
        ShowPanels()
        bLoading = False

    End Sub


End Class

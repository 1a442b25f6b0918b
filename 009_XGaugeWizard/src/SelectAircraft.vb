''' <summary>
''' Fills a checklist with the aircraft and scenery entries found under the folder named by
''' GlobalState.Label, and lets the user tick all or none of them. On load it scans two folder
''' levels. A top-level folder under Aircraft or Scenery is listed once for each subfolder that has
''' a name starting with MODEL in any case and holds a model.cfg file. OK only closes the form, and
''' the ticks stay in CheckedListBox1.
''' </summary>
Public Class SelectAircraft

    Private Sub SelectAircraft_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Clearing first keeps a second load from adding the same entries twice.
        CheckedListBox1.Items.Clear()
        Dim sDir As String = GlobalState.Label & "\Aircraft"
        ' Dir returns an empty string when the folder is missing, so a missing Aircraft folder
        ' just skips this section.
        If Dir(sDir, FileAttribute.Directory) <> String.Empty Then
            Dim Folder As New System.IO.DirectoryInfo(sDir)
            Dim AircraftFolder As System.IO.DirectoryInfo = Nothing
            For Each AircraftFolder In Folder.GetDirectories
                Dim SubFolder As System.IO.DirectoryInfo = Nothing
                For Each SubFolder In AircraftFolder.GetDirectories
                    ' An error on one subfolder is swallowed, so the scan goes on with the next
                    ' one.
                    Try
                        ' UCase makes the prefix match case-insensitive, so both "Model" and
                        ' "MODEL" folders count.
                        If (UCase(SubFolder.Name)).StartsWith("MODEL") Then
                            If Dir(SubFolder.FullName & "\model.cfg") <> String.Empty Then
                                Dim s As String = "[Aircraft] " & AircraftFolder.Name
                                If SubFolder.Name.Length > 5 Then
                                    ' The text after the separator that follows MODEL becomes the
                                    ' variant, so "Model.Jet" gives "<Jet>". A six-character name
                                    ' gives "<>".
                                    s &= " <" & SubFolder.Name.Substring(6) & ">"
                                End If
                                CheckedListBox1.Items.Add(s)
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Next
            Folder = Nothing
        End If

        'Scenery
        sDir = GlobalState.Label & "\Scenery"
        If Dir(sDir, FileAttribute.Directory) <> String.Empty Then
            Dim Folder As New System.IO.DirectoryInfo(sDir)
            Dim SceneryFolder As System.IO.DirectoryInfo = Nothing
            For Each SceneryFolder In Folder.GetDirectories
                Dim SubFolder As System.IO.DirectoryInfo = Nothing
                For Each SubFolder In SceneryFolder.GetDirectories
                    Try
                        If (UCase(SubFolder.Name)).StartsWith("MODEL") Then
                            If Dir(SubFolder.FullName & "\model.cfg") <> String.Empty Then
                                ' Scenery entries have no variant suffix, so a scenery folder with
                                ' several matching subfolders is listed several times with the
                                ' same text.
                                Dim s As String = "[Scenery] " & SceneryFolder.Name
                                CheckedListBox1.Items.Add(s)
                            End If

                        End If
                    Catch ex As Exception
                    End Try
                Next
            Next
            Folder = Nothing
        End If

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Me.Close()
    End Sub

    Private Sub HiFiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HiFiButton1.Click
        ' When the list is empty, the loop runs zero times.
        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub HiFiButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HiFiButton2.Click
        For i As Integer = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, False)
        Next
    End Sub
End Class

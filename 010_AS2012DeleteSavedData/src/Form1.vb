' Backs up and then deletes saved data. On load it measures the screen DPI, then copies the
' top-level files of seven subfolders under the local app-data folder into an SBF_DataBackup
' folder inside the folder returned by PathHelper.GetUserFolder. Clicking Button1 deletes the
' settings database files, then removes the folders chosen by the checkboxes, shows a "Finished"
' dialog and closes the form. dpiScale is shared state: Load sets it, and every ProgressForm and
' PathHelper call receives it. Errors in either stage are caught and shown in a message box, and a
' failed delete makes the form visible again instead of closing it.
Imports System.IO

Public Class Form1

    ''' <summary>
    ''' Stays 1.0 until Form1_Load measures the DPI, so anything that uses it earlier gets an
    ''' unscaled value.
    ''' </summary>
    Dim dpiScale As Single = 1.0!

    ''' <summary>
    ''' The path is resolved again on every call, and both the backup targets and the SavedData
    ''' deletion are built from it.
    ''' </summary>
    Private Function GetDataFolder() As String

        Return PathHelper.GetUserFolder(dpiScale, False)

    End Function

    ''' <summary>
    ''' Only files directly in the source are copied, not subfolders. The True argument overwrites
    ''' same-named files, so a rerun replaces earlier backup copies.
    ''' </summary>
    Private Sub CopyFolderFiles(ByVal sourceFolder As String, ByVal targetFolder As String)

        ' The source folder must already exist. Otherwise nothing is copied and no error is raised.
        If Directory.Exists(sourceFolder) Then
            ' Also creates any missing parent folders, such as SBF_DataBackup itself, and does
            ' nothing if the target already exists.
            Directory.CreateDirectory(targetFolder)
            Dim folder As New DirectoryInfo(sourceFolder)
            Dim fileItem As IO.FileInfo
            For Each fileItem In folder.GetFiles
                System.IO.File.Copy(fileItem.FullName, targetFolder & "\" & fileItem.Name, True)
            Next
        End If

    End Sub

    ''' <summary>
    ''' If the app-data folder is missing, nothing is shown or copied. Each missing subfolder is
    ''' skipped silently by CopyFolderFiles.
    ''' </summary>
    Private Sub BackupData()

        ' Where are the appdata files we want to back up?
        Dim dataFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\HiFiSim\Avatar Schema 2012"

        If Directory.Exists(dataFolder) Then


            Dim frm As New ProgressForm(dpiScale)
            frm.SetTitle("Please wait...")
            frm.SetMSGText("Creating a backup first")
            frm.SetStyle(ProgressForm.ProgressStyle.Marquee)
            frm.SetStyle(ProgressForm.ProgressIcon.Busy)
            ' The window is modeless and the copies run on the UI thread, so the Refresh calls
            ' between copies are what repaint it.
            frm.Show()
            frm.Refresh()
            Try

                ' How about some data first
                CopyFolderFiles(dataFolder & "\Snapshots", GetDataFolder() & "\SBF_DataBackup\Snapshots")
                frm.Refresh()
                CopyFolderFiles(dataFolder & "\Backups", GetDataFolder() & "\SBF_DataBackup\Backups")
                frm.Refresh()
                CopyFolderFiles(dataFolder & "\GroupLayouts", GetDataFolder() & "\SBF_DataBackup\GroupLayouts")
                frm.Refresh()
                CopyFolderFiles(dataFolder & "\SavedData", GetDataFolder() & "\SBF_DataBackup\SavedData")
                frm.Refresh()
                CopyFolderFiles(dataFolder & "\TextureEditor", GetDataFolder() & "\SBF_DataBackup\TextureEditor")
                frm.Refresh()
                CopyFolderFiles(dataFolder & "\Wardrobe", GetDataFolder() & "\SBF_DataBackup\Wardrobe")
                frm.Refresh()
                CopyFolderFiles(dataFolder & "\DeviceSetups", GetDataFolder() & "\SBF_DataBackup\DeviceSetups")
                frm.Refresh()
            Finally
                frm.Close()
                frm.Dispose()
                frm = Nothing
            End Try

        End If

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim screenGraphics As System.Drawing.Graphics = Button1.CreateGraphics
        ' For example, 144 DPI gives 1.5 and 96 DPI gives 1.0.
        dpiScale = screenGraphics.DpiX / 96.0!
        screenGraphics.Dispose()

        Try
            ' A failed backup only shows a message, and the form stays open, so Button1 can still
            ' be clicked.
            BackupData()
        Catch ex As Exception
            MsgBox("Sorry, there was an error attempting to back up your files." & vbCrLf & vbCrLf & _
                   "No changes have been made.", MsgBoxStyle.OkOnly)
        End Try

    End Sub

    ''' <summary>
    ''' With onlyIfEmpty, the folder is removed only when it has no files and no subfolders.
    ''' Otherwise the whole tree is removed recursively. A missing folder is ignored.
    ''' </summary>
    Private Sub DeleteFolder(ByVal folderPath As String, ByVal onlyIfEmpty As Boolean)

        If Directory.Exists(folderPath) Then
            If onlyIfEmpty Then
                Dim folder As New DirectoryInfo(folderPath)
                If folder.GetDirectories.Length < 1 Then
                    If folder.GetFiles.Length < 1 Then
                        Directory.Delete(folderPath)
                    End If
                End If
            Else
                Directory.Delete(folderPath, True)
            End If
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim progress As ProgressForm = Nothing
        Try
            ' The form is shown again only in the Catch path. On success it is closed at the end
            ' instead.
            Me.Visible = False
            progress = New ProgressForm(dpiScale)
            progress.SetTitle("Please wait...")
            progress.SetMSGText("Creating a backup first")
            progress.SetStyle(ProgressForm.ProgressStyle.Marquee)
            progress.SetStyle(ProgressForm.ProgressIcon.Busy)
            progress.Show()
            progress.Refresh()

            Dim settingsFolder As String = PathHelper.GetSettingsFolder(dpiScale, False)
            ' Makes the file-name concatenations below correct whether or not the returned path
            ' ends in a backslash.
            If Not settingsFolder.EndsWith("\") Then settingsFolder &= "\"

            ' The database file and its -journal, -shm and -wal companions are deleted whatever
            ' the checkboxes say.
            If IO.File.Exists(settingsFolder & "AS2012_Build.SettingsDB") Then IO.File.Delete(settingsFolder & "AS2012_Build.SettingsDB")
            If IO.File.Exists(settingsFolder & "AS2012_Build.SettingsDB-journal") Then IO.File.Delete(settingsFolder & "AS2012_Build.SettingsDB-journal")
            If IO.File.Exists(settingsFolder & "AS2012_Build.SettingsDB-shm") Then IO.File.Delete(settingsFolder & "AS2012_Build.SettingsDB-shm")
            If IO.File.Exists(settingsFolder & "AS2012_Build.SettingsDB-wal") Then IO.File.Delete(settingsFolder & "AS2012_Build.SettingsDB-wal")

            ' check if we want to include Recolours
            If chk_DelRecolors.Checked = True Then

                ' ///////////////////////////////////////////////////////////////////////////////////////
                ' /*
                ' * NEW - check if we want to include recolours.
                ' * need to find out where AS2012 is installed so we know where to look
                ' */
                ' ///////////////////////////////////////////////////////////////////////////////////////

                Dim recolourFolder As String = Application.StartupPath & "\Avatars\Recolours"

                If Directory.Exists(recolourFolder) Then
                    DeleteFolder(recolourFolder, False)
                End If

            End If

            ' The snapshots option removes the SavedData subfolder of the user data folder, with
            ' everything inside it.
            If chk_DelSnapshots.Checked And Directory.Exists(GetDataFolder() & "\SavedData") Then
                DeleteFolder(GetDataFolder() & "\SavedData", False)
            End If

            progress.Refresh()

            ' check if we want to clear the appdata
            If chk_DelBackups.Checked = True Then
                progress.Refresh()
                ' The Backups subfolder is removed first. The parent folder is removed only if
                ' nothing else is left in it, so its other subfolders survive.
                DeleteFolder(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\HiFiSim\Avatar Schema 2012\Backups", False)
                progress.Refresh()
                DeleteFolder(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\HiFiSim\Avatar Schema 2012", True)
                progress.Refresh()
            End If

            If chk_DelSavedData.Checked = True Then
                progress.Refresh()
                ' The same two steps as the backups option, but under the roaming ApplicationData
                ' folder instead of LocalApplicationData.
                DeleteFolder(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\HiFiSim\Avatar Schema 2012\Backups", False)
                progress.Refresh()
                DeleteFolder(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\HiFiSim\Avatar Schema 2012", True)
                progress.Refresh()
            End If

            progress.Refresh()

            ' The progress window is closed before the modal "Finished" dialog opens. ShowDialog
            ' blocks until the user dismisses that dialog.
            progress.Close()
            progress.Dispose()

            progress = New ProgressForm(dpiScale)
            progress.SetTitle("Finished")
            progress.SetMSGText("Finished removing saved data")
            progress.SetStyle(ProgressForm.ProgressStyle.None)
            progress.SetStyle(ProgressForm.ProgressIcon.None)
            progress.ShowDialog()
            progress.Close()
            progress.Dispose()

        Catch ex As Exception
            MsgBox("There was an error attempting to delete your data, sorry!" & vbCrLf & vbCrLf & _
                   "No changes have been made, you can rerun the program and try again", MsgBoxStyle.OkOnly)
            ' progress is Nothing if the failure came before it was created. It is already
            ' disposed if the failure came after the first window was disposed.
            If Not progress Is Nothing Then
                If Not progress.IsDisposed Then
                    progress.Close()
                End If
            End If
            Me.Visible = True
            Exit Sub
        End Try

        ' Reached only when every step succeeded.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes the form without deleting anything.
    ''' </summary>
    Private Sub HiFiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HiFiButton1.Click

        Me.Close()

    End Sub


End Class

Imports System.IO
Imports System.Reflection

' Runs Form1's own load and delete code on data folders made under a temp folder
' (XDG_DATA_HOME / XDG_CONFIG_HOME are Mono's LocalApplicationData / ApplicationData).
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' A fresh GUID-named root per test instance keeps repeated or overlapping runs apart, and
    ''' Dispose deletes the whole tree, so nothing made here outlives the test.
    ''' </summary>
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), "as2012del_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly localData As String
    Private ReadOnly settings As String
    ''' <summary>
    ''' These initialisers run before the constructor redirects the variables, so they hold the
    ''' caller's values; Dispose writes them back, and a Nothing value removes the variable again.
    ''' </summary>
    Private ReadOnly oldData As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
    Private ReadOnly oldConfig As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")

    Public Sub New()
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(root, "local"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(root, "roaming"))
        ' The tests make and check files under these two paths, so they must stay in step with the
        ' folders Form1 looks for under the redirected roots.
        localData = Path.Combine(root, "local", "HiFiSim", "Avatar Schema 2012")
        settings = Path.Combine(root, "roaming", "HiFiSim", "Avatar Schema 2012")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", oldData)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldConfig)
        If Directory.Exists(root) Then Directory.Delete(root, True)
    End Sub

    Private Shared Sub MakeFile(ByVal folder As String, ByVal name As String)
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, name), name)
    End Sub

    ''' <summary>
    ''' Form1's check boxes are reached through the private instance field named with a leading
    ''' underscore; if no such field exists, GetValue fails on Nothing and the test errors.
    ''' </summary>
    Private Shared Sub Tick(ByVal frm As Form, ByVal box As String)
        CType(frm.GetType().GetField("_" & box, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), CheckBox).Checked = True
    End Sub

    <Fact>
    Public Sub DeleteWithSnapshotsTickedRemovesSavedDataAndSettingsOnly()
        ' SavedData and both settings database files are expected to go, while the two Backups
        ' folders are expected to survive the delete.
        MakeFile(Path.Combine(localData, "SavedData"), "outfit.dat")
        MakeFile(Path.Combine(localData, "Backups"), "history.bak")
        MakeFile(Path.Combine(settings, "Backups"), "undo.bak")
        MakeFile(settings, "AS2012_Build.SettingsDB")
        MakeFile(settings, "AS2012_Build.SettingsDB-journal")

        Using frm As New Form1()
            Tick(frm, "chk_DelSnapshots")
            ' The "Finished" message is modal: close it (and any error box) from a timer.
            Using closer As New Timer With {.Interval = 300}
                ' ToList takes a copy first, because closing a form changes Application.OpenForms
                ' while it is being walked.
                AddHandler closer.Tick, Sub()
                                            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                                ' Form1 is left open so the Using block, not the
                                                ' timer, disposes it.
                                                If Not TypeOf f Is Form1 Then f.Close()
                                            Next
                                        End Sub
                closer.Start()
                ' PerformClick runs the handler on this thread, and the handler blocks in the
                ' modal message until the timer closes it. Single throws unless exactly one direct
                ' child of the form has the text "Delete".
                CType(frm.Controls.Cast(Of Control)().Single(Function(c) c.Text = "Delete"), IButtonControl).PerformClick()
            End Using
        End Using

        Assert.False(Directory.Exists(Path.Combine(localData, "SavedData")))
        Assert.False(File.Exists(Path.Combine(settings, "AS2012_Build.SettingsDB")))
        Assert.False(File.Exists(Path.Combine(settings, "AS2012_Build.SettingsDB-journal")))
        Assert.True(File.Exists(Path.Combine(localData, "Backups", "history.bak")))
        Assert.True(File.Exists(Path.Combine(settings, "Backups", "undo.bak")))
    End Sub

    <Fact>
    Public Sub LoadBacksUpTheFilesItFinds()
        MakeFile(Path.Combine(localData, "Snapshots"), "snap1.png")
        MakeFile(Path.Combine(localData, "Wardrobe"), "coat.xml")
        Directory.CreateDirectory(Path.Combine(localData, "SBF_DataBackup", "Snapshots"))
        Directory.CreateDirectory(Path.Combine(localData, "SBF_DataBackup", "Wardrobe"))

        Using frm As New Form1()
            ' Show raises Load, which runs the backup; Close ends the form before the copies are
            ' checked.
            frm.Show()
            frm.Close()
        End Using

        ' MakeFile writes each file's name as its content, so matching text shows the backup is a
        ' copy of the file made above.
        Assert.Equal("snap1.png", File.ReadAllText(Path.Combine(localData, "SBF_DataBackup", "Snapshots", "snap1.png")))
        Assert.Equal("coat.xml", File.ReadAllText(Path.Combine(localData, "SBF_DataBackup", "Wardrobe", "coat.xml")))
    End Sub

    <Fact>
    Public Sub LoadBacksUpOnTheFirstRunToo()
        ' No backup folder is made beforehand here, so the assertion shows that Load creates it.
        MakeFile(Path.Combine(localData, "SavedData"), "outfit.dat")

        Using frm As New Form1()
            frm.Show()
            frm.Close()
        End Using

        Assert.Equal("outfit.dat", File.ReadAllText(Path.Combine(localData, "SBF_DataBackup", "SavedData", "outfit.dat")))
    End Sub

End Class

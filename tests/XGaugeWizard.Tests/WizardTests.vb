Imports System.IO
Imports System.Threading
Imports Microsoft.Win32
Imports XGaugeWizard

' The wizard walked through its own buttons on a simulator folder made for each test. The folder is
' found through the saved-path registry values (Mono keeps them under ~/.mono/registry); run under
' MONO_IOMAP=all, as the program is, since the code joins paths with "\".
Public Class WizardTests

    ''' <summary>
    ''' The HKEY_CURRENT_USER subkey holding the saved-path values that SimFolder sets, such as
    ''' SAFSX and SAFSXAD.
    ''' </summary>
    Private Const SavedKey As String = "Software\Microsoft\Microsoft Games\Flight Simulator\AutoSave\Playback\Flight Simulator Files"

    ''' <summary>
    ''' Fetches the program's own string for an id, so paths and expected texts match exactly what
    ''' the wizard builds and shows.
    ''' </summary>
    Private Shared Function Tok(ByVal id As Integer) As String
        Return StringDecryptor.DecodeString(id)
    End Function

    ''' <summary>
    ''' Builds a simulator and app-data tree under the temp folder and points the registry values at
    ''' it. Dispose puts back every registry value it changed, removes keys it created, and deletes
    ''' the tree and any gauge files it added.
    ''' </summary>
    Private Class SimFolder
        Implements IDisposable
        Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "xgw" & Guid.NewGuid().ToString("N"))
        Public ReadOnly Sim As String = Path.Combine(Root, "sim")
        Public ReadOnly AppData As String = Path.Combine(Root, "appdata")
        Public ReadOnly Config As String = Path.Combine(Sim, Tok(1256016082) & Tok(1256015878))
        ''' <summary>
        ''' Maps "key|name" to the value found before the first change, or Nothing if there was
        ''' none, so Dispose can put it back or delete it.
        ''' </summary>
        Private ReadOnly saved As New Dictionary(Of String, Object)
        Private ReadOnly shipped As New List(Of String)
        ''' <summary>
        ''' Keys that did not exist before SetReg, removed as a whole in Dispose.
        ''' </summary>
        Private ReadOnly madeKeys As New List(Of String)

        Public Sub New()
            ' The gauge files ship where the code looks for them, Application.StartupPath & token;
            ' under a test runner that is the runner's folder, so blank ones are put there for the test.
            For Each id In {1256016273, 1256016359, 1256016146}
                ' The path is StartupPath with the token appended directly, as the program builds
                ' it. Only files created here go into shipped, so gauge files already there are
                ' not deleted.
                Dim f As String = Application.StartupPath & Tok(id)
                If Not File.Exists(f) Then File.WriteAllText(f, String.Empty) : shipped.Add(f)
            Next
            Directory.CreateDirectory(Path.Combine(Sim, Tok(1256016082)))
            Directory.CreateDirectory(AppData)
            ' This content is checked by the install test to be unchanged afterwards.
            File.WriteAllText(Config, "cfg" & vbLf)
            SetReg("SAFSX", Sim)
            SetReg("SAFSXAD", AppData)
        End Sub

        Public Sub SetReg(ByVal name As String, ByVal value As String, Optional ByVal key As String = SavedKey)
            ' The key is checked before SetValue because Registry.SetValue creates a missing key,
            ' and the test must know to remove it again.
            Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(key)
                If k Is Nothing Then madeKeys.Add(key)
            End Using
            ' Only the first original value per key and name is kept, so a second SetReg on the
            ' same value does not replace the original with a test value.
            If Not saved.ContainsKey(key & "|" & name) Then saved(key & "|" & name) = Registry.GetValue("HKEY_CURRENT_USER\" & key, name, Nothing)
            Registry.SetValue("HKEY_CURRENT_USER\" & key, name, value)
        End Sub

        ' A panel folder and the panel file the scan finds for it (the folder's path & the file token).
        Public Function Panel(ByVal aircraft As String, ByVal lineCount As Integer, Optional ByVal lastLine As String = Nothing) As String
            ' The panel folder is Sim, the first token's folder, the aircraft, then "panel". The
            ' panel file path is that folder with the file token appended.
            Dim dir As String = Path.Combine(Sim, Tok(1256016082), aircraft, "panel")
            Directory.CreateDirectory(dir)
            Dim lines As New List(Of String)
            For i As Integer = 1 To lineCount : lines.Add("line " & i) : Next
            If lastLine IsNot Nothing Then lines(lines.Count - 1) = lastLine
            File.WriteAllLines(dir & Tok(1256014538), lines)
            Return dir & Tok(1256014538)
        End Function

        Public Shared Function BackupOf(ByVal panelFile As String) As String
            ' Drops the last three characters of the panel file path and appends the backup token.
            Return panelFile.Substring(0, panelFile.Length - 3) & Tok(1256015739)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            For Each kv In saved
                ' The stored key splits back into registry key and value name at the "|", which
                ' neither part contains.
                Dim parts() As String = kv.Key.Split("|"c)
                ' A value that was absent before the test is deleted. DeleteValue with False does
                ' not throw if it is already gone.
                If kv.Value Is Nothing Then
                    Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(parts(0), True)
                        If k IsNot Nothing Then k.DeleteValue(parts(1), False)
                    End Using
                Else
                    Registry.SetValue("HKEY_CURRENT_USER\" & parts(0), parts(1), kv.Value)
                End If
            Next
            ' Created keys are removed after the values are restored. DeleteSubKeyTree with False
            ' tolerates a key that no longer exists.
            madeKeys.ForEach(Sub(k) Registry.CurrentUser.DeleteSubKeyTree(k, False))
            Directory.Delete(Root, True)
            shipped.ForEach(Sub(f) File.Delete(f))
        End Sub
    End Class

    ' Forms run on their own STA thread, as in the program.
    Private Shared Sub RunSta(ByVal body As Action)
        ' An exception on the STA thread would not reach the test runner, so it is caught here and
        ' rethrown on the test's thread with its full text, stack included.
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        ' Waits up to 60 seconds. A wizard stuck on an unanswered dialog fails with this message
        ' rather than hanging the run.
        Assert.True(t.Join(60000), "the wizard did not finish")
        If failure IsNot Nothing Then Throw New Exception(failure.ToString())
    End Sub

    ' Acts once on each modal dialog of type T that opens while the returned timer runs.
    Private Shared Function OnDialog(Of T As Form)(ByVal act As Action(Of T)) As Windows.Forms.Timer
        ' seen makes act run once for each form instance, even though the timer keeps ticking
        ' every 50 ms while that form stays open.
        Dim seen As New List(Of Form)
        Dim timer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If TypeOf f Is T AndAlso f.Visible AndAlso Not seen.Contains(f) Then
                                           seen.Add(f)
                                           act(CType(f, T))
                                       End If
                                   Next
                               End Sub
        ' The caller owns the timer and must dispose it to stop it. Its ticks need this thread's
        ' message loop to run, as it does during DoEvents, ShowDialog or a modal dialog.
        timer.Start()
        Return timer
    End Function

    ' Form1 asks FSX or Prepar3D first; Continue keeps the choice the dialog shows.
    Private Shared Function NewWizard(Optional ByVal show As Boolean = True) As Form1
        ' The timer lives only while the wizard is built and shown, so later FSXOrP3D dialogs are
        ' not answered automatically.
        Using timer = OnDialog(Of FSXOrP3D)(Sub(f) f.btn_continue.PerformClick())
            Dim w As New Form1()
            If show Then w.Show()
            ' Processes pending messages so the first screen and any dialog opened by showing the
            ' wizard are handled before the test continues.
            Application.DoEvents()
            Return w
        End Using
    End Function

    Private Shared Sub NextScreens(ByVal w As Form1, ByVal count As Integer)
        ' Each click is expected to advance one screen. The tests count screens from the first
        ' one, for example six clicks to the result.
        For i As Integer = 1 To count : w.NextButton.PerformClick() : Next
    End Sub

    <Fact>
    Public Sub PickingPrepar3DUsesThePrepar3DFolder()
        RunSta(Sub()
                   Using s As New SimFolder
                       Dim p3d As String = Path.Combine(s.Root, "Prepar3D")
                       Directory.CreateDirectory(p3d)
                       ' SAPX and SAPPDATA point the Prepar3D folder and app data at this test's
                       ' tree, so a Prepar3D choice is resolved here.
                       s.SetReg("SAPX", p3d)
                       s.SetReg("SAPPDATA", s.AppData)
                       ' The dialog preselects Prepar3D when the install path it reads names it.
                       s.SetReg(Tok(1256029698), "C:\Program Files\Prepar3D v3", Tok(1256020890))
                       ' Reset to 0, so the 1 checked afterwards must come from the dialog's
                       ' choice. Label is expected to carry a trailing "\", as the code joins
                       ' paths with "\".
                       GlobalState.Index = 0
                       Using w = NewWizard()
                           Assert.Equal(1, GlobalState.Index)
                           Assert.Equal(p3d & "\", GlobalState.Label)
                       End Using
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub InstallStepCopiesTheGaugeFilesIntoTheSimulator()
        RunSta(Sub()
                       ' SimFolder is built first, so the registry values exist when Form1 reads
                       ' them. Using disposes in reverse order, so the wizard closes before the
                       ' folder is deleted.
                       Using s As New SimFolder, w = NewWizard()
                           ' Two clicks reach the install step, whose title is checked below.
                           NextScreens(w, 2)
                           Assert.Equal(Tok(1256016193), w.TitleLabel.Text)
                           Assert.True(File.Exists(Path.Combine(s.Sim, Tok(1256015959))))
                           Assert.True(File.Exists(Path.Combine(s.AppData, Tok(1256016137))))
                           Assert.True(File.Exists(Path.Combine(s.AppData, Tok(1256016184))))
                           ' The config file is left as it was and its temporary copy is gone.
                           Assert.Equal("cfg" & vbLf, File.ReadAllText(s.Config))
                           Assert.False(File.Exists(Path.Combine(s.Sim, Tok(1256016082) & Tok(1256015930))))
                       End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ScanFindsThePanelFilesOfEveryAircraft()
        RunSta(Sub()
                   Using s As New SimFolder, w = NewWizard()
                       ' Two aircraft get twelve-line panel files, and Glider has only a texture
                       ' folder. The scan's result text must therefore count 2.
                       s.Panel("Cessna", 12)
                       s.Panel("Piper", 12)
                       Directory.CreateDirectory(Path.Combine(s.Sim, Tok(1256016082), "Glider", "texture"))
                       NextScreens(w, 4)
                       Assert.Equal(Tok(1256014789), w.TitleLabel.Text)
                       Assert.StartsWith(Tok(1256014822) & "2" & Tok(1256014608), w.DetailLabel.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub SelectAircraftListsTheAircraftFoldersAndChecksAllOrNone()
        RunSta(Sub()
                   Using s As New SimFolder, w = NewWizard()
                       ' The model folders differ in case, and the list is expected to show the
                       ' part after "model " in its own case, as "<Info>" and "<info>".
                       For Each v In {"Cessna\Model Info", "Piper\model info"}
                           Dim d As String = Path.Combine(s.Sim, "Aircraft", v.Replace("\", Path.DirectorySeparatorChar))
                           Directory.CreateDirectory(d)
                           File.WriteAllText(Path.Combine(d, "model.cfg"), String.Empty)
                       Next
                       Directory.CreateDirectory(Path.Combine(s.Sim, "Aircraft", "Glider", "texture"))
                       Dim items As New List(Of String)
                       Dim counts As New List(Of Integer)
                       NextScreens(w, 3)
                       ' Unchecked, so the next step opens the SelectAircraft dialog instead of
                       ' applying to all aircraft.
                       w.ApplyToAllCheck.Checked = False
                       Using timer = OnDialog(Of SelectAircraft)(Sub(f)
                                                                    items.AddRange(f.CheckedListBox1.Items.Cast(Of String))
                                                                    ' HiFiButton1 is expected to check all items (2) and
                                                                    ' HiFiButton2 none (0). The last HiFiButton1 click
                                                                    ' checks both again before OK, which is why the
                                                                    ' result text counts 2.
                                                                    f.HiFiButton1.PerformClick()
                                                                    counts.Add(f.CheckedListBox1.CheckedItems.Count)
                                                                    f.HiFiButton2.PerformClick()
                                                                    counts.Add(f.CheckedListBox1.CheckedItems.Count)
                                                                    f.HiFiButton1.PerformClick()
                                                                    f.btn_OK.PerformClick()
                                                                End Sub)
                           NextScreens(w, 1)
                       End Using
                       ' Sorted, because the order in which the dialog lists the folders is not
                       ' what is tested.
                       items.Sort()
                       Assert.Equal({"[Aircraft] Cessna <Info>", "[Aircraft] Piper <info>"}, items)
                       Assert.Equal({2, 0}, counts)
                       Assert.StartsWith(Tok(1256014822) & "2" & Tok(1256014608), w.DetailLabel.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub SelectAircraftListsAircraftWithPlainModelFolders()
        RunSta(Sub()
                   Using s As New SimFolder
                       ' A plain "model" folder is expected to add no suffix, while "model.ifr"
                       ' shows the part after the dot as "<ifr>".
                       For Each v In {"Cessna\model", "Piper\model.ifr"}
                           Dim d As String = Path.Combine(s.Sim, "Aircraft", v.Replace("\", Path.DirectorySeparatorChar))
                           Directory.CreateDirectory(d)
                           File.WriteAllText(Path.Combine(d, "model.cfg"), String.Empty)
                       Next
                       ' With no wizard running, the dialog reads the simulator folder from
                       ' GlobalState.Label, so it is set directly.
                       GlobalState.Label = s.Sim
                       Using f As New SelectAircraft()
                           f.Show()
                           Dim items = f.CheckedListBox1.Items.Cast(Of String).OrderBy(Function(i) i).ToArray()
                           Assert.Equal({"[Aircraft] Cessna", "[Aircraft] Piper <ifr>"}, items)
                       End Using
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub RemoveBlockPutsTheBackupBack()
        RunSta(Sub()
                   Using s As New SimFolder, w = NewWizard()
                       Dim panel As String = s.Panel("Cessna", 12)
                       File.WriteAllText(SimFolder.BackupOf(panel), "backup" & vbLf)
                       ' Five clicks reach the mode screen. ModeRadioThree then makes the next
                       ' step copy the backup's content back over the panel file.
                       NextScreens(w, 5)
                       w.ModeRadioThree.Checked = True
                       NextScreens(w, 1)
                       Assert.Equal("backup" & vbLf, File.ReadAllText(panel))
                       Assert.Equal(Tok(1256015176), w.TitleLabel.Text)
                       Assert.StartsWith(Tok(1256028760), w.DetailLabel.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub KeepLastRestoresAMarkedFileFromItsBackup()
        RunSta(Sub()
                   Using s As New SimFolder, w = NewWizard()
                       ' The panel's last line is the marker token. For such a file the mode
                       ' screen is expected to preselect ModeRadioTwo, which restores from the
                       ' backup.
                       Dim panel As String = s.Panel("Cessna", 12, Tok(1256015655))
                       File.WriteAllText(SimFolder.BackupOf(panel), "backup" & vbLf)
                       NextScreens(w, 5)
                       Assert.True(w.ModeRadioTwo.Checked)
                       NextScreens(w, 1)
                       Assert.Equal("backup" & vbLf, File.ReadAllText(panel))
                       Assert.StartsWith(Tok(1256015192) & "1" & Tok(1256015218), w.DetailLabel.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ShowAllEditsOnlyLongUnmarkedFiles()
        RunSta(Sub()
                   Using s As New SimFolder, w = NewWizard()
                       ' Of the three panels only Cessna is expected to be edited. Short has nine
                       ' lines, too few, and Skip ends with the marker, so the count shown is 1.
                       s.Panel("Cessna", 12)
                       s.Panel("Short", 9)
                       s.Panel("Skip", 12, Tok(1256015707))
                       NextScreens(w, 5)
                       w.ModeRadioOne.Checked = True
                       NextScreens(w, 1)
                       Assert.Equal(Tok(1256015176), w.TitleLabel.Text)
                       Assert.StartsWith(Tok(1256015192) & "1" & Tok(1256015218), w.DetailLabel.Text)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub BackAndNextMoveBetweenScreensAndTheResultClosesTheWizard()
        RunSta(Sub()
                   Using s As New SimFolder, w = NewWizard()
                       s.Panel("Cessna", 12)
                       ' Six clicks reach the result screen, whose Next button carries a different
                       ' text. Back returns to the mode screen, two more Backs reach screen 4,
                       ' three Nexts return to the result, and one more closes the wizard.
                       NextScreens(w, 6)
                       Assert.Equal(Tok(1256017865), w.NextButton.Text)
                       w.BackButton.PerformClick()
                       Assert.Equal("Next", w.NextButton.Text)
                       Assert.Equal(Tok(1256014226), w.TitleLabel.Text)
                       Assert.True(w.ModeRadioOne.Visible)
                       w.BackButton.PerformClick()
                       w.BackButton.PerformClick()
                       Assert.Equal(Tok(1256017299), w.TitleLabel.Text)
                       NextScreens(w, 3)
                       NextScreens(w, 1)
                       Assert.True(w.IsDisposed)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MinimiseDragAndExit()
        RunSta(Sub()
                   Using s As New SimFolder, hidden = NewWizard(False), w = NewWizard()
                       ' (Under Xvfb with no window manager a shown window cannot be iconified.)
                       hidden.MinimiseButton.PerformClick()
                       ' Minimising is checked on the never-shown wizard, while the drag checks
                       ' use the shown one.
                       Assert.Equal(FormWindowState.Minimized, hidden.WindowState)
                       ' Invokes Control's non-public mouse handlers on the shown wizard by
                       ' reflection, with a left-button event at the given point.
                       Dim raise = Sub(name As String, x As Integer, y As Integer)
                                       GetType(Control).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(w, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
                                   End Sub
                       ' A press in the top strip drags: the pressed point follows the mouse.
                       raise("OnMouseDown", 10, 20)
                       ' The expected location is the real cursor position less the press point
                       ' (10, 20), which puts the pressed point of the window under the cursor.
                       raise("OnMouseMove", 11, 21)
                       Dim expected As Point = Control.MousePosition
                       expected.Offset(-10, -20)
                       Assert.Equal(expected, w.Location)
                       ' After release, or for a press lower down, moving does not drag.
                       raise("OnMouseUp", 11, 21)
                       ' Moved to a known point, so any drag that still happened would change it.
                       w.Location = New Point(5, 5)
                       raise("OnMouseMove", 12, 22)
                       ' The press at y = 200 lies below the top strip, so the move that follows
                       ' must not move the window.
                       raise("OnMouseDown", 10, 200)
                       raise("OnMouseMove", 12, 202)
                       Assert.Equal(New Point(5, 5), w.Location)
                       ' Exit is expected to dispose the wizard.
                       w.ExitButton.PerformClick()
                       Assert.True(w.IsDisposed)
                   End Using
               End Sub)
    End Sub

End Class

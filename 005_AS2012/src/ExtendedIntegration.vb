' Runs a batch that, for a chosen number of sets, writes a settings file for one category, waits
' for the engine's auto-generation to finish, and then captures the resulting simulator files
' under a numbered name. Clicking OK first checks that no process with the name picked by
' ASA_Data.SimSelection is running, then clamps the set count and starts Timer1. After the first
' tick, Timer1 ticks alternate between a progress-only update and a tick that runs
' GO_Process_Code_Part1 and hands off to Timer2. Timer2 polls FSXE_Engine.AutoGenerateInProgress,
' which Part1 sets to True. Once that flag reads False, Timer2 runs GO_Process_Code_Part2 and
' either restarts Timer1 or ends the batch. The fields mThisSet, Alternateflag, currtype and
' mcatstring carry state between ticks.
Imports System.IO
Imports Microsoft.Win32
Imports System.IO.Directory
Imports System.Array
Imports System.Exception
Imports System.Math
Imports PeldaTo
Imports PeldaTo.HiFi_Util_Msg
Imports ElbeVel.FSXE_Engine

Public Class ExtendedIntegration

  Dim mLaunchPath As String = Nothing
  Dim mWxInfoPath As String = Nothing
  Dim mASGIniPath As String = Nothing
  ''' <summary>
  ''' Holds the combo box index copied on OK. A value of 0 makes GO_Process_Code_Part1 cycle through
  ''' categories; any other value is used as the category for every set.
  ''' </summary>
  Dim mSelCat As Integer = 0
  ''' <summary>
  ''' Holds the number of the set in progress. A value of 0 means the first Timer1 tick has not yet
  ''' run, and Timer2 compares this value with the requested count.
  ''' </summary>
  Dim mThisSet As Integer = 0
  ''' <summary>
  ''' Toggles on each Timer1 tick after the first, so only every second tick starts a generation.
  ''' </summary>
  Dim Alternateflag As Boolean = False
  Dim tooflag As Boolean = False
  ''' <summary>
  ''' Holds the last category used while cycling. It is kept between calls so that each set moves on
  ''' to the next category.
  ''' </summary>
  Dim currtype As Integer = 0
  Dim StatMessage As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
  ''' <summary>
  ''' Set by Part1 and read by Part2, so Part1 must run before Part2 for each set.
  ''' </summary>
  Dim mcatstring As String = Nothing

  Private Sub GO_Process_Code_Part1()
    Dim multcode1 As String = Nothing
    Dim multcode14 As String = Nothing
    Dim multcode15 As String = Nothing
    Dim multcode2 As String = Nothing
    Dim multcode3 As String = Nothing
    Dim multcode4 As String = Nothing
    Dim multcode5 As String = Nothing
    Dim multcode6 As String = Nothing
    Dim multcode8 As String = Nothing
    Dim multcode9 As String = Nothing
    Dim multcode10 As String = Nothing
    Dim multcode11 As String = Nothing
    Dim multcode12 As String = Nothing
    Dim multcode13 As String = Nothing
    Dim multcode16 As String = Nothing
    Dim multcode17 As String = Nothing
    Dim multcode7 As String = Nothing
    ' These two codes are the same for every category and appear only in the nine-line layout
    ' below.
    multcode14 = g.av(1018854416)
    multcode15 = g.av(1018854429)
    multcode9 = Nothing
    multcode10 = Nothing
    multcode11 = Nothing
    multcode12 = Nothing
    multcode13 = Nothing
    multcode7 = Nothing
    ' Example: if mSelCat is 0 and the previous set used currtype 7, this set wraps to 1. If
    ' mSelCat is 3, every set uses 3. Indexes above 7 fall through to Case Else.
    If mSelCat = 0 Then
      ' cycle through the categories 1-7
      If currtype < 7 Then
        currtype += 1
      Else
        currtype = 1
      End If
    Else
      currtype = mSelCat
    End If
    Select Case currtype
      Case 1
        mcatstring = g.av(1018834874)
        multcode1 = g.av(1018884260)
        multcode4 = g.av(1018823561)
        multcode5 = g.av(1018884279)
        multcode8 = g.av(1018854776)
        multcode12 = g.av(1018843028)
        multcode11 = g.av(1018843028)
        multcode9 = g.av(1018823603)
        multcode10 = g.av(1018823603)
        multcode13 = g.av(1018843028)
        multcode7 = g.av(1018843028)
      Case 2
        mcatstring = g.av(1018845100)
        multcode1 = g.av(1018884260)
        multcode4 = g.av(1018843028)
        multcode5 = g.av(1018872538)
        multcode8 = g.av(1018823561)
        multcode12 = g.av(1018831835)
        multcode11 = g.av(1018823603)
        multcode9 = g.av(1018823603)
        multcode10 = g.av(1018823603)
        multcode13 = g.av(1018884286)
        multcode7 = g.av(1018823568)
      Case 3
        mcatstring = g.av(1018845112)
        multcode1 = g.av(1018884230)
        multcode4 = g.av(1018872566)
        multcode5 = g.av(1018884236)
        multcode8 = g.av(1018884286)
        multcode12 = g.av(1018841859)
        multcode11 = g.av(1018831835)
        multcode9 = g.av(1018884251)
        multcode10 = g.av(1018843028)
        multcode13 = g.av(1018884251)
        multcode7 = g.av(1018823568)
      Case 4
        mcatstring = g.av(1018845067)
        multcode1 = g.av(1018884323)
        multcode4 = g.av(1018854776)
        multcode5 = g.av(1018872538)
        multcode8 = g.av(1018884328)
        multcode12 = g.av(1018884328)
        multcode11 = g.av(1018854776)
        multcode9 = g.av(1018823603)
        multcode10 = g.av(1018823603)
        multcode13 = g.av(1018843028)
        multcode7 = g.av(1018843028)
      Case 5
        mcatstring = g.av(1018845073)
        multcode1 = g.av(1018884260)
        multcode4 = g.av(1018854776)
        multcode5 = g.av(1018872538)
        multcode8 = g.av(1018884286)
        multcode12 = g.av(1018841859)
        multcode11 = g.av(1018884251)
        multcode9 = g.av(1018823603)
        multcode10 = g.av(1018831835)
        multcode13 = g.av(1018843028)
        multcode7 = g.av(1018843028)
      Case 6
        mcatstring = g.av(1018845086)
        multcode1 = g.av(1018884260)
        multcode4 = g.av(1018854776)
        multcode5 = g.av(1018872538)
        multcode8 = g.av(1018884286)
        multcode12 = g.av(1018841859)
        multcode11 = g.av(1018884251)
        multcode9 = g.av(1018831835)
        multcode10 = g.av(1018823603)
        multcode13 = g.av(1018843028)
        multcode7 = g.av(1018843028)
      Case 7
        mcatstring = g.av(1018845163)
        multcode1 = g.av(1018884260)
        multcode4 = g.av(1018854776)
        multcode5 = g.av(1018872538)
        multcode8 = g.av(1018884286)
        multcode12 = g.av(1018884328)
        multcode11 = g.av(1018854776)
        multcode9 = g.av(1018823603)
        multcode10 = g.av(1018823603)
        multcode13 = g.av(1018843028)
        multcode7 = g.av(1018843028)
      Case Else
        mcatstring = g.av(1018834874)
        multcode1 = g.av(1018884260)
        multcode4 = g.av(1018854776)
        multcode5 = g.av(1018872538)
        multcode8 = g.av(1018854776)
        multcode12 = g.av(1018843028)
        multcode11 = g.av(1018843028)
        multcode9 = g.av(1018823603)
        multcode10 = g.av(1018823603)
        multcode13 = g.av(1018843028)
        multcode7 = g.av(1018843028)
    End Select

    ' The first line is a fixed header. The fsVersion test picks a nine-line layout built from
    ' codes 14, 15, 11, 13, 7, 9, 10 and 12, or a five-line layout built from codes 1, 4, 5 and 8.
    Dim wxflagdata As New ArrayList
    If ASA_Data.fsVersion = g.av(1018828011) Then
      wxflagdata.Add(g.av(1018869915))
      wxflagdata.Add(g.av(1018884336) & multcode14)
      wxflagdata.Add(g.av(1018884299) & multcode15)
      wxflagdata.Add(g.av(1018869816) & multcode11)
      wxflagdata.Add(g.av(1018869777) & multcode13)
      wxflagdata.Add(g.av(1018869868) & multcode7)
      wxflagdata.Add(g.av(1018869833) & multcode9)
      wxflagdata.Add(g.av(1018870695) & multcode10)
      wxflagdata.Add(g.av(1018870717) & multcode12)
    Else
      wxflagdata.Add(g.av(1018884317))
      wxflagdata.Add(g.av(1018884147) & multcode1)
      wxflagdata.Add(g.av(1018884101) & multcode4)
      wxflagdata.Add(g.av(1018884122) & multcode5)
      wxflagdata.Add(g.av(1018884206) & multcode8)
    End If

    ' The flag is raised before the file is written. Nothing in this class clears it, and Timer2
    ' proceeds to the capture only once it reads False.
    ElbeVel.FSXE_Engine.AutoGenerateInProgress = True

    Dim ppfi As Integer = FileSystem.FreeFile()
    mWxInfoPath = ASA_FilesClass.GetFSPrivateDataPath & g.av(1018869948)
    ' OpenMode.Output truncates any earlier file, so each set replaces the previous settings. This
    ' overwrites whatever path the registry probes stored in mWxInfoPath.
    FileSystem.FileOpen(ppfi, mWxInfoPath, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
    For Each pline As String In wxflagdata
      FileSystem.PrintLine(ppfi, pline)
    Next
    FileSystem.FileClose(ppfi)
  End Sub

  Private Sub GO_Process_Code_Part2()
    ' Tags the capture with the category label chosen by Part1. The label is cleared again after
    ' the capture calls.
    ASA_Graphics_Capture.mSilentCategory = mcatstring
    Dim sfile As String = ASA_Data.ASAAppData & g.av(1018884162)
    ' The counter file keeps a running number across runs, so capture names keep increasing.
    Dim lastseqnum As Integer = 0
    Dim fptr As Integer
    If IO.File.Exists(sfile) = True Then
      Dim retcode As String = Nothing
      fptr = FreeFile()
      Try
        ' A read error or a non-numeric first line leaves lastseqnum at 0, because Val returns 0
        ' for text that does not start with a number.
        FileOpen(fptr, sfile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        retcode = Nothing
        retcode = LineInput(fptr)
        If retcode IsNot Nothing Then
          lastseqnum = CInt(Val(retcode))
        End If
      Catch ex As Exception

      End Try
      FileClose(fptr)
    End If
    ' Example: a file holding 41 gives 42. A missing file gives 1.
    lastseqnum = lastseqnum + 1

    Try
      fptr = FreeFile()
      ' Output mode rewrites the file with only the new number. A write failure is swallowed, and
      ' the capture still goes ahead under the incremented name.
      FileOpen(fptr, sfile, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
      PrintLine(fptr, lastseqnum.ToString)
    Catch ex As Exception

    End Try
    FileClose(fptr)
    ' Builds the capture name from a fixed prefix and the sequence number.
    ASA_Graphics_Capture.mSilentName = g.av(1018884183) & lastseqnum.ToString
    ASA_Graphics_Capture.CaptureCurrentFSFiles()
    ASA_Graphics_Capture.CaptureTimerCode()
    ASA_Graphics_Capture.mSilentCategory = Nothing
  End Sub

  Private Function Is_ASG_Installed() As Boolean

    Dim subkey As String = g.av(1018885028)
    Dim valuestr As String = g.av(1018834370)
    Dim registryValue As String = Nothing

    Try
      ' If the subkey is absent, OpenSubKey returns Nothing and the GetValue call throws. The
      ' Catch turns that into Nothing.
      Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey(subkey)
      registryValue = CStr(key.GetValue(valuestr))
    Catch ex As System.Exception
      registryValue = Nothing
    End Try

    If registryValue IsNot Nothing Then
      ' Adds a trailing separator so the file names appended next form a valid path.
      If not registryValue.EndsWith(g.av(1018824917)) Then registryValue &= g.av(1018824917)
      mASGIniPath = registryValue & g.av(1018884997)
      registryValue &= g.av(1018885015)

      ' A missing launch file clears registryValue, which stores Nothing in mLaunchPath and skips
      ' the second lookup.
      If IO.File.Exists(registryValue) = False Then
        registryValue = nothing
      End If
      mLaunchPath = registryValue
    End If

    ' The function returns True only when the launch file exists and the second HKLM value is
    ' present. mWxInfoPath is set only in that case.
    If registryValue IsNot Nothing Then
      registryValue = Nothing
      subkey = g.av(1018858982)
      valuestr = g.av(1018834370)

      Try
        Dim key As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey(subkey)
        registryValue = CStr(key.GetValue(valuestr))
      Catch ex2 As System.Exception
        registryValue = Nothing
      End Try

      If registryValue IsNot Nothing Then
        If not registryValue.EndsWith(g.av(1018824917)) Then registryValue &= g.av(1018824917)
        mWxInfoPath = registryValue & g.av(1018885089)
        Return True
      End If
    End If
    Return False
  End Function

  Private Function Is_XG_Installed() As Boolean

    Dim subkey As String = g.av(1018834400)
    Dim valuestr As String = g.av(1018834370)
    Dim registryValue As String = Nothing

    Try
      ' Same pattern as Is_ASG_Installed, but this lookup reads HKEY_CURRENT_USER instead of
      ' HKEY_LOCAL_MACHINE.
      Dim key As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey(subkey)
      registryValue = CStr(key.GetValue(valuestr))
    Catch ex As System.Exception
      registryValue = Nothing
    End Try

    If registryValue IsNot Nothing Then
      If not registryValue.EndsWith(g.av(1018824917)) Then registryValue &= g.av(1018824917)
      registryValue &= g.av(1018834391)

      If IO.File.Exists(registryValue) = False Then
        registryValue = Nothing
      End If
      mLaunchPath = registryValue
    End If

    If registryValue IsNot Nothing Then
      ' The info path comes from ASA_Data.FSXAppDataPath rather than the registry, so a Nothing
      ' value there makes the function return False.
      registryValue = ASA_Data.FSXAppDataPath
      If registryValue IsNot Nothing Then
        If not registryValue.EndsWith(g.av(1018824917)) Then registryValue &= g.av(1018824917)
        mWxInfoPath = registryValue & g.av(1018869930)
        Return True
      End If
    End If
    Return False
  End Function

  ''' <summary>
  ''' Shows a modal warning when the name matches either of two known values. Any other name shows
  ''' nothing, and the OK/Cancel result is discarded.
  ''' </summary>
  Private Sub AddonNotFoundMsg(ByVal addonname As String)
    If addonname = g.av(1018885104) Then
      Dim vmsg As HiFi_Util_Msg = Nothing
      vmsg = New HiFi_Util_Msg(ASA_Data.autoScaleSize)
      vmsg.StartPosition = FormStartPosition.CenterScreen
      vmsg.Message = g.av(1018885119)
      vmsg.Title = g.av(1018884936)
      vmsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OKCancel
      vmsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.Exclamation
      vmsg.ShowDialog()
      vmsg.Close()
    End If
    If addonname = g.av(1018884778) Then
      Dim xmsg As HiFi_Util_Msg = Nothing
      xmsg = New HiFi_Util_Msg(ASA_Data.autoScaleSize)
      xmsg.StartPosition = FormStartPosition.CenterScreen
      xmsg.Message = g.av(1018884784)
      xmsg.Title = g.av(1018884629)
      xmsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OKCancel
      xmsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.Exclamation
      xmsg.ShowDialog()
      xmsg.Close()
    End If
  End Sub

  Private Sub btn_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ok.Click
    Try
      Dim processets() As Process
      If ASA_Data.SimSelection = 0 Then
        ' The simulator selection decides which process name is checked.
        processets = Process.GetProcessesByName(g.av(1018830809))
      Else
        processets = Process.GetProcessesByName(g.av(1018830631))
      End If
      ' The first matching process triggers a warning and exits before any state changes.
      ' Exceptions while listing processes are swallowed, and the run continues.
      For Each pr1 As Process In processets
        Dim msg1 As HiFi_Util_Msg = New HiFi_Util_Msg(ASA_Data.autoScaleSize)
        msg1.Message = g.av(1018884734)
        msg1.Title = g.av(1018887631)
        msg1.MessageIcon = HiFi_Util_Msg.eMessageIcon.Exclamation
        msg1.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OKOnly
        msg1.ShowDialog()
        msg1.Dispose()
        msg1 = Nothing
        Exit Sub
      Next
    Catch ex As Exception

    End Try
    mThisSet = 0
    ' Forces the count into 1–500. Non-numeric text is replaced first, so the Val range checks
    ' that follow always see a number.
    If txt_NumberofSets.Text IsNot Nothing Then
      If Not IsNumeric(txt_NumberofSets.Text) Then txt_NumberofSets.text = g.av(1018872544)
      If Val(txt_NumberofSets.text) < 1 Then txt_NumberofSets.text = g.av(1018884328)
      If Val(txt_NumberofSets.text) > 500 Then txt_NumberofSets.text = g.av(1018887470)
    End If
    ' Index 0 selects cycling mode.
    mSelCat = cb_wxcat.SelectedIndex
    ' The previous dialog may already be closed, so a fresh one is created for each run.
    StatMessage.Dispose()
    StatMessage = New HiFi_Util_Msg(ASA_Data.autoScaleSize)
    StatMessage.TopMost = False
    StatMessage.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    StatMessage.Message = g.av(1018887476)
    StatMessage.Title = g.av(1018887527)
    StatMessage.ButtonStyle = HiFi_Util_Msg.eButtonStyle.AbortOnly
    StatMessage.MessageIcon = HiFi_Util_Msg.eMessageIcon.Wait
    StatMessage.ProgressStyle = True
    StatMessage.updateProgress(0, g.av(1018887476))
    StatMessage.Show()
    StatMessage.Refresh()
    ' The first tick arrives after 5 seconds. Disabling both buttons prevents a second batch or a
    ' close while the timers are running.
    Timer1.Interval = 5000
    Timer1.Enabled = True
    btn_Ok.Enabled = False
    btn_Cancel.Enabled = False
  End Sub

  Private Sub DatePause()
    Dim i As Integer = 0
    For i = 0 To 1000
      If DateDiff(DateInterval.Second, Now, DateAdd(DateInterval.Month, 3, Now)) > 0 Then
        Dim xy As Integer = 0
      End If
    Next i
  End Sub

  Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
    Me.Close()
  End Sub

  Private Sub ExtendedIntegration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Index 0 makes cycling through categories the default.
    cb_wxcat.SelectedIndex = 0
    txt_NumberofSets.Text = g.av(1018823568)
  End Sub

  Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    Try
      ' The first tick only marks set 1 as started. The alternating ticks that follow do the work.
      If mThisSet = 0 Then
        StatMessage.Update()
        mThisSet = 1
      Else
        ' This is the display-only tick. Timer1 keeps running, so the next tick starts the
        ' generation.
        If Alternateflag = True Then
          Alternateflag = False
          StatMessage.Message = g.av(1018887547) & mThisSet.ToString & g.av(1018871717) & txt_NumberofSets.Text & g.av(1018841766)
          ' Example: set 2 of 4 gives (2 - 1) / 4 * 100 = 25. The cap at 99 keeps the bar below 100
          ' until the completion dialog.
          Dim pctComplete As Integer = CInt(((mThisSet - 1) / Val(txt_NumberofSets.Text)) * 100)
          If pctComplete > 99 Then pctComplete = 99
          StatMessage.updateProgress(pctComplete, StatMessage.Message)
          StatMessage.Update()
          StatMessage.BringToFront()
          StatMessage.Refresh()
        Else
          ' This tick starts the generation. Timer1 is stopped so no tick can fire while the
          ' engine works, and Timer2 is restarted to poll for completion.
          Alternateflag = True
          StatMessage.Message = g.av(1018887547) & mThisSet.ToString & g.av(1018871717) & txt_NumberofSets.Text & g.av(1018841766)
          Dim pctComplete As Integer = CInt(((mThisSet - 1) / Val(txt_NumberofSets.Text)) * 100)
          If pctComplete > 99 Then pctComplete = 99
          StatMessage.updateProgress(pctComplete, StatMessage.Message)
          StatMessage.Update()
          Timer1.Stop()
          GO_Process_Code_Part1()
          StatMessage.Refresh()
          Timer2.Stop()
          Timer2.Start()
        End If
      End If
    Catch ex As Exception
      ' Any failure replaces the progress dialog with a modal error, stops Timer1 and re-enables
      ' the buttons so the user can retry.
      StatMessage.Close()
      StatMessage = New HiFi_Util_Msg(ASA_Data.autoScaleSize)
      StatMessage.StartPosition = FormStartPosition.CenterScreen
      StatMessage.Message = g.av(1018887501)
      StatMessage.Title = g.av(1018887352)
      StatMessage.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OKOnly
      StatMessage.MessageIcon = HiFi_Util_Msg.eMessageIcon.Critical
      StatMessage.ShowDialog()
      StatMessage.Close()
      Timer1.Enabled = False
      btn_Ok.Enabled = True
      btn_Cancel.Enabled = True
    End Try
  End Sub

  Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
    Try
      ' While the engine flag is still True, the tick does nothing and Timer2 keeps polling.
      If ElbeVel.FSXE_Engine.AutoGenerateInProgress = False Then
        Call GO_Process_Code_Part2()
        Timer2.Stop()
        ' Restarting Timer1 resumes the cycle, whose first tick is display-only when Alternateflag
        ' is True.
        Timer1.Interval = 5000
        Timer1.Stop()
        Timer1.Start()
        ' Example: with a count of 3, the batch ends after the capture for set 3. Before that,
        ' mThisSet is advanced to 2 and then to 3.
        If mThisSet >= Int(Val(txt_NumberofSets.Text)) Then
          mThisSet = 1
          Timer1.Stop()
          Timer2.Stop()
          StatMessage.Close()
          StatMessage = New HiFi_Util_Msg(ASA_Data.autoScaleSize)
          StatMessage.StartPosition = FormStartPosition.CenterScreen
          StatMessage.Message = g.av(1018887300)
          StatMessage.Title = g.av(1018887415)
          StatMessage.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OKOnly
          StatMessage.MessageIcon = HiFi_Util_Msg.eMessageIcon.Information
          StatMessage.ShowDialog()
          StatMessage.Close()
          btn_Ok.Enabled = True
          btn_Cancel.Enabled = True
          ' The form closes only after the user acknowledges the completion dialog, since
          ' ShowDialog blocks until then.
          Me.Close()
          Exit Sub
        Else
          mThisSet += 1
        End If
      End If
    Catch ex As Exception
      ' Timer2 is stopped before the error dialog so polling cannot call Part2 again while the
      ' dialog is open.
      Timer2.Stop()
      StatMessage.Close()
      StatMessage = New HiFi_Util_Msg(ASA_Data.autoScaleSize)
      StatMessage.StartPosition = FormStartPosition.CenterScreen
      StatMessage.Message = g.av(1018887501)
      StatMessage.Title = g.av(1018887352)
      StatMessage.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OKOnly
      StatMessage.MessageIcon = HiFi_Util_Msg.eMessageIcon.Critical
      StatMessage.ShowDialog()
      StatMessage.Close()
      Timer1.Enabled = False
      btn_Ok.Enabled = True
      btn_Cancel.Enabled = True
    End Try
  End Sub

End Class

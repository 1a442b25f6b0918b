Imports System.IO
Imports PeldaTo

Public Class PeldaToTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "peldato_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub LogMessage_AppendsTimedLinesToTheNamedLog_AndQueuesOnlyDisplayedMessages()
        ' The message queue is shared across calls, so it is emptied first; otherwise the
        ' DoesNotContain check could see messages left by other tests.
        HiFi_Logging.ClearMessageQueue()
        HiFi_Logging.LogMessage(dir, "first", "Test.log")
        ' Both logging classes write to the same named log, giving two lines. Only this call, with
        ' its two extra flags, is expected to put its message in the queue.
        DraroFen_Logging.LogMessage(dir, "second", "Test.log", True, True)
        ' With no log name the line goes to a file named ASA in the folder. With a Warning type it
        ' goes to a file named Warning.
        HiFi_Logging.LogMessage(dir, "to the main log")
        HiFi_Logging.LogMessage(dir, "warned", HiFi_Logging.MessageType.Warning)

        Dim lines = File.ReadAllLines(Path.Combine(dir, "Test.log"))
        Assert.Equal(2, lines.Length)
        ' Each line is expected to end in three digits of milliseconds, a space, and the message.
        Assert.Matches(":\d{3} first$", lines(0))
        Assert.Matches(":\d{3} second$", lines(1))
        Assert.EndsWith(" to the main log", File.ReadAllText(Path.Combine(dir, "ASA")).TrimEnd())
        Assert.EndsWith(" warned", File.ReadAllText(Path.Combine(dir, "Warning")).TrimEnd())
        Assert.Contains("second", HiFi_Logging.MessageQueue)
        Assert.DoesNotContain("first", HiFi_Logging.MessageQueue)
    End Sub

    <Fact>
    Public Sub WriteIni_ThenReadIni_FindsKeysBySectionIgnoringCaseAndComments()
        Dim f = Path.Combine(dir, "test.ini")
        ' The content mixes a section name with inner spaces, a key commented out with ";", and
        ' values followed by ";" and "//" comments.
        HiFi_INIFile.WriteIni(f, {"[General]", "Name=Alpha", "[ Engine ]", "; Speed=1", "Speed = 120 ; knots", "Mode=auto // note"})

        Assert.Equal("Alpha", HiFi_INIFile.ReadIni(f, "general", "NAME"))
        ' The text from after the "=" up to the ";" comment is returned, leading space dropped but
        ' the space before ";" kept, which gives "120 ". The commented "; Speed=1" line is not
        ' taken.
        Assert.Equal("120 ", HiFi_INIFile.ReadIni(f, "Engine", "speed"))
        Assert.Equal("auto ", HiFi_INIFile.ReadIni(f, "Engine", "Mode"))
        ' Nothing comes back for a missing key, a missing section, and a file that does not exist.
        Assert.Null(HiFi_INIFile.ReadIni(f, "Engine", "Missing"))
        Assert.Null(HiFi_INIFile.ReadIni(f, "Other", "Name"))
        Assert.Null(HiFi_INIFile.ReadIni(Path.Combine(dir, "none.ini"), "General", "Name"))

        ' Appending adds the new section after the existing ones, and the earlier sections are
        ' still read as before.
        HiFi_INIFile.AppendIni(f, {"[Extra]", "Added=yes"})
        Assert.Equal("yes", HiFi_INIFile.ReadIni(f, "Extra", "Added"))
        Assert.Equal("Alpha", HiFi_INIFile.ReadIni(f, "General", "Name"))
    End Sub

    <Fact>
    Public Sub ReadIni_KeyMissingFromItsSection_IsNotTakenFromALaterOne()
        Dim f = Path.Combine(dir, "later.ini")
        HiFi_INIFile.WriteIni(f, {"[General]", "Name=Alpha", "[Engine]", "Speed=120"})
        ' The search for a key ends at its own section, so Speed under [Engine] is not returned
        ' for [General].
        Assert.Null(HiFi_INIFile.ReadIni(f, "General", "Speed"))
    End Sub

    ''' <summary>Shows the dialog modally and presses one of its buttons from a timer.</summary>
    Private Shared Function PressButton(style As HiFi_Util_Msg.eButtonStyle, buttonName As String) As HiFi_Util_Msg.eResult
        ' Both the dialog and the timer are disposed when the Using ends, after the result has
        ' been read.
        Using dlg As New DraroFen_Util_Msg(1.0F), t As New Timer With {.Interval = 200}
            dlg.Title = "Title"
            dlg.Message = "Question?"
            dlg.ButtonStyle = style
            dlg.MessageIcon = HiFi_Util_Msg.eMessageIcon.Question
            AddHandler t.Tick, Sub()
                                   ' The timer is stopped before the click, so the button is
                                   ' pressed only once. The found control is cast to
                                   ' IButtonControl, so PerformClick works whatever the button's
                                   ' class.
                                   t.Stop()
                                   CType(dlg.Controls.Find(buttonName, True)(0), IButtonControl).PerformClick()
                               End Sub
            t.Start()
            dlg.ShowDialog()
            ' ButtonDialogResult is read after ShowDialog returns and before the dialog is
            ' disposed.
            Return dlg.ButtonDialogResult
        End Using
    End Function

    <Fact>
    Public Sub MessageDialog_ReturnsThePressedButton()
        ' The dialog loads its icons from the program folder (here the test runner's folder).
        Dim iconDir = Path.Combine(Application.StartupPath, "images", "misc", "info_bars")
        ' made remembers the top folder this test created, so the Finally removes only what was
        ' added here; an icon folder that already exists is left alone.
        Dim made As String = Nothing
        If Not Directory.Exists(iconDir) Then
            made = Path.Combine(Application.StartupPath, "images")
            Directory.CreateDirectory(iconDir)
            For Each name In {"information", "exclamation", "error3", "download", "question"}
                Using b As New Bitmap(16, 16)
                    b.Save(Path.Combine(iconDir, name & ".Bmp"), Imaging.ImageFormat.Bmp)
                End Using
            Next
        End If
        Try
            ' In the ButtonYesNo_Style style the button named btn_Cancel gives Cancel. In the
            ' YesNo style the button named btn_OK gives Yes.
            Assert.Equal(HiFi_Util_Msg.eResult.Cancel, PressButton(HiFi_Util_Msg.eButtonStyle.ButtonYesNo_Style, "btn_Cancel"))
            Assert.Equal(HiFi_Util_Msg.eResult.Yes, PressButton(HiFi_Util_Msg.eButtonStyle.YesNo, "btn_OK"))
        Finally
            If made IsNot Nothing Then Directory.Delete(made, True)
        End Try
    End Sub

End Class

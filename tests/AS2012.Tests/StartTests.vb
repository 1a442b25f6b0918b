Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports AS2012
Imports Microsoft.Win32

''' <summary>
''' The program's start (ASA_Engine): the licence check in force, and the steps after it bring up
''' Main_UI. One class, so the tests run one after another: the program keeps its state in shared
''' fields. Each runs on an STA thread with its own message loop and a time limit; dialogs the
''' start opens (messages, folder browser, welcome) are closed from a timer.
''' </summary>
Public Class StartTests
    Implements IDisposable

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    Private ReadOnly installed As New InstalledProgram("start_")

    Public Sub New()
        ' No request leaves the machine: web requests go to a closed local port and fail at once.
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:9")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        installed.Dispose()
    End Sub

    ''' <summary>Runs body on an STA thread with a message loop; fails if it takes longer than the limit.</summary>
    Private Shared Sub OnUiThread(ByVal seconds As Integer, ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Assert.True(t.Join(seconds * 1000), "the start did not finish in time")
        If failure IsNot Nothing Then Throw New Exception("on the UI thread", failure)
    End Sub

    <Fact>
    Public Sub WithoutKeyTheLicenceEntryShowsAndCancelShutsDown()
        installed.Provide("images")
        ASA_Data.mMainUI = Nothing
        Dim closed As New List(Of String)
        OnUiThread(120, Sub()
                            Dim closer = InstalledProgram.DialogCloser(closed)
                            Dim engine As New ASA_Engine(96, False, False, 96)
                            closer.Stop()
                            ASA_Data.mSplash.Close()
                            ' The shutdown that follows the refusal stops what little has started.
                            ASA_Engine.CleanUp()
                        End Sub)
        Assert.Contains("LicenseEntry", closed)
        Assert.True(ASA_Data.ASA_ShuttingDown)
        Assert.Null(ASA_Data.mMainUI)
        ASA_Data.ASA_ShuttingDown = False
        ASA_Data.ForceShutDown = False
    End Sub

    <Fact>
    Public Sub OptionsSavedInOneRunAreLoadedByTheNext()
        ' the options folder as the start names it, with no closing separator
        Dim folder As String = Path.Combine(installed.Tmp, "ASA.ini")
        Directory.CreateDirectory(folder)
        ASA_Data.currOptionsFile = ASA_Constants.FSX_OPTIONS_CONFIG
        Dim saved As New ASA_Options(folder, Path.Combine(installed.Tmp, "ASA.xmlcfg"))
        saved.SetOption("Map_MaxZoom", "250")
        saved.SaveOptions()
        Dim loaded As New ASA_Options(folder, Path.Combine(installed.Tmp, "ASA.xmlcfg"))
        Assert.Equal("250", CStr(loaded("Map_MaxZoom")))
    End Sub

    ''' <summary>What an installed program finds, and the option-profile dialog the start shows.</summary>
    Private Sub MakeInstalledEnvironment()
        installed.MakeInstalledEnvironment()
        Dim k = installed.UserKey("Software\DraroFen\ASA FS10", "Software\DraroFen\ASA FS10")
        k.SetValue("HideOptionsProfileAtStartup", 0) : k.Close()
        installed.UserKey("Software\HiFiSim\ASA2012", "Software\HiFiSim\ASA2012").Close()
    End Sub

    Private Shared Sub CollectButtons(ByVal parent As Control, ByVal names As List(Of String))
        For Each c As Control In parent.Controls
            If TypeOf c Is HiFiSimControls.HiFiButton AndAlso c.Visible Then names.Add(c.Name)
            CollectButtons(c, names)
        Next
    End Sub

    <Fact>
    Public Sub BehindTheCheckTheStartShowsMainUIWithItsPanelButtons()
        MakeInstalledEnvironment()
        Dim closed As New List(Of String)
        Dim buttons As New List(Of String)
        Dim graphicsShown As Boolean = False, graphicsClear As Boolean = False, toTray As Boolean = False, backFromTray As Boolean = False
        OnUiThread(240, Sub()
                            Dim closer = InstalledProgram.DialogCloser(closed)
                            ' ASA_Engine.New up to the check: splash and scale.
                            ASA_Data.mSplash = New ASASplash
                            ASA_Data.mSplash.Show()
                            ASA_Data.currDPIValue = 96
                            ASA_Data.autoScaleSize = 1
                            ' ... and the steps after the check, as ASA_Engine.New runs them.
                            ASA_Paths.LoadASAPathInfo()
                            ASA_Paths.PopFSVersion()
                            ASA_Paths.PopCurrOptionsFileName()
                            ASA_Paths.PopFSPaths()
                            Dim reg As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\" & "\DraroFen\ASA FS10", False)
                            If Not CBool(reg.GetValue("HideOptionsProfileAtStartup", 0)) Then
                                Dim ops As New OptionProfile
                                ops.ShowDialog()
                                ops.Dispose()
                            End If
                            reg.Close()
                            ASA_Data.ASAOptions = New ASA_Options(ASA_Data.ASAAppData & "\ASA.ini", ASA_Data.ASAAppData & "\ASA.xmlcfg")
                            ' online downloads, as an options file would say
                            ASA_Data.ASAOptions.SetOption(g.av(1018831407), True)
                            ASA_Data.mGraphicsApp = New ElbeVel.FSXE_Engine(96)
                            ASA_DataFilesWorker.CheckFS9WxMapping()
                            ' Init_Thread runs the engine's own Init_Thread_Code.
                            Dim engine = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(ASA_Engine))
                            Dim init = GetType(ASA_Engine).GetMethod("Init_Thread_Code", Flags)
                            Dim initThread As New Thread(Sub() init.Invoke(engine, Nothing))
                            initThread.Start()
                            ASA_Data.mMainUI = New Main_UI
                            ASA_Data.mMainUI.Timer1.Enabled = True
                            ' The splash timer calls New_Part_2 once Init_Thread is done; then Main_UI
                            ' shows. The loop ends a few seconds after that.
                            Dim ticks As Integer = 0, shownAt As Integer = -1
                            Dim watch As New Windows.Forms.Timer With {.Interval = 1000}
                            AddHandler watch.Tick, Sub()
                                                       ticks += 1
                                                       If shownAt < 0 AndAlso ASA_Data.mMainUI.Visible Then
                                                           shownAt = ticks
                                                           CollectButtons(ASA_Data.mMainUI, buttons)
                                                           ' the Graphics button brings up the theme manager of 001
                                                           GetType(Main_UI).GetMethod("btn_Graphics_Click", Flags).Invoke(ASA_Data.mMainUI, New Object() {Nothing, EventArgs.Empty})
                                                       End If
                                                       If shownAt >= 0 AndAlso ticks = shownAt + 2 Then
                                                           graphicsShown = ElbeVel.FSXE_Engine.mainForm.Visible
                                                           ' right of the panel-button column (its buttons stand at the main window's left edge)
                                                           graphicsClear = ElbeVel.FSXE_Engine.mainForm.Left >= ASA_Data.mMainUI.Left + ASA_Data.mMainUI.Controls.Find("btn_options", False)(0).Right
                                                           ' to the tray and back through the tray menu's Open
                                                           Dim ui As Main_UI = ASA_Data.mMainUI
                                                           GetType(Main_UI).GetMethod("btn_Send_To_Tooltray_Click", Flags).Invoke(ui, New Object() {Nothing, EventArgs.Empty})
                                                           toTray = Not ui.Visible AndAlso ui.ASANotify.Visible
                                                           GetType(Main_UI).GetMethod("OpenToolStripMenuItem_Click", Flags).Invoke(ui, New Object() {Nothing, EventArgs.Empty})
                                                           backFromTray = ui.Visible AndAlso Not ui.ASANotify.Visible
                                                       End If
                                                       If (shownAt >= 0 AndAlso ticks >= shownAt + 3) OrElse ticks > 180 Then
                                                           watch.Stop()
                                                           ' exit as the main window does it: threads told to stop, the window closes
                                                           If shownAt >= 0 Then GetType(Main_UI).GetMethod("ShutDownASX", Flags).Invoke(ASA_Data.mMainUI, New Object() {True})
                                                           Application.ExitThread()
                                                       End If
                                                   End Sub
                            watch.Start()
                            Application.Run()
                            closer.Stop()
                            Assert.True(shownAt > 0, "Main_UI is not shown")
                            Assert.NotNull(ASA_Data.mMain)
                            ' Init_Thread loaded the magnetic model from the shipped data
                            Assert.NotEmpty(ASA_Data.WMMObject.LineArray)
                            Assert.True(ASA_Data.ASA_ShuttingDown)
                            ASA_Engine.CleanUp()
                            Assert.False(ASA_Threading.wxt IsNot Nothing AndAlso ASA_Threading.wxt.IsAlive, "the weather engine thread still runs")
                        End Sub)
        Assert.Contains("btn_map", buttons)
        Assert.Contains("btn_options", buttons)
        Assert.Contains("Welcome", closed)
        Assert.Contains("OptionProfile", closed)
        Assert.True(graphicsShown, "the Graphics button did not show the theme manager")
        Assert.True(graphicsClear, "the theme manager covers the panel buttons")
        Assert.True(toTray, "the window did not go to the tray")
        Assert.True(backFromTray, "the tray menu's Open did not bring the window back")
    End Sub
End Class

Imports AS2012
Imports DraroFenSimConnect1

''' <summary>The main window's clock as its timer runs it, with the simulator stand-in of RunningProgram.</summary>
<Collection("Running program")>
Public Class MainWindowClockTests

    Private ReadOnly prog As RunningProgram

    Public Sub New(ByVal fixture As RunningProgram)
        prog = fixture
    End Sub

    <Fact>
    Public Sub UseSimTimeWithASimDateBefore2006_TakesTodayAtTheSimTimeOfDay()
        Dim modifier As Single = ASA_Data.ActiveDateTime_Modifier
        ' The simulator's clock stands at 00:00:10 on 15 May 2005.
        SyncLock FlightSimulator.Lock
            FlightSimulator.General.simdatetime_year = 2005
            FlightSimulator.General.simdatetime_month = 5
            FlightSimulator.General.simdatetime_day = 15
            FlightSimulator.General.simdatetime_time = 10
        End SyncLock
        prog.OnUi(Function()
                      ASA_Data.mMainUI.opt_SyncSimTime.Checked = True
                      Return True
                  End Function)
        Try
            ' The program says the sim time is invalid (the dialog is closed), turns Use Sim off and
            ' keeps the sim's time of day on today's date. The box is read off the UI thread, which
            ' a fault in the timer's tick may have stopped.
            Assert.True(RunningProgram.WaitFor(60, Function() Not ASA_Data.mMainUI.opt_SyncSimTime.Checked),
                        "Use Sim is still on; dialogs closed: " & String.Join(", ", prog.Closed.ToArray()))
            Assert.Equal(Date.Today.AddSeconds(10), ASA_Data.StoreSimTime)
        Finally
            SyncLock FlightSimulator.Lock
                FlightSimulator.General.simdatetime_time = 0
            End SyncLock
            ASA_Data.StoreSimTime = Nothing
            ASA_Data.ActiveDateTime_Modifier = modifier
        End Try
    End Sub
End Class

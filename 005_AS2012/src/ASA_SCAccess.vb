' Serialises commands to a flight-simulator connection through one shared queue and a worker loop.
' Callers build an SCQueueStruct and hand it to Add_To_Queue. ThreadCode runs on a worker thread
' and repeatedly calls Process_Queue, which takes the entry at index 0, sends it to
' ASA_SimEvents.mConnect according to its QType and the "FSX" or "FS9" version, then removes it.
' Access to SCQueue goes through three Boolean flags (AddLock, RemoveLock, ReadLock); a flag is
' claimed under a SyncLock only once all three are clear. Between items and between cycles the
' code pumps simulator messages through MaualReceive. When enabled, it also sends periodic
' aircraft scans and wind or visibility holds built from shared fields.
Imports System.Threading
Imports WorldData

Public Class ASA_SCAccess

    ''' <summary>
    ''' Selects the branch Process_Queue takes for an entry. Values with no Case there, such as
    ''' GetLocalAC, reach Case Else; the entry is removed and nothing is sent.
    ''' </summary>
    Public Enum Qtypes
        Open
        Close
        GetLocalAC
        WriteWx
        CreateStation
        SetModeCustom
        SetModeGlobal
        SetModeServer
        SetDynamicRate
        SendRotation
        SendMessage
        SendActivate
        SendClear
        SendHistoryItem
        SendThermal
        SendDWC
        SendDVC
        SendTime
        SendRepeatFS9Wx
    End Enum
    ''' <summary>
    ''' General-purpose payload whose slots mean different things per QType. SendTime uses IntData1.
    ''' CreateStation uses StringData1, StringData2 and SingleData1 to SingleData3, and uses
    ''' IntData1 and IntData2 as indexes into Station.IndexedStationData. WriteWx uses WxData, the
    ''' flags, StringData1, all four IntData slots, SingleData1 and, on FSX, SingleData4.
    ''' Add_To_Queue overwrites ID and PriorityHigh, so values set by the caller are lost.
    ''' </summary>
    Public Structure SCQueueStruct
        Dim QType As Qtypes
        Dim WxData As WorldData.Weather.WeatherType
        Dim WriteGlobal As Boolean
        Dim ICAOCloseToEye As Boolean
        Dim DisableWindsAloft As Boolean
        Dim StringData1 As String
        Dim StringData2 As String
        Dim StringData3 As String
        Dim SingleData1 As Single
        Dim SingleData2 As Single
        Dim SingleData3 As Single
        Dim SingleData4 As Single
        Dim IntData1 As Integer
        Dim IntData2 As Integer
        Dim IntData3 As Integer
        Dim IntData4 As Integer
        Dim ID As Double
        Dim PriorityHigh As Boolean
    End Structure

    ''' <summary>
    ''' Holds SCQueueStruct values with the head at index 0. Process_Queue reads and removes only
    ''' that head. Members are reached late-bound, as in SCQueue(0).QType.
    ''' </summary>
    Public Shared SCQueue As New ArrayList()
    ''' <summary>
    ''' Grows by 0.0000001 on each Add_To_Queue call while AddLock is held, so each added entry gets
    ''' a larger ID than the one before.
    ''' </summary>
    Public Shared RunningIDTotal As Double = 0
    Public Shared EnableACScan As Boolean = False
    Public Shared EnableDWC As Boolean = False
    Public Shared EnableDVC As Boolean = False
    ''' <summary>
    ''' At most one of these is meant to be True at a time. A holder sets its own flag through
    ''' SetLockFlag and clears it directly when done, outside the SyncLock.
    ''' </summary>
    Public Shared AddLock As Boolean = False
    Public Shared RemoveLock As Boolean = False
    Public Shared ReadLock As Boolean = False
    ''' <summary>
    ''' Makes the check that all flags are clear and the setting of a flag one step, so two threads
    ''' cannot both see the flags clear and claim at once. While one caller spins in
    ''' WaitForFreeLock, other SetLockFlag callers block on this object.
    ''' </summary>
    Private Shared ReadOnly QueueSync As New Object()
    ''' <summary>
    ''' Wind direction and speed that the DWC pulse in Process_Queue and ThreadCode re-sends. The
    ''' pulse does not take them from queue entries.
    ''' </summary>
    Public Shared DWC_Dir As Integer = 0
    Public Shared DWC_Speed As Integer = 0
    ''' <summary>
    ''' Visibility value re-sent by the DVC pulse on FS9.
    ''' </summary>
    Public Shared DVC_Vis As Single = 0
    ''' <summary>
    ''' Queue length captured at the start of each Process_Queue call. Only that call's over-20 log
    ''' check reads it.
    ''' </summary>
    Public Shared QueueCounter As Integer = 0
    Public Shared Seconds30Station As String = Nothing
    ''' <summary>
    ''' Set by the FSX WriteWx branch when the closest station's weather is written with IntData4
    ''' above zero and global switching is off.
    ''' </summary>
    Public Shared Seconds30Time As Date
    Public Shared lastzerowrite As Date
    Public Shared S3Inprog As Boolean = False
    ''' <summary>
    ''' Flipped on every FS9 call to Refresh_AI_Code so the time offset alternates in sign.
    ''' </summary>
    Public Shared FS9TimeToggle As Boolean = False


    ''' <summary>
    ''' Spins in 1 ms sleeps until AddLock, RemoveLock and ReadLock are all False. There is no
    ''' timeout. It reads the flags without the SyncLock itself and relies on SetLockFlag holding
    ''' QueueSync around it.
    ''' </summary>
    Public Shared Sub WaitForFreeLock(ByVal receiveflag As Boolean)
        Dim WaitCounter As Integer = 0
        While AddLock = True Or RemoveLock = True Or ReadLock = True
            Thread.Sleep(1)
            ' With receiveflag True, simulator messages are pumped after every 200 one-millisecond
            ' waits, so a waiting thread keeps receiving; for FS9 this happens only when
            ' connected. With False, the counter only grows and nothing is pumped.
            If WaitCounter >= 200 And receiveflag = True Then
                WaitCounter = 0
                If ASA_SimEvents.mConnect IsNot Nothing Then
                    If ASA_Data.fsVersion = "FS9" Then
                        If ASA_Data.FS_Connected = True Then ASA_SimEvents.mConnect.MaualReceive()
                    Else
                        ASA_SimEvents.mConnect.MaualReceive()
                    End If
                End If
            Else
                WaitCounter = WaitCounter + 1
            End If
        End While
    End Sub
    ''' <summary>
    ''' LockFlag is ByRef, so the shared field the caller passes is the one set to True. Because the
    ''' wait runs inside the SyncLock, the flag is already set when the lock is released, and later
    ''' callers see the queue as busy.
    ''' </summary>
    Private Shared Sub SetLockFlag(ByRef LockFlag As Boolean, ByVal receiveflag As Boolean)
        SyncLock QueueSync
            WaitForFreeLock(receiveflag)
            LockFlag = True
        End SyncLock
    End Sub
    ''' <summary>
    ''' Waits without pumping messages, so a producer can stall for as long as the worker holds
    ''' ReadLock on the current item. If an exception occurs, AddLock is cleared and the item is
    ''' silently not queued.
    ''' </summary>
    Public Shared Sub Add_To_Queue(ByVal InItem As SCQueueStruct, Optional ByVal TopPriority As Boolean = False)
        Try
            SetLockFlag(AddLock, False)
            RunningIDTotal = RunningIDTotal + 0.0000001
            InItem.ID = RunningIDTotal
            ' A priority insert needs more than one entry. With 0 or 1 entries the item is
            ' appended and marked not high priority. The insert index is always 1 or later, so the
            ' head, which Process_Queue may be working on, stays at index 0.
            If TopPriority = True And SCQueue.Count > 1 Then
                Dim InsertPosition As Integer = 0
                ' Finds the last priority entry in the unbroken run from the front. For the flags
                ' [True, True, False], the loop leaves InsertPosition at 1 and the item goes in at
                ' index 2. For [False, False] it stops at once with 0, and the item goes in at
                ' index 1.
                For x As Integer = 0 To SCQueue.Count - 1
                    If SCQueue(x).PriorityHigh = False Then Exit For
                    InsertPosition = x
                Next
                InItem.PriorityHigh = True
                SCQueue.Insert(InsertPosition + 1, InItem)
            Else
                InItem.PriorityHigh = False
                SCQueue.Add(InItem)
            End If
            AddLock = False
        Catch ex As Exception
            If AddLock = True Then AddLock = False
        End Try
    End Sub
    ''' <summary>
    ''' Pumps messages while waiting for the flags. An out-of-range index raises an exception that
    ''' is swallowed after RemoveLock is cleared, so nothing is removed.
    ''' </summary>
    Public Shared Sub Remove_From_Queue(ByVal index As Integer)
        Try
            SetLockFlag(RemoveLock, True)
            SCQueue.RemoveAt(index)
            RemoveLock = False
        Catch ex As Exception
            If RemoveLock = True Then RemoveLock = False
        End Try
    End Sub
    ''' <summary>
    ''' Drains SCQueue until it is empty, so entries added while it runs are also handled before it
    ''' returns. For each head entry it claims ReadLock, dispatches by QType, optionally re-appends
    ''' the entry, releases ReadLock, and removes index 0. Then it pumps messages and runs the scan,
    ''' DWC and DVC pulses, which count processed items. All counters are local, so each call starts
    ''' them from zero.
    ''' </summary>
    Public Shared Sub Process_Queue()
        Dim QCounter As Integer = 0
        ' The aircraft scan fires when QCounter reaches this value and then resets. With 4,
        ' QCounter goes 0→1→2→3→4, and the fifth processed item scans. With 10 it is every
        ' eleventh.
        Dim QCounterB As Integer = 4
        Dim S0Counter As Integer = 0
        Dim S0Counter_Max As Integer = 1
        Dim DFWCounter As Integer = 0
        Dim DFWCounterMax As Integer = 1
        Dim S2Counter As Integer = 0
        Dim S2_Counter_Max As Integer = 20
        Dim DisableRepeatingWeather As Boolean
        Dim InsertBack As Boolean
        Dim LastPumpMessagetime As Date

        DisableRepeatingWeather = True
        InsertBack = False
        ' Taken once before the loop, so the logged length reflects only the queue as it was on
        ' entry.
        QueueCounter = SCQueue.Count
        If ASA_Data.fsVersion = "FS9" And ASA_Data.ASAOptions(55) = "True" Then QCounterB = 10 'Changes pump rate for multi client setup
        If QueueCounter > 20 Then PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Queue Length:" & ASA_Data.fsVersion, "_DebugMessageBox.txt", True)
        LastPumpMessagetime = Now
        Do Until SCQueue.Count = 0
            Try
                InsertBack = False
                ' Held for the whole dispatch of one entry, so Add_To_Queue and Remove_From_Queue
                ' callers wait until it is released. The worker pumps messages while acquiring it.
                SetLockFlag(ReadLock, True)
                ' The entry stays in the list during dispatch and is read again through SCQueue(0)
                ' each time; removal happens only after the Select.
                Select Case SCQueue(0).QType
                    Case Qtypes.SendThermal
                        ' Both versions make the same guarded call. Any other fsVersion string
                        ' sends nothing for this entry.
                        Select Case ASA_Data.fsVersion
                            Case "FSX"
                                If ASA_Data.FS_Connected = True And ASA_Data.FS_SimIsRunning = True Then ASA_SimEvents.mConnect.SendThermaltoFS(SCQueue(0).IntData1, SCQueue(0).IntData2, SCQueue(0).IntData3, SCQueue(0).SingleData1, SCQueue(0).SingleData2, SCQueue(0).SingleData3, SCQueue(0).SingleData4)
                            Case "FS9"
                                If ASA_Data.FS_Connected = True And ASA_Data.FS_SimIsRunning = True Then ASA_SimEvents.mConnect.SendThermaltoFS(SCQueue(0).IntData1, SCQueue(0).IntData2, SCQueue(0).IntData3, SCQueue(0).SingleData1, SCQueue(0).SingleData2, SCQueue(0).SingleData3, SCQueue(0).SingleData4)
                        End Select
                    Case Qtypes.SendDWC
                        Select Case ASA_Data.fsVersion
                            Case "FSX"
                                If ASA_Data.FS_Connected = True And ASA_Data.FS_SimIsRunning = True Then ASA_SimEvents.mConnect.SendDWC(SCQueue(0).IntData1, SCQueue(0).IntData2)
                            Case "FS9"
                                If ASA_Data.FS_Connected = True And ASA_Data.FS_SimIsRunning = True Then ASA_SimEvents.mConnect.SendDWC(SCQueue(0).IntData1, SCQueue(0).IntData2)
                        End Select
                    Case Qtypes.SendDVC
                        Select Case ASA_Data.fsVersion
                            Case "FSX"
                            ' On FSX, a queued SendDVC does nothing.
                            Case "FS9"
                                If ASA_Data.FS_Connected = True And ASA_Data.FS_SimIsRunning = True Then ASA_SimEvents.mConnect.SendDVC(SCQueue(0).SingleData2)
                        End Select
                    Case Qtypes.SendTime
                        ' Unlike most cases, this one is not version-specific. The log line is
                        ' written only when the time was actually sent.
                        If ASA_Data.FS_Connected = True And ASA_Data.FS_SimIsRunning = True Then
                            ASA_SimEvents.mConnect.SendTime(SCQueue(0).IntData1)
                            PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Sent Time to Flight Sim:" & SCQueue(0).IntData1.ToString, "_DebugMessageBox.txt", True)
                        End If
                    Case Qtypes.Open
                        ' On FSX, FSConnect is called on every Open. On FS9, it is called only
                        ' when not yet connected.
                        Select Case ASA_Data.fsVersion
                            Case "FSX"
                                PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Connect: FS appears to be running?:" & ASA_Data.FS_Connected.ToString, "_Connect.txt")
                                ASA_SimEvents.mConnect.FSConnect(True, True, False, ASA_Data.ForceSimConnectSP1Mode)
                                PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Connected to FS", "_Connect.txt")
                                PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "At connect: FS appears to be running?:" & ASA_Data.FS_Connected.ToString, "_Connect.txt")
                            Case "FS9"
                                If ASA_Data.FS_Connected = False Then
                                    ASA_SimEvents.mConnect.FSConnect(False, True, False, False)
                                End If
                        End Select
                    Case Qtypes.Close
                        ' If the connection is down, the Close entry is consumed with no action.
                        If ASA_Data.FS_Connected = True Then ASA_SimEvents.mConnect.FSClose()
                    Case Qtypes.WriteWx
                        DisableRepeatingWeather = True
                        ' CBool on option text raises an exception for values that are not
                        ' Boolean. The outer Catch then logs the exception and drops the entry
                        ' without writing weather.
                        Dim DisableRepeatFS9Wx As Boolean = CBool(ASA_Data.ASAOptions(61))
                        Dim DisableRepeatFS9Wx_Prestation As Boolean = CBool(ASA_Data.ASAOptions(62))
                        Select Case ASA_Data.fsVersion
                            Case "FSX"
                                Dim DisableWindsAloft As Boolean = CBool(ASA_Data.ASAOptions(60))
                                ' The FSX write has no FS_SimIsRunning check and is never
                                ' re-queued, unlike FS9. Both the entry's DisableWindsAloft and
                                ' the option 60 value are passed.
                                If ASA_Data.FS_Connected = True Then _
                                    ASA_SimEvents.mConnect.SendWeatherToFS(SCQueue(0).WxData, SCQueue(0).IntData1, SCQueue(0).IntData3, SCQueue(0).DisableWindsAloft, SCQueue(0).ICAOCloseToEye, SCQueue(0).WriteGlobal, SCQueue(0).StringData1, SCQueue(0).IntData2, SCQueue(0).IntData4, SCQueue(0).SingleData1, DisableWindsAloft, ASA_Data.FS_Altitude, SCQueue(0).SingleData4, ASA_Data.ASAAppData, DisableRepeatFS9Wx_Prestation, ASA_WeatherOutput.LockWindDir, ASA_WeatherOutput.LockWindSpeed)
                                PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Sent:" & SCQueue(0).WxData.SourceStrings.METAR, "_DebugMessageBox.txt")
                                ' Seconds30Time is stamped only when not switched to global, the
                                ' entry is for Station.ClosestStations.Closest, and IntData4 is
                                ' above zero.
                                If ASA_Data.bASASwitchtoGlobal = False Then
                                    If SCQueue(0).WxData.ICAOID = Station.ClosestStations.Closest.ICAOID And SCQueue(0).IntData4 > 0 Then
                                        Seconds30Time = Now
                                        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Send closest weather station for timer block purposes:" & Station.ClosestStations.Closest.ICAOID, "_Seconds30.txt", False)
                                    End If
                                End If
                            Case "FS9"
                                ' When FS9 is not connected, InsertBack stays False and the
                                ' WriteWx entry is dropped without being sent or re-queued.
                                If ASA_Data.FS_Connected = True Then
                                    Dim Waited As Integer = 0
                                    ' ReadLock is released during each sleep and taken again
                                    ' afterwards, so Add_To_Queue callers are not held for this
                                    ' wait (10 sleeps of 1000 ms). The wait message is logged
                                    ' once, on the first pass.
                                    While ASA_Data.FS_SimIsRunning = False And Waited < 10
                                        If Waited = 0 Then PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "**Wait for FS** (write weather)", "_DebugMessageBox.txt", True)
                                        Waited = Waited + 1
                                        ReadLock = False
                                        Thread.Sleep(1000)
                                        SetLockFlag(ReadLock, True)
                                    End While
                                    ' If the sim is still not running after about 10 seconds, the
                                    ' entry is marked for re-append to the tail. The Do loop then
                                    ' keeps cycling it behind the other entries, and the wait is
                                    ' repeated each time it reaches the head.
                                    If ASA_Data.FS_SimIsRunning = True Then
                                        Dim EffectNearStations As Boolean = CBool(ASA_Data.ASAOptions(60))
                                        ' Option 60 goes in the same argument position as on FSX.
                                        ' Nothing is passed where FSX gives SingleData4.
                                        ASA_SimEvents.mConnect.SendWeatherToFS(SCQueue(0).WxData, SCQueue(0).IntData1, SCQueue(0).IntData3, SCQueue(0).DisableWindsAloft, SCQueue(0).ICAOCloseToEye, SCQueue(0).WriteGlobal, SCQueue(0).StringData1, SCQueue(0).IntData2, SCQueue(0).IntData4, SCQueue(0).SingleData1, EffectNearStations, ASA_Data.FS_Altitude, Nothing, ASA_Data.ASAAppData, DisableRepeatFS9Wx_Prestation, ASA_WeatherOutput.LockWindDir, ASA_WeatherOutput.LockWindSpeed)
                                        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Sent:" & SCQueue(0).WxData.SourceStrings.METAR, "_DebugMessageBox.txt")
                                    Else
                                        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "**Error** Wait for FS Timeout (write weather)", "_DebugMessageBox.txt", True)
                                        InsertBack = True
                                    End If
                                End If
                        End Select
                    Case Qtypes.SendRepeatFS9Wx
                        DisableRepeatingWeather = True
                        ' Uses the same wait-and-re-append pattern as the FS9 WriteWx branch, but
                        ' is not gated on fsVersion. When not connected, the entry is dropped.
                        If ASA_Data.FS_Connected = True Then
                            Dim Waited As Integer = 0
                            While ASA_Data.FS_SimIsRunning = False And Waited < 10
                                If Waited = 0 Then PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "**Wait for FS** (Repeat weather)", "_DebugMessageBox.txt", True)
                                Waited = Waited + 1
                                ReadLock = False
                                Thread.Sleep(1000)
                                SetLockFlag(ReadLock, True)
                            End While
                            If ASA_Data.FS_SimIsRunning = True Then
                                ASA_SimEvents.mConnect.SendRepeatWeather(SCQueue(0).StringData1)
                                PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Send Recoup for:" & SCQueue(0).StringData1, "_DebugMessageBox.txt", False)
                            Else
                                PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "**Error** Wait for FS Timeout (Repeat weather)", "_DebugMessageBox.txt", True)
                                InsertBack = True
                            End If
                        End If
                    Case Qtypes.CreateStation
                        ' Generated is set only after CreateStation returns. Substring(0, 4)
                        ' raises an exception when StringData1 is shorter than four characters;
                        ' the station is then sent, but the Catch drops the entry before Generated
                        ' is set.
                        If ASA_Data.FS_Connected = True Then
                            ASA_SimEvents.mConnect.CreateStation(SCQueue(0).StringData1, SCQueue(0).StringData2, SCQueue(0).SingleData1, SCQueue(0).SingleData2, SCQueue(0).SingleData3)
                            PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Create:" & SCQueue(0).StringData1.Substring(0, 4), "_DebugMessageBox.txt", False)
                            Station.IndexedStationData(SCQueue(0).IntData1).StationData(SCQueue(0).IntData2).Generated = True
                        End If
                    Case Qtypes.SendMessage
                        ' Option 59 controls only the on-screen message. The log line below is
                        ' written whether or not it was shown or connected.
                        If ASA_Data.FS_Connected = True And CBool(ASA_Data.ASAOptions(59)) = True Then
                            ASA_SimEvents.mConnect.SendPrintMessage(SCQueue(0).StringData1)
                        End If
                        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "SendMessage:" & SCQueue(0).StringData1, "_DebugMessageBox.txt", False)
                    Case Qtypes.SetModeCustom
                        If ASA_Data.FS_Connected = True Then ASA_SimEvents.mConnect.SetModeCustom()
                        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Set Custom Mode", "_DebugMessageBox.txt", False)
                        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Set Custom Mode", "_Seconds30.txt", False)
                    Case Qtypes.SetModeGlobal
                        If ASA_Data.FS_Connected = True Then ASA_SimEvents.mConnect.SetModeGlobal()
                        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Set Global Mode", "_DebugMessageBox.txt", False)
                        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Set Global Mode", "_Seconds30.txt", False)
                    Case Qtypes.SetModeServer
                        If ASA_Data.FS_Connected = True Then ASA_SimEvents.mConnect.SetModeServer()
                        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Set FSX Server Mode", "_DebugMessageBox.txt", False)
                    Case Qtypes.SetDynamicRate
                        ' CInt rounds halves to even: IntData1 30 gives 1.5, which becomes 2; 50
                        ' gives 2.5, which becomes 2; 10 gives 0.5, which becomes 0. Only the
                        ' multi-client option (55 = "True") raises results below 1 to 1. Otherwise
                        ' 0 is passed to SetDynamicRate.
                        Dim RateForDynamic As Integer = CInt(SCQueue(0).IntData1 / 20)
                        If ASA_Data.ASAOptions(55) = "True" Then
                            If RateForDynamic < 1 Then RateForDynamic = 1
                        End If
                        If ASA_Data.FS_Connected = True Then
                            ASA_SimEvents.mConnect.SetDynamicRate(RateForDynamic)
                        End If
                        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Set Dymanic Wx Rate:" & RateForDynamic.ToString, "_DebugMessageBox.txt", False)
                    Case Qtypes.SendRotation
                        Select Case ASA_Data.fsVersion
                            Case "FSX"
                                ' Rotation is sent only on FSX, with SingleData1 widened to
                                ' Double.
                                If ASA_Data.FS_Connected = True Then ASA_SimEvents.mConnect.SendRotation(CDbl(SCQueue(0).SingleData1))
                        End Select
                    Case Qtypes.SendActivate
                        ' The 500 ms sleep runs while ReadLock is still held, so producers wait
                        ' through it.
                        If ASA_Data.FS_Connected = True And ASA_Data.FS_SimIsRunning = True And ASA_Data.fsVersion = "FS9" Then
                            ASA_SimEvents.mConnect.SendActivate()
                            PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Activate Flight Sim", "_DebugMessageBox.txt", False)
                            Thread.Sleep(500)
                        End If
                    Case Qtypes.SendClear
                        ' FS9 passes IntData1/20, rounded as in SetDynamicRate but with no minimum
                        ' of 1. Other versions call SetModeTheme instead. The FSXPath check only
                        ' picks which log text is written.
                        If ASA_Data.FS_Connected = True Then
                            If ASA_Data.fsVersion = "FS9" Then
                                Dim RateForDynamic As Integer = CInt(SCQueue(0).IntData1 / 20)
                                ASA_SimEvents.mConnect.ClearWx(RateForDynamic, 8580)
                            Else
                                ASA_SimEvents.mConnect.SetModeTheme(String.Empty)
                            End If
                            If ASA_Data.FSXPath.Contains("Steam") Then
                                PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Cleared all weather - with note about stream user", "_DebugMessageBox.txt", True)
                            Else
                                PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Cleared all weather:" & ASA_Data.fsVersion, "_DebugMessageBox.txt", True)
                            End If
                            PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Clear Weather:" & ASA_Data.fsVersion, "_Seconds30.txt", False)

                        End If
                    ' Unlisted QTypes fall through here and are still removed below.
                    Case Else
                End Select
                ' Appends the same struct directly, not through Add_To_Queue, so its ID and
                ' PriorityHigh are kept. It happens before removal, because index 0 still refers
                ' to this entry.
                If InsertBack = True Then SCQueue.Add(SCQueue(0))
                ' ReadLock must be cleared before Remove_From_Queue, because its WaitForFreeLock
                ' would otherwise spin forever on the worker's own flag.
                ReadLock = False
                Remove_From_Queue(0)
            Catch ex As Exception
                ' Cleared first for the same reason as in the normal path, because the removal
                ' below would otherwise never acquire its flag.
                ReadLock = False
                PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Flight Sim Issue:" & ex.Message & "--X-- Restart FS --X--", "_DebugMessageBox.txt", False)
                Thread.Sleep(50)
                ' A failing item is removed here through Remove_From_Queue, and it is not retried.
                Remove_From_Queue(0)
            End Try
            ' DisableRepeatingWeather is only ever set True in this method, so for FS9 this
            ' branch is always taken. The simulator is then pumped at most once every 5 seconds,
            ' and only while connected. Other versions pause 200 ms and pump after every item.
            If ASA_Data.fsVersion = "FS9" And DisableRepeatingWeather = True Then
                Dim NowTime As TimeSpan = Now.Subtract(LastPumpMessagetime)
                If NowTime.TotalSeconds >= 5 Then
                    LastPumpMessagetime = Date.Now
                    If ASA_SimEvents.mConnect IsNot Nothing And ASA_Data.FS_Connected = True Then
                        ASA_SimEvents.mConnect.MaualReceive()
                    End If
                End If
            Else
                If ASA_Data.fsVersion <> "FS9" Or ASA_Data.bASASwitchtoGlobal = True Then
                    Thread.Sleep(200)
                End If
                If ASA_SimEvents.mConnect IsNot Nothing Then
                    ASA_SimEvents.mConnect.MaualReceive()
                End If
            End If

            ' The multi-client setup on FS9 adds 130 ms after each item.
            If ASA_Data.fsVersion = "FS9" And ASA_Data.ASAOptions(55) = "True" Then
                Thread.Sleep(130)
            End If

            S3Handling()
            'Handle Scanning for FS9
            If ASA_SimEvents.mConnect IsNot Nothing Then
                If EnableACScan = True Then
                    If QCounter >= QCounterB Then
                        Try
                            If ASA_Data.FS_Connected = True Then ASA_SimEvents.mConnect.GetAircraft()
                        Catch ex As Exception
                        End Try
                        QCounter = 0
                    Else
                        QCounter = QCounter + 1
                    End If
                End If
            End If
            'Send pulse for DWC
            If EnableDWC = True Then
                Try
                    ' With DFWCounterMax 1, the wind hold is sent on every second item, and only
                    ' on FS9. With S2_Counter_Max 20, SendDWCData goes on every 21st item, for
                    ' any version and without a connection check.
                    If DFWCounter >= DFWCounterMax Then
                        DFWCounter = 0
                        Select Case ASA_Data.fsVersion
                            Case "FSX"
                                If ASA_Data.FS_Connected = True And ASA_Data.FS_SimIsRunning = True Then
                                End If
                            Case "FS9"
                                If ASA_Data.FS_Connected = True And ASA_Data.FS_SimIsRunning = True Then
                                    ASA_SimEvents.mConnect.SendDWC(DWC_Dir, DWC_Speed)
                                    PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "DWC:" & DWC_Dir.ToString & "/" & DWC_Speed.ToString, "_DebugMessageBox.txt", False)
                                End If
                        End Select
                    Else
                        DFWCounter = DFWCounter + 1
                    End If
                    ' S2Counter is independent of DFWCounter. Within one Process_Queue call, the
                    ' first SendDWCData goes out on the 21st processed item, and any exception is
                    ' logged by the Catch below.
                    If S2Counter >= S2_Counter_Max Then
                        S2Counter = 0
                        ASA_SimEvents.mConnect.SendDWCData(DWC_Dir, DWC_Speed)
                    Else
                        S2Counter = S2Counter + 1
                    End If
                Catch ex As Exception
                    PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "DWC Loop:" & ex.Message, "_DebugMessageBox.txt", False)
                End Try
            End If
            'Send pulse for DVC
            If EnableDVC = True Then
                Try
                    ' The visibility hold is sent on every second item, and only on FS9.
                    If S0Counter >= S0Counter_Max Then
                        S0Counter = 0
                        Select Case ASA_Data.fsVersion
                            Case "FSX"
                                If ASA_Data.FS_Connected = True And ASA_Data.FS_SimIsRunning = True Then
                                End If
                            Case "FS9"
                                If ASA_Data.FS_Connected = True And ASA_Data.FS_SimIsRunning = True Then
                                    ASA_SimEvents.mConnect.SendDVC(DVC_Vis)
                                    PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "DVC:" & DVC_Vis.ToString, "_DebugMessageBox.txt", False)
                                End If
                        End Select
                    Else
                        S0Counter = S0Counter + 1
                    End If
                Catch ex As Exception
                    PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "DVC Loop:" & ex.Message, "_DebugMessageBox.txt", False)
                End Try
            End If
        Loop
    End Sub
    Public Shared Sub S3Handling()
    End Sub
    ''' <summary>
    ''' Queues a top-priority SendTime close to the current simulator time. On FSX it adds 300, or
    ''' subtracts 300 when the sum would pass 86400: 86200 gives 85900, and 1000 gives 1300.
    ''' </summary>
    Public Shared Sub Refresh_AI_Code()
        ' TimeCode is taken from FS_Time; the value queued below comes from NewTimeToUse.
        Dim TimeCode As Integer = ASA_Data.FS_Time
        Dim NewSimQueue As New ASA_SCAccess.SCQueueStruct
        NewSimQueue.QType = ASA_SCAccess.Qtypes.SendTime

        Dim NewTimeToUse As Integer = 0
        NewTimeToUse = ASA_Data.FS_Time
        If ASA_Data.fsVersion = "FSX" Then
            If NewTimeToUse + 300 > 86400 Then
                NewTimeToUse = NewTimeToUse - 300
            Else
                NewTimeToUse = NewTimeToUse + 300
            End If
        Else
            ' On FS9, successive calls alternate between +600 and −600. A result over 85000 or
            ' under 1000 is reverted to FS_Time, but the toggle still flips. For example, FS_Time
            ' 84800 with the toggle True sends 84800.
            If FS9TimeToggle = True Then
                NewTimeToUse = NewTimeToUse + 600
                If NewTimeToUse > 85000 Then NewTimeToUse = NewTimeToUse - 600
                FS9TimeToggle = False
            Else
                NewTimeToUse = NewTimeToUse - 600
                If NewTimeToUse < 1000 Then NewTimeToUse = NewTimeToUse + 600
                FS9TimeToggle = True
            End If
        End If
        NewSimQueue.IntData1 = NewTimeToUse
        ' TopPriority places the time entry behind existing priority entries and ahead of normal
        ' ones when the queue holds more than one entry. Otherwise it is appended.
        Add_To_Queue(NewSimQueue, True)

        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Resend time to FS", "_DebugMessageBox.txt", True)
    End Sub
    ''' <summary>
    ''' Worker loop that runs until ForceShutDown. Each cycle scans, pulses and drains the queue
    ''' only while mConnect exists, then waits 300 ms. On FS9 it waits a further 600 ms before
    ''' pumping, and pumps only when connected.
    ''' </summary>
    Public Shared Sub ThreadCode()
        ' These counters persist across cycles, unlike Process_Queue's, so the scan fires on every
        ' fifth cycle in which mConnect exists, and DWC and DVC on every second.
        Dim QCounter As Integer = 0
        Dim QCounterB As Integer = 4
        Dim DFWCounter As Integer = 0
        Dim DFWCounterMax As Integer = 1
        Dim S0Counter As Integer = 0
        Dim S0Counter_Max As Integer = 1
        Dim S2Counter As Integer = 0
        Dim S2_Counter_Max As Integer = 20
        ' Raises worker priority only for the FS9 multi-client option (55 = "True"), matching the
        ' larger scan interval Process_Queue uses in that mode.
        If ASA_Data.fsVersion = "FS9" And ASA_Data.ASAOptions(55) = "True" Then
            Thread.CurrentThread.Priority = ThreadPriority.AboveNormal
        Else
            Thread.CurrentThread.Priority = ThreadPriority.Normal
        End If

        ' ForceShutDown is checked only between cycles, so a Process_Queue call that keeps
        ' re-appending a timed-out entry delays shutdown until it returns.
        Do Until ASA_Data.ForceShutDown = True
            ' With no mConnect, the cycle skips pulses and queue draining entirely but still
            ' sleeps. Queued entries then wait until a connection object exists.
            If ASA_SimEvents.mConnect IsNot Nothing Then
                S3Handling()
                If EnableACScan = True Then
                    Try
                        If QCounter >= QCounterB Then
                            If ASA_Data.FS_Connected = True Then ASA_SimEvents.mConnect.GetAircraft()
                            QCounter = 0
                        Else
                            QCounter = QCounter + 1
                        End If
                    Catch ex As Exception
                        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Scan Aircraft Loop:" & ex.Message, "_DebugMessageBox.txt", False)
                    End Try
                End If
                'Send pulse for DWC
                If EnableDWC = True Then
                    Try
                        ' On FS9 the wind hold goes out every second cycle, when connected and
                        ' running.
                        If DFWCounter >= DFWCounterMax Then
                            DFWCounter = 0
                            Select Case ASA_Data.fsVersion
                                Case "FSX"
                                    If ASA_Data.FS_Connected = True And ASA_Data.FS_SimIsRunning = True Then
                                    End If
                                Case "FS9"
                                    If ASA_Data.FS_Connected = True And ASA_Data.FS_SimIsRunning = True Then
                                        ASA_SimEvents.mConnect.SendDWC(DWC_Dir, DWC_Speed)
                                        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "DWC:" & DWC_Dir.ToString & "/" & DWC_Speed.ToString, "_DebugMessageBox.txt", False)
                                    End If
                            End Select
                        Else
                            DFWCounter = DFWCounter + 1
                        End If
                        ' SendDWCData goes out on every 21st cycle with the current DWC_Dir and
                        ' DWC_Speed, for any version and with no connection check.
                        If S2Counter >= S2_Counter_Max Then
                            S2Counter = 0
                            ASA_SimEvents.mConnect.SendDWCData(DWC_Dir, DWC_Speed)
                        Else
                            S2Counter = S2Counter + 1
                        End If
                    Catch ex As Exception
                        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "DWC Loop:" & ex.Message, "_DebugMessageBox.txt", False)
                    End Try
                End If
                'Send pulse for DVC
                If EnableDVC = True Then
                    Try
                        If S0Counter >= S0Counter_Max Then
                            S0Counter = 0
                            Select Case ASA_Data.fsVersion
                                Case "FSX"
                                    If ASA_Data.FS_Connected = True And ASA_Data.FS_SimIsRunning = True Then
                                    End If
                                Case "FS9"
                                    If ASA_Data.FS_Connected = True And ASA_Data.FS_SimIsRunning = True Then
                                        ASA_SimEvents.mConnect.SendDVC(DVC_Vis)
                                        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "DVC:" & DVC_Vis.ToString, "_DebugMessageBox.txt", False)
                                    End If
                            End Select
                        Else
                            S0Counter = S0Counter + 1
                        End If
                    Catch ex As Exception
                        PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "DVC Loop:" & ex.Message, "_DebugMessageBox.txt", False)
                    End Try
                End If
                ' Runs after the pulses and returns only when SCQueue is empty, so it can take up
                ' most of a cycle.
                Process_Queue()
            End If
            Thread.Sleep(300)
            'Receive notifications from FS Connect
            Try
                ' FSX pumps every cycle after the 300 ms sleep. FS9 adds 600 ms first, so an FS9
                ' cycle lasts at least 900 ms plus the work done, and it pumps only when
                ' connected.
                If ASA_SimEvents.mConnect IsNot Nothing Then
                    Select Case ASA_Data.fsVersion
                        Case "FSX"
                            ASA_SimEvents.mConnect.MaualReceive()
                        Case "FS9"
                            Thread.Sleep(600)
                            If ASA_Data.FS_Connected = True Then
                                ASA_SimEvents.mConnect.MaualReceive()
                            End If
                    End Select
                End If
            Catch ex As Exception
                PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "SC Code Receive Event Loop:" & ex.Message, "_DebugMessageBox.txt", False)
            End Try
        Loop
    End Sub
End Class

' Sends weather and navigation values into the simulator through the FSUIPC client held in
' FSUIPC_Data.mFSUIPCFunctions. The client works by queueing: reads and writes are queued,
' FSUIPC_Process runs the queue, and FSUIPC_Get fetches a read value by the token the read
' returned. A weather set is written as a batch of counters, records, a signature and a command.
' Completion is detected when the signature at &HC024 changes, with the TSuipc1 timer polling it
' if a quick check fails. The caller and the timer thread share SignatureATLast and SignatureRead,
' coordinated through tickLock. Most helpers pass nonzero results to FSUIPC_Err_Handler.fsuipc_err
' and raise connectionClosed when it returns False; retries and timeouts are reported through
' FSUIPCErr.
Option Strict On
Option Explicit On 

Imports AvMath
Imports PeldaTo
Imports System.Runtime.InteropServices
Imports System.Threading

Public Class FSUIPC_Wx_Main

    ''' <summary>
    ''' Each signature-wait pass creates a new timer and disposes it afterwards; WithEvents connects
    ''' Elapsed to TSuipc1 each time the field is reassigned.
    ''' </summary>
    Private WithEvents tstimer As Timers.Timer 'allows write to FSUPIC.
    ''' <summary>
    ''' Makes a timer tick and the caller stopping the timer exclusive, so Stop and Dispose never
    ''' run while TSuipc1 is partway through its read.
    ''' </summary>
    Private ReadOnly tickLock As New Object
    ''' <summary>
    ''' SignatureATLast holds the signature read in the same batch as the weather command. TSuipc1
    ''' sets SignatureRead to True once the live signature differs from it, and the write loops poll
    ''' that flag.
    ''' </summary>
    Dim SignatureATLast As UInt32, SignatureRead As Boolean = False 'allows write to FSUPIC.
    Public Event FSUIPCErr(ByVal mModule As String, ByVal mClass As String, ByVal msg As String)
    Public Event connectionClosed()
    ''' <summary>
    ''' Runs on a thread-pool thread every 100 ms while a write loop waits. It queues the signature
    ''' read, runs the queue and fetches the value by token. On any change it stops its own timer
    ''' and sets SignatureRead.
    ''' </summary>
    Private Sub TSuipc1(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tstimer.Elapsed 'allows write to FSUPIC.
        SyncLock tickLock
            Dim tickTimer As Timers.Timer = DirectCast(sender, Timers.Timer)
            ' A tick already dispatched when Stop ran can still arrive; because Enabled is checked
            ' inside the lock, such a late tick does nothing.
            If Not tickTimer.Enabled Then Exit Sub
            'Reading FSUIPC offset for signature.
            Dim Result As Int32, dwResult As UInt32, FSUIPCSignature As Int32 = 0
            ' ReadSignature only queues the read and returns its token; the value is fetched by
            ' FSUIPC_Get after the Process call on the next line.
            FSUIPCSignature = ReadSignature() 'allows write to FSUPIC.
            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(Result) 'allows write to FSUPIC.
            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(FSUIPCSignature, dwResult) 'allows write to FSUPIC.
            ' Any difference counts as success, not one particular value, because the command
            ' causes the simulator to change the signature.
            If SignatureATLast <> dwResult Then 'allows write to FSUPIC.
                tickTimer.Stop()
                SignatureRead = True
                Exit Sub
            End If
        End SyncLock


    End Sub

    ''' <summary>
    ''' Requests one station's weather. The 4-character id goes to &amp;HCC08 and the request code
    ''' to &amp;HCC04; after processing and a 200 ms pause, the 1023-byte block at &amp;HCC00 is
    ''' read and returned. Returns Nothing when the client is absent, the id is not exactly 4
    ''' characters, or an exception occurs.
    ''' </summary>
    Public Function FSUIPC_Read_Weather(ByVal id As String) As Byte()

        'Establish write to FSUIPC offset 0xCC08 the 4 character ICAO reference of station required. This immediately establishes the new weather system in FSUIPC.
        'Then establish write to FSUIPC offset 0xCC04 the number "8580", this downloads the weather information from FS into FSUIPC ready to be read.
        Dim Result As Int32, dwResult As Int32, Token As Int32, svariable As String = Nothing, success As Boolean = False
        success = False
        Try
            ' And evaluates both sides, so a Nothing id throws here even when the client exists.
            ' That exception is caught and reported with dwResult forced to -1.
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing And id.Length = 4 Then
                'Write CC08 ICAO here.
                Dim ICAOs(3) As Byte
                ' Asc gives each character code and CByte throws for codes above 255, which the
                ' catch reports; "EGLL" becomes four bytes in the same order.
                ICAOs(0) = CByte(Asc(id.Substring(0, 1)))
                ICAOs(1) = CByte(Asc(id.Substring(1, 1)))
                ICAOs(2) = CByte(Asc(id.Substring(2, 1)))
                ICAOs(3) = CByte(Asc(id.Substring(3, 1)))

                success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(&HCC08, 4, ICAOs, Result, dwResult)
                ' &H217C is 8580 decimal, the value the comment above says must be written to
                ' &HCC04.
                success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(&HCC04, CUInt(&H217C), Result, dwResult)
                success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
                ' Gives the simulator time to fill the weather block before it is read back.
                Thread.Sleep(200)

                ' Queues the 1023-byte read; Token identifies it for FSUIPC_Get after the next
                ' Process.
                success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(&HCC00, 1023, Token, dwResult)
                success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwResult)
                ' An upper bound of 1022 gives 1023 elements, matching the read size.
                Dim mWxDataArr(1022) As Byte
                success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(Token, 1023, mWxDataArr)

                ' The success flags above are overwritten and never tested, so the buffer is
                ' returned whatever they held; only the catch path reaches the error check below.
                Return mWxDataArr

            End If

        Catch ex As Exception
            svariable = ex.Message
            ' Forces a nonzero code so the error handler runs even when the exception came before
            ' any FSUIPC call set one.
            If dwResult = 0 Then dwResult = -1
        End Try
        If dwResult <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(dwResult, "(97) FSUIPC close reading weather data.- " & svariable) Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return Nothing
    End Function
    'approx time sending 33mS.
    Public Function FSUIPC_new_weather_write(ByVal wxtempstore As FSUIPC_Structs.Store_Type) As UInt32

        ' Nothing assigns dwResult on the confirmed path, so success returns 0; UInt32.MaxValue
        ' marks a final timeout or an exception.
        Dim dwResult As UInt32
        Dim Result As Int32
        Dim mX As Int32 = 0
        Dim AvWriteAgain As Boolean = True


        Try


            ' counter counts retries after failed confirmation passes.
            Dim NewSig As UInt32, counter As Int32 = 0
            ' Each pass rewrites the whole weather set and issues the command again. Passes repeat
            ' until a signature change is seen or the retry limit is reached.
            While AvWriteAgain


                'ALL CODES WORK.

                mX = ReadSignature()
                ' The signature read just queued (mX is its token) is placed ahead of every write
                ' and the command in this batch. It therefore yields the signature from before the
                ' command.
                Thread.Sleep(10)

                ' Counters and scalar fields are queued first; the loops below then write the
                ' records they count.
                Result = WriteWindAlt(wxtempstore.Wx_Data.Press.Pressure)
                Result = WriteVisibilityAlt(wxtempstore.Wx_Data.Vis.UpperAlt)
                Result = WriteVisibilityRange(wxtempstore.Wx_Data.Vis.Range)
                Result = WriteAvTemp(wxtempstore.Wx_Data.nCloudsCtr)
                Result = WriteCloudCtr(wxtempstore.Wx_Data.nTempCtr)
                Result = WriteWindCtr(wxtempstore.Wx_Data.nWindsCtr)
                Result = WriteICAO(wxtempstore.Wx_Data.chICAO) 'offset.

                ' Cloud record i goes to &HCA80 + (i-1)*&H10, so i = 3 gives &HCAA0. The array is
                ' indexed from 0 and must hold at least nCloudsCtr entries; a counter of 0 skips
                ' the loop.
                For i As Int32 = 1 To wxtempstore.Wx_Data.nCloudsCtr
                    WriteClouds(CInt(&HCA80) + ((i * &H10) - &H10), wxtempstore.Wx_Data.Cloud(i - 1))
                Next

                ' Wind records are 16 bytes apart starting at &HC8FC, so i = 2 gives &HC90C.
                For i As Int32 = 1 To wxtempstore.Wx_Data.nWindsCtr
                    WriteWinds(CInt(&HC8FC + ((i * &H10) - &H10)), wxtempstore.Wx_Data.Wind(i - 1))
                Next

                ' Temperature records are 8 bytes apart starting at &HC838, so i = 2 gives &HC840.
                For i As Int32 = 1 To wxtempstore.Wx_Data.nTempCtr
                    WriteTemp(CInt(&HC838 + ((i * &H8) - &H8)), wxtempstore.Wx_Data.temp(i - 1))
                Next

                'The new settings only come into effect after the full weather command is processed! (Not the weather protocol command!).
                'need to get signature ofter command so we can see when it has changed; won't call sig read until command to avoid further delay later. 
                WriteSignature(wxtempstore.Wx_Data.ulSignature) '4 bytes. 
                ' The command is queued after the signature and every record, so when the batch
                ' runs the simulator acts on a complete set.
                WriteCommand(wxtempstore.Wx_Data.uCommand) 'call the processing of the writting offsets just done.

                ' Runs everything queued since the last Process: the signature read, all writes
                ' and the command.
                FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(Result)


                Thread.Sleep(10)

                'how to determine successful weather write.
                'read sig after call of command above, if sig the same then signature read before command- or not updated yet.
                FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mX, SignatureATLast) '

                ' Gives the simulator time to apply the command before the quick check.
                Thread.Sleep(200)
                mX = ReadSignature() 'allows write to FSUPIC.
                FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(Result)
                NewSig = CUInt(0)
                ' Quick check: if the signature already differs after the 200 ms pause, the timer
                ' wait is skipped.
                FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mX, NewSig)


                If NewSig <> SignatureATLast Then

                    Exit While
                End If

                'LOOP whilst in wait till sig changes routine.
                tstimer = New Timers.Timer
                ' Ticks every 100 ms on another thread while this thread sleeps in 50 ms steps.
                ' SignatureRead is reset before Start so a result from an earlier pass cannot end
                ' this wait.
                tstimer.Interval = CDbl(100)
                tstimer.AutoReset = True
                SignatureRead = False
                tstimer.Start()
                Dim starttimer As Date = Now
                ' Waits until TSuipc1 reports a change or DateDiff counts two whole seconds.
                While SignatureRead = False And DateDiff(DateInterval.Second, starttimer, Now) < 2
                    Thread.Sleep(50)
                End While

                ' Taking the lock waits for any tick in progress to finish before the timer is
                ' stopped and disposed.
                SyncLock tickLock
                    tstimer.Stop()
                End SyncLock
                tstimer.Dispose()

                If SignatureRead = False Then
                    ' counter starts at 0 and is tested before it is incremented, so six retries
                    ' are allowed. The seventh failed pass, with counter at 6, returns
                    ' UInt32.MaxValue.
                    If counter > 5 Then
                        RaiseEvent FSUIPCErr("FSUIPC_Wx_Main", "Clear_FSUIPC_Weather_write", "Timeout loop in write new weather data to FS out- no signature change on activate weather command in 2 Sec.")
                        AvWriteAgain = False
                        dwResult = UInt32.MaxValue
                        Return dwResult 'broke out of 'wait till changed' loop.
                    Else
                        AvWriteAgain = True
                        counter = counter + 1
                        RaiseEvent FSUIPCErr("FSUIPC_Wx_Main", "Clear_FSUIPC_Weather_write", "Attempt to write to FS again due to timeout.")
                    End If
                Else
                    AvWriteAgain = False
                End If
            End While 'Av loop end.

        Catch ex As Exception
            ' dwResult is still 0 here, so the exception path returns MaxValue and reports through
            ' both the error handler and FSUIPCErr.
            If dwResult = 0 Then dwResult = UInt32.MaxValue
            If Not FSUIPC_Err_Handler.fsuipc_err(Result, "(0x43) FSUIPC initialization error reading weather data.- " & ex.Message) Then
                RaiseEvent connectionClosed()
            End If
            RaiseEvent FSUIPCErr("FSUIPC_Wx_Main", "Clear_FSUIPC_Weather_write", ex.Message)

        End Try

        Return dwResult
    End Function

    ''' <summary>
    ''' Writes a prepared 1023-byte weather block at &amp;HC800 in one call, then the 8580 signature
    ''' and command &amp;H101. It confirms with the same signature-change wait and seven-pass limit
    ''' as FSUIPC_new_weather_write. The result is the code derived from the block write, or -1 on a
    ''' final timeout or an exception when that code is 0.
    ''' </summary>
    Public Function WriteByteArrWx(ByVal bytearr As Byte()) As Int32
        'NO NOT call write cloud.
        'Purpose of call write is to check when the clouds.wind etc can be safely written to FSUIPC.
        'This does not copy the months filed on the left of WeatherSetModes.exe filed delibrately, but that can be done here.

        'Approx time sending = 33mS.
        Dim dwResult As Int32
        Dim Result As Int32
        Dim actual As Int32
        Dim mX As Int32 = 0

        Dim AvWriteAgain As Boolean = True
        Dim counter As Int32 = 0
        Try

            Dim NewSig As UInt32, daResult As Int32 = 0
            While AvWriteAgain


                'ALL CODES WORK.


                mX = ReadSignature()
                Thread.Sleep(10)

                ' CInt of a Boolean gives -1 for True and 0 for False, so daResult is 0 only when
                ' the write call reported failure; actual receives the request token.
                daResult = CInt(CBool(FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(&HC800, 1023, bytearr, actual, Result)))
                ' Gives 0 on success. On failure it uses the FSUIPC result if one was set,
                ' otherwise -1, so a failed call that leaves Result at 0 gives -1.
                dwResult = If(daResult = 0, If(Result <> 0, Result, -1), 0)


                'write 8580 here !
                WriteSignature(CUInt(&H217C)) '4 bytes. 
                WriteCommand(&H101US) 'call the processing of the writting offsets just done.

                ' Runs the queued signature read, block write, signature and command as one batch.
                FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(Result)


                Thread.Sleep(10)

                'how to determine successful weather write.
                'read sig after call of command above, if sig the same then signature read before command- or not updated yet.
                FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mX, SignatureATLast) '

                ' Same confirmation sequence as FSUIPC_new_weather_write: a quick check after 200
                ' ms, then a timer wait of up to two seconds per pass.
                Thread.Sleep(200)
                mX = ReadSignature() 'allows write to FSUPIC.
                FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(Result)
                NewSig = CUInt(0)
                FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mX, NewSig)


                If NewSig <> SignatureATLast Then

                    Exit While
                End If

                'LOOP whilst in wait till sig changes routine.
                tstimer = New Timers.Timer
                tstimer.Interval = CDbl(100)
                tstimer.AutoReset = True
                SignatureRead = False
                tstimer.Start()
                Dim starttimer As Date = Now
                While SignatureRead = False And DateDiff(DateInterval.Second, starttimer, Now) < 2
                    Thread.Sleep(50)
                End While

                SyncLock tickLock
                    tstimer.Stop()
                End SyncLock
                tstimer.Dispose()

                If SignatureRead = False Then
                    ' After seven failed passes, a nonzero block-write code is kept and returned;
                    ' otherwise -1 is returned.
                    If counter > 5 Then
                        RaiseEvent FSUIPCErr("FSUIPC_Wx_Main", "Clear_FSUIPC_Weather_write", "Timeout loop in write new weather data to FS out- no signature change on activate weather command in 2 Sec.")
                        AvWriteAgain = False
                        If dwResult = 0 Then dwResult = -1
                        Return dwResult 'broke out of 'wait till changed' loop.
                    Else
                        AvWriteAgain = True
                        counter = counter + 1
                        RaiseEvent FSUIPCErr("FSUIPC_Wx_Main", "Clear_FSUIPC_Weather_write", "Attempt to write to FS again due to timeout.")
                    End If
                Else
                    AvWriteAgain = False
                End If
            End While 'Av loop end.



        Catch ex As Exception
            ' Ensures the exception path returns nonzero; the handler receives Result, the last
            ' FSUIPC result code seen.
            If dwResult = 0 Then dwResult = -1

            If Not FSUIPC_Err_Handler.fsuipc_err(Result, "(0x43) FSUIPC initialization error reading weather data.- " & ex.Message) Then
                RaiseEvent connectionClosed()
            End If
            RaiseEvent FSUIPCErr("FSUIPC_Wx_Main", "Clear_FSUIPC_Weather_write", ex.Message)

        End Try

        Return dwResult
    End Function


    ''' <summary>
    ''' Confirms without a timer: after queueing the records, signature and command, it polls
    ''' ReadSignatureUINT32 until the value differs from the one read before the command. Passes
    ''' repeat only while FSUIPC_Data.backupConnectedFlag is True, with no retry cap. dwResult is
    ''' never assigned, so every path returns 0.
    ''' </summary>
    Public Function FSUIPC_new_weather_write_OLD(ByVal wxtempstore As FSUIPC_Structs.Store_Type) As UInt32

        Dim dwResult As UInt32

        Dim Result As Int32
        Dim mX As UInt32

        Try
            Dim AvWriteAgain As Boolean = True
            ' The condition is checked again on each pass, so repeated timeouts end only when
            ' backupConnectedFlag becomes False.
            While AvWriteAgain And FSUIPC_Data.backupConnectedFlag



                Result = WriteWindAlt(wxtempstore.Wx_Data.Press.Pressure)
                Result = WriteVisibilityAlt(wxtempstore.Wx_Data.Vis.UpperAlt)
                Result = WriteVisibilityRange(wxtempstore.Wx_Data.Vis.Range)
                Result = WriteAvTemp(wxtempstore.Wx_Data.nCloudsCtr)
                Result = WriteCloudCtr(wxtempstore.Wx_Data.nTempCtr)
                Result = WriteWindCtr(wxtempstore.Wx_Data.nWindsCtr)
                Result = WriteICAO(wxtempstore.Wx_Data.chICAO) 'offset.

                For i As Int32 = 1 To wxtempstore.Wx_Data.nCloudsCtr
                    WriteClouds(CInt(&HCA80) + ((i * &H10) - &H10), wxtempstore.Wx_Data.Cloud(i - 1))
                Next

                For i As Int32 = 1 To wxtempstore.Wx_Data.nWindsCtr
                    WriteWinds(CInt(&HC8FC + ((i * &H10) - &H10)), wxtempstore.Wx_Data.Wind(i - 1))
                Next

                For i As Int32 = 1 To wxtempstore.Wx_Data.nTempCtr
                    WriteTemp(CInt(&HC838 + ((i * &H8) - &H8)), wxtempstore.Wx_Data.temp(i - 1))
                Next

                'The new settings only come into effect after the full weather command is processed! (Not the weather protocol command!).

                WriteSignature(wxtempstore.Wx_Data.ulSignature) '4 bytes. 
                ' ReadSignatureUINT32 runs its own Process, which also carries out the writes and
                ' signature queued above. The command queued next runs in the first Process inside
                ' the polling loop.
                mX = ReadSignatureUINT32()

                WriteCommand(wxtempstore.Wx_Data.uCommand) 'call the processing of the writting offsets just done.


                Thread.Sleep(100)

                'how to determine successful weather write.

                'read sig after call of command above, if sig the same then signature read before command- or not updated yet.
                Dim counter2 As Int32 = 0
                ' Up to 41 reads with 50 ms sleeps, about two seconds, waiting for a value
                ' different from mX. A failed read returns 0, which counts as a change unless mX
                ' was also 0.
                While ReadSignatureUINT32() = mX And counter2 <= 40
                    counter2 = counter2 + 1
                    Thread.Sleep(50)

                End While

                ' counter2 passes 40 only when the loop ended by count without seeing a change;
                ' the pass then repeats.
                If counter2 > 40 Then
                    RaiseEvent FSUIPCErr("FSUIPC_Wx_Main", "Clear_FSUIPC_Weather_write", "Attempt to write to FS again due to timeout.")
                End If


                If counter2 <= 40 Then AvWriteAgain = False

            End While


        Catch ex As Exception
            If Not FSUIPC_Err_Handler.fsuipc_err(Result, "(0x43) FSUIPC initialization error reading weather data.- " & ex.Message) Then
                RaiseEvent connectionClosed()
            End If
            RaiseEvent FSUIPCErr("FSUIPC_Wx_Main", "Clear_FSUIPC_Weather_write", ex.Message)

        End Try

        Return dwResult
    End Function

    ''' <summary>
    ''' Queues the station id as 4 bytes at offset 51208. Longer strings are cut to 4 characters and
    ''' shorter ones leave trailing zero bytes, so "KL" writes K, L, 0, 0. Returns the FSUIPC result
    ''' code, or -1 after an exception.
    ''' </summary>
    Public Function WriteICAO(ByVal ICAO As String) As Int32

        Dim wByteArr(3) As Byte, daResult As Int32, dwResult As Int32, actual As Int32, message As String = Nothing
        Dim nchars As Int32, Result As Boolean = False
        daResult = 0 'reset FS result
        dwResult = 51208 'offset.
        actual = 4 'number of bytes to be written.
        Dim cresult As Int32 = 0, result1 As Int32 = 0
        Try
            ' A Nothing ICAO throws here and is reported through the catch with -1.
            If ICAO.Length > 4 Then
                nchars = 4
            Else
                nchars = ICAO.Length
            End If

            For i As Int32 = 0 To nchars - 1

                ' Mid is 1-based, hence i + 1; Convert.ToByte throws for characters above code
                ' 255.
                wByteArr(i) = Convert.ToByte(Convert.ToChar(Mid(ICAO, i + 1, 1))) 'compresses to a byte character.
            Next
            ' cresult receives the request token; only result1 is checked.
            Result = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwResult, actual, wByteArr, cresult, result1)

        Catch ex As Exception
            message = ex.Message
            If result1 = 0 Then
                result1 = -1
            End If
        End Try
        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x88) FSUIPC initialization error writing weather ICAO.- " & message) Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return result1
    End Function

    'Writes the clouds structure to the FS User memory.
    Public Sub WriteClouds(ByVal offset As Int32, ByVal Clouds As FSUIPC_Structs.New_Cloud)
        ' Serialises the cloud structure through unmanaged memory into a byte array and queues its
        ' first 16 bytes at the given offset, matching the &H10 stride the callers use. There is
        ' no exception handling here, so failures propagate to the caller's catch.
        Dim Bytearr(16) As Byte, Bytearr1() As Byte, daResult As Int32, maxSize As Int32, actual As Int32,
        structureptr As IntPtr, cloudresult As Boolean = Nothing
        daResult = 0 'reset FS result
        maxSize = 16
        actual = 0
        Dim result1 As Int32 = 0

        ' These limits change only this method's copy, because the structure is passed ByVal; the
        ' caller's array keeps its values.
        If Clouds.Turbulence > 4 Then Clouds.Turbulence = 4

        If Clouds.Icing > 4 Then Clouds.Icing = 4

        ' Marshal.SizeOf gives the unmanaged layout size, which sizes both the unmanaged block and
        ' the managed array.
        structureptr = Marshal.AllocHGlobal(Marshal.SizeOf(Clouds))
        ReDim Bytearr1((Marshal.SizeOf(Clouds) - 1))

        ' fDeleteOld is False because the newly allocated block holds no earlier structure to
        ' release.
        Marshal.StructureToPtr(Clouds, structureptr, False)
        Marshal.Copy(structureptr, Bytearr1, 0, Marshal.SizeOf(Clouds))
        ' Only maxSize (16) bytes are sent, whatever the array length.
        cloudresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(offset, maxSize, Bytearr1, actual, result1)

        ' The array already holds the bytes, so the unmanaged block is released once the write is
        ' queued.
        Marshal.FreeHGlobal(structureptr)

        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x50) FSUIPC initialization error writing cloud info to the FS .- ") Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Queues one 16-byte wind record field by field: UpperAlt at +0, Speed +2, Gust +4, Direction
    ''' +6, Turbulence +8, Shear +9, Variance +10, SpeedFract +12. Each write is checked separately
    ''' with result1 reused, so a failing field is reported and the remaining fields are still
    ''' queued.
    ''' </summary>
    Public Sub WriteWinds(ByVal offset As Int32, ByVal Wind As FSUIPC_Structs.New_Wind)
        'Creates byte array in order to update FS User memory.
        Dim Bytearr(16) As Byte, daResult As Int32, maxSize As Int32, actual As Int32, windresult As Boolean = Nothing,
            result1 As Int32 = 0, testi1 As Byte

        daResult = 0 'reset FS result
        maxSize = 16
        actual = 0

        windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(offset, Wind.UpperAlt, actual, result1)
        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x4A) FSUIPC initialization error writing UpperAlt wind to FS.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(CInt(offset + 2), Wind.Speed, actual, result1)
        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x1F) FSUIPC initialization error writing Wind Speed.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(CInt(offset + 4), Wind.Gust, actual, result1)
        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x56) FSUIPC initialization error writing gust.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(CInt(offset + 6), Wind.Direction, actual, result1)
        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x58) FSUIPC initialization error writing wind direction.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If


        ' Turbulence and shear go through a Byte local, so each is capped at 4 and written as a
        ' single byte at the adjacent offsets +8 and +9.
        testi1 = Wind.Turbulence

        If testi1 > 4 Then testi1 = 4

        windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(CInt(offset + 8), testi1, actual, result1)
        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x5C) FSUIPC initialization error writing Wind Turbulence.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        testi1 = Wind.Shear

        If testi1 > 4 Then testi1 = 4

        windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(CInt(offset + 9), testi1, actual, result1)
        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x51) FSUIPC initialization error writing wind shear.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(CInt(offset + 10), Wind.Variance, actual, result1)
        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x5B) FSUIPC initialization error writing wind speed variance.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(CInt(offset + 12), Wind.SpeedFract, actual, result1)

        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x57) FSUIPC initialization error writing wind speed fraction part.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues one 8-byte temperature record: Alt at +0, Day at +2, DayNightVar at +4 and DewPoint
    ''' at +6. Each field is checked separately, as in WriteWinds.
    ''' </summary>
    Public Sub WriteTemp(ByVal offset As Int32, ByVal Temp As FSUIPC_Structs.New_Temp)
        'Creates byte array in order to update FS User memory.
        Dim Bytearr(8) As Byte,
            daResult As Int32, maxSize As Int32, actual As Int32,
            templresult As Boolean = Nothing, result1 As Int32 = 0

        daResult = 0 'reset FS result
        maxSize = 8
        actual = 0

        templresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(offset, Temp.Alt, actual, result1)
        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x97) FSUIPC initialization error writing Temp altitude information to the FS memory.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If

        templresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(CInt(offset + 2), Temp.Day, actual, result1)
        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x95) FSUIPC initialization error writing day temperature.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If

        templresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(CInt(offset + 4), Temp.DayNightVar, actual, result1)
        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x5F) FSUIPC initialization error writing temp day/night variance.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If

        templresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(CInt(offset + 6), Temp.DewPoint, actual, result1)
        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x6A) FSUIPC initialization error writing temp dew point.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues value at offset 51240; the UInt16 parameter makes this a 2-byte write. When the
    ''' client is Nothing, no write happens and 0 is returned. The helpers below follow the same
    ''' pattern with their own offset and type.
    ''' </summary>
    Private Function WriteWindAlt(ByVal value As UInt16) As Int32
        Dim daResult As Int32, dwResult As Int32, windresult As Boolean = Nothing, maxSize As Int32, actual As Int32,
                                result1 As Int32 = 0

        daResult = 0 'reset FS result
        dwResult = CInt(51240) 'offset.
        maxSize = 2 'number of bytes to be written.
        actual = 0

        If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
            windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwResult, value, actual, result1)
        End If

        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x26) FSUIPC initialization error writing the step size.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return result1
    End Function

    'Vis top altitide.
    Private Function WriteVisibilityAlt(ByVal value As UInt16) As Int32
        ' 2-byte write at offset 51244.
        Dim daResult As Int32, dwResult As Int32, windresult As Boolean = Nothing, maxSize As Int32, actual As Int32, result1 As Int32 = 0
        daResult = 0 'reset FS result
        dwResult = CInt(51244) 'offset.
        maxSize = 2 'number of bytes to be written.
        actual = 0

        If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
            windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwResult, value, actual, result1)
        End If

        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x0F) FSUIPC initialization error writing the step size.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return result1
    End Function
    'Visibility
    Private Function WriteVisibilityRange(ByVal value As UInt16) As Int32
        ' 2-byte write at offset 51248.
        Dim daResult As Int32, dwResult As Int32, windresult As Boolean = Nothing, maxSize As Int32, actual As Int32, result1 As Int32 = 0
        daResult = 0 'reset FS result
        dwResult = CInt(51248) 'offset.
        maxSize = 2 'number of bytes to be written.
        actual = 0

        If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
            windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwResult, value, actual, result1)
        End If

        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x33) FSUIPC initialization error writing the step size.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return result1
    End Function

    'Used to write Memory FSUIPC offset 51836, voer page structure.
    Private Function WriteAvTemp(ByVal value As Int32) As Int32
        ' The Int32 parameter makes this a 4-byte write at offset 51836.
        Dim daResult As Int32, dwResult As Int32, windresult As Boolean = Nothing, maxSize As Int32, actual As Int32,
            result1 As Int32 = 0

        daResult = 0 'reset FS result
        dwResult = CInt(51836) 'offset.
        maxSize = 4 'number of bytes to be written.
        actual = 0

        If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
            windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwResult, value, actual, result1)
        End If

        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x83) FSUIPC initialization error writing the step size.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return result1
    End Function
    Private Function WriteCloudCtr(ByVal value As Int32) As Int32
        ' 4-byte write at offset 51252.
        Dim daResult As Int32, dwResult As Int32, windresult As Boolean = Nothing, maxSize As Int32, actual As Int32, result1 As Int32 = 0
        daResult = 0 'reset FS result
        dwResult = CInt(51252) 'offset.
        maxSize = 4 'number of bytes to be written.
        actual = 0

        If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
            windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwResult, value, actual, result1)
        End If

        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x1C) FSUIPC initialization error writing the step size.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return result1
    End Function
    Private Function WriteWindCtr(ByVal value As Int32) As Int32

        ' 4-byte write at offset 51448.
        Dim daResult As Int32, dwResult As Int32, windresult As Boolean = Nothing, maxSize As Int32, actual As Int32, result1 As Int32 = 0

        daResult = 0 'reset FS result
        dwResult = CInt(51448) 'offset.
        maxSize = 4 'number of bytes to be written.
        actual = 0

        If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
            windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwResult, value, actual, result1)
        End If

        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x88) FSUIPC initialization error writing the step size.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return result1
    End Function

    ''' <summary>
    ''' 2-byte write at offset 51212.
    ''' </summary>
    Friend Function WriteAvStep(ByVal value As UInt16) As Int32

        Dim daResult As Int32, dwResult As Int32, windresult As Boolean = Nothing, maxSize As Int32, actual As Int32, result1 As Int32 = 0
        daResult = 0 'reset FS result
        dwResult = CInt(51212) 'offset.
        maxSize = 2 'number of bytes to be written.
        actual = 0

        If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
            windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwResult, value, actual, result1)
        End If

        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x20) FSUIPC initialization error writing the step size.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return result1
    End Function

    'The offsets of FDE in fsx are not practical.
    Friend Function WriteWayPointNextAlt(ByVal value As Int32) As Int32

        Dim daResult As Int32, dwResult As Int32, windresult As Boolean = Nothing, maxSize As Int32, actual As Int32, result1 As Int32 = 0
        Dim DMEDIST As Double
        'in meters *60 to give value in FS units
        DMEDIST = CInt((value * 60))
        daResult = 0 'reset FS result
        dwResult = CInt(11728) 'offset.
        maxSize = 8 'number of bytes to be written.
        actual = 0

        If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
            windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwResult, DMEDIST, actual, result1)
        End If

        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x97) FSUIPC initialization error writing the Destination offset.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return result1
    End Function

    Friend Function WriteWayPointNextCrs(ByVal value As Int32) As Int32

        Dim daResult As Int32, dwResult As Int32, windresult As Boolean = Nothing, maxSize As Int32, actual As Int32, result1 As Int32 = 0
        Dim NextCrs As Double
        ' Widens the Int32 to Double for an 8-byte write at offset 11744.
        NextCrs = value

        daResult = 0 'reset FS result
        dwResult = CInt(11744) 'offset.
        maxSize = 8 'number of bytes to be written.
        actual = 0

        If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
            windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwResult, NextCrs, actual, result1)
        End If

        If result1 <> 0 Then
            ' The handler's return value is ignored here, so unlike the other helpers this one
            ' never raises connectionClosed.
            FSUIPC_Err_Handler.fsuipc_err(result1, "(0x51) FSUIPC initialization error writing the Destination offset.- ")
        End If
        Return result1
    End Function

    Friend Function WriteWayPointBearing(ByVal value As Int32) As Int32
        Dim daResult As Int32, dwResult As Int32, windresult As Boolean = Nothing, maxSize As Int32, actual As Int32, result1 As Int32 = 0
        Dim dbrg As Double = value
        ' Adds half a unit before the 8-byte write at offset 11752, so 90 becomes 90.5.
        dbrg = dbrg + 0.5
        daResult = 0 'reset FS result
        dwResult = CInt(11752) 'offset.
        maxSize = 8 'number of bytes to be written.
        actual = 0

        If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
            windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwResult, dbrg, actual, result1)
        End If

        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x97) FSUIPC initialization error writing the Solid colour.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return result1
    End Function

    'Writes Bearing.
    Friend Function WriteBearing(ByVal value As Single) As Int32

        Dim daResult As Int32, dwResult As Int32, windresult As Boolean = Nothing, maxSize As Int32, actual As Int32, result1 As Int32 = 0
        ' The Single is widened to Double for an 8-byte write at offset 11760.
        Dim BearingDouble As Double = value

        daResult = 0 'reset FS result
        dwResult = CInt(11760) 'offset.
        maxSize = 8 'number of bytes to be written.
        actual = 0

        If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
            windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwResult, BearingDouble, actual, result1)
        End If

        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x48) FSUIPC initialization error writing the Bearing.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return result1
    End Function

    'writes frequency
    Friend Function WriteFrequency(ByVal value As Double) As Int32
        Dim daResult As Int32, dwResult As Int32, windresult As Boolean = Nothing, maxSize As Int32, actual As Int32, result1 As Int32 = 0
        ' 8-byte Double write at offset 12464.
        Dim Freq As Double = value

        daResult = 0 'reset FS result
        dwResult = CInt(12464) 'offset.
        maxSize = 8 'number of bytes to be written.
        actual = 0

        If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
            windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwResult, Freq, actual, result1)
        End If

        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x89) FSUIPC initialization error writing frequency down.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return result1
    End Function

    ''' <summary>
    ''' 4-byte UInt32 write at offset 51204; the write loops queue it just before the command.
    ''' </summary>
    Public Function WriteSignature(ByVal value As UInt32) As Int32
        Dim daResult As Int32, dwResult As Boolean = Nothing, maxSize As Int32, actual As Int32, result1 As Int32 = 0
        daResult = 0 'reset FS result
        Dim offset As Int32 = CInt(51204) 'offset.
        maxSize = 4 'number of bytes to be written.
        actual = 0

        If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
            dwResult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(offset, value, actual, result1)
        End If

        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x2C) FSUIPC initialization error writing the signature.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return result1
    End Function


    ''' <summary>
    ''' 2-byte write at offset 51200; the write loops queue it last, after the signature.
    ''' </summary>
    Friend Function WriteCommand(ByVal value As UInt16) As Int32

        Dim daResult As Int32, dwResult As Int32, windresult As Boolean = Nothing, maxSize As Int32, actual As Int32, result1 As Int32 = 0
        daResult = 0 'reset FS result
        dwResult = CInt(51200) 'offset.
        maxSize = 2 'number of bytes to be written.
        actual = 0

        If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
            windresult = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(dwResult, value, actual, result1)
        End If

        If result1 <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(result1, "(0x3A) FSUIPC initialization error writing the weather set command.- ") Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return result1
    End Function

    ''' <summary>
    ''' Queues a 4-byte read at &amp;HC024 and returns the request token, not the signature. Callers
    ''' must run FSUIPC_Process and then call FSUIPC_Get with this token. Returns 0 when the client
    ''' is Nothing or an exception occurs.
    ''' </summary>
    Private Function ReadSignature() As Int32 'ultimate type needed so simply cast to it. 30/10/11.

        Dim dwSendResult As Int32, dwMsgType As Int32, svariable As String = Nothing, offset As Int32, success As Boolean = False, maxSize As Int32, buff2 As Int32 = 0
        offset = 0
        dwMsgType = 49188 '&HC024
        maxSize = 4
        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(dwMsgType, maxSize, buff2, dwSendResult)
                ' buff2 holds the token from FSUIPC_Read.
                Return buff2
            End If
        Catch ex As Exception
            svariable = ex.Message
            If dwSendResult = 0 Then dwSendResult = CInt(-1)
        End Try
        If dwSendResult <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(dwSendResult, "(0xEB) FSUIPC close reading the signature.- " & svariable) Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Performs the full read, process and get and returns the signature value itself. A failed
    ''' step or an absent client returns 0; only a nonzero dwSendResult or an exception reaches the
    ''' error handler.
    ''' </summary>
    Private Function ReadSignatureUINT32() As UInt32 'ultimate type needed so simply cast to it. 30/10/11.

        'Called to read the FSUIPC signature, its value is passed in lSignature.
        Dim dwSendResult As Int32, dwMsgType As Int32, svariable As String = Nothing, offset As Int32, success As Boolean = False, maxSize As Int32, lsignature As UInt32, buff2 As Int32 = 0
        offset = 0
        dwMsgType = 49188 '&HC024
        maxSize = 4
        Try
            If Not FSUIPC_Data.mFSUIPCFunctions Is Nothing Then
                success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(dwMsgType, maxSize, buff2, dwSendResult)
                If success = True Then
                    ' This Process also runs anything else queued before the call.
                    success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(dwSendResult)
                End If
                If success = True Then
                    success = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(buff2, lsignature)
                End If
                If success = True Then
                    Return lsignature
                End If
            End If
        Catch ex As Exception
            svariable = ex.Message
            If dwSendResult = 0 Then dwSendResult = CInt(-1)
        End Try
        If dwSendResult <> 0 Then
            If Not FSUIPC_Err_Handler.fsuipc_err(dwSendResult, "(0xEB) FSUIPC close reading the signature.- " & svariable) Then
                RaiseEvent connectionClosed()
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Queues the ambient visibility at 0x0E8A in hundredths of a statute mile, from metres.
    ''' </summary>
    Friend Function Write_Visibility(ByVal visMeters As Double) As Int32
        Dim token As Int32 = 0, result1 As Int32 = 0
        ' Converts metres to hundredths of a statute mile, clamped to 0..65535. For example, 10000
        ' m gives 10000 / 1609.344 * 100, about 621.37, stored as 621; CUShort rounds to nearest,
        ' with ties going to even.
        Dim hundredths As UShort = CUShort(Math.Min(65535.0, Math.Max(0.0, visMeters / 1609.344 * 100.0)))
        If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(&HE8A, hundredths, token, result1)
        ' AndAlso means the handler runs only for a nonzero result.
        If result1 <> 0 AndAlso Not FSUIPC_Err_Handler.fsuipc_err(result1, "FSUIPC error writing visibility.- ") Then RaiseEvent connectionClosed()
        Return result1
    End Function

    ''' <summary>
    ''' Queues the ambient wind direction at 0x0E92 (degrees * 65536 / 360), the offset
    ''' FSUIPC_Environment reads it from.
    ''' </summary>
    Friend Function Write_WindDirection(ByVal dir As Int32) As Int32
        Dim token As Int32 = 0, result1 As Int32 = 0
        ' Normalises any Int32 to 0..359 and then scales a full circle to 65536, so -90 becomes
        ' 270 and is stored as 49152.
        Dim raw As UShort = CUShort((((dir Mod 360) + 360) Mod 360) * 65536.0 / 360.0 Mod 65536.0)
        If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(&HE92, raw, token, result1)
        If result1 <> 0 AndAlso Not FSUIPC_Err_Handler.fsuipc_err(result1, "FSUIPC error writing wind direction.- ") Then RaiseEvent connectionClosed()
        Return result1
    End Function

    ''' <summary>
    ''' Queues the ambient wind speed in knots at 0x0E90, the offset FSUIPC_Environment reads it
    ''' from.
    ''' </summary>
    Friend Function Write_Clouds(ByVal speed As Int32) As Int32
        Dim token As Int32 = 0, result1 As Int32 = 0
        ' Negative speeds are written as 0; values above 65535 make CUShort throw, and that
        ' exception is not caught here.
        If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(&HE90, CUShort(Math.Max(0, speed)), token, result1)
        If result1 <> 0 AndAlso Not FSUIPC_Err_Handler.fsuipc_err(result1, "FSUIPC error writing wind speed.- ") Then RaiseEvent connectionClosed()
        Return result1
    End Function
End Class

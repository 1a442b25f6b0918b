''' <summary>
''' Reads a fixed set of simulator values through FSUIPC_Data.mFSUIPCFunctions into
''' FSUIPC_Data.mStruct1 and mStruct5, and writes the simulator clock. Each value has a Read method
''' that queues an offset and length and keeps the returned handle in a fixed mintHandle slot. A
''' matching Get method later fetches that handle into a typed buffer and converts it.
''' FSUIPCReadSnapshot queues every Read, runs one FSUIPC_Process, runs the Gets, derives date and
''' time, and raises sendData. The shared field mres carries the latest result code; each step that
''' ends with a nonzero mres passes it to FSUIPC_Err_Handler.CheckFSUIPCError and raises
''' connectionClosed when that returns False.
''' </summary>
Public Class FSUIPC_BaseData

    ' VARIABLES
    Private m_simdatetime_dayofyear As UShort
    Private m_simdatetime_month As Byte
    Private m_simdatetime_year As Byte
    ''' <summary>
    ''' Filled from offsets 572 and 571 respectively; FSUIPC_Update_Time combines them as minutes
    ''' and hours.
    ''' </summary>
    Private m_simdatetime_minute As Byte
    Private m_simdatetime_hour As Byte
    ''' <summary>
    ''' Holds the Short fetched from offset 568 by FSUIPCGet_SimualarmsLumi; within this class it is
    ''' only written, so it keeps the last successfully fetched value.
    ''' </summary>
    Private m_simualarmslumi As Short

    ' EVENT SINKS
    Public Event sendData(ByVal value As FSUIPC_Structs.Struct1)
    ''' <summary>
    ''' Raised whenever FSUIPC_Err_Handler.CheckFSUIPCError returns False for a nonzero mres; each
    ''' Read and Get checks on its own, so one snapshot can raise it several times.
    ''' </summary>
    Public Event connectionClosed()
    ''' <summary>
    ''' Raised by FSUIPCGet_crashFlagStatus on each snapshot in which the fetched flag is above
    ''' zero, so handlers see it again on every snapshot while the flag stays set.
    ''' </summary>
    Public Event crashed()

    ''' <summary>
    ''' Most recent FSUIPC result code, shared by every method here. Each Read, Get and Write
    ''' overwrites it, and a Catch forces -1 only when it was 0, so a nonzero code already present
    ''' is kept. The Boolean returns of FSUIPC_Read are ignored, which leaves mres as the failure
    ''' signal for the queued reads.
    ''' </summary>
    Dim mres As Integer
    ''' <summary>
    ''' Seventeen slots, indices 0 to 16, one per queued read. Each Read stores its handle in its
    ''' own fixed slot and the matching Get reads that slot back, so two values must never share an
    ''' index, and a Get only has data after its Read and an FSUIPC_Process.
    ''' </summary>
    Dim mintHandle(16) As Integer
    ''' <summary>
    ''' Set to True by FSUIPCRead_UpdateSettingdata after two consecutive failed reads of its
    ''' offset; nothing in this class sets it back to False, so whoever reads it has to reset it.
    ''' </summary>
    Public killingconnect As Boolean = False
    ''' <summary>
    ''' Counts consecutive failed Read-or-Process attempts in FSUIPCRead_UpdateSettingdata; a
    ''' success resets it to 0, and reaching 2 resets it and sets killingconnect.
    ''' </summary>
    Dim offsetRdError As Integer = 0


    ''' <summary>
    ''' Splits a count of seconds into hours and minutes, queues them as the hour and minute bytes,
    ''' and sends both with one FSUIPC_Process. Zero or negative input skips both loops and writes
    ''' hour 0 and minute 0.
    ''' </summary>
    Friend Sub FSUIPCSendTime(ByVal seconds As Integer)
        Dim b As Integer
        Dim gotB As Boolean = False

        Dim hours As Integer = 0
        Dim mins As Integer = 0
        Dim secs As Integer = 0

        ' Repeated subtraction is used instead of division. Example: 3725 seconds leaves b at 5
        ' after 62 passes, so mins is 62 and secs is 5; the second loop then turns 62 minutes into
        ' hours 1 and mins 2. The loop makes one pass per 60 seconds of input.
        b = seconds
        While b > 59
            b = b - 60

            mins = mins + 1
        End While

        secs = b

        b = mins
        While b > 59
            b = b - 60

            hours = hours + 1
        End While
        mins = b

        ' Hours go to offset 571, the offset FSUIPCRead_simhour reads back into
        ' m_simdatetime_hour, which FSUIPC_Update_Time weights as hours. CByte throws
        ' OverflowException once hours pass 255, that is for input of 921600 seconds or more, and
        ' nothing in this method catches it.
        FSUIPCWriteTimeHour(CByte(hours))
        FSUIPCWriteTimeMin(CByte(mins))

        ' If mFSUIPCFunctions is Nothing no process runs, and mres keeps whatever the writes or an
        ' earlier call left in it.
        If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
            gotB = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mres)
            ' FSUIPC_Process reports failure through its Boolean. When it also leaves mres at 0,
            ' -1 is forced so the error check below still fires.
            If gotB = False AndAlso mres = 0 Then mres = -1
        End If

        ' A nonzero code here may also be one left by the two writes above, which pass mres to
        ' FSUIPC_Write.
        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, ".Process ") = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes one full sample of the simulator: queues every read, runs a single FSUIPC_Process for
    ''' the whole batch, fetches and converts each value, derives date and time, and raises
    ''' sendData. Returns mres, which is nonzero when processing failed.
    ''' </summary>
    Friend Function FSUIPCReadSnapshot() As Integer
        ' The order of these calls does not link a Read to its Get; the shared mintHandle slot
        ' does. Adding a value therefore needs a new Read, a new Get and a free slot in
        ' mintHandle, with the Get placed after FSUIPC_Process.
        FSUIPCReadTitle()
        FSUIPCReadLATITUDE()
        FSUIPCReadLONGITUDE()
        FSUIPCRead_gForcetimes625()
        FSUIPCRead_PctExitopen()
        FSUIPCRead_Electronics()
        FSUIPCRead_avionics()
        FSUIPCRead_PAUSE_sim()
        FSUIPCRead_numStations()
        FSUIPCRead_crashFlagStatus()
        FSUIPCRead_SimYear()
        FSUIPCRead_simdaystart()
        FSUIPCRead_simminute()
        FSUIPCRead_simhour()
        FSUIPCRead_SimualarmsLumi()
        FSUIPCRead_VORReceiverSelected()
        FSUIPCRead_NavOBS()

        ' processed stays False when mFSUIPCFunctions is Nothing, so a missing connection takes
        ' the failure path and skips the Gets.
        Dim processed As Boolean = False
        If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
            processed = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mres)
        End If
        If processed = False Then
            ' Forces -1 when the process failed without setting a code, so the check below runs
            ' and the caller receives a nonzero return.
            If mres = 0 Then mres = -1
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, ".Process ") = False Then
                RaiseEvent connectionClosed()
            End If
            ' Returning here skips every Get, so mStruct1 and mStruct5 keep the previous
            ' snapshot's values and sendData is not raised.
            Return mres
        End If

        ' A failed FSUIPC_Process has returned above. From here on each Get sets mres from a local
        ' that stays 0, so the value returned at the end reflects exceptions in the final Get
        ' calls.
        FSUIPCGetTitle()
        FSUIPCGet_LATITUDE()
        FSUIPCGet_LONGITUDE()
        FSUIPCGet_gForcetimes625()
        FSUIPCGet_PctExitopen()
        FSUIPCGet_Electronics()
        FSUIPCGet_avionics()
        FSUIPCGet_PAUSE_sim()
        FSUIPCGet_numStations()
        FSUIPCGet_crashFlagStatus()
        FSUIPCGet_SimYear()
        FSUIPCGet_simdaystart()
        FSUIPCGet_simminute()
        FSUIPCGet_simhour()
        FSUIPCGet_SimualarmsLumi()
        FSUIPCGet_VORReceiverSelected()
        FSUIPCGet_NavOBS()
        ' Date and time are derived from fields the Gets above fill (year, day of year, offsets
        ' 572 and 571), so these two calls must stay after them.
        FSUIPC_Update_Date()
        FSUIPC_Update_Time()

        ' Raised only on the success path, after every Get and both derivations. A value whose Get
        ' returned False keeps its previous contents in mStruct1.
        RaiseEvent sendData(FSUIPC_Data.mStruct1)

        Return mres
    End Function


    ''' <summary>
    ''' Reads the byte at offset 13156 with its own FSUIPC_Process, separate from the batch in
    ''' FSUIPCReadSnapshot, and sets FSUIPC_Data.bReadyFly from it. Failures are reported through
    ''' killingconnect, not through connectionClosed.
    ''' </summary>
    Friend Function FSUIPCRead_UpdateSettingdata() As Integer
        Dim mintValue As Integer
        Dim mintOffset As Integer
        Dim mintData As Integer
        Dim mintLength As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 13156
        mintLength = 1

        Dim buffervalue2 As Byte
        Dim bufferhandle As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                ' Read, Process and Get all run here on the local bufferhandle, apart from
                ' mintHandle and the snapshot batch; the process result goes into mintData, not
                ' mres.
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, bufferhandle, mintData)
                If results = True Then
                    results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(mintData)
                End If

                ' Only the Read and Process outcome drives offsetRdError: a success resets the
                ' count, each failure adds one, and the Get's Boolean does not affect it.
                If results = True Then
                    results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(bufferhandle, buffervalue2)
                    offsetRdError = 0
                Else
                    offsetRdError += 1
                End If

                results = True
                mres = 0

                If results = True Then

                    ' buffervalue2 starts at 0 and only a successful Get changes it, so after a
                    ' failed read this branch sees 0. A zero byte sets bReadyFly only when
                    ' recvdlat and recvdlon are both True and otherwise leaves it as it was; any
                    ' nonzero byte clears it.
                    If buffervalue2 = 0 Then
                        ' And evaluates both flags; with Boolean operands the result is the same
                        ' as AndAlso.
                        If FSUIPC_Data.recvdlat And FSUIPC_Data.recvdlon Then
                            FSUIPC_Data.bReadyFly = True
                        End If
                    Else
                        FSUIPC_Data.bReadyFly = False
                    End If

                Else

                    FSUIPC_Data.bReadyFly = True

                End If

                ' Example: fail then fail reaches 2 and sets killingconnect; fail, success, fail
                ' resets in between and never reaches it.
                If offsetRdError >= 2 Then
                    offsetRdError = 0

                    killingconnect = True
                End If
            End If
        Catch ex As Exception
            FSUIPC_Data.bReadyFly = True
            mres = 0
        End Try

        ' Every path through the Try clears mres when mFSUIPCFunctions exists. This check can
        ' therefore only see a code left by another method, and only when mFSUIPCFunctions is
        ' Nothing.
        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "<<< Connected Settings >>> .Read" & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If

        Return mres
    End Function

    ''' <summary>
    ''' Queues a 256-byte read at offset 15616 into slot 0; FSUIPCGetTitle fetches it after the
    ''' snapshot's FSUIPC_Process.
    ''' </summary>
    Private Function FSUIPCReadTitle() As Integer
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim readtitlepass As Boolean = False
        mintValue = 0
        mintOffset = 15616
        mintLength = 256
        Dim buffertitle As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                readtitlepass = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, buffertitle, mintData)
                mintHandle(0) = buffertitle
                ' mres takes whatever mintData holds after FSUIPC_Read, so the check below reports
                ' the read's own code and replaces any earlier value. The handle is stored even
                ' when FSUIPC_Read returns False.
                mres = mintData
            End If
        Catch ex As Exception
            ' On an exception its message is appended to the error text, and mres is forced to -1
            ' unless it already held a code.
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            ' When CheckFSUIPCError returns False, the owner is told the connection closed. The
            ' snapshot still runs its remaining Reads afterwards.
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "CONNCLOSE: .Read (SimConnect Disconnected)" & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Function


    ''' <summary>
    ''' Fetches the title queued in slot 0 and stores it in FSUIPC_Data.mStruct1.title as text up to
    ''' the first zero byte.
    ''' </summary>
    Private Function FSUIPCGetTitle() As Integer
        ' An upper bound of 256 gives 257 bytes, one more than the 256 requested from FSUIPC_Get.
        Dim buffertitle(256) As Byte
        Dim mintData As Integer
        Dim mstrValue As String = Nothing
        Dim readtitlepass As Boolean = False
        Dim mstrBuffer As String
        Dim convertBuffer As Char
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                readtitlepass = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(0), 256, buffertitle)
                If readtitlepass = True Then
                    mstrBuffer = Nothing
                    ' Each nonzero byte becomes the Char with the same code, one character per
                    ' byte with no code-page decoding, and the first zero byte ends the text.
                    ' Example: bytes 65, 66, 0, 67 give "AB".
                    For i = 0 To buffertitle.Length - 1
                        If buffertitle(i) > 0 Then
                            convertBuffer = Convert.ToChar(buffertitle(i))
                            mstrBuffer &= convertBuffer.ToString
                        Else
                            Exit For
                        End If
                    Next
                    ' When the first byte is zero, mstrBuffer stays Nothing and the previous title
                    ' is kept rather than cleared.
                    If mstrBuffer IsNot Nothing Then
                        FSUIPC_Data.mStruct1.title = mstrBuffer
                    End If
                End If
                ' mintData is never assigned in this method, so mres becomes 0 here whenever
                ' mFSUIPCFunctions exists and no exception occurred.
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "CONNECTION .Read (SimConnect Disconnected)" & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Function

    ''' <summary>
    ''' Queues 8 bytes at offset 1376 into slot 1 for FSUIPCGet_LATITUDE.
    ''' </summary>
    Private Sub FSUIPCReadLATITUDE()
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 1376
        mintLength = 8
        Dim bufferlatitude As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, bufferlatitude, mintData)
                mintHandle(1) = bufferlatitude
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "LATITUDE .Read " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fetches slot 1 as a signed 64-bit integer and scales it into FSUIPC_Data.mStruct5.latitude,
    ''' which is set only when the Get succeeds.
    ''' </summary>
    Private Sub FSUIPCGet_LATITUDE()
        Dim mintData As Integer
        Dim mstrValue As String
        Dim blnStatus As Boolean
        mstrValue = Nothing
        Dim bufferlatitude As Long
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                blnStatus = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(1), bufferlatitude)
                If blnStatus = True Then
                    ' Decimal arithmetic keeps the large constant exact and avoids Long overflow
                    ' in the multiplication. Example: a raw value equal to the divisor,
                    ' 42957189152768000, gives 90; half of it gives 45; a negative raw value gives
                    ' a negative result.
                    FSUIPC_Data.mStruct5.latitude = (Convert.ToDecimal(bufferlatitude) * Convert.ToDecimal(90)) / 42957189152768000D
                End If
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then
                mres = -1
            End If
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "LATITUDE .Get " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Queues 8 bytes at offset 1384 into slot 2 for FSUIPCGet_LONGITUDE.
    ''' </summary>
    Private Sub FSUIPCReadLONGITUDE()
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 1384
        mintLength = 8
        Dim bufferlongitude As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, bufferlongitude, mintData)
                mintHandle(2) = bufferlongitude
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "LONGITUDE .Read " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fetches slot 2 as a signed 64-bit integer and scales it into FSUIPC_Data.mStruct5.longitude
    ''' when the Get succeeds.
    ''' </summary>
    Private Sub FSUIPCGet_LONGITUDE()
        Dim mintData As Integer
        Dim mstrValue As String
        Dim blnStatus As Boolean
        mstrValue = Nothing
        Dim bufferlongitude As Long
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                blnStatus = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(2), bufferlongitude)
                If blnStatus = True Then
                    ' The divisor is larger than any Long, so the scaling is done in Decimal.
                    ' Example: a raw value of 4611686018427387904, a quarter of the divisor, gives
                    ' 90, and the same value negated gives -90.
                    FSUIPC_Data.mStruct5.longitude = (Convert.ToDecimal(bufferlongitude) * Convert.ToDecimal(360)) / 18446744073709551616D
                End If
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "LONGITUDE .Get " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Queues 2 bytes at offset 4538 into slot 3; the Get fetches them as a Short.
    ''' </summary>
    Private Sub FSUIPCRead_gForcetimes625()
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 4538
        mintLength = 2
        Dim buffergForcetimes625 As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, buffergForcetimes625, mintData)
                mintHandle(3) = buffergForcetimes625
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "gForce*625 .Read " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    Private Sub FSUIPCGet_gForcetimes625()
        Dim mintData As Integer
        Dim mstrValue As String
        Dim blnStatus As Boolean
        mstrValue = Nothing
        Dim buffergForcetimes625 As Short
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                blnStatus = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(3), buffergForcetimes625)
                If blnStatus = True Then
                    ' The / operator on a Short gives a Double before CSng, so nothing is
                    ' truncated: 625 gives 1.0, 1250 gives 2.0 and -312 gives -0.4992.
                    FSUIPC_Data.mStruct1.gForce = CSng(buffergForcetimes625 / 625)
                End If
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "gForce*625 .Get " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Queues a single byte at offset 13159 into slot 4.
    ''' </summary>
    Private Sub FSUIPCRead_PctExitopen()
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 13159
        mintLength = 1
        Dim bufferPctExitopen As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, bufferPctExitopen, mintData)
                mintHandle(4) = bufferPctExitopen
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "PctExitopen .Read " & mstrValue) = False Then
                RaiseEvent connectionClosed()

            End If
        End If
    End Sub

    Private Sub FSUIPCGet_PctExitopen()
        Dim mintData As Integer
        Dim mstrValue As String
        Dim blnStatus As Boolean
        mstrValue = Nothing
        Dim bufferPctExitopen As Byte
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                blnStatus = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(4), bufferPctExitopen)
                If blnStatus = True Then

                    ' The byte is reduced to two states: 0 stays 0, and any other value, 1 or 255
                    ' alike, is reported as 100.
                    If bufferPctExitopen = 0 Then
                        FSUIPC_Data.mStruct1.exitPctOpen = 0
                    Else
                        FSUIPC_Data.mStruct1.exitPctOpen = 100
                    End If
                End If
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "PctExitopen.Get " & mstrValue) = False Then
                RaiseEvent connectionClosed()

            End If
        End If
    End Sub


    ''' <summary>
    ''' Queues 4 bytes at offset 12546 into slot 5; FSUIPCGet_Electronics fetches the handle into a
    ''' single Byte.
    ''' </summary>
    Private Sub FSUIPCRead_Electronics()
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 12546
        mintLength = 4
        Dim bufferelectronics As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, bufferelectronics, mintData)
                mintHandle(5) = bufferelectronics
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "Electronics .Read " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    Private Sub FSUIPCGet_Electronics()
        Dim mintData As Integer
        Dim mstrValue As String
        Dim blnStatus As Boolean
        mstrValue = Nothing
        Dim buffereleectronics As Byte
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                blnStatus = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(5), buffereleectronics)
                If blnStatus = True Then
                    ' Zero maps to False and any nonzero byte to True.
                    FSUIPC_Data.mStruct1.electronics = If(buffereleectronics = 0, False, True)
                End If
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "Electronics .Get " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Queues 4 bytes at offset 12547 into slot 6; FSUIPCGet_avionics fetches the handle into a
    ''' single Byte and applies the same zero or nonzero rule.
    ''' </summary>
    Private Sub FSUIPCRead_avionics()
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 12547
        mintLength = 4
        Dim bufferavionics As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, bufferavionics, mintData)
                mintHandle(6) = bufferavionics
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "Avionics .Read " & mstrValue) = False Then
                RaiseEvent connectionClosed()

            End If
        End If
    End Sub

    Private Sub FSUIPCGet_avionics()
        Dim mintData As Integer
        Dim mstrValue As String
        Dim blnStatus As Boolean
        mstrValue = Nothing
        Dim bufferavionics As Byte
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                blnStatus = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(6), bufferavionics)
                If blnStatus = True Then
                    FSUIPC_Data.mStruct1.avionics = If(bufferavionics = 0, False, True)
                End If
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "Avionics .Get " & mstrValue) = False Then
                RaiseEvent connectionClosed()

            End If
        End If
    End Sub


    ''' <summary>
    ''' Queues 2 bytes at offset 612 into slot 7.
    ''' </summary>
    Private Sub FSUIPCRead_PAUSE_sim()
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 612
        mintLength = 2
        Dim bufferPAUSE_sim As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, bufferPAUSE_sim, mintData)
                mintHandle(7) = bufferPAUSE_sim
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "Sim PAUSE .Read " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub


    Private Sub FSUIPCGet_PAUSE_sim()
        Dim mintData As Integer
        Dim mstrValue As String
        Dim blnStatus As Boolean
        mstrValue = Nothing
        Dim bufferPAUSE_sim As Short
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                blnStatus = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(7), bufferPAUSE_sim)
                If blnStatus = True Then
                    ' Any nonzero Short, a negative one included, marks the simulation as paused.
                    FSUIPC_Data.mStruct1.simPaused = If(bufferPAUSE_sim = 0, False, True)
                End If
                mres = mintData
            End If

        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "Sim PAUSE .Get " & mstrValue) = False Then
                RaiseEvent connectionClosed()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Queues 4 bytes at offset 5116 into slot 8; FSUIPCGet_numStations fetches the handle into a
    ''' Short.
    ''' </summary>
    Private Sub FSUIPCRead_numStations()
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 5116
        mintLength = 4
        Dim buffernumStations As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, buffernumStations, mintData)
                mintHandle(8) = buffernumStations
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, ".Read numStations " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    Private Sub FSUIPCGet_numStations()
        Dim mintData As Integer
        Dim mstrValue As String
        Dim blnStatus As Boolean
        mstrValue = Nothing
        Dim buffernumStations As Short
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                blnStatus = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(8), buffernumStations)
                If blnStatus = True Then
                    ' Stored as fetched, with no scaling.
                    FSUIPC_Data.mStruct1.numStations = buffernumStations
                End If
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, ".get numStations " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Queues 2 bytes at offset 2112 into slot 9.
    ''' </summary>
    Private Sub FSUIPCRead_crashFlagStatus()
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 2112
        mintLength = 2
        Dim buffercrashFlagStatus As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, buffercrashFlagStatus, mintData)
                mintHandle(9) = buffercrashFlagStatus
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "crashFlagStatus .Read " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    Private Sub FSUIPCGet_crashFlagStatus()
        Dim mintData As Integer
        Dim mstrValue As String
        Dim blnStatus As Boolean
        mstrValue = Nothing
        Dim buffercrashflagstatus As Short
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                blnStatus = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(9), buffercrashflagstatus)
                ' Only a positive flag raises crashed; 0 and negative values do nothing, and this
                ' value is never written to mStruct1.
                If blnStatus = True AndAlso buffercrashflagstatus > 0 Then
                    RaiseEvent crashed()
                End If
                mres = mintData
            End If

        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "crashFlagStatus .Get " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Queues 2 bytes at offset 576 into slot 10; FSUIPCWriteTimeYear writes the same offset.
    ''' </summary>
    Private Sub FSUIPCRead_SimYear()
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 576
        mintLength = 2
        Dim buffersimyear As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, buffersimyear, mintData)
                mintHandle(10) = buffersimyear
                mres = mintData
            End If

        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "SimYear .Read " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    Private Sub FSUIPCGet_SimYear()
        Dim mintData As Integer
        Dim mstrValue As String
        Dim blnStatus As Boolean
        mstrValue = Nothing
        Dim buffersimyear As Short
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                blnStatus = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(10), buffersimyear)
                If blnStatus = True Then
                    ' The year drives the leap-year test in FSUIPC_Update_Date, so a failed Get
                    ' leaves the previous year in use for that test.
                    FSUIPC_Data.mStruct1.simdatetime_year = buffersimyear
                End If
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "SimYear .Get " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Queues 2 bytes at offset 574 into slot 11; FSUIPCWriteTimeDay writes the same offset.
    ''' </summary>
    Private Sub FSUIPCRead_simdaystart()
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 574
        mintLength = 2
        Dim buffersimdatetime_dayofyear As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, buffersimdatetime_dayofyear, mintData)
                mintHandle(11) = buffersimdatetime_dayofyear
                mres = mintData
            End If

        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "DayStart number.Year .Read " & mstrValue) = False Then
                RaiseEvent connectionClosed()

            End If
        End If
    End Sub
    Private Sub FSUIPCGet_simdaystart()
        Dim mintData As Integer
        Dim mstrValue As String
        Dim blnStatus As Boolean
        mstrValue = Nothing
        Dim buffersimdatetime_dayofyear As Short
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                blnStatus = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(11), buffersimdatetime_dayofyear)
                If blnStatus = True Then
                    ' CUShort throws OverflowException for a negative Short. The Catch below then
                    ' sets mres to -1 unless it already held a code, and m_simdatetime_dayofyear
                    ' keeps its previous value.
                    m_simdatetime_dayofyear = CUShort(buffersimdatetime_dayofyear)
                End If
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "DayStart number.Year .Get " & mstrValue) = False Then
                RaiseEvent connectionClosed()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Queues one byte at offset 572 into slot 12. The error text passed to CheckFSUIPCError for
    ''' this pair is SimMonth, so logs for the minute carry that label.
    ''' </summary>
    Private Sub FSUIPCRead_simminute()
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 572
        mintLength = 1
        Dim buffersimdatetime_minute As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, buffersimdatetime_minute, mintData)
                mintHandle(12) = buffersimdatetime_minute
                mres = mintData
            End If

        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "SimMonth .Read " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    Private Sub FSUIPCGet_simminute()
        Dim mintData As Integer
        Dim mstrValue As String
        Dim blnStatus As Boolean
        mstrValue = Nothing
        Dim buffersimdatetime_minute As Byte
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                blnStatus = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(12), buffersimdatetime_minute)
                If blnStatus = True Then
                    m_simdatetime_minute = buffersimdatetime_minute
                End If
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "SimMonth .Get " & mstrValue) = False Then
                RaiseEvent connectionClosed()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Queues one byte at offset 571 into slot 13, the offset FSUIPCSendTime writes hours to; the
    ''' error text for this pair is SimDay.
    ''' </summary>
    Private Sub FSUIPCRead_simhour()
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 571
        mintLength = 1
        Dim buffersimdatetime_hour As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, buffersimdatetime_hour, mintData)
                mintHandle(13) = buffersimdatetime_hour
                mres = mintData
            End If

        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "SimDay .Read " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    Private Sub FSUIPCGet_simhour()
        Dim mintData As Integer
        Dim mstrValue As String
        Dim blnStatus As Boolean
        mstrValue = Nothing
        Dim buffersimdatetime_hour As Byte
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                blnStatus = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(13), buffersimdatetime_hour)
                If blnStatus = True Then
                    m_simdatetime_hour = buffersimdatetime_hour
                End If
                mres = mintData
            End If

        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "SimDay .Get " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Queues 2 bytes at offset 568 into slot 14; the Get fetches them as a Short.
    ''' </summary>
    Private Sub FSUIPCRead_SimualarmsLumi()
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 568
        mintLength = 2
        Dim buffersimualarmslumi As Integer = 0
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, buffersimualarmslumi, mintData)
                mintHandle(14) = buffersimualarmslumi
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "SimualarmsLumi .Read " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    Private Sub FSUIPCGet_SimualarmsLumi()
        Dim mintData As Integer
        Dim mstrValue As String
        Dim blnStatus As Boolean
        mstrValue = Nothing
        Dim buffersimualarmslumi As Short
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                blnStatus = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(14), buffersimualarmslumi)
                If blnStatus = True Then
                    m_simualarmslumi = buffersimualarmslumi
                End If
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "SimualarmsLumi .Get " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Queues 12 bytes at offset 12604 into slot 15; FSUIPCGet_VORReceiverSelected turns them into
    ''' the ATCID text.
    ''' </summary>
    Private Sub FSUIPCRead_VORReceiverSelected()
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 12604
        mintLength = 12
        Dim bufferVORreceiverselected As Integer = 0

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, bufferVORreceiverselected, mintData)
                mintHandle(15) = bufferVORreceiverselected
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "VORreceiverselected .Read " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    Private Sub FSUIPCGet_VORReceiverSelected()
        Dim mintData As Integer
        Dim mstrValue As String
        Dim blnStatus As Boolean
        ' byte array to receive FSUIPC data
        Dim bufferupdate(11) As Byte
        mstrValue = Nothing
        blnStatus = False
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                ' FSUIPC_Get is asked for 12 bytes, matching the 12-element array above and the
                ' length the Read queued.
                blnStatus = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(15), 12, bufferupdate)
                If blnStatus = True Then
                    ' ATCID is cleared before the loop, so a leading zero byte gives an empty
                    ' string instead of keeping the old value, which is not how the title is
                    ' handled.
                    FSUIPC_Data.mStruct1.ATCID = String.Empty
                    For i As Integer = 0 To 11
                        If bufferupdate(i) = 0 Then
                            Exit For
                        Else
                            ' Chr maps each byte to the character with that code. At most 12
                            ' characters are taken, and fewer when a zero byte comes first.
                            FSUIPC_Data.mStruct1.ATCID &= Chr(bufferupdate(i))
                        End If
                    Next
                End If
                mres = mintData
            End If

        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "VORreceiverselected .Get " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Queues 12 bytes at offset 12480 into slot 16; FSUIPCGet_NavOBS fetches the handle into a
    ''' Double.
    ''' </summary>
    Private Sub FSUIPCRead_NavOBS()
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mintValue As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintValue = 0
        mintOffset = 12480
        mintLength = 12
        Dim buffernavobs As Integer = 0

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(mintOffset, mintLength, buffernavobs, mintData)
                mintHandle(16) = buffernavobs
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "NavOBS .Read " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    Private Sub FSUIPCGet_NavOBS()
        Dim mintData As Integer
        Dim mstrValue As String
        Dim blnStatus As Boolean
        mstrValue = Nothing
        Dim buffernavobs As Double
        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                blnStatus = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(mintHandle(16), buffernavobs)
                If blnStatus = True Then
                    ' The fetched Double is stored unchanged in mStruct1.weight, and only when the
                    ' Get succeeds.
                    FSUIPC_Data.mStruct1.weight = buffernavobs
                End If
                mres = mintData
            End If
        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, "NavOBS .Get " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns the day of year from offset 574 into month and day in mStruct1, using the year fetched
    ''' in the same snapshot to choose leap or common month lengths.
    ''' </summary>
    Private Sub FSUIPC_Update_Date()
        Dim isalpha As Boolean = False

        ' Leap rule: divisible by 4 and either not by 100 or also by 400. Examples: 2024 and 2000
        ' are leap years, 1900 and 2023 are not; a year not divisible by 4 never enters this
        ' block, so isalpha stays False.
        If (FSUIPC_Data.mStruct1.simdatetime_year Mod 4) = 0 Then
            If (FSUIPC_Data.mStruct1.simdatetime_year Mod 100) <> 0 Or ((FSUIPC_Data.mStruct1.simdatetime_year Mod 100) = 0 And (FSUIPC_Data.mStruct1.simdatetime_year Mod 400) = 0) Then
                isalpha = True
            Else
                isalpha = False
            End If
        End If

        Dim monthcal As Integer
        Dim daycal As Integer
        ' Each threshold is the cumulative day count at the end of a month. Every If overwrites
        ' the one before, so the last threshold exceeded wins. Example, common year: day 60 passes
        ' 31 and 59, which gives month 3, day 1.
        If isalpha = False Then
            monthcal = 1
            daycal = m_simdatetime_dayofyear
            If m_simdatetime_dayofyear > 31 Then
                monthcal = 2
                daycal = m_simdatetime_dayofyear - 31
            End If
            If m_simdatetime_dayofyear > 59 Then
                monthcal = 3
                daycal = m_simdatetime_dayofyear - 59
            End If
            If m_simdatetime_dayofyear > 90 Then
                monthcal = 4
                daycal = m_simdatetime_dayofyear - 90
            End If
            If m_simdatetime_dayofyear > 120 Then
                monthcal = 5
                daycal = m_simdatetime_dayofyear - 120
            End If
            If m_simdatetime_dayofyear > 151 Then
                monthcal = 6
                daycal = m_simdatetime_dayofyear - 151
            End If
            If m_simdatetime_dayofyear > 181 Then
                monthcal = 7
                daycal = m_simdatetime_dayofyear - 181
            End If
            If m_simdatetime_dayofyear > 212 Then
                monthcal = 8
                daycal = m_simdatetime_dayofyear - 212
            End If
            If m_simdatetime_dayofyear > 243 Then
                monthcal = 9
                daycal = m_simdatetime_dayofyear - 243
            End If
            If m_simdatetime_dayofyear > 273 Then
                monthcal = 10
                daycal = m_simdatetime_dayofyear - 273
            End If
            If m_simdatetime_dayofyear > 304 Then
                monthcal = 11
                daycal = m_simdatetime_dayofyear - 304
            End If
            If m_simdatetime_dayofyear > 334 Then
                monthcal = 12
                daycal = m_simdatetime_dayofyear - 334
            End If
        Else
            ' From February on, the leap table is shifted by one day. Example: day 60 passes 31
            ' but not 60, giving month 2, day 29, and day 61 gives month 3, day 1.
            monthcal = 1
            daycal = m_simdatetime_dayofyear
            If m_simdatetime_dayofyear > 31 Then
                monthcal = 2
                daycal = m_simdatetime_dayofyear - 31
            End If
            If m_simdatetime_dayofyear > 60 Then
                monthcal = 3
                daycal = m_simdatetime_dayofyear - 60
            End If
            If m_simdatetime_dayofyear > 91 Then
                monthcal = 4
                daycal = m_simdatetime_dayofyear - 91
            End If
            If m_simdatetime_dayofyear > 121 Then
                monthcal = 5
                daycal = m_simdatetime_dayofyear - 121
            End If
            If m_simdatetime_dayofyear > 152 Then
                monthcal = 6
                daycal = m_simdatetime_dayofyear - 152
            End If
            If m_simdatetime_dayofyear > 182 Then
                monthcal = 7
                daycal = m_simdatetime_dayofyear - 182
            End If
            If m_simdatetime_dayofyear > 213 Then
                monthcal = 8
                daycal = m_simdatetime_dayofyear - 213
            End If
            If m_simdatetime_dayofyear > 244 Then
                monthcal = 9
                daycal = m_simdatetime_dayofyear - 244
            End If
            If m_simdatetime_dayofyear > 274 Then
                monthcal = 10
                daycal = m_simdatetime_dayofyear - 274
            End If
            If m_simdatetime_dayofyear > 305 Then
                monthcal = 11
                daycal = m_simdatetime_dayofyear - 305
            End If
            If m_simdatetime_dayofyear > 335 Then
                monthcal = 12
                daycal = m_simdatetime_dayofyear - 335
            End If
        End If

        ' No range check is made. Day 0 gives month 1, day 0, and a day of year past the year's
        ' end stays in December with a day above 31; for example, 400 in a common year gives month
        ' 12, day 66.
        FSUIPC_Data.mStruct1.simdatetime_day = daycal
        FSUIPC_Data.mStruct1.simdatetime_month = monthcal

    End Sub

    ''' <summary>
    ''' Uses the hour and minute bytes from this snapshot's Gets; a Get that failed leaves the
    ''' previous byte in the calculation.
    ''' </summary>
    Private Sub FSUIPC_Update_Time()
        ' The byte from offset 571 (m_simdatetime_hour) is weighted as hours and the byte from
        ' offset 572 (m_simdatetime_minute) as minutes, giving seconds since midnight. Example: 14
        ' and 30 give ((14 × 60) + 30) × 60 = 52200. The literal 60 is an Integer, so the Byte
        ' operands are widened and 23 and 59 give 86340 without overflow.
        FSUIPC_Data.mStruct1.simdatetime_time = ((m_simdatetime_hour * 60) + m_simdatetime_minute) * 60
    End Sub

    ''' <summary>
    ''' Queues a 2-byte write of value to offset 574, the offset FSUIPCRead_simdaystart reads, and
    ''' passes mres as the write's result argument. Nothing is sent until a caller runs
    ''' FSUIPC_Process.
    ''' </summary>
    Private Sub FSUIPCWriteTimeDay(ByVal value As Short)
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintData = 0
        mintOffset = 574
        mintLength = 2
        Dim mintValue As Integer = 0

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(mintOffset, value, mintValue, mres)
            End If

        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        ' When mFSUIPCFunctions is Nothing the write is skipped, and this check sees whatever mres
        ' held from the previous call.
        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, ".Write " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Queues a 2-byte write to offset 576, the year offset FSUIPCRead_SimYear reads; as with the
    ''' day write, an FSUIPC_Process has to follow before it takes effect.
    ''' </summary>
    Private Sub FSUIPCWriteTimeYear(ByVal value As Short)
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintData = 0
        mintOffset = 576
        mintLength = 2
        Dim mintValue As Integer = 0

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(mintOffset, value, mintValue, mres)
            End If

        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, ".Write " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Queues the hour byte at offset 571. The Byte parameter limits hours to 0 through 255, which
    ''' is where FSUIPCSendTime's CByte conversion applies.
    ''' </summary>
    Private Sub FSUIPCWriteTimeHour(ByVal value As Byte)
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintData = 0
        mintOffset = 571
        mintLength = 1
        Dim mintValue As Integer = 0

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(mintOffset, value, mintValue, mres)
            End If

        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, ".Write " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Queues the minute byte at offset 572, which FSUIPCRead_simminute reads back;
    ''' FSUIPCSendTime's second loop keeps value between 0 and 59.
    ''' </summary>
    Private Sub FSUIPCWriteTimeMin(ByVal value As Byte)
        Dim mintData As Integer
        Dim mintOffset As Integer
        Dim mintLength As Integer
        Dim mstrValue As String = Nothing
        Dim results As Boolean = False
        mintData = 0
        mintOffset = 572
        mintLength = 1
        Dim mintValue As Integer = 0

        Try
            If FSUIPC_Data.mFSUIPCFunctions IsNot Nothing Then
                ' Queued like the hour write; FSUIPCSendTime sends both with one FSUIPC_Process.
                results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(mintOffset, value, mintValue, mres)
            End If

        Catch ex As Exception
            mstrValue = ex.Message
            If mres = 0 Then mres = -1
        End Try

        If mres <> 0 Then
            If FSUIPC_Err_Handler.CheckFSUIPCError(mres, ".Write " & mstrValue) = False Then
                RaiseEvent connectionClosed()
            End If
        End If
    End Sub



End Class

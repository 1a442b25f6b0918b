''' <summary>
''' Polls the simulator's traffic table and raises sendData for nearby traffic entries and then for
''' the user's own aircraft. Read drives everything. It first queues two-byte header reads and runs
''' FSUIPC_Process. For each entry, it then queues five field reads, processes them, and maps the
''' results into instance fields. For entries close enough to the own position, it runs a second
''' write-and-poll exchange that yields a text block; the first three characters of that text choose
''' LAC_weight. Each Read/Map helper pair shares a slot in _resultsArray. Every helper writes
''' _resultCode, so a Read helper must be followed by FSUIPC_Process before its Map partner runs.
''' </summary>
Public Class FSUIPC_OtherAircraft
    ''' <summary>
    ''' Raised once per nearby entry whose _convertor is nonzero, then once at the end of every
    ''' completed pass for the own aircraft.
    ''' </summary>
    Public Event sendData(ByVal value As CalleLor.FSUIPC_Structs.Struct11)
    ''' <summary>
    ''' Raised by a helper, or by Read itself, whenever FSUIPC_Err_Handler.HandleError returns False
    ''' for a nonzero _resultCode.
    ''' </summary>
    Event connectionClosed()

    ''' <summary>
    ''' Shared status written by every helper, by the header FSUIPC_Process call and by the
    ''' per-entry FSUIPC_Process call; a nonzero value triggers HandleError in the helper that sees
    ''' it.
    ''' </summary>
    Private _resultCode As Int32
    ''' <summary>
    ''' Seven FSUIPC_Read tokens, one per helper pair: 0 and 1 for the two headers, then 2 to 6 for
    ''' the current entry's value at +0, latitude, longitude, altitude and model bytes.
    ''' </summary>
    Private _resultsArray() As Int32 = New Int32(6) {}
    ''' <summary>
    ''' Mapped from the &amp;HF000 header and used as the byte stride between table entries.
    ''' </summary>
    Private _resultsSize As Int32 = 0
    ''' <summary>
    ''' Mapped from the &amp;HF004 header and used as the number of entries the loop in Read visits.
    ''' </summary>
    Private _resultsSizeAircraft As Int32 = 0
    Private _AttScale As CalleLor.FSUIPC_Structs.Struct11 = New CalleLor.FSUIPC_Structs.Struct11
    ''' <summary>
    ''' _LAT, _LON and _altitude carry the current entry's values from the Map helpers into
    ''' _tmpStruct; a failed Get leaves the previous entry's value in place.
    ''' </summary>
    Private _LAT As Single
    Private _LON As Single
    Private _altitude As Single
    ''' <summary>
    ''' Mapped from offset +0 of the current entry. It is written to &amp;HD00C during the nearby
    ''' exchange, and it decides whether sendData fires for that entry.
    ''' </summary>
    Private _convertor As Int32
    ''' <summary>
    ''' Starts with 16 bytes, but MapAnyAircraftModel replaces it with a 15-byte array after the
    ''' first successful mapping.
    ''' </summary>
    Private _model() As Byte = New Byte(15) {}
    Private _ErrorMessage As String
    Private _aircraftIds As ArrayList = New ArrayList

    ''' <summary>
    ''' Any exception ends the pass silently, so neither the remaining traffic events nor the
    ''' own-aircraft event are raised. A failed exchange of the table header ends it the same way,
    ''' after the error handler.
    ''' </summary>
    Friend Sub Read()
        Try
            ' One structure is reused for every entry and for the final own-aircraft event, so
            ' fields not set in a later step keep their earlier values.
            Dim _tmpStruct As CalleLor.FSUIPC_Structs.Struct11 = New CalleLor.FSUIPC_Structs.Struct11
            ' Both header reads are only queued here; neither value is available until the
            ' FSUIPC_Process call below succeeds.
            ReadSizeAll()
            ReadNumberAircraft()
            ' A failed header exchange always ends the pass. When HandleError returns False,
            ' connectionClosed is raised first.
            If Not FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(Me._resultCode) Then
                If FSUIPC_Err_Handler.HandleError(Me._resultCode, "PROCESS_STATICS: ") = False Then RaiseEvent connectionClosed()
                Exit Sub
            End If
            ' These two Map calls read slots 0 and 1, which the header FSUIPC_Process call has
            ' just filled.
            ReadSizeOneAircraft()
            ReadEntrySize()
            _aircraftIds.Clear()
            ' A count of zero or less skips the table and goes straight to the own-aircraft event.
            If (Me._resultsSizeAircraft > 0) Then
                For x As Int32 = 0 To Me._resultsSizeAircraft - 1
                    ' Entries are packed back to back from &HF080. With a stride of 40 and x = 2,
                    ' the base is &HF080 + 80 = &HF0D0, so latitude is read at &HF0D4.
                    Dim _additionaloffset As Int32 = &HF080 + (Me._resultsSize * x)
                    ReadAnyAircraftLat(_additionaloffset)
                    ReadAnyAircraftLong(_additionaloffset)
                    ReadAnyAircraftAlt(_additionaloffset)
                    ReadAnyAircraftModel(_additionaloffset)
                    ReadIpcPossible(_additionaloffset)
                    ' A single exchange fetches all five fields queued above. Its return value is
                    ' not examined here.
                    FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(Me._resultCode)
                    MapAnyAircraftLAT()
                    MapAnyAircraftLON()
                    MapAnyAircraftData()
                    MapAnyAircraftModel()
                    MapIpcPossible()
                    _tmpStruct.LAC_altitude = Me._altitude
                    ' The identifier is rebuilt from _model, stopping at the first zero byte or at
                    ' the array's end, whichever comes first.
                    _tmpStruct.LAC_ATCID = String.Empty
                    Dim _tmpCounter As Int32 = 0
                    Do
                        If _model(_tmpCounter) = 0 Then
                            Exit Do
                        End If
                        _tmpStruct.LAC_ATCID += Chr(_model(_tmpCounter))
                        _tmpCounter += 1
                    Loop Until _tmpCounter >= _model.Length

                    _tmpStruct.LAC_latitude = Me._LAT
                    _tmpStruct.LAC_longitude = Me._LON
                    ' Distance from the own aircraft's position, taken from FSUIPC_Data.mStruct5,
                    ' to this entry.
                    Dim _distance As Single = AvMath.LLFuncs.Calculate_Distance(CSng(FSUIPC_Data.mStruct5.latitude), CSng(FSUIPC_Data.mStruct5.longitude), Me._LAT, Me._LON)
                    ' Only entries at a distance of 5 or less get the extra exchange and can raise
                    ' sendData; farther entries produce no event.
                    If _distance <= 5 Then
                        Dim _writeTmp As Int32 = 3
                        Dim _tmp1 As Int32 = 0
                        Dim _tmp2 As Int32 = 0
                        Dim _send As Int32 = 0
                        Dim _willsend As Int32 = &H623E
                        Dim _tmpModel(47) As Byte
                        ' The steps are processed one by one, and their order matters. First 3 is
                        ' written to &HD004. Then the current &HD008 value is taken as a baseline.
                        ' Then _convertor goes to &HD00C. Finally &H623E is written to &HD000.
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(&HD004, _writeTmp, _tmp1, _tmp2)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(_tmp2)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(&HD008, 4, _tmp1, _tmp2)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(_tmp2)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(_tmp1, _send)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(&HD00C, _convertor, _tmp1, _tmp2)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(_tmp2)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Write(&HD000, _willsend, _tmp1, _tmp2)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(_tmp2)
                        ' Polls &HD008 every 10 ms until its value differs from the baseline,
                        ' giving up after 50 tries (about 500 ms). The block is then read whether
                        ' or not the value changed.
                        Dim _counter As Int32 = 0
                        Dim _compare As Int32 = _send
                        Do While ((_send = _compare) And (_counter < 50))
                            System.Threading.Thread.Sleep(10)
                            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(&HD008, 4, _tmp1, _tmp2)
                            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(_tmp2)
                            FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(_tmp1, _compare)
                            _counter += 1
                        Loop
                        ' The 48 bytes at &HD010 are fetched only after the polling loop ends.
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(&HD010, 48, _tmp1, _tmp2)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Process(_tmp2)
                        FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(_tmp1, 48, _tmpModel)
                        Dim _tmpModelTxt As String = String.Empty
                        Dim _startReadWeight As Boolean = False
                        Dim _cnt As Int32 = 0
                        ' Skips the first zero-terminated string and collects the next one. For
                        ' bytes "AB", 0, "C7X", 0, the zero at index 2 turns collection on and
                        ' moves to index 3. "C7X" is then appended, and the zero at index 6 stops
                        ' the loop.
                        Do
                            If (_startReadWeight And (_tmpModel(_cnt) = 0)) Then
                                Exit Do
                            End If
                            If _tmpModel(_cnt) = 0 Then
                                _startReadWeight = True
                                _cnt += 1
                            End If
                            If _startReadWeight Then
                                _tmpModelTxt = _tmpModelTxt & Chr(_tmpModel(_cnt))
                            End If
                            _cnt += 1
                        Loop Until _cnt > 47
                        ' Text shorter than four characters is padded with FS98ContCharString
                        ' before the first three characters are taken.
                        If _tmpModelTxt.Length < 4 Then
                            _tmpModelTxt += FS98ContCharString
                        End If
                        ' The upper-cased first three characters pick LAC_weight.
                        Select Case UCase(_tmpModelTxt.Substring(0, 3))
                            Case FSUIPC_Constants.Constants.AIRCRAFT_DASH8_NEW, FSUIPC_Constants.Constants.AIRCRAFT_DASH8_OLD, FSUIPC_Constants.Constants.AIRCRAFT_DASH8_NEW_JACK
                                _tmpStruct.LAC_weight = 875000
                            Case FSUIPC_Constants.Constants.AIRCRAFT_BE2000, FSUIPC_Constants.Constants.AIRCRAFT_BE2000_OLD
                                _tmpStruct.LAC_weight = 509046
                            Case FSUIPC_Constants.Constants.AIRCRAFT_DA420
                                _tmpStruct.LAC_weight = 256000
                            Case FSUIPC_Constants.Constants.AIRCRAFT_B99k, FSUIPC_Constants.Constants.AIRCRAFT_B95r, FSUIPC_Constants.Constants.AIRCRAFT_B200
                                _tmpStruct.LAC_weight = 150000
                            Case "BY8"
                                _tmpStruct.LAC_weight = 3100
                            Case "B11"
                                _tmpStruct.LAC_weight = 2550
                            Case "AS5"
                                _tmpStruct.LAC_weight = 2400
                            Case "BC4"
                                _tmpStruct.LAC_weight = 8000
                            Case "BC7"
                                _tmpStruct.LAC_weight = 2000
                            Case "BC1"
                                _tmpStruct.LAC_weight = 17000
                            Case "KC1"
                                _tmpStruct.LAC_weight = 160000
                            Case "GP0"
                                _tmpStruct.LAC_weight = 690000
                            Case "CH4"
                                _tmpStruct.LAC_weight = 1220
                            Case "HA4"
                                _tmpStruct.LAC_weight = 1430
                            Case "SO1"
                                _tmpStruct.LAC_weight = 13300
                            Case "CH2"
                                _tmpStruct.LAC_weight = 26200
                            Case FSUIPC_Constants.Constants.AIRCRAFT_AT3_NEW, FSUIPC_Constants.Constants.AIRCRAFT_AT3_OLD, "SF3", "SF4", "B78", "CNA", "LJ6", "LR3", "B35", "B36"
                                _tmpStruct.LAC_weight = 25000
                            ' Any text prefix not listed above gets 5000.
                            Case Else
                                _tmpStruct.LAC_weight = 5000
                        End Select
                        ' A zero _convertor suppresses the event even after the exchange has run.
                        If _convertor <> 0 Then
                            RaiseEvent sendData(_tmpStruct)
                        End If
                    End If
                Next
            End If
            ' All five fields are overwritten from FSUIPC_Data.mStruct5 and mStruct1, so nothing
            ' from the last traffic entry leaks into this event.
            _tmpStruct.LAC_altitude = FSUIPC_Data.mStruct5.altitude
            _tmpStruct.LAC_ATCID = FSUIPC_Data.mStruct1.ATCID
            _tmpStruct.LAC_latitude = FSUIPC_Data.mStruct5.latitude
            _tmpStruct.LAC_longitude = FSUIPC_Data.mStruct5.longitude
            _tmpStruct.LAC_weight = FSUIPC_Data.mStruct1.weight
            RaiseEvent sendData(_tmpStruct)
        Catch _exception As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Queues a two-byte read of the &amp;HF000 header into slot 0. Like every Do block below, the
    ''' loop body runs exactly once because each path exits.
    ''' </summary>
    Private Sub ReadSizeAll()
        Const StartOffset As Int32 = &HF000
        Const DestinationLength As Int32 = 2
        Dim _result As Int32
        Dim _errorTxt As String = Nothing
        Dim _results As Boolean = Nothing
        Dim _lowResultWord As Int32 = 0
        Do
            Try
                If Not (FSUIPC_Data.mFSUIPCFunctions Is Nothing) Then
                    _results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(StartOffset, DestinationLength, _lowResultWord, _result)
                    _resultsArray(0) = _lowResultWord
                    Me._resultCode = _result
                End If
            Catch Excep As Exception
                _errorTxt = Excep.Message
                ' A code left nonzero by an earlier step is kept; otherwise, an exception records
                ' -1 so the check below still fires.
                If Me._resultCode = 0 Then
                    Me._resultCode = -1
                End If
            End Try
            If Me._resultCode <> 0 Then
                ' A True from HandleError lets Read continue. A False raises connectionClosed, but
                ' Read still continues.
                If FSUIPC_Err_Handler.HandleError(Me._resultCode, "READ_STATICS_SUCCES: " + _errorTxt) = True Then Exit Do
                RaiseEvent connectionClosed()
                Exit Do
            End If
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Maps slot 0 as an Int16 into _resultsSize. It keeps the old value when FSUIPC_Get returns
    ''' False.
    ''' </summary>
    Private Sub ReadSizeOneAircraft()
        Dim _result As Int32
        Dim _errorTxt As String = Nothing
        Dim _results As Boolean = Nothing
        Dim _returnWord As Int16
        Try
            If Not (FSUIPC_Data.mFSUIPCFunctions Is Nothing) Then
                _results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(_resultsArray(0), _returnWord)
                If _results = True Then Me._resultsSize = _returnWord
                ' _result is never assigned here, so _resultCode becomes zero unless FSUIPC_Get
                ' throws.
                Me._resultCode = _result
            End If
        Catch Excep As Exception
            _errorTxt = Excep.Message
            If Me._resultCode = 0 Then
                Me._resultCode = -1
            End If
        End Try
        If Me._resultCode <> 0 Then
            If FSUIPC_Err_Handler.HandleError(Me._resultCode, "MAP_STATICS_SUCCES: " + _errorTxt) = True Then Exit Sub
            RaiseEvent connectionClosed()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Queues a two-byte read of the &amp;HF004 header into slot 1.
    ''' </summary>
    Private Sub ReadNumberAircraft()
        Const StartOffset As Int32 = &HF004
        Const DestinationLength As Int32 = 2
        Dim _result As Int32
        Dim _errorTxt As String = Nothing
        Dim _results As Boolean = Nothing
        Dim _lowResultWord As Int32 = 0
        Do
            Try
                If Not (FSUIPC_Data.mFSUIPCFunctions Is Nothing) Then
                    _results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(StartOffset, DestinationLength, _lowResultWord, _result)
                    _resultsArray(1) = _lowResultWord
                    Me._resultCode = _result
                End If
            Catch Excep As Exception
                _errorTxt = Excep.Message
                If Me._resultCode = 0 Then
                    Me._resultCode = -1
                End If
            End Try
            If Me._resultCode <> 0 Then
                If FSUIPC_Err_Handler.HandleError(Me._resultCode, "READ_STATICS_SUCCES: " + _errorTxt) = True Then Exit Do
                RaiseEvent connectionClosed()
                Exit Do
            End If
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Maps slot 1 as an Int16 into _resultsSizeAircraft. Here too, _resultCode ends at zero unless
    ''' FSUIPC_Get throws.
    ''' </summary>
    Private Sub ReadEntrySize()
        Dim _result As Int32
        Dim _errorTxt As String = Nothing
        Dim _results As Boolean = Nothing
        Dim _returnWord As Int16
        Try
            If Not (FSUIPC_Data.mFSUIPCFunctions Is Nothing) Then
                _results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(_resultsArray(1), _returnWord)
                If _results = True Then Me._resultsSizeAircraft = _returnWord
                Me._resultCode = _result
            End If
        Catch Excep As Exception
            _errorTxt = Excep.Message
            If Me._resultCode = 0 Then
                Me._resultCode = -1
            End If
        End Try
        If Me._resultCode <> 0 Then
            If FSUIPC_Err_Handler.HandleError(Me._resultCode, "MAP_STATICS_SUCCES: " + _errorTxt) = True Then Exit Sub
            RaiseEvent connectionClosed()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Queues a four-byte read at the entry's base offset (+0) into slot 2.
    ''' </summary>
    Private Sub ReadIpcPossible(ByVal _tmp As Int32)
        Const DestinationLength As Int32 = 4
        Dim _result As Int32
        Dim _errorTxt As String = Nothing
        Dim _results As Boolean = Nothing
        Dim _lowResultWord As Int32 = 0
        Dim _tmpOffset As Int32 = _tmp
        Do
            Try
                If Not (FSUIPC_Data.mFSUIPCFunctions Is Nothing) Then
                    _results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(_tmpOffset, DestinationLength, _lowResultWord, _result)
                    _resultsArray(2) = _lowResultWord
                    Me._resultCode = _result
                End If
            Catch Excep As Exception
                _errorTxt = Excep.Message
                If Me._resultCode = 0 Then
                    Me._resultCode = -1
                End If
            End Try
            If Me._resultCode <> 0 Then
                If FSUIPC_Err_Handler.HandleError(Me._resultCode, "READ_STATICS_SUCCES: " + _errorTxt) = True Then Exit Do
                RaiseEvent connectionClosed()
                Exit Do
            End If
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Maps slot 2 as an Int32 into _convertor. A failed FSUIPC_Get keeps the previous entry's
    ''' value.
    ''' </summary>
    Private Sub MapIpcPossible()
        Dim _result As Int32
        Dim _errorTxt As String = Nothing
        Dim _results As Boolean = Nothing
        Dim _returnWord As Int32
        Try
            If Not (FSUIPC_Data.mFSUIPCFunctions Is Nothing) Then
                _results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(_resultsArray(2), _returnWord)
                If _results = True Then Me._convertor = _returnWord
                Me._resultCode = _result
            End If
        Catch Excep As Exception
            _errorTxt = Excep.Message
            If Me._resultCode = 0 Then
                Me._resultCode = -1
            End If
        End Try
        If Me._resultCode <> 0 Then
            If FSUIPC_Err_Handler.HandleError(Me._resultCode, "MAP_STATICS_SUCCES: " + _errorTxt) = True Then Exit Sub
            RaiseEvent connectionClosed()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Queues a four-byte read at entry offset +4 into slot 3.
    ''' </summary>
    Private Sub ReadAnyAircraftLat(ByVal _tmpOffset As Int32)
        Const DestinationLength As Int32 = 4
        Dim _result As Int32
        Dim _errorTxt As String = Nothing
        Dim _results As Boolean = Nothing
        Dim _lowResultWord As Int32 = 0
        Do
            Try
                If Not (FSUIPC_Data.mFSUIPCFunctions Is Nothing) Then
                    _results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(_tmpOffset + 4, DestinationLength, _lowResultWord, _result)
                    _resultsArray(3) = _lowResultWord
                    Me._resultCode = _result
                End If
            Catch Excep As Exception
                _errorTxt = Excep.Message
                If Me._resultCode = 0 Then
                    Me._resultCode = -1
                End If
            End Try
            If Me._resultCode <> 0 Then
                If FSUIPC_Err_Handler.HandleError(Me._resultCode, "READ_AIRCRAFT_LAT: " + _errorTxt) = True Then Exit Do
                RaiseEvent connectionClosed()
                Exit Do
            End If
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Maps slot 3 as a Single into _LAT.
    ''' </summary>
    Private Sub MapAnyAircraftLAT()
        Dim _result As Int32
        Dim _errorTxt As String = Nothing
        Dim _results As Boolean = Nothing
        Dim _returnWord As Single
        Try
            If Not (FSUIPC_Data.mFSUIPCFunctions Is Nothing) Then
                _results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(_resultsArray(3), _returnWord)
                If _results = True Then Me._LAT = _returnWord
                Me._resultCode = _result
            End If
        Catch Excep As Exception
            _errorTxt = Excep.Message
            If Me._resultCode = 0 Then
                Me._resultCode = -1
            End If
        End Try
        If Me._resultCode <> 0 Then
            If FSUIPC_Err_Handler.HandleError(Me._resultCode, "MAP_AIRCRAFT_LAT: " + _errorTxt) = True Then Exit Sub
            RaiseEvent connectionClosed()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Queues a four-byte read at entry offset +8 into slot 4.
    ''' </summary>
    Private Sub ReadAnyAircraftLong(ByVal _tmpOffset As Int32)
        Const DestinationLength As Int32 = 4
        Dim _result As Int32
        Dim _errorTxt As String = Nothing
        Dim _results As Boolean = Nothing
        Dim _lowResultWord As Int32 = 0
        Do
            Try
                If Not (FSUIPC_Data.mFSUIPCFunctions Is Nothing) Then
                    _results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(_tmpOffset + 8, DestinationLength, _lowResultWord, _result)
                    _resultsArray(4) = _lowResultWord
                    Me._resultCode = _result
                End If
            Catch Excep As Exception
                _errorTxt = Excep.Message
                If Me._resultCode = 0 Then
                    Me._resultCode = -1
                End If
            End Try
            If Me._resultCode <> 0 Then
                If FSUIPC_Err_Handler.HandleError(Me._resultCode, "READ_AIRCRAFT_LON: " + _errorTxt) = True Then Exit Do
                RaiseEvent connectionClosed()
                Exit Do
            End If
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Maps slot 4 as a Single into _LON.
    ''' </summary>
    Private Sub MapAnyAircraftLON()
        Dim _result As Int32
        Dim _errorTxt As String = Nothing
        Dim _results As Boolean = Nothing
        Dim _returnWord As Single
        Try
            If Not (FSUIPC_Data.mFSUIPCFunctions Is Nothing) Then
                _results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(_resultsArray(4), _returnWord)
                If _results = True Then Me._LON = _returnWord
                Me._resultCode = _result
            End If
        Catch Excep As Exception
            _errorTxt = Excep.Message
            If Me._resultCode = 0 Then
                Me._resultCode = -1
            End If
        End Try
        If Me._resultCode <> 0 Then
            If FSUIPC_Err_Handler.HandleError(Me._resultCode, "MAP_AIRAFT_LON: " + _errorTxt) = True Then Exit Sub
            RaiseEvent connectionClosed()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Queues a four-byte read at entry offset +12 into slot 5.
    ''' </summary>
    Private Sub ReadAnyAircraftAlt(ByVal _tmpOffset As Int32)
        Const DestinationLength As Int32 = 4
        Dim _result As Int32
        Dim _errorTxt As String = Nothing
        Dim _results As Boolean = Nothing
        Dim _lowResultWord As Int32 = 0
        Do
            Try
                If Not (FSUIPC_Data.mFSUIPCFunctions Is Nothing) Then
                    _results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(_tmpOffset + 12, DestinationLength, _lowResultWord, _result)
                    _resultsArray(5) = _lowResultWord
                    Me._resultCode = _result
                End If
            Catch Excep As Exception
                _errorTxt = Excep.Message
                If Me._resultCode = 0 Then
                    Me._resultCode = -1
                End If
            End Try
            If Me._resultCode <> 0 Then
                If FSUIPC_Err_Handler.HandleError(Me._resultCode, "READ_AIRRAFT_ALT: " + _errorTxt) = True Then Exit Do
                RaiseEvent connectionClosed()
                Exit Do
            End If
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Maps slot 5 as a Single into _altitude.
    ''' </summary>
    Private Sub MapAnyAircraftData()
        Dim _result As Int32
        Dim _errorTxt As String = Nothing
        Dim _results As Boolean = Nothing
        Dim _returnWord As Single
        Try
            If Not (FSUIPC_Data.mFSUIPCFunctions Is Nothing) Then
                _results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(_resultsArray(5), _returnWord)
                If _results = True Then Me._altitude = _returnWord
                Me._resultCode = _result
            End If
        Catch Excep As Exception
            _errorTxt = Excep.Message
            If Me._resultCode = 0 Then
                Me._resultCode = -1
            End If
        End Try
        If Me._resultCode <> 0 Then
            If FSUIPC_Err_Handler.HandleError(Me._resultCode, "MAP_AIRCRAFT_ALT: " + _errorTxt) = True Then Exit Sub
            RaiseEvent connectionClosed()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Queues 15 bytes starting at entry offset +22 into slot 6.
    ''' </summary>
    Private Sub ReadAnyAircraftModel(ByVal _tmpoffset As Int32)
        Const DestinationLength As Int32 = 15
        Dim _result As Int32
        Dim _errorTxt As String = Nothing
        Dim _results As Boolean = Nothing
        Dim _lowResultWord As Int32 = 0
        Do
            Try
                If Not (FSUIPC_Data.mFSUIPCFunctions Is Nothing) Then
                    _results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Read(_tmpoffset + 22, DestinationLength, _lowResultWord, _result)
                    _resultsArray(6) = _lowResultWord
                    Me._resultCode = _result
                End If
            Catch Excep As Exception
                _errorTxt = Excep.Message
                If Me._resultCode = 0 Then
                    Me._resultCode = -1
                End If
            End Try
            If Me._resultCode <> 0 Then
                If FSUIPC_Err_Handler.HandleError(Me._resultCode, "READ_AIRCRAFT_MODEL: " + _errorTxt) = True Then Exit Do
                RaiseEvent connectionClosed()
                Exit Do
            End If
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Copies the 15 bytes of slot 6 into a fresh array.
    ''' </summary>
    Private Sub MapAnyAircraftModel()
        Const DestinationLength As Int32 = 15
        Dim _result As Int32
        Dim _errorTxt As String = Nothing
        Dim _results As Boolean = Nothing
        Dim _returnAnyAircraft(DestinationLength - 1) As Byte
        Try
            If Not (FSUIPC_Data.mFSUIPCFunctions Is Nothing) Then
                _results = FSUIPC_Data.mFSUIPCFunctions.FSUIPC_Get(_resultsArray(6), DestinationLength, _returnAnyAircraft)
                ' Replaces the whole array rather than copying into it, so _model.Length becomes
                ' 15.
                If _results = True Then Me._model = _returnAnyAircraft
                Me._resultCode = _result
            End If
        Catch Excep As Exception
            _errorTxt = Excep.Message
            If Me._resultCode = 0 Then
                Me._resultCode = -1
            End If
        End Try
        If Me._resultCode <> 0 Then
            If FSUIPC_Err_Handler.HandleError(Me._resultCode, "MAP_AIRCRAFT_MODEL: " + _errorTxt) = True Then Exit Sub
            RaiseEvent connectionClosed()
            Exit Sub
        End If
    End Sub
End Class

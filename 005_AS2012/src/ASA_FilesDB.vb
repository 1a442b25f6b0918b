' Keeps the simulator-side station files in step with the loaded station table, and loads or saves
' weather snapshots. Both file writers walk WorldData.Station.IndexedStationData slots 0 to 146,
' skip empty slots, and emit fixed binary records through a BinaryWriter. Before rewriting, they
' can block in a loop that shows a modal dialog until no matching simulator process remains.
' Save_FS_Database_Files compares the file length with the expected record count so it can skip
' the rewrite. The weather pair hands file bytes to and from ASA_WxDownload, and the folder
' helpers build per-user or registry-based paths.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.Win32.Registry
Imports System.IO
Imports PeldaTo.HiFi_Logging
Public Class ASA_FilesDB

    ''' <summary>
    ''' Replaces the mapping file in the simulator folder with the bundled copy from the
    ''' application's Resources folder when it is smaller than 400000 bytes, and logs the restore.
    ''' </summary>
    Public Shared Sub Verify_FS_wxmapping_File()
        Dim fi As FileInfo
        Dim FSPath = ASA_FilesClass.GetFSPath(False)
        Dim FileName = FSPath & "ASAFSData.wxmapping"
        fi = New FileInfo(FileName)
        ' FileCopy overwrites the small file in place; file size is the only check made on its
        ' contents.
        If fi.Length < 400000 Then
            FileCopy(ASA_Data.ASAAppPath & "\Resources\Default_FSData\ASAFSData.wxmapping", FileName)
            LogMessage(ASA_Data.ASAAppData, "Restored Last Known Good Version of ASAFSData.wxmapping to FS Folder", LogTypes.Critical, False, True)
        End If

        Dim tDone As Boolean = False
        If Not WorldData.Station.IndexedStationData(1).StationData Is Nothing Then
        End If

        ' The rebuild below runs only when tDone is True: it waits for the simulator to close,
        ' then rewrites the mapping file from the station table.
        If tDone Then
            Dim ContinueLoop As Boolean = True
            Dim FoundApp As Boolean = False
            Dim SimClosing As PeldaTo.HiFi_Util_Msg
            ' Each pass takes a fresh process snapshot; a matching simulator process shows a modal
            ' OK dialog, and Exit For ends the scan, so the next pass re-checks after the user
            ' dismisses it. The loop ends on the first pass with no match, or on any exception
            ' while scanning.
            While ContinueLoop
                Try
                    Dim MyProcess As New Process()
                    Dim procs As Process() = Process.GetProcesses()
                    Dim proc As Process
                    Dim Found As Boolean = False
                    For Each proc In procs
                        ' fsVersion decides which process names count: "Fs9" or "Fs9_Lab" for FS9,
                        ' and "fsx" for FSX. Any other version matches nothing, so the loop ends
                        ' after one pass.
                        Select Case ASA_Data.fsVersion
                            Case "FS9"
                                If proc.ProcessName = "Fs9" Or proc.ProcessName = "Fs9_Lab" Then
                                    SimClosing = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                                    SimClosing.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
                                    SimClosing.Message = "ASA Needs to Update the FS Database with the latest station and weather data types." & vbCrLf & vbCrLf
                                    SimClosing.Message &= "The simulator must first be closed. Close the simulator." & vbCrLf & vbCrLf
                                    SimClosing.Message &= "ASA will detect when the simulator has closed and then start the update process."
                                    SimClosing.Title = "Update FS Database"
                                    SimClosing.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.Ok
                                    SimClosing.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Exclamation
                                    Found = True : FoundApp = True
                                    SimClosing.ShowDialog() : SimClosing.Close() : SimClosing.Dispose()
                                    Exit For
                                End If
                            Case "FSX"
                                If proc.ProcessName = "fsx" Then
                                    SimClosing = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                                    SimClosing.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
                                    SimClosing.Message = "ASA Needs to Update the FS Database with the latest station and weather data types." & vbCrLf & vbCrLf
                                    SimClosing.Message &= "The simulator must first be closed. Close the simulator." & vbCrLf & vbCrLf
                                    SimClosing.Message &= "ASA will detect when the simulator has closed and then start the update process."
                                    SimClosing.Title = "Update FS Database"
                                    SimClosing.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.Ok
                                    SimClosing.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Exclamation
                                    Found = True : FoundApp = True
                                    SimClosing.ShowDialog() : SimClosing.Close() : SimClosing.Dispose()
                                    Exit For
                                End If
                        End Select
                    Next
                    ' Found is reset on every pass, so the loop continues only while the latest
                    ' scan still saw the simulator.
                    If Found Then ContinueLoop = True Else ContinueLoop = False
                Catch ex As Exception
                    ContinueLoop = False
                End Try
            End While
            ' Logged on every exit from the loop, including an exit caused by an exception during
            ' the scan.
            LogMessage(ASA_Data.ASAAppData, IIf(ASA_Data.fsVersion = "FS9", "FS9", "FSX") & " is now closed. Proceeding to update FS Database", LogTypes.Critical, False, True)

            ' The mapping file is rewritten only when ASA_SimEvents.mConnect is set; otherwise
            ' nothing is written after the close message is logged.
            If Not ASA_SimEvents.mConnect Is Nothing Then
                FSPath = ASA_FilesClass.GetFSPath(False)
                FileName = FSPath & "ASAFSData.wxmapping"

                If FSPath Is Nothing Or FSPath = "" Or Dir(FileName) = String.Empty Then
                    LogMessage(ASA_Data.ASAAppData, "Failed to Update ASAFSData.wxmapping in " & FileName, LogTypes.Critical, False, True)
                Else
                    Dim Fn As Integer = FreeFile()
                    ' FileMode.CreateNew throws if the file already exists, so the old file has to
                    ' be deleted first.
                    If Not Dir(FileName) = String.Empty Then Kill(FileName)

                    Using fs As New FileStream(FileName, FileMode.CreateNew)
                    Using fw As New BinaryWriter(fs)

                    Dim SID As String
                    Dim Lat As Single
                    Dim Lon As Single
                    Dim Elev As Single
                    Dim Name As String
                    Dim i1 As Integer
                    Dim lx As Long
                    Dim ix As Integer
                    For i1 = 0 To 146
                        If Not WorldData.Station.IndexedStationData(i1).StationData Is Nothing Then

                            For lx = 0 To UBound(WorldData.Station.IndexedStationData(i1).StationData)
                                'Write Locations to Binary File
                                'FS9.2, 2000, 2002, 2004 NO ICAO
                                'FSX, FS9.1 ICAO
                                If WorldData.Station.IndexedStationData(i1).StationData(lx).ICAOID.StartsWith("~") = False AndAlso (ASA_Data.fsVersion = "FSX" Or WorldData.Station.IndexedStationData(i1).StationData(lx).StationType = WorldData.Station.StationTypes.Airport) Then
                                    ' Records are written only for IDs that do not start with "~".
                                    ' Under FSX every station type qualifies; under other versions
                                    ' only airports do. Each record is 4 ID bytes, then latitude,
                                    ' longitude and elevation as 4-byte Singles, a length byte,
                                    ' and one byte per name character. A station named "Alpha"
                                    ' takes 4 + 12 + 1 + 5 = 22 bytes.
                                    SID = WorldData.Station.IndexedStationData(i1).StationData(lx).ICAOID
                                    If SID.StartsWith("~") Then SID = "$" & SID.Substring(1)
                                    Lat = WorldData.Station.IndexedStationData(i1).StationData(lx).Latitude
                                    Lon = WorldData.Station.IndexedStationData(i1).StationData(lx).Longitude
                                    Elev = WorldData.Station.IndexedStationData(i1).StationData(lx).ElevationM
                                    Name = WorldData.Station.IndexedStationData(i1).StationData(lx).Name
                                    ' Negative longitudes are shifted into the 0 to 360 range, so
                                    ' -75.5 is written as 284.5.
                                    If Lon < 0 Then
                                        Lon = 360 + Lon
                                    End If
                                    fw.Write(CByte(Asc(Mid(SID, 1, 1)))) : fw.Write(CByte(Asc(Mid(SID, 2, 1))))
                                    fw.Write(CByte(Asc(Mid(SID, 3, 1))))
                                    ' Only four ID bytes are written. A three-character ID such as
                                    ' "ABC" becomes "ABCZ", and any length other than four gets
                                    ' "Z" after its first three characters. An ID under three
                                    ' characters leaves Mid empty, and Asc then throws.
                                    If Len(SID) = 4 Then fw.Write(CByte(Asc(Mid(SID, 4, 1)))) Else fw.Write(CByte(Asc("Z")))
                                    fw.Write(CSng(Lat))
                                    fw.Write(CSng(Lon))
                                    fw.Write(CSng(Elev))
                                    ' CByte throws OverflowException for a name longer than 255
                                    ' characters, and for any character whose Asc code exceeds
                                    ' 255.
                                    fw.Write(CByte(Len(Name)))
                                    For ix = 1 To Len(Name)
                                        fw.Write(CByte(Asc(Mid(Name, ix, 1))))
                                    Next ix
                                End If
                            Next lx
                        End If
                    Next i1
                    ' Leaving the Using blocks closes the writer, which flushes its buffered bytes to the file.
                    End Using
                    End Using
                    ' This is logged only after both Using blocks have closed the file.
                    LogMessage(ASA_Data.ASAAppData, IIf(ASA_Data.fsVersion = "FS9", "FS9", "FSX") & " Has Been Updated With New ASA Mapping File", LogTypes.Critical, False, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes one 4-byte ID record per non-GPS station to ASAFSData.BIN in the simulator's private
    ''' data folder. It does so only when that file and the mapping file both exist and the BIN size
    ''' differs from the expected size. Any exception in the whole sequence is caught and logged as
    ''' a failed update.
    ''' </summary>
    Public Shared Sub Save_FS_Database_Files()
        Try
            If Not ASA_SimEvents.mConnect Is Nothing Or 1 = 1 Then
                Dim FSPath = ASA_FilesClass.GetFSPath(False)
                Dim FileName = FSPath & "ASAFSData.wxmapping"

                ' A missing mapping file stops the save early, and the BIN file is left untouched.
                If FSPath Is Nothing Or FSPath = "" Or Dir(FileName) = String.Empty Then
                    LogMessage(ASA_Data.ASAAppData, "Failed to Update ASAFSData.wxmapping in " & FileName, LogTypes.Critical, False, True)
                    Return
                End If

                Dim FSDBPath = ASA_FilesClass.GetFSPrivateDataPath(False)
                Dim FSDBFile = FSDBPath & "ASAFSData.BIN"
                If FSDBPath Is Nothing Or FSDBPath = "" Or Dir(FSDBFile) = String.Empty Then
                    LogMessage(ASA_Data.ASAAppData, "FS Database Resource File Not Found: " & FSDBFile, LogTypes.Critical, True, True)
                    Return
                End If

                Dim fi As New FileInfo(FSDBFile)
                ' Counts the stations that the writer below will emit, using the same non-GPS
                ' filter, so the expected file size is 4 bytes per station.
                Dim cnt As Integer = 0
                For ic As Integer = 0 To 146
                    If Not WorldData.Station.IndexedStationData(ic).StationData Is Nothing Then
                        For lc As Long = 0 To UBound(WorldData.Station.IndexedStationData(ic).StationData)
                            If Not WorldData.Station.IndexedStationData(ic).StationData(lc).StationType = WorldData.Station.StationTypes.GPS Then
                                cnt += 1
                            End If
                        Next lc
                    End If
                Next
                ' A matching length is taken to mean the file is up to date: with 2500 non-GPS
                ' stations, a 10000-byte file skips the rewrite.
                If fi.Length = (cnt * 4) Then
                    LogMessage(ASA_Data.ASAAppData, IIf(ASA_Data.fsVersion = "FS9", "FS9", "FSX") & " Database File is Current. Saving Not Required.", LogTypes.Critical, True, True)
                    Return
                End If

                ' This is the same close-wait loop as in Verify_FS_wxmapping_File. FoundApp stays
                ' True once any pass has seen the simulator, and later decides whether the restart
                ' notice is shown.
                Dim ContinueLoop As Boolean = True
                Dim FoundApp As Boolean = False
                Dim SimClosing As PeldaTo.HiFi_Util_Msg
                While ContinueLoop
                    Try
                        Dim MyProcess As New Process()
                        Dim procs As Process() = Process.GetProcesses()
                        Dim proc As Process
                        Dim Found As Boolean = False
                        For Each proc In procs
                            Select Case ASA_Data.fsVersion
                                Case "FS9"
                                    If proc.ProcessName = "Fs9" Or proc.ProcessName = "Fs9_Lab" Then
                                        SimClosing = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                                        SimClosing.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
                                        SimClosing.Message = "ASA Needs to Update the FS Database with the latest station and weather data types." & vbCrLf & vbCrLf
                                        SimClosing.Message &= "The simulator must first be closed. Close the simulator." & vbCrLf & vbCrLf
                                        SimClosing.Message &= "ASA will detect when the simulator has closed and then start the update process."
                                        SimClosing.Title = "Update FS Database"
                                        SimClosing.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.Ok
                                        SimClosing.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Exclamation
                                        Found = True : FoundApp = True
                                        SimClosing.ShowDialog() : SimClosing.Close() : SimClosing.Dispose()
                                        Exit For
                                    End If
                                Case "FSX"
                                    If proc.ProcessName = "fsx" Then
                                        SimClosing = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                                        SimClosing.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
                                        SimClosing.Message = "ASA Needs to Update the FS Database with the latest station and weather data types." & vbCrLf & vbCrLf
                                        SimClosing.Message &= "The simulator must first be closed. Close the simulator." & vbCrLf & vbCrLf
                                        SimClosing.Message &= "ASA will detect when the simulator has closed and then start the update process."
                                        SimClosing.Title = "Update FS Database"
                                        SimClosing.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.Ok
                                        SimClosing.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Exclamation
                                        Found = True : FoundApp = True
                                        SimClosing.ShowDialog() : SimClosing.Close() : SimClosing.Dispose()
                                        Exit For
                                    End If
                            End Select
                        Next
                        If Found Then ContinueLoop = True Else ContinueLoop = False
                    Catch ex As Exception
                        ContinueLoop = False
                    End Try
                End While

                ' The old BIN file is deleted because FileMode.CreateNew refuses to open an
                ' existing file.
                If Dir(FSDBFile) <> String.Empty Then Kill(FSDBFile)
                Using fs As New FileStream(FSDBFile, FileMode.CreateNew)
                Using fw As New BinaryWriter(fs)

                ' SID has no declared type, so it is Object, and the String calls on it are
                ' resolved at run time.
                Dim SID
                Dim Lat As Single
                Dim Lon As Single
                Dim Elev As Single
                Dim Name As String
                Dim i1 As Integer
                Dim lx As Long
                Dim ix As Integer
                For i1 = 0 To 146
                    If Not WorldData.Station.IndexedStationData(i1).StationData Is Nothing Then
                        For lx = 0 To UBound(WorldData.Station.IndexedStationData(i1).StationData)
                            'Write Locations to Binary File
                            If Not WorldData.Station.IndexedStationData(i1).StationData(lx).StationType = WorldData.Station.StationTypes.GPS Then
                                SID = WorldData.Station.IndexedStationData(i1).StationData(lx).ICAOID
                                ' A leading "~" is written as "$", so "~AB1" becomes "$AB1". IDs
                                ' are then padded with "Z" or cut to four bytes, as in the mapping
                                ' writer.
                                If SID.StartsWith("~") Then SID = "$" & SID.Substring(1)
                                fw.Write(CByte(Asc(Mid(SID, 1, 1))))
                                fw.Write(CByte(Asc(Mid(SID, 2, 1))))
                                fw.Write(CByte(Asc(Mid(SID, 3, 1))))
                                If SID.Length = 4 Then fw.Write(CByte(Asc(Mid(SID, 4, 1)))) Else fw.Write(CByte(Asc("Z")))
                            End If
                        Next lx
                    End If
                Next i1
                End Using
                End Using
                LogMessage(ASA_Data.ASAAppData, IIf(ASA_Data.fsVersion = "FS9", "FS9", "FSX") & " Database File Updated Successfully.", LogTypes.Critical, False, True)
                ' The restart notice appears only if the wait loop saw the simulator running; if
                ' it was already closed, the log entry is the only report.
                If FoundApp Then
                    Dim SimUp As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                    SimUp.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
                    SimUp.Message = IIf(ASA_Data.fsVersion = "FS9", "FS9", "FSX") & " can now be started.  It will take 2 to 5 minutes to pefrom the FS database update." & vbCrLf & vbCrLf & "During this time the simulator may not respond. Allow it to proceed with the update." & vbCrLf & vbCrLf & "$:  " & IIf(ASA_Data.fsVersion = "FS9", "FS9", "FSX") & " will take five minutes or longer to start during the FS9 update." & vbCrLf & vbCrLf & "The FS database only needs to be updated once after ASA is updated."
                    SimUp.Title = "Start FS"
                    SimUp.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.Ok
                    SimUp.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Exclamation
                    SimUp.ShowDialog() : SimUp.Close() : SimUp.Dispose()
                End If
            End If
        Catch ex As Exception
            LogMessage(ASA_Data.ASAAppData, IIf(ASA_Data.fsVersion = "FS9", "FS9", "FSX") & " Database File Update Failed: " & ex.Message, LogTypes.Critical, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the file exists and the compressed loader yields a byte array. A
    ''' missing file or a Nothing result returns False and skips the option change, the parse and
    ''' the refresh.
    ''' </summary>
    Public Shared Function Load_Weather_File(ByVal wxfile As String) As Boolean
        If Dir(wxfile) <> String.Empty Then
            Dim bytes() As Byte = ASA_WxDownload.LoadFileBinaryCompressed_Bytearr(wxfile)
            If Not bytes Is Nothing Then
                ASA_Data.ASAOptions.SetOption("OwnShipWxFile", False)
                ASA_WxDownload.Parse_and_Store_ByteArr(bytes)
                LogMessage(ASA_Data.ASAAppData, "Loaded Weather File:  " & wxfile, LogTypes.Critical, False, True)

                ' Injected weather is refreshed only after injection has started and while
                ' offloadtoggle is False; otherwise RefreshWx is not called here.
                If ASA_Data.offloadtoggle = False And ASA_Data.StartedInject Then
                    ASA_Synthesis.RefreshWx(False)
                End If
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Saves only when IndexedPointData slot 104 holds point data; otherwise it returns with no
    ''' message and no log entry.
    ''' </summary>
    Public Shared Sub Save_Weather_File(ByVal wxfile As String)
        'wx file
        If Not WorldData.Weather.IndexedPointData(104).PointData Is Nothing Then
            Dim SaveWxMsg As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            SaveWxMsg.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
            SaveWxMsg.Message = "Saving OwnShip Weather File"
            SaveWxMsg.Title = "ASA Save Weather"
            SaveWxMsg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.None
            SaveWxMsg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Info
            SaveWxMsg.ProgressStyle = True
            ' Show is non-modal, so Update and Refresh force the progress window to paint before
            ' the save call blocks the UI thread.
            SaveWxMsg.Show() : SaveWxMsg.Update() : SaveWxMsg.Refresh()
            ASA_WxDownload.SaveFileBinaryCompressed_ByteArr_CurrentWx(wxfile)
            LogMessage(ASA_Data.ASAAppData, "Saved Weather File:  " & wxfile, LogTypes.Critical, False, True)
            SaveWxMsg.Close()
            SaveWxMsg.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Builds the ASA_AppData path under the roaming ApplicationData folder, with no trailing
    ''' backslash: "D:\Data" gives "D:\Data\ASA_AppData". The folder is neither created nor checked,
    ''' and Nothing comes back only if the lookup throws.
    ''' </summary>
    Public Shared Function Get_ASA_AppData_Folder() As String
        Try
            Dim FSPath = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            If Not FSPath.EndsWith("\") Then FSPath = FSPath & "\"
            FSPath = FSPath & "ASA_AppData"
            Return FSPath
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Built the same way as Get_ASA_AppData_Folder, but ending in "ASA_Weather".
    ''' </summary>
    Public Shared Function Get_ASA_Weather_Folder() As String
        Try
            Dim FSPath = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            If Not FSPath.EndsWith("\") Then FSPath = FSPath & "\"
            FSPath = FSPath & "ASA_Weather"
            Return FSPath
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Reads the value named "Environment" under HKCU\Environment. The folder is returned, with a
    ''' trailing backslash, only if ElbeVelDLL.dll is in it; otherwise the result is Nothing.
    ''' </summary>
    Public Shared Function Get_XGraphics_Folder() As String
        Try
            Dim key As Microsoft.Win32.RegistryKey
            Dim FSPath As String
            Try
                key = CurrentUser.OpenSubKey("Environment", False)
                ' GetValue returns the default "" when the key exists but has no value of that
                ' name; the Object result is converted to String on assignment.
                FSPath = key.GetValue("Environment", "")
                key.Close()
            Catch ex As Exception
                ' Any registry failure, including a missing key, leaves the path empty. The check
                ' below then looks for "\ElbeVelDLL.dll" at the root of the current drive.
                FSPath = ""
            End Try
            If Not FSPath.EndsWith("\") Then FSPath = FSPath & "\"
            If Dir(FSPath & "ElbeVelDLL.dll") = String.Empty Then
                'Not in documents
                Return Nothing
            Else
                Return FSPath
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class

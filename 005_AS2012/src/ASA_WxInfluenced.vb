' Turns interpolated weather from the flight plan's departure and destination stations, or from
' one chosen station, into six scores on a 0 to 10 scale. It keeps them in shared fields that
' every consumer below reads. Populate_Wx_Vals fills WxInfluencedValues and stamps
' WxInfluencedLastUpdateTime. OutPutWxConditions writes those scores to a conditions file,
' AutoInstallSnapshot maps them to a weather category and installs a matching snapshot folder, and
' InstallGEPROTextures maps cloud cover to an argument for an external texture tool.
' AutoInstallSnapshot and the ClosestStation path of AutoInstallXGraphics do not refresh the
' values, so Populate_Wx_Vals must have run beforehand for their output to reflect current
' weather.
Option Strict On

Imports ADWLib
Imports NorroVia
Imports System
Imports System.IO
Imports System.Diagnostics

Public Class ASA_WxInfluenced

#Region "declares"

    'Declare Struct of Values
    Structure valstruct
        Dim CloudCover As Integer
        Dim SurfaceWindSpeed As Integer
        Dim AloftWindSpeed As Integer
        Dim RainIntensity As Integer
        Dim SnowIntensity As Integer
        Dim SurfaceVis As Integer
    End Structure

    ''' <summary>
    ''' Chooses the weather source for AutoInstallXGraphics; ClosestStation triggers no refresh
    ''' there, so the last populated values are written.
    ''' </summary>
    Public Enum InstallMode As Integer
        ClosestStation = 0
        SeekStation = 1
        RouteAverage = 2
    End Enum

    Public Enum AutoInstallMode As Integer
        Automatic = 0
        Manual = 1
    End Enum

    ''' <summary>
    ''' Set together with WxInfluencedValues at the end of each Populate_Wx_Vals call.
    ''' </summary>
    Public Shared WxInfluencedLastUpdateTime As DateTime
    Public Shared WxInfluencedValues As valstruct
    ''' <summary>
    ''' True only while AutoInstallXGraphics is refreshing and writing conditions.
    ''' </summary>
    Public Shared InAutoMode As Boolean = False


#End Region

#Region "Data Population"

    ''' <summary>
    ''' With a destination loaded and ForceSeek False, averages the departure and arrival scores.
    ''' Otherwise it uses the closest station when one is in range, else ASA_Data.SeekStation.
    ''' ForceSeek True always takes the seek station.
    ''' </summary>
    Public Shared Sub Populate_Wx_Vals(Optional ByVal ForceSeek As Boolean = False)
        Dim vals As New valstruct
        If User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportICAO IsNot Nothing And ForceSeek = False Then
            Dim DepStation As WorldData.Station.StationStruct = WorldData.Station.StationLookup(User_FlightPlan.FlightPlan.FlightPlanData.Departure.AirportICAO, False)
            Dim ArrStation As WorldData.Station.StationStruct = WorldData.Station.StationLookup(User_FlightPlan.FlightPlan.FlightPlanData.Destination.AirportICAO, False)

            Dim DepWx As WorldData.Weather.WeatherType = ASA_Interpolation.GetInterpolatedWx(DepStation.Latitude, DepStation.Longitude, 0, False, DepStation.ICAOID, False, False, False)
            Dim ArrWx As WorldData.Weather.WeatherType = ASA_Interpolation.GetInterpolatedWx(ArrStation.Latitude, ArrStation.Longitude, 0, False, ArrStation.ICAOID, False, False, False)

            Dim DepVals As valstruct = GetValsFromWxType(DepWx)
            Dim ArrVals As valstruct = GetValsFromWxType(ArrWx)

            ' CInt rounds halves to even, so scores 3 and 4 average to 3.5 and give 4, while 2 and
            ' 3 average to 2.5 and give 2.
            vals.CloudCover = CInt((DepVals.CloudCover + ArrVals.CloudCover) / 2)
            vals.SurfaceWindSpeed = CInt((DepVals.SurfaceWindSpeed + ArrVals.SurfaceWindSpeed) / 2)
            vals.AloftWindSpeed = CInt((DepVals.AloftWindSpeed + ArrVals.AloftWindSpeed) / 2)
            vals.RainIntensity = CInt((DepVals.RainIntensity + ArrVals.RainIntensity) / 2)
            vals.SnowIntensity = CInt((DepVals.SnowIntensity + ArrVals.SnowIntensity) / 2)
            vals.SurfaceVis = CInt((DepVals.SurfaceVis + ArrVals.SurfaceVis) / 2)
        Else
            Dim GetStationWx As WorldData.Weather.WeatherType
            ' Both operands of And are evaluated, but the closest station is used only when
            ' WithinRange exists and no seek is forced.
            If WorldData.Station.ClosestStations.WithinRange IsNot Nothing And ForceSeek = False Then
                Dim ClosestStation As WorldData.Station.StationStruct = WorldData.Station.StationLookup(WorldData.Station.ClosestStations.Closest.ICAOID, False)
                GetStationWx = ASA_Interpolation.GetInterpolatedWx(ClosestStation.Latitude, ClosestStation.Longitude, 0, False, ClosestStation.ICAOID, False, False, False)
            Else
                Dim SeekStation As WorldData.Station.StationStruct = WorldData.Station.StationLookup(ASA_Data.SeekStation, False)
                GetStationWx = ASA_Interpolation.GetInterpolatedWx(SeekStation.Latitude, SeekStation.Longitude, 0, False, SeekStation.ICAOID, False, False, False)
            End If
            vals = GetValsFromWxType(GetStationWx)
        End If
        WxInfluencedLastUpdateTime = Now
        WxInfluencedValues = vals
    End Sub

    ''' <summary>
    ''' Returns all zeros unless the weather has more than five layers. Layer 0 gives surface wind
    ''' and layer 6 gives aloft wind when present.
    ''' </summary>
    Private Shared Function GetValsFromWxType(ByVal WxData As WorldData.Weather.WeatherType) As valstruct
        Dim Vals As New valstruct

        If WxData.Layers IsNot Nothing Then
            If WxData.Layers.Length > 5 Then
                Dim TempInt As Integer
                Dim CC As Integer = 0
                Dim CL As Integer
                If WxData.Clouds IsNot Nothing Then
                    ' Takes the largest coverage among clouds whose TypeCloud is not 1; the other
                    ' type is ignored for cover.
                    For CL = 0 To UBound(WxData.Clouds)
                        If WxData.Clouds(CL).TypeCloud <> 1 Then
                            If WxData.Clouds(CL).Coverage > CC Then CC = WxData.Clouds(CL).Coverage
                        End If
                    Next
                End If

                ' Maps coverage onto the 0 to 10 scale, so coverage 5 gives 6.25, rounded to 6;
                ' this score has no cap.
                Vals.CloudCover = CInt(CC / 8 * 10)
                ' Treats 50 knots as full scale: 25 knots gives 5, and anything from 50 knots up
                ' is clamped to 10.
                Vals.SurfaceWindSpeed = CInt(WxData.Layers(0).SpeedKT / 50 * 10)
                If Vals.SurfaceWindSpeed > 10 Then Vals.SurfaceWindSpeed = 10
                If WxData.Layers.Length > 6 Then
                    ' Treats 100 knots aloft as full scale, so 40 knots gives 4; with only six
                    ' layers this stays 0.
                    Vals.AloftWindSpeed = CInt(WxData.Layers(6).SpeedKT / 100 * 10)
                    If Vals.AloftWindSpeed > 10 Then Vals.AloftWindSpeed = 10
                End If

                ' A rate of 5 maps to 10, so a rate of 2 gives 4; only the field matching the
                ' precipitation type is set and neither is capped.
                If WxData.PrecipType = WorldData.Weather.WeatherPrecipType.PRECIP_RA Then Vals.RainIntensity = CInt(WxData.PrecipRate / 5 * 10)
                If WxData.PrecipType = WorldData.Weather.WeatherPrecipType.PRECIP_SN Then Vals.SnowIntensity = CInt(WxData.PrecipRate / 5 * 10)

                TempInt = CInt(WxData.VisibilitySM)
                ' Treats 60 statute miles as full scale: 30 SM gives 5, and 6 SM gives 1.
                Vals.SurfaceVis = CInt(CSng(WxData.VisibilitySM / 60 * 10))
                If Vals.SurfaceVis > 10 Then Vals.SurfaceVis = 10
            End If
        End If
        Return Vals
    End Function

#End Region

    ''' <summary>
    ''' Refreshes the scores for seek or route modes and then writes them as an automatic install.
    ''' InAutoMode stays True only for that span.
    ''' </summary>
    Public Shared Sub AutoInstallXGraphics(ByVal instmode As InstallMode)
        Dim installmsg As PeldaTo.HiFi_Util_Msg = Nothing
        Dim filename As String = Nothing
        Dim snapshots As String() = Nothing
        Dim selectedsnaps As String() = Nothing
        Dim strWx As String = Nothing
        ' Removes any previous automation install file before new output is produced.
        If File.Exists(ASA_Data.ASAAppData & stringtable.AutomationInstallFilename) Then Kill(ASA_Data.ASAAppData & stringtable.AutomationInstallFilename)

        InAutoMode = True
        Select Case instmode
            Case InstallMode.SeekStation
                Populate_Wx_Vals(True)
            Case InstallMode.RouteAverage
                Populate_Wx_Vals(False)
        End Select
        OutPutWxConditions(AutoInstallMode.Automatic)
        InAutoMode = False
    End Sub

    ''' <summary>
    ''' Classifies the current scores into one weather category, picks one matching snapshot folder
    ''' at random, and installs it; with none available it shows a message and logs the abort.
    ''' </summary>
    Public Shared Sub AutoInstallSnapshot(ByVal instmode As InstallMode)
        Dim installmsg As PeldaTo.HiFi_Util_Msg = Nothing
        Dim filename As String = Nothing
        Dim snapshots As String() = Nothing
        Dim selectedsnaps As String() = Nothing
        Dim strWx As String = Nothing
        If File.Exists(ASA_Data.ASAAppData & stringtable.AutomationInstallFilename) Then Kill(ASA_Data.ASAAppData & stringtable.AutomationInstallFilename)

        ' Order decides ties. Rain with cover up to 6 is Rain, and any snow is Snow. Storm needs
        ' cover above 6 and rain above 4, so rain 8 with cover 9 is Storm, while rain 2 with cover
        ' 9 and visibility 3 or more falls to Overcast. Cover 4 or 5 with good visibility matches
        ' nothing and becomes NotSet.
        If WxInfluencedValues.RainIntensity > 0 And WxInfluencedValues.CloudCover <= 6 Then
            strWx = stringtable.Rain
        ElseIf WxInfluencedValues.SnowIntensity > 0 Then
            strWx = stringtable.Snow
        ElseIf WxInfluencedValues.CloudCover > 6 And WxInfluencedValues.RainIntensity > 4 Then
            strWx = stringtable.Storm
        ElseIf WxInfluencedValues.SurfaceVis < 3 Then
            strWx = stringtable.Fog
        ElseIf WxInfluencedValues.CloudCover >= 6 Then
            strWx = stringtable.Overcast
        ElseIf WxInfluencedValues.CloudCover <= 3 And WxInfluencedValues.SurfaceVis > 4 Then
            strWx = stringtable.Clear
        Else
            strWx = stringtable.NotSet
        End If

        PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, stringtable.Automation_Determining_WX_Type & strWx, stringtable.Debug, False, True)

        snapshots = GetSnapShotList(strWx)

        If snapshots IsNot Nothing Then
            ' With several candidates, one index is drawn from 0 up to the count; the clamp keeps
            ' the index in range if the generator ever returns the count itself.
            If snapshots.Length > 1 Then
                Dim selnumber As Integer = RandomizeSingleNumber(snapshots.Length)
                If selnumber = snapshots.Length Then selnumber = snapshots.Length - 1
                filename = snapshots(selnumber)
            Else
                filename = snapshots(0)
            End If

            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, stringtable.Automation_WX_Type_Snaps & filename & "'", stringtable.Debug, False, True)
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, stringtable.Automation_CheckpointStartInstall, stringtable.Debug, False, True)

            ' Comparing a string with Nothing in VB treats Nothing as empty, so an empty folder
            ' name is not installed.
            If filename <> Nothing Then
                ' Only the folder name, not its full path, is passed to InstallCapture.
                ASA_Graphics_Capture.InstallCapture(filename)
            End If
        Else
            'no snapshots satisfy criteria, show error
            installmsg = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            installmsg.StartPosition = FormStartPosition.CenterScreen
            installmsg.Message = stringtable.Automation_NoSnapShotsAvailable
            installmsg.Title = stringtable.Automation_IncompatibleSource
            installmsg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
            installmsg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Exclamation

            installmsg.ShowDialog()

            'log failure to install
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, stringtable.Automation_AbortNoSnapShot, stringtable.Debug, False, True)
        End If

        ' Only the no-snapshot branch creates the dialog, so disposal happens only there.
        If installmsg IsNot Nothing Then
            installmsg.Close()
            installmsg.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Scans each subfolder of the snapshot path that has a sibling INI file named after it. It
    ''' keeps the folders whose weather key equals the requested category or the notset value and
    ''' whose author key equals AutoAuthor. It returns Nothing when none match.
    ''' </summary>
    Private Shared Function GetSnapShotList(ByVal WxConditions As String) As String()
        Dim snapshots As String() = Nothing
        Try
            ' An empty or Nothing category, or a missing snapshot path, yields no candidates.
            If WxConditions <> Nothing AndAlso Directory.Exists(ASA_Data.ASASnapshotPath) Then
                Dim RootDir As New DirectoryInfo(ASA_Data.ASASnapshotPath)
                Dim snaps As DirectoryInfo
                For Each snaps In RootDir.GetDirectories
                    If File.Exists(snaps.FullName & stringtable.snapinifileext) Then
                        ' Because Or and And do not short-circuit, the INI is read three times per
                        ' folder. Folders tagged notset match every category, including a NotSet
                        ' request.
                        If (PeldaTo.HiFi_INIFile.ReadIni(snaps.FullName & stringtable.snapinifileext, stringtable.INISnapshotSection, stringtable.WxConditions, False, Nothing, Nothing) = WxConditions Or _
                            PeldaTo.HiFi_INIFile.ReadIni(snaps.FullName & stringtable.snapinifileext, stringtable.INISnapshotSection, stringtable.WxConditions, False, Nothing, Nothing) = stringtable.notset) And _
                            PeldaTo.HiFi_INIFile.ReadIni(snaps.FullName & stringtable.snapinifileext, stringtable.INISnapshotSection, stringtable.AuthorCredit, False, Nothing, Nothing) = stringtable.AutoAuthor Then
                            If snapshots Is Nothing Then
                                ReDim snapshots(0)
                                snapshots(0) = snaps.Name
                            Else
                                ' Grows the array by one per match, so the result holds folder
                                ' names in directory enumeration order.
                                ReDim Preserve snapshots(snapshots.Length)
                                snapshots(snapshots.Length - 1) = snaps.Name
                            End If
                        End If
                    End If
                Next
            End If
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, stringtable.Automation_SnapshotsAvailable & CStr(If(snapshots Is Nothing, 0, snapshots.Length)) & stringtable.Automation_satisfyconditions, stringtable.Debug, False, True)
        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, stringtable.Automation_UnableToDetermineSnaps & ex.Message, stringtable.Debug, False, True)
        End Try
        Return snapshots
    End Function

    ''' <summary>
    ''' Returns the input strings in a random order by repeatedly drawing one remaining index and
    ''' removing it from the pool. With inputs a, b, c the pool starts as 0, 1, 2. Drawing position
    ''' 1 takes index 1 and leaves 0, 2; drawing position 1 again takes 2 and leaves 0, giving b, c,
    ''' a.
    ''' </summary>
    Private Shared Function GetSnapShotList(ByVal WxConditions As String()) As String()
        Dim RandomizedOrder() As Integer = Nothing
        Dim CountRand As Integer
        Dim MaxIndex As Integer
        Dim AvailableCount As Integer
        Dim AvailableNumbers() As Integer = Nothing
        Dim TempNumbers() As Integer = Nothing
        Dim SelectedNumber, NewSelectionCount As Integer
        Dim SelectedSnapshots() As String = Nothing

        For CountRand = 0 To WxConditions.Length - 1
            If CountRand = 0 Then
                ReDim AvailableNumbers(0)
            Else
                ReDim Preserve AvailableNumbers(CountRand)
            End If
            AvailableNumbers(CountRand) = CountRand
        Next

        MaxIndex = WxConditions.Length - 1
        For CountRand = 0 To MaxIndex
            If CountRand = 0 Then
                ReDim TempNumbers(0)
            Else
                ReDim Preserve TempNumbers(CountRand)
            End If

            AvailableCount = AvailableNumbers.Length
            SelectedNumber = RandomizeSingleNumber(AvailableCount)
            TempNumbers(CountRand) = AvailableNumbers(SelectedNumber)


            ' When only one index remains it is taken without rebuilding the pool.
            If AvailableCount <> 1 Then 'its possible that the last number is already picked
                'Reset Available numbers
                For CountAllNumbers As Integer = 0 To AvailableNumbers.Length - 1
                    If AvailableNumbers(CountAllNumbers) <> TempNumbers(CountRand) Then
                        If NewSelectionCount = 0 Then
                            ReDim RandomizedOrder(NewSelectionCount)
                        Else
                            ReDim Preserve RandomizedOrder(NewSelectionCount)
                        End If
                        RandomizedOrder(NewSelectionCount) = AvailableNumbers(CountAllNumbers)
                        NewSelectionCount += 1
                    End If
                Next
                ' The counter must restart at zero so the next pass rebuilds RandomizedOrder from
                ' its first slot.
                NewSelectionCount = 0
                Erase AvailableNumbers
                ReDim AvailableNumbers(RandomizedOrder.Length)
                ' The pool now refers to the rebuilt array. Erase then clears only the
                ' RandomizedOrder variable, so the pool keeps its contents and the next pass
                ' starts a fresh array.
                AvailableNumbers = RandomizedOrder
                Erase RandomizedOrder
            End If
        Next
        For CountRand = 0 To TempNumbers.Length - 1
            If CountRand = 0 Then
                ReDim SelectedSnapshots(0)
            Else
                ReDim Preserve SelectedSnapshots(CountRand)
            End If
            SelectedSnapshots(CountRand) = WxConditions(TempNumbers(CountRand))
        Next
        Return SelectedSnapshots
    End Function

    ''' <summary>
    ''' Returns a number drawn from the shared ASA_Synthesis.SynRand generator with bounds 0 and
    ''' maxVal.
    ''' </summary>
    Public Shared Function RandomizeSingleNumber(ByVal maxVal As Integer) As Integer
        Dim selectedNumber As Integer = ASA_Synthesis.SynRand.Next(0, maxVal)
        Return selectedNumber
    End Function

    ''' <summary>
    ''' Writes a version line, the install mode, the traffic choice and the six scores to a pool
    ''' file. It then copies that file over the conditions file and logs each score.
    ''' </summary>
    Public Shared Sub OutPutWxConditions(ByVal automode As AutoInstallMode)
        Dim TmpWxConditionFile As String = ASA_FilesClass.GetFSPrivateDataPath(False) & stringtable.AutomationPoolFilename
        Dim WxConditionFilename As String = ASA_FilesClass.GetFSPrivateDataPath(False) & stringtable.AutomationConditionsFilename
        Try
            Dim fnum As Integer = FreeFile()
            ' Writing goes to the pool file first, so the conditions file is replaced only after
            ' every line has been written; an exception before the copy leaves the old conditions
            ' file in place.
            FileOpen(fnum, TmpWxConditionFile, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
            PrintLine(fnum, stringtable.AutoInstallVersion)
            If automode = AutoInstallMode.Automatic Then
                PrintLine(fnum, stringtable.Autoinstall)
            Else
                PrintLine(fnum, stringtable.ManInstall)
            End If
            ' The traffic line depends on the UYTrafficFile option.
            If CBool(ASA_Data.ASAOptions(ASA_Options.UYTrafficFile)) Then
                PrintLine(fnum, stringtable.NonStandardTraffic)
            Else
                PrintLine(fnum, stringtable.StandardTraffic)
            End If
            PrintLine(fnum, stringtable.CloudCoverCond & WxInfluencedValues.CloudCover.ToString(stringtable.IntegerFormat))
            PrintLine(fnum, stringtable.SurfaceWindSpeedCond & WxInfluencedValues.SurfaceWindSpeed.ToString(stringtable.IntegerFormat))
            PrintLine(fnum, stringtable.AloftWindSpeedCond & WxInfluencedValues.AloftWindSpeed.ToString(stringtable.IntegerFormat))
            PrintLine(fnum, stringtable.RainIntensityCond & WxInfluencedValues.RainIntensity.ToString(stringtable.IntegerFormat))
            PrintLine(fnum, stringtable.SnowIntensityCond & WxInfluencedValues.SnowIntensity.ToString(stringtable.IntegerFormat))
            PrintLine(fnum, stringtable.SurfaceVisCond & WxInfluencedValues.SurfaceVis.ToString(stringtable.IntegerFormat))
            FileClose(fnum)

            FileCopy(TmpWxConditionFile, WxConditionFilename)

            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, stringtable.CloudCoverCond & WxInfluencedValues.CloudCover.ToString(stringtable.IntegerFormat), stringtable.Automation_Wx_Conditions_Written, False, True)
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, stringtable.SurfaceWindSpeedCond & WxInfluencedValues.SurfaceWindSpeed.ToString(stringtable.IntegerFormat), stringtable.Automation_Wx_Conditions_Written, False, True)
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, stringtable.AloftWindSpeedCond & WxInfluencedValues.AloftWindSpeed.ToString(stringtable.IntegerFormat), stringtable.Automation_Wx_Conditions_Written, False, True)
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, stringtable.RainIntensityCond & WxInfluencedValues.RainIntensity.ToString(stringtable.IntegerFormat), stringtable.Automation_Wx_Conditions_Written, False, True)
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, stringtable.SnowIntensityCond & WxInfluencedValues.SnowIntensity.ToString(stringtable.IntegerFormat), stringtable.Automation_Wx_Conditions_Written, False, True)
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, stringtable.SurfaceVisCond & WxInfluencedValues.SurfaceVis.ToString(stringtable.IntegerFormat), stringtable.Automation_Wx_Conditions_Written, False, True)


        Catch ex As Exception
            ' Any failure while writing or copying is logged at error level and not rethrown.
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, stringtable.Automation_Unable_to_Print_Pool_File & ex.Message, stringtable.ErrorLevel, False, True)
        End Try
    End Sub

#Region "GEPRO Code"

    ''' <summary>
    ''' Mode 0 forces the seek station. Any other mode needs a departure airport, and without one
    ''' the user is told to load a flight plan and nothing runs. The tool is then started with a
    ''' cloud-cover category argument.
    ''' </summary>
    Public Shared Sub InstallGEPROTextures(ByVal mode As Byte)
        Dim Args As String = stringtable.FairWx
        ' The pending install flag is cleared at entry, so it is cleared even when the sub exits
        ' early.
        ASA_Data.bInstallGePro = False
        Select Case mode
            Case 0
                Populate_Wx_Vals(True)
            Case Else
                If User_FlightPlan.FlightPlan.FlightPlanData.Departure.AirportICAO IsNot Nothing Then
                    ' With ForceSeek False this averages the route when a destination exists, else
                    ' falls back to the closest or seek station.
                    Populate_Wx_Vals()
                Else
                    Dim ClearMsg As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                    ClearMsg.StartPosition = FormStartPosition.CenterScreen
                    ClearMsg.Message = stringtable.PleaseselectFP
                    ClearMsg.Title = stringtable.NoFPLLoaded
                    ClearMsg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
                    ClearMsg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Exclamation
                    ClearMsg.ShowDialog()
                    ClearMsg.Close()
                    Exit Sub
                End If
        End Select
        Dim CloudCover As Integer = WxInfluencedValues.CloudCover
        ' Converts the 0 to 10 score back to eighths. Score 6 gives 4.8, rounded to 5, which is
        ' Broken; score 1 gives 1, which is Few; score 10 gives 8, which is Overcast. Uncapped
        ' scores above 10 also land in Overcast.
        If CloudCover <> 0 Then CloudCover = CInt((CloudCover / 10) * 8)
        Select Case CloudCover
            Case 0
                Args = stringtable.FairWx
            Case 1, 2
                Args = stringtable.FewWx
            Case 3, 4
                Args = stringtable.ScatteredWx
            Case 5, 6, 7
                Args = stringtable.BrokenWx
            Case Else
                Args = stringtable.OvercastWx
        End Select

        Dim regGEPRO As String = stringtable.GEProkey
        Dim regGEPROvalue As String = stringtable.GEProValue
        Dim regGEPROPath As String = Nothing
        Try
            ' Any failure reading the install path, including a missing key or value, leaves the
            ' path Nothing and leads to the not-found message.
            Dim regkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(regGEPRO)
            regGEPROPath = CStr(regkey.GetValue(regGEPROvalue))
            ' Appends the ESPath suffix only when the stored path lacks it, so the suffix never
            ' appears twice.
            If Not regGEPROPath.EndsWith(stringtable.ESPath) Then
                regGEPROPath &= stringtable.ESPath
            End If

            regkey.Close()
        Catch ex As Exception
            regGEPROPath = Nothing
        End Try
        If regGEPROPath IsNot Nothing Then
            Dim linkTexFile As String = regGEPROPath & stringtable.LinkTex
            If File.Exists(linkTexFile) Then
                Dim NewProcess As New System.Diagnostics.Process
                ' The runas verb needs UseShellExecute True; it asks the shell to start the tool
                ' with elevated rights, and the weather subfolder becomes the working directory.
                NewProcess.StartInfo.UseShellExecute = True
                NewProcess.StartInfo.Verb = stringtable.runas
                NewProcess.StartInfo.FileName = linkTexFile
                NewProcess.StartInfo.Arguments = Args
                NewProcess.StartInfo.WorkingDirectory = regGEPROPath & stringtable.ESWeatherPath
                NewProcess.Start()
            Else
                ' A missing tool file and a missing install path show the same not-found message.
                Dim nlink As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                nlink.StartPosition = FormStartPosition.CenterScreen
                nlink.Message = stringtable.LnkTexNotFound
                nlink.Title = stringtable.GEProNotFound
                nlink.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
                nlink.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Exclamation
                nlink.ShowDialog()
                nlink.Close()
            End If
        Else
            Dim nlink As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            nlink.StartPosition = FormStartPosition.CenterScreen
            nlink.Message = stringtable.LnkTexNotFound
            nlink.Title = stringtable.GEProNotFound
            nlink.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
            nlink.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Exclamation
            nlink.ShowDialog()
            nlink.Close()
        End If
    End Sub
#End Region

End Class

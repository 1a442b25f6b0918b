' Builds a weather report panel for one station and keeps it current on a timer. The station comes
' from the typed identifier, from Trigger_Lookup, or, while the sync box is checked, from the
' aircraft's nearest station. ProduceReport gets synthesized weather for that station from
' ASA_Interpolation, fills the labels, and then calls DrawBtns to compose the icon images. Full
' label and image updates happen only when the synthesis time is at or after
' ASA_Data.ReportTrackUpdateTime, or on a forced refresh. Several handlers clear that shared value
' so the next pass redraws. WeatherReport_UI_Load must run first, because it loads the saved sync
' setting and starts Timer1.
Imports WorldData
Imports ElbeVel
Imports HiFiSimControls
Imports System.Windows.Forms
Imports System.Object
Imports System.Drawing
Imports System.Math
Imports Microsoft.Win32

Public Class Report_Control
#Region "Declarations"
    ''' <summary>
    ''' Report mask instance; ProduceReport disposes it whenever it is visible at the start of a
    ''' report pass.
    ''' </summary>
    Public RM As New ReportMask
    ''' <summary>
    ''' While True, CheckBox_Synctoclosest changes are not written back to ASA_Data.lockstorage. It
    ''' starts True so the checkbox can be loaded from storage without echoing the value back.
    ''' </summary>
    Private IgnoreBoxTrigger As Boolean = True
    ''' <summary>
    ''' Paces forced refreshes for METARs containing "CORN". As a Date, Nothing here is
    ''' Date.MinValue, which ProduceReport uses to detect that no time has been set yet.
    ''' </summary>
    Private NoWxUpdateDate As Date = Nothing
#End Region

    ''' <summary>
    ''' Sets up the control: shows or hides the texture install controls, loads the sync checkbox
    ''' and station ID, then starts the timer that drives ProduceReport.
    ''' </summary>
    Public Sub WeatherReport_UI_Load()

        If ASA_Data.fsVersion = "9" Then
            ' Registry key whose SetupPath value decides whether the texture install button is
            ' offered.
            Dim xGlobalRoot As String = "SOFTWARE\Lockheed Martin\Prepar3D v3" ' the path to the registry
            Dim xSRoot As String = "SetupPath"
            Dim xSimVariable As String = Nothing

            Try
                ' If the key is absent, OpenSubKey returns Nothing and the GetValue call throws.
                ' The Catch below then leaves xSimVariable as Nothing and the button hidden.
                Using x As RegistryKey = Registry.LocalMachine.OpenSubKey(xGlobalRoot)
                    xSimVariable = CStr(x.GetValue(xSRoot))

                    ' Guarantees a trailing backslash on the setup path, e.g. "C:\Sim" becomes
                    ' "C:\Sim\".
                    If Not xSimVariable.EndsWith("\") = True Then
                        xSimVariable = xSimVariable & "\"
                    End If
                End Using

            Catch ex As Exception
                ' Any failure reading the key or value counts as "not installed".
                xSimVariable = Nothing
            End Try

            If xSimVariable IsNot Nothing Then
                btn_InstallGEPRO.Visible = True
                lbl_InstallGEPRO.Visible = True
            Else
                btn_InstallGEPRO.Visible = False
                lbl_InstallGEPRO.Visible = False
            End If
        End If

        ' Setting Checked raises CheckedChanged. The flag is raised around the assignment so the
        ' stored value is not rewritten with itself.
        IgnoreBoxTrigger = True
        CheckBox_Synctoclosest.Checked = ASA_Data.lockstorage
        IgnoreBoxTrigger = False
        TextBox_ID.Text = ASA_Data.SeekStation
        ' From here on, Timer1_Tick calls ProduceReport repeatedly.
        Timer1.Enabled = True

    End Sub
    ''' <summary>
    ''' Shows a report for a station chosen elsewhere. Sync is switched off first so the next pass
    ''' does not overwrite the ID with the nearest station. That change also stores lockstorage as
    ''' False, because IgnoreBoxTrigger is already False.
    ''' </summary>
    Public Sub Trigger_Lookup(ByVal icaoid As String)
        CheckBox_Synctoclosest.Checked = False
        TextBox_ID.Text = icaoid
        ' Cleared here as well as in TextChanged, because TextChanged does not fire when the new
        ' ID equals the current text.
        ASA_Data.ReportTrackUpdateTime = Nothing
        ProduceReport()
    End Sub

    ''' <summary>
    ''' One report pass. It picks the station, resolves it to a StationStruct, and fetches
    ''' interpolated weather. It updates name, position and range for 3- or 4-character IDs, decides
    ''' whether a full refresh is due, and then writes every weather label and calls DrawBtns.
    ''' </summary>
    Private Sub ProduceReport()
        ' Sync only runs with the box checked, a live connection and a known nearest station.
        ' Otherwise the typed ID is used as it stands.
        If CheckBox_Synctoclosest.Checked = True AndAlso ASA_SimEvents.mConnect IsNot Nothing AndAlso ASA_Data.FS_Connected = True AndAlso WorldData.Station.ClosestStations.Closest.ICAOID IsNot Nothing Then ' update the selected station if syn to closest is checked on tick
            ' When the nearest ID starts with V or S, the nearest station within range without
            ' either prefix is used instead.
            If WorldData.Station.ClosestStations.Closest.ICAOID.StartsWith("V") Or WorldData.Station.ClosestStations.Closest.ICAOID.StartsWith("S") Then
                If WorldData.Station.ClosestStations.WithinRange IsNot Nothing Then
                    Dim stations() As Station.ClosestStationStructPre = WorldData.Station.ClosestStations.WithinRange
                    ' Parallel key array of ranges, so Array.Sort can reorder the stations by
                    ' distance.
                    Dim MapArray(UBound(stations)) As Single
                    For i As Integer = 0 To UBound(stations)
                        MapArray(i) = stations(i).RangeNM
                    Next
                    ' Sorts stations by RangeNM ascending. For example, ranges 12.5, 3.1 and 7.0
                    ' put the 3.1 station first. If no station qualifies, TextBox_ID keeps its
                    ' previous value.
                    Array.Sort(MapArray, stations)
                    For it As Integer = 0 To UBound(stations)
                        If Not stations(it).ICAOID.StartsWith("V") And Not stations(it).ICAOID.StartsWith("S") Then
                            TextBox_ID.Text = stations(it).ICAOID
                            Exit For
                        End If
                    Next
                End If
            Else
                TextBox_ID.Text = WorldData.Station.ClosestStations.Closest.ICAOID
            End If
        End If

        ' Nothing is computed until this indexed point data slot is loaded, so early ticks do
        ' nothing.
        If WorldData.Weather.IndexedPointData(104).PointData IsNot Nothing Then ' check if the array is here and loaded before accessing it.
            If RM.Visible Then
                RM.Dispose()
            End If
            ' Direct station lookup on the upper-cased ID. It counts as a miss when no ID comes
            ' back or the type is NA.
            Dim useStation As Station.StationStruct = Station.StationLookup(UCase(TextBox_ID.Text), False)
            If useStation.ICAOID Is Nothing Or useStation.StationType = Station.StationTypes.NA Then
                ' On a miss, a 3- or 4-character entry is retried as an airport identifier. Any
                ' other entry shows "Not Found" and leaves the rest of the labels as they were.
                If TextBox_ID.Text.Length = 4 Or TextBox_ID.Text.Length = 3 Then
                    Dim apt As Station.StationStruct = Station.AirportLookup(UCase(TextBox_ID.Text))
                    If apt.ICAOID IsNot Nothing Then ' check if we can resolve the faa identifier if we typed something FAAish
                        useStation = apt
                    Else
                        Label_Name.Text = "Not Found"
                        Exit Sub
                    End If
                Else
                    Label_Name.Text = "Not Found"
                    Exit Sub
                End If
            End If
            Dim debugStart As Date = Nothing
            Dim debugEnd As Date = Nothing
            Dim debugElapsed As Timespan = Nothing
            debugStart = Now()
            ' Weather is fetched on every pass, even when the refresh check below decides nothing
            ' changed.
            Dim synt As Weather.WeatherType = ASA_Interpolation.GetInterpolatedWx(useStation.Latitude, useStation.Longitude, 0, False, useStation.ICAOID, False, True, False)
            debugEnd = Now()
            debugElapsed = debugEnd.Subtract(debugStart)
            ' Name, position, range and the stored SeekStation are updated only for 3- or
            ' 4-character entries.
            If TextBox_ID.Text.Length > 2 And TextBox_ID.Text.Length < 5 Then ' only calculate if we are a potential faa or icao code search parameter.... XAs, etc. Will fail out faster
                If WorldData.Station.IndexedStationData(104).StationData IsNot Nothing AndAlso useStation.ICAOID IsNot Nothing Then
                    ASA_Data.SeekStation = useStation.ICAOID
                    Dim lookingfor As String = useStation.ICAOID
                    ' When the resolved ID differs from what was typed, such as an airport code
                    ' resolving to a different station ID, the threshold is cleared, so that entry
                    ' redraws on every pass.
                    If lookingfor <> UCase(TextBox_ID.Text) Then
                        ASA_Data.ReportTrackUpdateTime = Nothing
                    End If
                    ' Switching between an AUTO and a non-AUTO METAR forces a redraw. The
                    ' comparison is against the METAR text shown by the previous refresh.
                    If synt.SourceStrings.METAR IsNot Nothing Then
                        If synt.SourceStrings.METAR.Contains("AUTO") And Not Label_METAR.Text.Contains("AUTO") Then
                            ASA_Data.ReportTrackUpdateTime = Nothing
                        End If
                        If Not synt.SourceStrings.METAR.Contains("AUTO") And Label_METAR.Text.Contains("AUTO") Then
                            ASA_Data.ReportTrackUpdateTime = Nothing
                        End If
                    End If
                    Label_Name.Text = useStation.Name
                    Label_Position.Text = AvMath.LLFuncs.ConvertFromDecimal(useStation.Latitude, ",", False) & "/" & AvMath.LLFuncs.ConvertFromDecimal(useStation.Longitude, ",", False)
                    Dim RangeString As String = "N/A"
                    ' Distance is shown only while connected, to one decimal, e.g. "12.3NM".
                    ' Otherwise it shows "N/A".
                    If ASA_SimEvents.mConnect IsNot Nothing AndAlso ASA_Data.FS_Connected = True Then
                        RangeString = AvMath.LLFuncs.Calculate_Distance(ASA_Data.FS_Latitude, ASA_Data.FS_Longitude, useStation.Latitude, useStation.Longitude).ToString("0.0") & "NM"
                    End If
                    Label_Range.Text = RangeString
                End If
            End If
            ' Forced refresh for METARs containing "CORN". The first sighting sets the marker 15 s
            ' ahead, so the first forced refresh comes 25 s later. After that it repeats every 10
            ' s.
            Dim forcerefresh As Boolean = False
            If synt.SourceStrings.METAR IsNot Nothing AndAlso synt.SourceStrings.METAR.Contains("CORN") Then
                If NoWxUpdateDate = Nothing Then
                    NoWxUpdateDate = DateAdd(DateInterval.Second, 15, Now())
                End If
                If DateDiff(DateInterval.Second, NoWxUpdateDate, Now()) >= 10 Then
                    NoWxUpdateDate = Now()
                    forcerefresh = True
                End If
            End If
            ' Main refresh gate. Every successful refresh restamps both NoWxUpdateDate and
            ' ReportTrackUpdateTime, which restarts the 10 s forced-refresh wait.
            If synt.LastSynthesisUpdate >= ASA_Data.ReportTrackUpdateTime Or forcerefresh = True Then
                forcerefresh = False
                NoWxUpdateDate = Now()
                ASA_Data.ReportTrackUpdateTime = Now()
                Label_LastUpdate.Text = synt.LastSourceUpdate.ToShortTimeString
                Me.Label_MagVar.Text = CStr(AvMath.MagVarClass.getMagVar(useStation.Latitude, useStation.Longitude, ASA_Data.WMMObject.LineArray, ASA_Data.ASAAppData))
                Label_METAR.Text = synt.SourceStrings.METAR
                Label_TAF.Text = synt.SourceStrings.TAF
                ' CRLF becomes four spaces, then each run of three spaces becomes four. Replace
                ' works left to right, so a four-space gap becomes five. For example, "A" followed
                ' by CRLF ends as "A" plus five spaces, and the trailing trim below cuts three,
                ' leaving "A" plus two spaces.
                Label_Decoded.Text = Replace(ASA_Decoding.DecodedTextString(synt, False), vbCrLf, "    ")
                Label_Decoded.Text = Replace(Label_Decoded.Text, "   ", "    ")
                If Label_Decoded.Text.EndsWith("    ") = True Then
                    Label_Decoded.Text = Label_Decoded.Text.Substring(0, Label_Decoded.Text.Length - 3)
                End If
                ' Without layers, no wind, visibility, cloud, precipitation or temperature fields
                ' are touched and DrawBtns is not called. The images keep their last state.
                If synt.Layers IsNot Nothing Then
                    ' Layer 0 is the surface. Direction is padded to three digits, e.g. 90 shows
                    ' "090".
                    Label_SurfaceWindDir.Text = synt.Layers(0).DirectionT.ToString("000")
                    Label_SurfaceWindSpeed.Text = synt.Layers(0).SpeedKT.ToString("0") & "kt"
                    ' A gust value is appended after four spaces, e.g. "15kt    25".
                    If synt.Layers(0).GustingToKT > 0 Then
                        Label_SurfaceWindSpeed.Text &= "    " & synt.Layers(0).GustingToKT.ToString("0")
                    End If
                    ' Exactly 10.1 SM is shown as "10.0+ SM". Other values show statute miles plus
                    ' meters padded to five digits.
                    If synt.VisibilitySM = 10.1F Then
                        Label_Vis.Text = "10.0+ SM"
                    Else
                        Label_Vis.Text = synt.VisibilitySM.ToString("0.0") & "SM " & AvMath.Conversion.SMToMeters(synt.VisibilitySM).ToString("00000") & "m"
                    End If
                    If Not synt.Clouds Is Nothing Then
                        ' The highest Coverage across all layers picks the label. A maximum of 0
                        ' or above 8 matches no case and leaves the previous text.
                        Dim maxcover As Byte = 0
                        For i As Integer = 0 To UBound(synt.Clouds)
                            If synt.Clouds(i).Coverage > maxcover Then
                                maxcover = synt.Clouds(i).Coverage
                            End If
                        Next
                        Select Case maxcover
                            Case 1, 2
                                Label_Clouds.Text = "FEW"
                            Case 3, 4
                                Label_Clouds.Text = "SCT"
                            Case 5, 6, 7
                                Label_Clouds.Text = "BKN"
                            Case 8
                                Label_Clouds.Text = "OVC"
                        End Select
                    Else
                        ' With no cloud layers, the CloudsAbove20K flag chooses between the
                        ' high-cloud text and "SKC".
                        If synt.CloudsAbove20K Then
                            Label_Clouds.Text = "FEW OVER 20kft"
                        Else
                            Label_Clouds.Text = "SKC"
                        End If
                    End If

                    If synt.PrecipType > 0 Then
                        ' A rate word is written only for rates 1 to 5; other rates clear the
                        ' label. The type suffix is then appended.
                        Select Case synt.PrecipRate
                            ' For example, rate 3 with type 2 gives "MOD SN". Rate 0 with type 1
                            ' gives " RA" with a leading space. A type other than 1 or 2 gets no
                            ' suffix.
                            Case 1, 2
                                Label_Precip.Text = "FEW"
                            Case 3
                                Label_Precip.Text = "MOD"
                            Case 4, 5
                                Label_Precip.Text = "HEAVY"
                            Case Else
                                Label_Precip.Text = ""
                        End Select
                        Select Case synt.PrecipType
                            Case 1
                                Label_Precip.Text &= " RA"
                            Case 2
                                Label_Precip.Text &= " SN"
                        End Select
                    Else
                        Label_Precip.Text = "NONE"
                    End If

                    ' Layers 1 to 11 map in order onto the altitude labels. Layers beyond index 11
                    ' are not shown.
                    If UBound(synt.Layers) >= 1 Then ' update the winds and temperatures 
                        For i As Integer = 1 To UBound(synt.Layers)
                            Dim layerdir As String = (synt.Layers(i).DirectionT.ToString("000"))
                            Dim layerspd As String = (synt.Layers(i).SpeedKT.ToString("00"))
                            ' The sign is always shown: 5 gives "+05" and -12 gives "-12". The
                            ' label then reads like "270/45" over "-12".
                            Dim layertemp As String = (synt.Layers(i).Temperature.ToString("+00;-00"))
                            Dim UpdateString As String = layerdir & "/" & layerspd & vbCrLf & layertemp
                            Select Case i
                                Case 1
                                    Me.Label_3K.Text = UpdateString
                                Case 2
                                    Me.Label_6K.Text = UpdateString
                                Case 3
                                    Me.Label_9K.Text = UpdateString
                                Case 4
                                    Me.Label_12K.Text = UpdateString
                                Case 5
                                    Me.Label_18K.Text = UpdateString
                                Case 6
                                    Me.Label_24K.Text = UpdateString
                                Case 7
                                    Me.Label_30K.Text = UpdateString
                                Case 8
                                    Me.Label_34K.Text = UpdateString
                                Case 9
                                    Me.Label_39K.Text = UpdateString
                                Case 10
                                    Me.Label_44K.Text = UpdateString
                                Case 11
                                    Me.Label_49K.Text = UpdateString
                            End Select
                        Next
                    End If
                    ' Surface temperature/dewpoint, padded to two digits, e.g. 7 and -2 give
                    ' "07/-02".
                    Me.Label_Temp.Text = synt.Layers(0).Temperature.ToString("00") & "/" & synt.Layers(0).Dewpoint.ToString("00")
                    ' QNH is held in millibars and shown both as converted inches to two decimals
                    ' and as whole millibars padded to four digits.
                    Me.Label_Pressure.Text = AvMath.Conversion.MillibarsToInches(synt.AltimeterQNH).ToString("0.00") & " in/Hg " & synt.AltimeterQNH.ToString("0000") & "mB"
                    ' Images are drawn last, from the same synt, so icons match the labels just
                    ' written.
                    DrawBtns(synt)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Composes each weather icon into a fresh 32-bit ARGB bitmap sized to its picture box and
    ''' hands it to SetPictureImage. The whole body sits in one Try, so any exception, such as a
    ''' missing image file, stops the remaining icons silently and leaves their old images.
    ''' </summary>
    Private Sub DrawBtns(ByVal synt As Weather.WeatherType)
        Try
            ' draw the surface winds
            Dim sz As Drawing.Size = PictureBox_WindDir.Size
            Dim PicFilePath As String = ASA_Data.ASAAppPath & "Include\BaseLayers\wind.png"
            Dim winddirFrame As Drawing.Bitmap = Nothing
            ' Each new frame is owned by the picture box once passed to SetPictureImage, so it is
            ' not disposed here.
            Dim newFrame As Drawing.Bitmap = New Drawing.Bitmap(sz.Width, sz.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Dim canvas As Drawing.Graphics = Drawing.Graphics.FromImage(newFrame)
            Dim bg As Bitmap = New Bitmap(PicFilePath)
            canvas.DrawImage(bg, 0, 0, sz.Width, sz.Height)
            PicFilePath = ASA_Data.ASAAppPath & "Include\ExpressionImages\Radar\wind.gif"
            winddirFrame = New Bitmap(PicFilePath)
            ' Flips the heading by 180 before rotating. For example, a wind from 270 gives 90,
            ' which the shift below turns into 89.
            Dim HeadingUse As Integer = synt.Layers(0).DirectionT
            If HeadingUse < 180 Then
                HeadingUse = HeadingUse + 180
            Else
                HeadingUse = HeadingUse - 180
            End If
            ' Exact quarter headings are shifted before rotating: 0 becomes 359, 90 becomes 89,
            ' 180 becomes 179 and 270 becomes 269.
            If HeadingUse = 0 Then
                HeadingUse = 359
            End If
            If HeadingUse = 90 Then
                HeadingUse = 89
            End If
            If HeadingUse = 180 Then
                HeadingUse = 179
            End If
            If HeadingUse = 270 Then
                HeadingUse = 269
            End If
            Dim srcFrame As Drawing.Bitmap = winddirFrame
            winddirFrame = ASA_Imagery.Free_Rotate(srcFrame, 0 - HeadingUse)
            ' Only the rotated copy is drawn, so the loaded source bitmap is released straight
            ' away.
            srcFrame.Dispose()
            canvas.DrawImage(winddirFrame, 0, 0, sz.Width, sz.Height)
            SetPictureImage(PictureBox_WindDir, newFrame)
            canvas.Dispose()
            winddirFrame.Dispose()
            bg.Dispose()

            PicFilePath = ASA_Data.ASAAppPath & "Include\ExpressionImages\Radar\WXspd"
            ' Speed bands: 0 to 4 knots take C, 5 to 10 take G, 11 to 15 take M, and anything else
            ' takes H. The resulting file name ends in ".gif.png".
            Select Case synt.Layers(0).SpeedKT
                Case 0, 1, 2, 3, 4
                    PicFilePath &= "C.gif"
                Case 5, 6, 7, 8, 9, 10
                    PicFilePath &= "G.gif"
                Case 11, 12, 13, 14, 15
                    PicFilePath &= "M.gif"
                Case Else
                    PicFilePath &= "H.gif"
            End Select
            PicFilePath &= ".png"
            newFrame = New Bitmap(sz.Width, sz.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            canvas = Drawing.Graphics.FromImage(newFrame)
            Using img As System.Drawing.Image = System.Drawing.Image.FromFile(PicFilePath)
                canvas.DrawImage(img, 0, 0, sz.Width, sz.Height)
            End Using
            canvas.Dispose()
            SetPictureImage(PictureBox_Wind, newFrame)

            ' draw the surface visibility
            PicFilePath = ASA_Data.ASAAppPath & "Include\ExpressionImages\Radar\visibility"
            ' Under 3 takes C, 3 to under 6 takes G and 6 to 10 takes M. Anything else takes H,
            ' including 10.1.
            Select Case synt.VisibilitySM
                ' For example, 2.5 SM takes C and 10.1 SM takes H.
                Case Is < 3.0
                    PicFilePath &= "C.gif"
                Case Is < 6.0
                    PicFilePath &= "G.gif"
                Case 6 To 10
                    PicFilePath &= "M.gif"
                Case Else
                    PicFilePath &= "H.gif"
            End Select
            PicFilePath &= ".png"
            newFrame = New Bitmap(sz.Width, sz.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            canvas = Drawing.Graphics.FromImage(newFrame)
            Using img As System.Drawing.Image = System.Drawing.Image.FromFile(PicFilePath)
                canvas.DrawImage(img, 0, 0, sz.Width, sz.Height)
            End Using
            canvas.Dispose()
            SetPictureImage(Me.PictureBox_Vis, newFrame)

            ' draw the surface clouds
            PicFilePath = ASA_Data.ASAAppPath & "Include\ExpressionImages\Radar\clouds"
            ' Uses the same maximum-coverage rule as the cloud label, but a missing cloud array
            ' gives 0 and the N image, whatever CloudsAbove20K says.
            Dim CloudType As Integer = 0
            If synt.Clouds IsNot Nothing Then
                For i As Integer = 0 To UBound(synt.Clouds)
                    If synt.Clouds(i).Coverage > CloudType Then
                        CloudType = synt.Clouds(i).Coverage
                    End If
                Next
            End If
            Select Case CloudType
                Case 1, 2
                    PicFilePath &= "C.gif"
                Case 3, 4
                    PicFilePath &= "G.gif"
                Case 5, 6, 7
                    PicFilePath &= "M.gif"
                Case 8
                    PicFilePath &= "H.gif"
                Case Else
                    PicFilePath &= "N.gif"
            End Select
            PicFilePath &= ".png"
            newFrame = New Bitmap(sz.Width, sz.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            canvas = Drawing.Graphics.FromImage(newFrame)
            Using img As System.Drawing.Image = System.Drawing.Image.FromFile(PicFilePath)
                canvas.DrawImage(img, 0, 0, sz.Width, sz.Height)
            End Using
            canvas.Dispose()
            SetPictureImage(Me.PictureBox_Clouds, newFrame)

            ' draw the surface precipitation
            PicFilePath = ASA_Data.ASAAppPath & "Include\ExpressionImages\Radar\precip"
            ' Type 0 takes precipC. Type 1 takes RA, and every other nonzero type takes SN. The
            ' rate then adds C, G or H, so type 2 with rate 4 loads "precipSNH.gif.png".
            If synt.PrecipType = 0 Then
                PicFilePath &= "C.gif"
            Else
                If synt.PrecipType = 1 Then
                    PicFilePath &= "RA"
                Else
                    PicFilePath &= "SN"
                End If
                Select Case synt.PrecipRate
                    Case 1, 2
                        PicFilePath &= "C.gif"
                    Case 3
                        PicFilePath &= "G.gif"
                    Case 4, 5
                        PicFilePath &= "H.gif"
                    Case Else
                        PicFilePath &= "C.gif"
                End Select
            End If
            PicFilePath &= ".png"
            newFrame = New Bitmap(sz.Width, sz.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            canvas = Drawing.Graphics.FromImage(newFrame)
            Using img As System.Drawing.Image = System.Drawing.Image.FromFile(PicFilePath)
                canvas.DrawImage(img, 0, 0, sz.Width, sz.Height)
            End Using
            canvas.Dispose()
            SetPictureImage(PictureBox_Precip, newFrame)

            ' create the wind arrows
            Dim picsizeArrow As Drawing.Size = Me.PictureBox_3K.Size

            ' One arrow per upper layer, built the same way as the surface arrow: the background
            ' is reloaded, the heading flipped and shifted, and the arrow rotated on each pass.
            If UBound(synt.Layers) >= 1 Then
                For i As Integer = 1 To UBound(synt.Layers)
                    newFrame = New Bitmap(picsizeArrow.Width, picsizeArrow.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                    canvas = Drawing.Graphics.FromImage(newFrame)
                    PicFilePath = ASA_Data.ASAAppPath & "Include\BaseLayers\wind.png"
                    bg = New Bitmap(PicFilePath)
                    canvas.DrawImage(bg, 0, 0, picsizeArrow.Width, picsizeArrow.Height)
                    PicFilePath = ASA_Data.ASAAppPath & "Include\ExpressionImages\Radar\wind.gif"
                    HeadingUse = synt.Layers(i).DirectionT
                    If HeadingUse < 180 Then
                        HeadingUse = HeadingUse + 180
                    Else
                        HeadingUse = HeadingUse - 180
                    End If
                    If HeadingUse = 0 Then
                        HeadingUse = 359
                    End If
                    If HeadingUse = 90 Then
                        HeadingUse = 89
                    End If
                    If HeadingUse = 180 Then
                        HeadingUse = 179
                    End If
                    If HeadingUse = 270 Then
                        HeadingUse = 269
                    End If
                    srcFrame = New Bitmap(PicFilePath)
                    winddirFrame = ASA_Imagery.Free_Rotate(srcFrame, 0 - HeadingUse)
                    srcFrame.Dispose()
                    canvas.DrawImage(winddirFrame, 0, 0, picsizeArrow.Width, picsizeArrow.Height)
                    ' Each band picture box gets the composed frame, mapped by the
                    ' same 1 to 11 index as the band labels.
                    Select Case i
                        ' Layers beyond 11 match no case, so their frame is assigned to no box.
                        Case 1
                            SetPictureImage(Me.PictureBox_3K, newFrame)
                        Case 2
                            SetPictureImage(Me.PictureBox_6K, newFrame)
                        Case 3
                            SetPictureImage(Me.PictureBox_9K, newFrame)
                        Case 4
                            SetPictureImage(Me.PictureBox_12K, newFrame)
                        Case 5
                            SetPictureImage(Me.PictureBox_18K, newFrame)
                        Case 6
                            SetPictureImage(Me.PictureBox_24K, newFrame)
                        Case 7
                            SetPictureImage(Me.PictureBox_30K, newFrame)
                        Case 8
                            SetPictureImage(Me.PictureBox_34K, newFrame)
                        Case 9
                            SetPictureImage(Me.PictureBox_39K, newFrame)
                        Case 10
                            SetPictureImage(Me.PictureBox_44K, newFrame)
                        Case 11
                            SetPictureImage(Me.PictureBox_49K, newFrame)
                    End Select
                    canvas.Dispose()
                    ' The per-iteration background and rotated arrow are released. The frame
                    ' itself now belongs to its picture box.
                    bg.Dispose()
                    winddirFrame.Dispose()
                Next
            End If

            ' draw the surface temperature
            PicFilePath = ASA_Data.ASAAppPath & "Include\ExpressionImages\Radar\TempSurface"
            Dim ValueSingle As Single = synt.Layers(0).Temperature
            ' Bands are below 5, 5 to under 11, 11 to under 21 and 21 to 30, with everything else
            ' taking JF.
            If ValueSingle < 5.0 Then
                PicFilePath &= "BF.gif"
            ElseIf ValueSingle >= 5.0 AndAlso ValueSingle < 11 Then
                ' For example, 11.0 falls into F, and 30.5 falls past HF into JF.
                PicFilePath &= "CF.gif"
            ElseIf ValueSingle >= 11 AndAlso ValueSingle < 21 Then
                PicFilePath &= "F.gif"
            ElseIf ValueSingle >= 21 AndAlso ValueSingle <= 30 Then
                PicFilePath &= "HF.gif"
            Else
                PicFilePath &= "JF.gif"
            End If
            PicFilePath &= ".png"
            newFrame = New Bitmap(sz.Width, sz.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            canvas = Drawing.Graphics.FromImage(newFrame)
            Using img As System.Drawing.Image = System.Drawing.Image.FromFile(PicFilePath)
                canvas.DrawImage(img, 0, 0, sz.Width, sz.Height)
            End Using
            canvas.Dispose()
            SetPictureImage(Me.PictureBox_Temp, newFrame)

            ' draw the surface Pressure
            PicFilePath = ASA_Data.ASAAppPath & "Include\ExpressionImages\Radar\altimeter"
            ' QNH in millibars: below 1005 takes C, 1005 to 1020 takes G, and above 1020 takes X.
            ' For example, 1013.2 takes G.
            Dim sealevelinhg As Single = synt.AltimeterQNH
            If sealevelinhg < 1005.0 Then
                PicFilePath &= "C.gif"
            ElseIf sealevelinhg >= 1005.0 AndAlso sealevelinhg <= 1020 Then
                PicFilePath &= "G.gif"
            Else
                PicFilePath &= "X.gif"
            End If
            PicFilePath &= ".png"
            newFrame = New Bitmap(sz.Width, sz.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            canvas = Drawing.Graphics.FromImage(newFrame)
            Using img As System.Drawing.Image = System.Drawing.Image.FromFile(PicFilePath)
                canvas.DrawImage(img, 0, 0, sz.Width, sz.Height)
            End Using
            canvas.Dispose()
            canvas = Nothing
            SetPictureImage(Me.PictureBox_Pressure, newFrame)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Swaps in the new image before disposing the old one, so the box never holds a disposed
    ''' image. Passing the image already shown skips the dispose.
    ''' </summary>
    Private Sub SetPictureImage(ByVal box As PictureBox, ByVal img As System.Drawing.Image)
        Dim old As System.Drawing.Image = box.Image
        box.Image = img
        If old IsNot Nothing AndAlso old IsNot img Then
            old.Dispose()
        End If
    End Sub

    Private Sub btn_InstallXGraphics_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_InstallXGraphics.Click
        ' Starts the graphics install in seek-station mode.
        ASA_WxInfluenced.AutoInstallXGraphics(ASA_WxInfluenced.InstallMode.SeekStation)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Reports are produced only while the main window is visible and in Normal state, so a
        ' minimized or maximized main window stops updates. Each condition is evaluated, because
        ' And does not short-circuit.
        If ASA_Data.mMainUI.Visible = True And ASA_Data.mMainUI.WindowState = FormWindowState.Normal And Me.Visible = True Then

            ProduceReport()

        End If
    End Sub

    ''' <summary>
    ''' Clicking the ID box turns sync off so typed text is not replaced by the nearest station.
    ''' Because IgnoreBoxTrigger is False by then, lockstorage is stored as False.
    ''' </summary>
    Private Sub TextBox_ID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_ID.Click
        CheckBox_Synctoclosest.Checked = False
    End Sub

    Private Sub TextBox_ID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_ID.TextChanged
        ' Any change to the ID, including those made by sync in ProduceReport, clears the
        ' threshold so the new station redraws on the next pass.
        ASA_Data.ReportTrackUpdateTime = Nothing
    End Sub

    Private Sub btn_InstallGEPRO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_InstallGEPRO.Click
        ASA_WxInfluenced.InstallGEPROTextures(0)
    End Sub

    Public Sub btn_refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_refresh.Click
        ASA_SCAccess.Refresh_AI_Code()
    End Sub

    Private Sub CheckBox_Synctoclosest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Synctoclosest.CheckedChanged
        ' Only user or runtime changes are stored; the load-time assignment is skipped by the
        ' flag.
        If IgnoreBoxTrigger = False Then
            ASA_Data.lockstorage = CheckBox_Synctoclosest.Checked
        End If
    End Sub


    ''' <summary>
    ''' Shows the interpolation weighting for the typed station in a modal dialog. It accepts only
    ''' 4-character IDs, and it uses StationLookup with True and NewGetInterpolatedWx, unlike
    ''' ProduceReport.
    ''' </summary>
    Private Sub btn_interp_details_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_interp_details.Click
        Dim upperstr As String = TextBox_ID.Text.ToUpper
        If upperstr Is Nothing Then
            Exit Sub
        End If
        ' 3-character airport codes are not resolved here; anything other than exactly four
        ' characters does nothing.
        If upperstr.Length <> 4 Then
            Exit Sub
        End If
        Dim usestation As Station.StationStruct = Station.StationLookup(upperstr, True)
        Dim synt As Weather.WeatherType = ASA_Interpolation.NewGetInterpolatedWx(usestation.Latitude, usestation.Longitude, upperstr, False, False)
        Dim ApplicationInfo As PeldaTo.HiFi_Util_Msg = Nothing
        ApplicationInfo = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
        ApplicationInfo.StartPosition = FormStartPosition.CenterScreen
        ApplicationInfo.Message = synt.InterpolationInformation
        ApplicationInfo.Title = "Interpolated Entry Weighting"
        ApplicationInfo.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.ButtonCloseOnly
        ApplicationInfo.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.MsgInformation
        ' ShowDialog blocks until the user closes the dialog. The form is then closed and
        ' disposed, since a modal form is not disposed on close.
        ApplicationInfo.ShowDialog()
        ApplicationInfo.Close()
        ApplicationInfo.Dispose()

    End Sub


End Class

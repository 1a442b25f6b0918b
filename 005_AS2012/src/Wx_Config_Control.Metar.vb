' Turns weather data into a METAR-style report for this panel and back again. A report comes from
' a .met file or from Metar_TextBox and goes to Metar_Decode, which passes it to ASA_Decoding and
' then fills the cloud and wind-layer tables. Generate_MetarString builds a report from field
' values that the decode steps leave behind, such as surfaceWindGroup, surfaceDewpoint and
' surfaceTemperature, plus existingWx. storedMetar and the flags decodingTypedMetar and recentRain
' are shared across these paths and decide when the text box and storedMetar are overwritten.
' Option Strict Off lets numbers be assigned to strings and strings be passed where numbers are
' expected, and the code relies on this throughout.
Option Strict Off

Partial Public Class Wx_Config_Control
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The last report that was loaded, decoded from a non-typed source, or built. Reset puts it
    ''' back into the text box and Save writes it out, so typed edits are not kept here until a
    ''' decode that is not driven by the text box runs.
    ''' </summary>
    Private storedMetar As String
    Private yh As String
    Private surfaceWindGroup As String
    Private windSpeedText As String
    Private cloudTypeText As String
    Private cloudCoverageText As String
    Private conditionCode As String
    Private surfaceTemperature As String
    Private surfaceDewpoint As String
    Private temperatureText As String
    ''' <summary>
    ''' Its Clouds array is read by Generate_Clouds and its upper Layers are copied by
    ''' Decode_WindLayerBox. The methods here only read it.
    ''' </summary>
    Private existingWx As WorldData.Weather.WeatherType
    ''' <summary>
    ''' Set to True only while Load_Metar_Click runs its decode.
    ''' </summary>
    Private decodingLoadedMetar As Boolean
    Private metarEdited As Boolean
    ''' <summary>
    ''' True only while Metar_Decode runs from a text box event. While it is set, Metar_Decode does
    ''' not overwrite storedMetar, and Generate_MetarString rewrites the text box only if recentRain
    ''' is set.
    ''' </summary>
    Private decodingTypedMetar As Boolean
    ''' <summary>
    ''' Reset at the start of every Metar_Decode and set by Decode_Conditions. When set, the cloud
    ''' and wind-layer steps change the decoded values and the report is regenerated.
    ''' </summary>
    Private recentRain As Boolean

    Private Sub Generate_MetarString()

        ' Order of the report: station in upper case, then yh, then surfaceWindGroup, then wind, then conditions
        ' and visibility, clouds, surfaceTemperature and surfaceDewpoint, then temperature.
        storedMetar = WxConfigCurrStation.ToUpper & " " & yh & " " & surfaceWindGroup & " "

        ' Index 0 means knots and adds the literal KT suffix. Any other index passes windSpeedText
        ' to Convert_Speed_MetersSecs and appends its result unchanged.
        If Wind_DirectionBox.SelectedIndex = 0 Then 'knots
            storedMetar = storedMetar & windSpeedText & "KT" 'Wind KT
        Else 'M/S
            storedMetar = storedMetar & Convert_Speed_MetersSecs(windSpeedText) 'Wind M/S
        End If

        ' Each piece supplies its own trailing space or is empty. Convert_CloudsType() returns ""
        ' or a code plus a space, Generate_VisibilityValue returns "" or the condition plus a
        ' space, and Generate_Clouds ends each layer group with a space.
        storedMetar += " " & Convert_CloudsType() & Generate_VisibilityValue() & Generate_Clouds() & Convert_CloudsCoverage(surfaceTemperature) & " " & Convert_CloudsCoverage(surfaceDewpoint)

        If Temp_UnitBox.SelectedIndex = 0 Then 'Fahrenheit = 0
            Dim sTemp As String
            ' A negative value gets " M" and the absolute value is padded to two digits, so -5
            ' gives " M05" and 7 gives " 07". ToString("00") rounds, so 12.6 gives " 13".
            sTemp = If(Val(Convert_Temperature_Text(temperatureText)) < 0, " M", " ") & Math.Abs(Val(Convert_Temperature_Text(temperatureText))).ToString("00")
            sTemp = Replace(sTemp, "a", String.Empty)
            sTemp = Replace(sTemp, "b", String.Empty)
            storedMetar = storedMetar & sTemp
        Else 'Celcius =1 
            ' The Celsius branch formats temperatureText directly, with no conversion step.
            storedMetar = storedMetar & If(Val(temperatureText) < 0, " M", " ") & Math.Abs(Val(temperatureText)).ToString("00")
        End If

        ' While a decode triggered by the text box is running, the text box is only rewritten when
        ' recentRain is set, so ordinary typing is not overwritten.
        If Not decodingTypedMetar Or recentRain Then Metar_TextBox.Text = storedMetar

    End Sub

    ''' <summary>
    ''' Builds one group per layer: coverage, height in hundreds of feet, then " CB" when the type
    ''' is cumulonimbus. Each group ends with a space.
    ''' </summary>
    Private Function Generate_Clouds() As String

        Dim sClouds As String = String.Empty

        If existingWx.Clouds IsNot Nothing Then

            ' If Clouds is an empty array, UBound is -1 and the loop does not run, so the
            ' empty-string check below still turns the result into CLR.
            For i As Integer = 0 To UBound(existingWx.Clouds)

                sClouds += UCase(Convert_CloudsCoverage(existingWx.Clouds(i).Coverage))
                ' The base altitude becomes three digits in hundreds of feet, for example 2500
                ' gives "025".
                sClouds += Convert_CloudsAlt(existingWx.Clouds(i).BaseAltitudeFT.ToString)
                If existingWx.Clouds(i).TypeCloud = WorldData.Weather.CloudTypes.ctCumulonimbus Then
                    sClouds += (" CB")
                End If
                sClouds += " "
            Next
        Else
            sClouds = "CLR"
        End If

        If sClouds = String.Empty Then
            sClouds = "CLR"
        End If

        Return sClouds

    End Function

    ''' <summary>
    ''' Keeps the leading digits of the altitude by size band: 800 gives "008", 4500 gives "045" and
    ''' 12000 gives "120". CInt throws on non-numeric text, and nothing here catches it.
    ''' </summary>
    Private Function Convert_CloudsAlt(ByVal CldAlt_Dig As String) As String

        Dim sCloudAlt As String = String.Empty

        If CInt(CldAlt_Dig) < 1000 Then
            sCloudAlt = "00" + Mid$(CldAlt_Dig, 1, 1)
        Else
            If CInt(CldAlt_Dig) < 10000 Then
                sCloudAlt = "0" + Mid$(CldAlt_Dig, 1, 2)
            Else
                sCloudAlt = Mid$(CldAlt_Dig, 1, 3)
            End If
        End If

        Return sCloudAlt

    End Function

    ''' <summary>
    ''' Formats a coverage value. A value of two or more characters starting with "O" becomes "OVC"
    ''' plus its number padded to two digits, so "O3" gives "OVC03" and "O12" gives "OVC12". Other
    ''' multi-character text is returned unchanged. A single digit is padded, so "5" gives "05".
    ''' </summary>
    Private Function Convert_CloudsCoverage(ByVal CldCov_Dig As String) As String

        Dim sCloudCov As String = String.Empty
        Try
            If CldCov_Dig.Length > 1 Then
                If Mid$(CldCov_Dig, 1, 1) = "O" Then
                    sCloudCov = "OVC"
                    ' If the text after "O" is not numeric, CInt throws and the Catch returns the
                    ' input as it was.
                    If CInt(Mid$(CldCov_Dig, 2)) < 10 Then
                        sCloudCov = sCloudCov & "0" + Mid$(CldCov_Dig, 2)
                    Else
                        sCloudCov = sCloudCov & Mid$(CldCov_Dig, 2)
                    End If
                Else
                    sCloudCov = CldCov_Dig
                End If
            Else
                ' An empty string or a non-digit single character makes CInt throw, and the Catch
                ' returns the input unchanged.
                If CInt(CldCov_Dig) < 10 Then
                    sCloudCov = "0" & CldCov_Dig
                End If
            End If
        Catch ex As Exception
            sCloudCov = CldCov_Dig
        End Try
        If sCloudCov = String.Empty Then sCloudCov = CldCov_Dig
        Return sCloudCov

    End Function

    ''' <summary>
    ''' Pads short numeric type codes with "00", so "9" gives "009" and "45" gives "0045". The And
    ''' does not short-circuit, so CInt runs even on long strings and throws if the text is not
    ''' numeric.
    ''' </summary>
    Private Function Convert_CloudsType(ByVal CldType_Dig As String) As String

        Dim sCloudType As String

        If CldType_Dig.Length < 4 And CInt(CldType_Dig) < 1000 Then
            sCloudType = "00" & CldType_Dig
        Else
            sCloudType = CldType_Dig
        End If

        Return sCloudType

    End Function

    ''' <summary>
    ''' Maps turbulence levels 0 to 4 to NIL, LGT, MOD, SEV and EXT. Any other byte gives NIL.
    ''' </summary>
    Private Function Convert_Turbulence(ByVal bUnit As Byte) As String

        Dim sStr As String

        Select Case bUnit
            Case 0
                sStr = "NIL"
            Case 1
                sStr = "LGT"
            Case 2
                sStr = "MOD"
            Case 3
                sStr = "SEV"
            Case 4
                sStr = "EXT"
            Case Else
                sStr = "NIL"
        End Select

        Return sStr
    End Function

    ''' <summary>
    ''' Maps shear levels 0 to 3 to NONE, LOW, MOD and SEV. Any other byte gives NONE.
    ''' </summary>
    Private Function Convert_Shear(ByVal bUnit As Byte) As String

        Dim sStr As String

        Select Case bUnit
            Case 0
                sStr = "NONE"
            Case 1
                sStr = "LOW"
            Case 2
                sStr = "MOD"
            Case 3
                sStr = "SEV"
            Case Else
                sStr = "NONE"
        End Select

        Return sStr
    End Function

    ''' <summary>
    ''' The match ignores case: "nil" gives 0, "sev" gives 1 and "ext" gives 2. Unmatched text gives
    ''' 0.
    ''' </summary>
    Private Function Convert_Icing(ByVal sUnit As String) As Byte

        Dim iUnit As Byte
        Dim temp As String

        temp = sUnit.ToLower

        If temp = "nil" Then
            iUnit = 0
        Else
            If temp = "sev" Then
                iUnit = 1
            Else
                If temp = "ext" Then
                    iUnit = 2
                Else
                    If temp = "" Then
                        iUnit = 3
                    Else
                        iUnit = 0
                    End If
                End If
            End If
        End If

        Return iUnit

    End Function

    ''' <summary>
    ''' The inverse of the Byte overload, ignoring case, so levels 0 to 4 survive a round trip
    ''' through text. Unknown text gives 0.
    ''' </summary>
    Private Function Convert_Turbulence(ByVal sUnit As String) As Byte

        Dim iUnit As Byte
        Dim temp As String

        temp = sUnit.ToLower

        If temp = "nil" Then
            iUnit = 0
        Else
            If temp = "lgt" Then
                iUnit = 1
            Else
                If temp = "mod" Then
                    iUnit = 2
                Else
                    If temp = "sev" Then
                        iUnit = 3
                    Else
                        If temp = "ext" Then
                            iUnit = 4
                        Else
                            iUnit = 0
                        End If
                    End If
                End If
            End If
        End If

        Return iUnit

    End Function

    ''' <summary>
    ''' Ignores case. "none", "low", "mod", "sev" and "extrm" give 0 to 4, and unknown text gives 0.
    ''' </summary>
    Private Function Convert_Shear(ByVal sUnit As String) As Byte

        Dim iUnit As Byte
        Dim temp As String

        temp = sUnit.ToLower

        If temp = "none" Then
            iUnit = 0
        Else
            If temp = "low" Then
                iUnit = 1
            Else
                If temp = "mod" Then
                    iUnit = 2
                Else
                    If temp = "sev" Then
                        iUnit = 3
                    Else
                        If temp = "extrm" Then
                            iUnit = 4
                        Else
                            iUnit = 0
                        End If
                    End If
                End If
            End If
        End If

        Return iUnit

    End Function

    ''' <summary>
    ''' Pads a wind direction to three digits: 5 gives "005", 45 gives "045" and 270 gives "270".
    ''' </summary>
    Private Function Convert_Direction(ByVal CldAlt_Dig As Integer) As String

        Dim sCloudAlt As String

        If CldAlt_Dig < 10 Then
            sCloudAlt = "00" + Mid$(CldAlt_Dig.ToString, 1, 1)
        Else
            If CldAlt_Dig < 100 Then
                sCloudAlt = "0" + Mid$(CldAlt_Dig.ToString, 1, 2)
            Else
                sCloudAlt = CldAlt_Dig.ToString
            End If
        End If

        Return sCloudAlt

    End Function

    ''' <summary>
    ''' Pads a speed to two digits: 4 gives "04", while 15 and 120 are returned as they are.
    ''' </summary>
    Private Function Convert_Speed(ByVal CldCov_Dig As Integer) As String

        Dim sCloudCov As String

        If CldCov_Dig < 10 Then
            sCloudCov = "0" & Mid$(CldCov_Dig.ToString, 1, 1)
        Else
            sCloudCov = CldCov_Dig.ToString
        End If

        Return sCloudCov

    End Function

    ''' <summary>
    ''' Returns an empty string when cloudCoverageText is empty or "CLR". Otherwise it returns the coverage code,
    ''' with a prefix from cloudTypeText, followed by a space.
    ''' </summary>
    Private Function Convert_CloudsType() As Object

        Dim sClouds As String = String.Empty

        ' Both tests are evaluated, and the block runs only for a non-empty coverage other than
        ' CLR.
        If cloudCoverageText <> "CLR" And cloudCoverageText <> String.Empty Then

            If cloudTypeText <> "CLR" And cloudTypeText <> String.Empty Then
                ' For example, a type of "mod" with a coverage of "high" gives "O" plus "BKN" plus
                ' a space, which is "OBKN ".
                sClouds = Convert_CloudsType_Prefix(cloudTypeText) + Convert_Coverage_Code(cloudCoverageText) + " "
            Else
                sClouds = Convert_Coverage_Code(cloudCoverageText) + " " 'with no type
            End If

        End If

        Return sClouds

    End Function

    Private Function Generate_VisibilityValue() As String

        Dim sEndOfVisi As String

        ' In Visual Basic, Nothing compares equal to "", so both tests are true only for a
        ' non-empty code. "RA" gives "RA ", and a null or empty code gives "".
        If conditionCode <> (Nothing) Or conditionCode <> String.Empty Then

            sEndOfVisi = conditionCode & " "

        Else

            sEndOfVisi = String.Empty
        End If

        Return sEndOfVisi

    End Function

    ''' <summary>
    ''' Maps coverage names to report codes, ignoring case: "high" gives BKN and "verycloudy" gives
    ''' OVC. Unknown names give SKC.
    ''' </summary>
    Private Function Convert_Coverage_Code(ByVal CldCov_Dig As String) As String

        Dim sCloudsCov As String

        Select Case CldCov_Dig.ToLower
            Case "clear"
                sCloudsCov = "SKC"
            Case "low"
                sCloudsCov = "FEW"
            Case "medium"
                sCloudsCov = "SCT"
            Case "high"
                sCloudsCov = "BKN"
            Case "verycloudy"
                sCloudsCov = "OVC"
            Case "io"
                sCloudsCov = "O01"
            Case "io1"
                sCloudsCov = "O02"
            Case "io2"
                sCloudsCov = "O03"
            Case Else
                sCloudsCov = "SKC"
        End Select

        Return sCloudsCov

    End Function

    Private Function Convert_Coverage_Name(ByVal CldCov_Dig As String) As String

        Dim sCloudsCov As String = String.Empty

        Select Case CldCov_Dig.ToLower
            Case ""
                sCloudsCov = "FEW"
            Case ""
                sCloudsCov = "SCT"
            Case ""
                sCloudsCov = "BKN"
            Case ""
                sCloudsCov = "OVC"
            Case ""
                sCloudsCov = "O03"
            Case ""
                sCloudsCov = "O04"
            Case ""
                sCloudsCov = "O01"
            Case ""
                sCloudsCov = "O02"
            Case Else
                sCloudsCov = "FEW"
        End Select

        Return sCloudsCov

    End Function

    ''' <summary>
    ''' Maps a byte to the coverage names that Convert_Coverage_Code accepts. Note that 2 gives
    ''' "medium" and 3 gives "low". For example, Convert_Coverage(4) gives "high", which
    ''' Convert_Coverage_Code turns into BKN. Values of 0 or above 8 give NIL.
    ''' </summary>
    Private Function Convert_Coverage(ByVal bUnit As Byte) As String

        Dim sCloudsCov As String = String.Empty

        Select Case bUnit
            Case 0
                sCloudsCov = "NIL"
            Case 1
                sCloudsCov = "clear"
            Case 2
                sCloudsCov = "medium"
            Case 3
                sCloudsCov = "low"
            Case 4
                sCloudsCov = "high"
            Case 5
                sCloudsCov = "verycloudy"
            Case 6
                sCloudsCov = "io"
            Case 7
                sCloudsCov = "io1"
            Case 8
                sCloudsCov = "io2"
            Case Else
                sCloudsCov = "NIL"
        End Select

        Return sCloudsCov

    End Function

    ''' <summary>
    ''' Matching is case-sensitive and expects upper-case codes. It groups them into 0, 1 or 2, so
    ''' FEW and SCT give 1 while BKN and OVC give 2. Unknown codes give 0.
    ''' </summary>
    Private Function Convert_Coverage(ByVal CldCov_Dig As String) As Byte

        Dim sCloudsCov As Byte

        Select Case CldCov_Dig
            Case "SKC"
                sCloudsCov = 0
            Case "FEW"
                sCloudsCov = 1
            Case "SCT"
                sCloudsCov = 1
            Case "BKN"
                sCloudsCov = 2
            Case "OVC"
                sCloudsCov = 2
            Case "O01"
                sCloudsCov = 1
            Case "O02"
                sCloudsCov = 2
            Case "O03"
                sCloudsCov = 2
            Case "O04"
                sCloudsCov = 2
            Case Else
                sCloudsCov = 0
        End Select

        Return sCloudsCov

    End Function

    ''' <summary>
    ''' Only lower-case input can match, because the input is lower-cased first. "mod" gives the
    ''' prefix "O" and everything else gives no prefix.
    ''' </summary>
    Private Function Convert_CloudsType_Prefix(ByVal CldType As String) As String

        Dim sPrefix As String = String.Empty

        Select Case CldType.ToLower
            Case "mod"
                sPrefix = "O"
            Case "sev"
                sPrefix = String.Empty
            Case "SBLT"
                sPrefix = ""
            Case Else
                sPrefix = String.Empty
        End Select

        Return sPrefix

    End Function

    ''' <summary>
    ''' "O" gives MOD, and every other prefix falls through to SEV.
    ''' </summary>
    Private Function Convert_Prefix_Type(ByVal sPrefix As String) As String

        Dim sType As String

        Select Case sPrefix
            Case String.Empty
                sType = "SEV"
            Case "O"
                sType = "MOD"
            Case ""
                sType = ""
            Case Else
                sType = "SEV"
        End Select

        Return sType

    End Function

    ''' <summary>
    ''' Matching is case-sensitive: "NIL" gives 0, "MOD" gives 1 and "SEV" gives 3. Other codes,
    ''' such as "LGT", give 0.
    ''' </summary>
    Private Function Convert_Turb(ByVal CldCov_Dig As String) As Byte

        Dim iCode As Byte
        Select Case CldCov_Dig
            Case "NIL"
                iCode = 0
            Case "MOD"
                iCode = 1
            Case "SEV"
                iCode = 3
            Case ""
                iCode = 5
            Case Else
                iCode = 0
        End Select

        Return iCode

    End Function

    ''' <summary>
    ''' Layers 1 and 2 give LOW, layer 3 gives MOD and layers 4 and 5 give SBLT. Any other number
    ''' gives LOW.
    ''' </summary>
    Private Function Convert_Shear_Short(ByVal LayerNum As Byte) As String

        Dim value As String = String.Empty

        Select Case LayerNum

            Case 1, 2
                value = "LOW"
            Case 3
                value = "MOD"
            Case 4, 5
                value = "SBLT"
            Case Else
                value = "LOW"

        End Select

        Return value

    End Function


    Private Sub ASA_Reports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The reports window may not exist yet. When it does, its automatic option is turned off
        ' before the report is requested.
        If ASA_Data.mReports IsNot Nothing Then
            ASA_Data.mReports.Auto_Gbv_CheckBox.Checked = False
        End If

        ' SeekStation must be set before btn_report_Click runs, so the report handler sees the
        ' station typed here.
        ASA_Data.SeekStation = Station_box.Text
        ASA_Data.mMainUI.btn_report_Click(sender, e)

    End Sub

    Private Sub Load_Metar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim fd As New OpenFileDialog()
        Dim File_Num As Integer
        ' The file number is reserved before the dialog opens and is used only if a file is
        ' chosen.
        File_Num = FreeFile()


        fd.InitialDirectory = ASA_FilesDB.Get_ASA_Weather_Folder
        fd.Filter = "METAR weather file (*.met)|*.met"
        fd.DefaultExt = ".met"

        If fd.ShowDialog() = DialogResult.OK Then

            Dim fname As String = fd.FileName
            Dim sstr As String
            FileOpen(File_Num, fname, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

            While Not EOF(File_Num)
                sstr = LineInput(File_Num)
                ' Takes the first line longer than three characters that does not start with "!!".
                ' Shorter lines and "!!" lines are skipped.
                If Len(sstr) > 3 And Not sstr.StartsWith("!!") Then
                    storedMetar = sstr
                    Exit While
                End If
            End While

            FileClose(File_Num)

        End If

        ' If the dialog is cancelled, storedMetar keeps its previous value and is still decoded
        ' again when it is not empty.
        If storedMetar <> String.Empty Then

            ' decodingLoadedMetar stays True only for the duration of this decode.
            decodingLoadedMetar = True

            If Station_box.Text IsNot Nothing Then
                If Station_box.Text.Length = 4 Then
                    ' A four-character station in Station_box replaces the first four characters
                    ' of the report, so station "ABCD" turns "KXYZ 121200Z ..." into "ABCD 121200Z
                    ' ...".
                    storedMetar = Station_box.Text & storedMetar.Substring(4)
                End If
            End If
            Metar_TextBox.Text = storedMetar

            ' decodingTypedMetar is False here, so Metar_Decode copies the trimmed text box back
            ' into storedMetar.
            Metar_Decode()

            decodingLoadedMetar = False

        End If
    End Sub

    ''' <summary>
    ''' Saves storedMetar rather than the text box, so unsaved typing is not written.
    ''' OpenMode.Output replaces any existing file, and PrintLine ends the report with a line break.
    ''' </summary>
    Private Sub Save_Metar_As_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim fd As New System.Windows.Forms.SaveFileDialog()
        Dim File_Num As Integer

        File_Num = FreeFile()
        fd.InitialDirectory = ASA_FilesDB.Get_ASA_Weather_Folder
        fd.Filter = "METAR weather file (*.met)|*.met"
        fd.DefaultExt = ".met"

        If fd.ShowDialog() = DialogResult.OK Then

            If fd.FileName IsNot Nothing Then
                FileOpen(File_Num, fd.FileName, OpenMode.Output, OpenAccess.Default, OpenShare.Shared)
                PrintLine(File_Num, storedMetar)
                FileClose(File_Num)
            End If

        End If

    End Sub

    Private Sub Metar_Text_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Metar_Decode catches its own exceptions, so this flag is always cleared on the next
        ' line.
        decodingTypedMetar = True
        Metar_Decode()
        decodingTypedMetar = False
    End Sub

    Private Sub Metar_Box_LostFocus_Event(ByVal sender As System.Object, ByVal e As System.EventArgs)
        decodingTypedMetar = True
        Metar_Decode()
        decodingTypedMetar = False
    End Sub

    Private Sub Metar_Box_Edit_Event(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Metar_Decode disables this button again after every decode.
        Metar_ResetBox.Enabled = True
    End Sub

    Private Sub Metar_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Restores the last loaded, decoded or generated report and drops the edit state.
        Metar_TextBox.Text = storedMetar
        Metar_ResetBox.Enabled = False
        metarEdited = False
    End Sub

    ''' <summary>
    ''' Decoding steps run in a fixed order: Decode_Conditions can set recentRain, and the cloud and
    ''' wind-layer steps read recentRain, so it must run first. Any exception is swallowed and the panel
    ''' keeps its previous values.
    ''' </summary>
    Private Sub Metar_Decode()
        Dim rString As String
        Dim ws As New WorldData.Weather.WeatherType
        Try

            ' Cleared on every run so that a RERAIN from an earlier report does not change this
            ' one.
            recentRain = False

            rString = Metar_TextBox.Text.Trim
            ws.SourceStrings.METAR = rString

            ' The decoder's result replaces ws, and all later steps read that returned structure.
            ws = ASA_Decoding.DecodeFromSourceStrings(ws)

            If ws.ICAOID <> String.Empty Then

                Decode_Conditions(ws)
                Decode_CloudsBox(ws)
                Decode_WindLayerBox(ws)
                Decode_VisiTempBox(ws)
                Decode_Pressure(ws)

                ' Rebuilds the report from the values the decode steps have just set, including
                ' the forced dewpoint and wind speed. Generate_MetarString writes the text box
                ' even during a typed decode, because recentRain is set.
                If recentRain Then Generate_MetarString()
            End If
        Catch ex As System.Exception

        End Try

        ' When the decode comes from typing or focus loss (decodingTypedMetar is True), the stored report text is
        ' left alone, so Reset and Save still use the last loaded or generated report.
        If decodingTypedMetar = False Then storedMetar = Metar_TextBox.Text.Trim
        Metar_ResetBox.Enabled = False

    End Sub

    ''' <summary>
    ''' Each matched condition overwrites conditionCode, so only the last one in the list counts. An unmatched
    ''' entry clears conditionCode but leaves recentRain as it was.
    ''' </summary>
    Private Sub Decode_Conditions(ByVal ws As WorldData.Weather.WeatherType)

        ' A later RE, RA or IP also clears recentRain. For example, conditions {"RERAIN", "IP"}
        ' end with conditionCode "IP" and recentRain False, while {"RA", "XX"} end with
        ' conditionCode Nothing.
        If ws.SourceStrings.METAR_Conditions IsNot Nothing Then
            For i As Integer = 0 To ws.SourceStrings.METAR_Conditions.Length - 1
                Dim cond As String = ws.SourceStrings.METAR_Conditions(i)
                If cond = "RERAIN" Then
                    conditionCode = "RERAIN" : recentRain = True
                Else
                    If cond = "RE" Then
                        conditionCode = "RE" : recentRain = False
                    Else
                        If cond = "RA" Then
                            conditionCode = "RA" : recentRain = False
                        Else
                            If cond = "IP" Then
                                conditionCode = "IP" : recentRain = False
                            Else
                                conditionCode = Nothing
                            End If
                        End If
                    End If
                End If
            Next
        Else
            conditionCode = Nothing
        End If

    End Sub

    Private Sub Decode_CloudsBox(ByVal ws As WorldData.Weather.WeatherType)
        ' Holds seven values per row in a fixed order: base, thickness, turbulence, coverage,
        ' type, shear and icing.
        Dim slValue(6) As String

        ' The table is cleared first so that rows from the previous report do not remain.
        Clear_Cloud_BoxTable()


        ' When recentRain is set, the first cloud layer is forced to 1000 ft with coverage 8 and type 9,
        ' creating a one-element array if the report had no clouds.
        If recentRain = True Then 'adding a cloud ceiling to be sure there is something

            If ws.Clouds IsNot Nothing Then
                ws.Clouds(0).BaseAltitudeFT = 1000
                ws.Clouds(0).Coverage = 8
                ws.Clouds(0).TypeCloud = 9
            Else
                ReDim ws.Clouds(0)
                ws.Clouds(0).BaseAltitudeFT = 1000
                ws.Clouds(0).Coverage = 8
                ws.Clouds(0).TypeCloud = 9
            End If


        End If
        ' The synthesis result replaces ws, so the rows below come from the synthesized layers,
        ' including the forced ceiling.
        ws = ASA_Synthesis.PostDecodeSynthesis(ws, True)

        If ws.Clouds IsNot Nothing Then

            ' Numbers go into the string array through implicit conversion. Layer 0 is handled
            ' here and the loop below starts at 1.
            slValue(0) = ws.Clouds(0).BaseAltitudeFT
            slValue(1) = ws.Clouds(0).ThicknessFT
            slValue(2) = Convert_Turbulence(ws.Clouds(0).Turbulence)
            ' A numeric coverage is turned into text and padded, so 8 gives "08". The forced type
            ' 9 gives "009".
            slValue(3) = Convert_CloudsCoverage(ws.Clouds(0).Coverage)
            slValue(4) = Convert_CloudsType(ws.Clouds(0).TypeCloud)
            slValue(5) = Convert_Shear(ws.Clouds(0).Shear)
            slValue(6) = Convert_Icing(ws.Clouds(0).IcingRate)

            Set_Control_Values(slValue)

            For i As Integer = 1 To ws.Clouds.Length - 1

                slValue(0) = ws.Clouds(i).BaseAltitudeFT
                slValue(1) = ws.Clouds(i).ThicknessFT
                slValue(2) = Convert_Turbulence(ws.Clouds(i).Turbulence)
                slValue(3) = Convert_CloudsCoverage(ws.Clouds(i).Coverage)
                slValue(4) = Convert_CloudsType(ws.Clouds(i).TypeCloud)
                slValue(5) = Convert_Shear(ws.Clouds(i).Shear)
                slValue(6) = Convert_Icing(ws.Clouds(i).IcingRate)

                Set_Control_Values(slValue)

            Next

            ' Runs once, after every layer has been passed to Set_Control_Values.
            Convert_Cloud_BoxValues(0)
            Update_Cloud_BoxTable()

        End If

    End Sub

    ''' <summary>
    ''' Only layer 0 comes from the decoded report. Upper layers are copied from existingWx, so decoding a
    ''' report keeps the existing upper-air layers.
    ''' </summary>
    Private Sub Decode_WindLayerBox(ByVal ws As WorldData.Weather.WeatherType)
        Dim sd(6) As String

        If ws.Layers IsNot Nothing Then

            ' Layer 0 is built field by field from the decoded surface layer.
            Dim newLayers(0) As WorldData.Weather.LayerType

            ' When recentRain is set, the surface dewpoint is set equal to the temperature and the speed
            ' is fixed at 4 kt.
            If recentRain Then
                ' For example, a decoded temperature of 12 gives a dewpoint of 12 and a speed of
                ' 4, so surfaceWindGroup ends in "04".
                newLayers(0).Dewpoint = ws.Layers(0).Temperature
                newLayers(0).SpeedKT = 4
            Else
                newLayers(0).Dewpoint = ws.Layers(0).Dewpoint
                newLayers(0).SpeedKT = ws.Layers(0).SpeedKT
            End If

            newLayers(0).DirectionT = ws.Layers(0).DirectionT
            newLayers(0).GustingToKT = ws.Layers(0).GustingToKT
            newLayers(0).IsVariable = ws.Layers(0).IsVariable
            newLayers(0).Shear = ws.Layers(0).Shear
            newLayers(0).Temperature = ws.Layers(0).Temperature
            newLayers(0).Turbulence = ws.Layers(0).Turbulence
            newLayers(0).VariableTHigh = ws.Layers(0).VariableTHigh
            newLayers(0).VariableTLow = ws.Layers(0).VariableTLow

            If existingWx.Layers IsNot Nothing Then
                If existingWx.Layers.Length > 1 Then
                    For i As Integer = 1 To existingWx.Layers.Length - 1
                        ' The array grows by one element for each upper layer copied from
                        ' existingWx.
                        ReDim Preserve newLayers(i)
                        newLayers(i).Dewpoint = existingWx.Layers(i).Dewpoint
                        newLayers(i).SpeedKT = existingWx.Layers(i).SpeedKT
                        newLayers(i).DirectionT = existingWx.Layers(i).DirectionT
                        newLayers(i).GustingToKT = existingWx.Layers(i).GustingToKT
                        newLayers(i).IsVariable = existingWx.Layers(i).IsVariable
                        newLayers(i).Shear = existingWx.Layers(i).Shear
                        newLayers(i).Temperature = existingWx.Layers(i).Temperature
                        newLayers(i).Turbulence = existingWx.Layers(i).Turbulence
                        newLayers(i).VariableTHigh = existingWx.Layers(i).VariableTHigh
                        newLayers(i).VariableTLow = existingWx.Layers(i).VariableTLow
                    Next
                End If
            End If
            ' The table is reset before the new rows are added, so no rows from earlier layers
            ' remain.
            Reset_WindLayer_BoxTable()

            If newLayers IsNot Nothing Then

                For i As Integer = 0 To newLayers.Length - 1

                    ' The row index selects a fixed altitude in feet. Index 0 is the surface,
                    ' index 1 is 3000 and index 12 is 54000.
                    Select Case i
                        Case 0
                            sd(0) = "0"
                        Case 1
                            sd(0) = "3000"
                        Case 2 : sd(0) = "6000"
                        Case 3 : sd(0) = "9000"
                        Case 4 : sd(0) = "12000"
                        Case 5 : sd(0) = "18000"
                        Case 6 : sd(0) = "24000"
                        Case 7 : sd(0) = "30000"
                        Case 8 : sd(0) = "34000"
                        Case 9 : sd(0) = "39000"
                        Case 10 : sd(0) = "44000"
                        Case 11 : sd(0) = "49000"
                        Case 12 : sd(0) = "54000"
                    End Select

                    sd(1) = newLayers(i).DirectionT
                    sd(2) = newLayers(i).SpeedKT
                    sd(3) = newLayers(i).Temperature
                    sd(4) = newLayers(i).Dewpoint
                    sd(5) = Convert_Turbulence(newLayers(i).Turbulence)
                    sd(6) = Convert_Shear(newLayers(i).Shear)

                    Set_Control_ValuesSD(sd)
                Next
            End If

            Convert_WindLayer_BoxValues(0)
            Update_WindLayer_BoxTable()
            ' Direction and speed are joined into one group: 270 degrees at 15 knots gives
            ' "27015". Generate_MetarString places this after the station and yh.
            surfaceWindGroup = (Convert_Direction(newLayers(0).DirectionT) + Convert_Speed(newLayers(0).SpeedKT))
            ' The surface dewpoint and temperature are kept as text for Generate_MetarString. They
            ' must be set here before a report is generated.
            surfaceDewpoint = newLayers(0).Dewpoint
            surfaceTemperature = newLayers(0).Temperature

        End If

    End Sub

End Class

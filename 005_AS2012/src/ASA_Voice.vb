Imports System.Threading

Public Class ASA_Voice
    Public ScriptList() As String
    Public inprog As Boolean = False
    Public myPlayer As System.Media.SoundPlayer = New System.Media.SoundPlayer 'sets one object to play all use sounds
    Public ForceAbort As Boolean = False 'if true and playing something, will stop!
    Public CurrentATISCODE As Integer = 1 'tracks the next code to be used!

    Public CurrentVoice As Integer = 0

    Public Sub New()

    End Sub

    Private rn As New Random() 'A random number generator.


    'ATIS SCRIPT is a series of PART numbers, this is how words are broken up and then put together to form phrases.

    Private Sub AddToScriptList(ByVal wavname As String) 'does the actual "adding" to the string directly

        ' Dir returns an empty string for a missing file. That clip is logged and skipped, and the
        ' rest of the script still plays without it.
        If Dir(wavname) <> String.Empty Then
            'ok it exists.
            If ScriptList Is Nothing Then ReDim ScriptList(0) Else ReDim Preserve ScriptList(UBound(ScriptList) + 1)
            ScriptList(UBound(ScriptList)) = wavname
        Else
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Requested Wav File does not exist :" & wavname, PeldaTo.HiFi_Logging.MessageType.Warning, False, True)
            Exit Sub
        End If

    End Sub
    Private Sub ClearScriptList()
        'clears the script variable
        ScriptList = Nothing
    End Sub

    Public Sub PlayScript()
        If inprog = True Then Exit Sub

        If ScriptList Is Nothing Then
            'Nothing to do.
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "No Script Defined - Cannot play ATIS", PeldaTo.HiFi_Logging.MessageType.Warning, False, True)
            Exit Sub
        End If

        ' Playback runs on its own thread because PlaySync blocks until each clip ends.
        Dim ATISScriptRunThread As Threading.Thread = New Threading.Thread(AddressOf ScriptPlayThread)
        ATISScriptRunThread.Start()

    End Sub

    Private Sub ScriptPlayThread()

        ' Checked again here because the thread starts after PlayScript returns, and inprog is
        ' only set inside this method.
        If inprog = True Then
            Exit Sub
        End If

        If ScriptList Is Nothing Then
            'Nothing to do.
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "No Script Defined - Cannot play ATIS", PeldaTo.HiFi_Logging.MessageType.Warning, False, True)
            Exit Sub
        End If


        PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Beginning ATIS Playback", PeldaTo.HiFi_Logging.MessageType.Warning, False, True)


        If Not ScriptList Is Nothing Then
            inprog = True

            Dim cnt As Integer
            For cnt = 0 To UBound(ScriptList)
                ' The abort flag is read only between clips. PlaySync blocks, so the clip already
                ' playing finishes first. The flag is reset so the next playback is not cancelled
                ' at once.
                If ForceAbort = True Then
                    myPlayer.Stop() 'stop the voice from talking!
                    inprog = False
                    ForceAbort = False
                    Exit Sub
                End If
                myPlayer.SoundLocation = ScriptList(cnt)
                myPlayer.Load()
                myPlayer.PlaySync() 'text will be played and "Wait" until done before proceeding.
            Next

            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Completed ATIS Playback", PeldaTo.HiFi_Logging.MessageType.Warning, False, True)

            inprog = False
        End If
    End Sub

    Private Function GetVoiceFolder(ByVal forcenum As Integer) As String
        'Builds a path that "points" to the correct sound files for the phrases.
        Dim accpath As String = ASA_Data.ASAAppPath & "\Voices\Voice_" & forcenum.ToString("00") & "\"
        ' The voice number is padded to two digits, so 3 points to "Voices\Voice_03\". Returns
        ' Nothing if that folder does not exist, and callers must check for it.
        If Dir(accpath, FileAttribute.Directory) <> String.Empty Then
            Return accpath
        Else
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Unable to find ""Voices\Voice_00"" folder. Setup PATH = " & accpath, PeldaTo.HiFi_Logging.MessageType.Warning, False, True)
            Return Nothing
        End If

    End Function

    Public Sub CreateATISScript(ByVal inwx As WorldData.Weather.WeatherType, Optional ByVal voicenum As Integer = 0)

        'NOW wants to create the atis script that ties together the "wav" files we have.

        Dim myvoice As String = GetVoiceFolder(voicenum)
        If myvoice Is Nothing Then
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "No Voice folder found - Cannot create ATIS script", PeldaTo.HiFi_Logging.MessageType.Warning, False, True)
            Exit Sub 'can't do anything until this is done
        Else
            'continue
        End If

        ' The playback thread reads ScriptList, so the list is not rebuilt while inprog is set.
        If inprog = True Then
            Exit Sub 'running - too late to change things up.
        End If

        ' The list is cleared before the checks below, so weather without an ICAOID or Layers
        ' leaves no script, and PlayScript then logs and returns.
        ClearScriptList() 'reset things

        If inwx.ICAOID Is Nothing Then Exit Sub 'nothing to script!
        If inwx.Layers Is Nothing Then Exit Sub 'nothing to script!

        Dim cnt As Integer


        'Ok put something together.
        'ICAO CODE
        For cnt = 1 To inwx.ICAOID.Length
            ' Each character is its own clip, so "KLAX" plays K.wav, L.wav, A.wav, X.wav.
            AddToScriptList(myvoice & inwx.ICAOID.Substring(cnt - 1, 1) & ".wav")
        Next

        'ATIS...
        AddToScriptList(myvoice & "ATIS.wav")

        'Information code letter
        AddToScriptList(myvoice & Chr(96 + CurrentATISCODE) & ".wav") 'track which one we are on...
        'update ATIS code as needed in the main logicing.

        'TIME (ZULU TIME)
        Dim sndtimez As String = inwx.ZuluValidTime.Hour.ToString("00") & inwx.ZuluValidTime.Minute.ToString("00")
        ' Hour and minute make four digits, so 14:05 Zulu plays 1, 4, 0, 5.
        For cnt = 1 To sndtimez.Length
            AddToScriptList(myvoice & sndtimez.Substring(cnt - 1, 1) & ".wav")
        Next

        AddToScriptList(myvoice & "ZULU.wav")
        AddToScriptList(myvoice & "WEATHER.wav")
        AddToScriptList(myvoice & "WIND.wav")

        'WIND: Say X Degrees at X knots
        Dim cnti As Integer
        Dim i As Integer
        'Prepare Surface Winds
        If inwx.Layers(0).SpeedKT < 3 Then
            'No real direction can be determined and there are no gusts (below set in WX layer algo)
            AddToScriptList(myvoice & "LIGHT.wav")
        Else
            Dim DirectionMagnetic As Integer
            Dim wxstation As WorldData.Station.StationStruct = WorldData.Station.StationLookup(inwx.ICAOID)
            ' Subtracts the value getMagVar returns from the true direction. The two checks below
            ' bring the result back into 0 to 359 once, so 5 true minus 12 gives 353.
            DirectionMagnetic = inwx.Layers(0).DirectionT - AvMath.MagVarClass.getMagVar(wxstation.Latitude, wxstation.Longitude, ASA_Data.WMMObject.LineArray, ASA_Data.ASAAppData)

            If DirectionMagnetic < 0 Then DirectionMagnetic += 360
            If DirectionMagnetic > 359 Then DirectionMagnetic -= 360

            'General Winds these are in system units...
            Dim directionsnd As String = DirectionMagnetic.ToString("0")
            ' The direction is not zero-padded, so 90 is spoken as 9, 0.
            For cnti = 1 To directionsnd.Length
                AddToScriptList(myvoice & directionsnd.Substring(cnti - 1, 1) & ".wav")
            Next

            AddToScriptList(myvoice & "AT.wav")
            ' Speed and gusts are padded to two digits, so 5 kt is spoken as 0, 5. Speeds under 3
            ' kt never reach this point.
            Dim speedsnd As String = inwx.Layers(0).SpeedKT.ToString("00")
            For cnti = 1 To speedsnd.Length
                AddToScriptList(myvoice & speedsnd.Substring(cnti - 1, 1) & ".wav")
            Next

            If inwx.Layers(0).GustingToKT > 0 Then
                AddToScriptList(myvoice & "with.wav")
                Dim gustssnd As String = inwx.Layers(0).GustingToKT.ToString("00")
                For i = 1 To gustssnd.Length
                    AddToScriptList(myvoice & gustssnd.Substring(i - 1, 1) & ".wav")
                Next
            End If
        End If

        'VISIBILITY
        AddToScriptList(myvoice & "visibility.wav")

        'Look at the ranges we need - and correct to known popular sayings:
        Dim Vis As Single = inwx.VisibilitySM
        ' Values that fall between the bands, such as 1.0 to 1.249 or 2.0 to 2.249, go to the Else
        ' branch and are spoken as whole miles.
        If Vis < 0.125 Then
            AddToScriptList(myvoice & "L1_8.wav") 'less than 1/8
        ElseIf Vis >= 0.125 And Vis <= 0.249 Then
            AddToScriptList(myvoice & "1_8.wav") 'about 1/8 visibility
        ElseIf Vis >= 0.25 And Vis <= 0.499 Then
            AddToScriptList(myvoice & "1_4.wav")
        ElseIf Vis >= 0.5 And Vis <= 0.749 Then
            AddToScriptList(myvoice & "1_2.wav")
        ElseIf Vis >= 0.75 And Vis <= 0.999 Then
            AddToScriptList(myvoice & "3_4.wav")
        ElseIf Vis >= 1.25 And Vis <= 1.499 Then
            AddToScriptList(myvoice & "1m14.wav")

            'Now visibility 1.5 forwards
        ElseIf Vis >= 1.5 And Vis <= 1.749 Then
            AddToScriptList(myvoice & "FIFTEEN.wav")
        ElseIf Vis >= 1.75 And Vis <= 1.999 Then
            AddToScriptList(myvoice & "17.wav")
        ElseIf Vis >= 2.25 And Vis <= 2.499 Then
            AddToScriptList(myvoice & "2m14.wav")
        ElseIf Vis >= 2.5 And Vis <= 2.999 Then
            AddToScriptList(myvoice & "2m15.wav")
        Else
            Dim cntj As Integer
            ' Assigning the Single to an Integer rounds it, so 3.6 becomes 4. Anything over 10 is
            ' spoken as 1, 0, and 1.1 is spoken as 0, 1.
            Dim visus As Integer = inwx.VisibilitySM
            If visus > 10 Then visus = 10

            Dim visnd As String = visus.ToString("00")
            For cntj = 1 To visnd.Length
                AddToScriptList(myvoice & visnd.Substring(cntj - 1, 1) & ".wav")
            Next
        End If

        'CLOUDS:
        'blank clouds array?
        If inwx.Clouds Is Nothing Then 'then clear skies
            AddToScriptList(myvoice & "cavok.wav")
        Else
            AddToScriptList(myvoice & "cloudlayers.wav")
            Dim cntz As Integer
            For cntz = 0 To UBound(inwx.Clouds) 'each "code" is paired with a sound file....

                ' Coverage 5 to 8 gets BROKEN before the height and its own word after it from the
                ' Select below. Coverage 0 to 2 gets only "few", and 3 or 4 gets only SCATTERED
                ' after the height.
                If inwx.Clouds(cntz).Coverage > 4 Then
                    AddToScriptList(myvoice & "BROKEN.wav")
                End If
                If inwx.Clouds(cntz).Coverage < 3 Then
                    AddToScriptList(myvoice & "few.wav")
                End If
                Dim cntk As Integer
                Dim alts As String
                ' The base height is in hundreds of feet with at least two digits. The loop adds
                ' "thousand" after the next-to-last digit and "bigzero" after the last one, and it
                ' skips a last digit of 0. 2500 ft gives 2, thousand, 5, bigzero. 3000 ft gives 3,
                ' thousand. 12000 ft gives 1, 2, thousand.
                alts = (inwx.Clouds(cntz).BaseAltitudeFT / 100).ToString("00")

                For cntk = 1 To alts.Length
                    'Play each digit as you go

                    If alts.Length - cntk = 0 And (alts.Substring(cntk - 1, 1) = "0") Then
                        'SKIP! a trailing zero is not spoken
                    Else
                        AddToScriptList(myvoice & alts.Substring(cntk - 1, 1) & ".wav")
                        If alts.Length - cntk = 1 Then
                            'add THOU
                            AddToScriptList(myvoice & "thousand.wav")
                        End If
                        If alts.Length - cntk = 0 Then
                            'add "big zeros"
                            AddToScriptList(myvoice & "bigzero.wav")
                        End If
                    End If
                Next

                Select Case inwx.Clouds(cntz).Coverage
                    Case 3, 4
                        'Scattered
                        AddToScriptList(myvoice & "SCATTERED.wav")

                    Case 5, 6, 7
                        'Overcast
                        AddToScriptList(myvoice & "OVERCAST.wav")

                    Case 8
                        'Cumulonimbus
                        AddToScriptList(myvoice & "cumulonimbus.wav")

                End Select

            Next
        End If


        'see what precip is in it:
        If inwx.PrecipType > 0 Then
            ' Medium and heavy both say "heavy". Only rain and snow get a type word, and other
            ' types are spoken with the rate alone.
            Select Case inwx.PrecipRate
                Case WorldData.Weather.PrecipRates.light
                    AddToScriptList(myvoice & "LIGHT.wav")
                Case WorldData.Weather.PrecipRates.medium, WorldData.Weather.PrecipRates.heavy
                    AddToScriptList(myvoice & "heavy.wav")
                Case WorldData.Weather.PrecipRates.verylight 'drizzle / very light
                    AddToScriptList(myvoice & "very_light.wav")
            End Select
            Select Case inwx.PrecipType
                Case WorldData.Weather.PrecipTypes.precip_rain
                    AddToScriptList(myvoice & "rain.wav")
                Case WorldData.Weather.PrecipTypes.precip_snow
                    AddToScriptList(myvoice & "snow.wav")
            End Select

        End If

        If inwx.ThunderStorms = True Then
            AddToScriptList(myvoice & "TSTMS.wav")
        End If


        'TEMPERATURE/DEWPOINT
        AddToScriptList(myvoice & "temperature.wav")
        'the "bottom" altitude layer should always have a temp equal to surface level
        If inwx.Layers(0).Temperature < 0 Then
            'negative temp
            AddToScriptList(myvoice & "MINUS.wav")
        End If
        Dim cntl As Integer
        ' The "00" format pads to two digits and keeps the sign, so -5 becomes "-05". The sign is
        ' stripped because MINUS was already added, which leaves 0, 5.
        Dim tempst As String = inwx.Layers(0).Temperature.ToString("00")
        If tempst.StartsWith("-") = True Then 'remove the sign.
            tempst = tempst.Substring(1)
        End If
        For cntl = 1 To tempst.Length
            AddToScriptList(myvoice & tempst.Substring(cntl - 1, 1) & ".wav")
        Next
        AddToScriptList(myvoice & "dewpoint.wav")
        If inwx.Layers(0).Dewpoint < 0 Then
            'negative temp
            AddToScriptList(myvoice & "MINUS.wav")
        End If
        Dim dewpt As String = inwx.Layers(0).Dewpoint.ToString("00")
        If dewpt.StartsWith("-") = True Then 'remove the sign.
            dewpt = dewpt.Substring(1)
        End If

        For cntl = 1 To dewpt.Length
            AddToScriptList(myvoice & dewpt.Substring(cntl - 1, 1) & ".wav")
        Next

        'Altimeter

        Dim myalt As String = Nothing

        If inwx.AltimeterReportingAsQNH Then
            'QNH - remove decimal places
            AddToScriptList(myvoice & "qnh.wav")

            ' QNH is spoken as whole millibars, so 1013.2 gives 1, 0, 1, 3.
            myalt = inwx.AltimeterQNH.ToString("0")


        Else
            'A3000
            AddToScriptList(myvoice & "A.wav")
            ' The value is converted to inches and spoken without the point, so 1013.25 mb gives
            ' 29.92 and then 2, 9, 9, 2.
            myalt = AvMath.Conversion.MillibarsToInches(inwx.AltimeterQNH).ToString("0.00")
            'remove the decimal point so only digits are spoken
            myalt = Replace(myalt, ".", "")

        End If
        Dim cntg As Integer
        For cntg = 1 To myalt.Length
            AddToScriptList(myvoice & myalt.Substring(cntg - 1, 1) & ".wav")
        Next
        AddToScriptList(myvoice & "minig.wav")

        ' Chr(96 + n) gives lowercase letters, with 1 giving "a". CurrentATISCODE must stay
        ' between 1 and 26 for the clip name to be a letter. The same code letter opens and closes
        ' the broadcast.
        AddToScriptList(myvoice & Chr(96 + CurrentATISCODE) & ".wav") 'track which one we are on...
        'update ATIS code as needed in the main logicing.
    End Sub

    Public Sub GO_Atis()
        'actual call to play ATIS
        If ASA_Data.ASAOptions.Item("IsActivateATIS") = False Then Exit Sub

        If WorldData.Station.ClosestStations.Closest.ICAOID Is Nothing Then Exit Sub

        Dim loc_closestaiport As WorldData.Station.StationStruct = WorldData.Station.StationLookup(WorldData.Station.ClosestStations.Closest.ICAOID)

        ' Altitude 0 asks for surface weather at the station position.
        Dim newatis As WorldData.Weather.WeatherType = ASA_Interpolation.GetInterpolatedWx(loc_closestaiport.Latitude, loc_closestaiport.Longitude, 0, , loc_closestaiport.ICAOID, , True)
        CreateATISScript(newatis, CurrentVoice)
        PlayScript()
    End Sub
    Public Sub GO_Dest()
        'Dest ATIS

        If ASA_Data.ASAOptions.Item("IsActivateATIS") = False Then Exit Sub

        Dim thefp As User_FlightPlan.FlightPlan.FPStruct = User_FlightPlan.FlightPlan.FlightPlanData
        ' Without a destination airport in the flight plan, nothing is built or played.
        If thefp.Destination.AirportICAO Is Nothing Then Exit Sub

        Dim loc_closestaiport As WorldData.Station.StationStruct = WorldData.Station.StationLookup(thefp.Destination.AirportICAO)

        Dim newatis As WorldData.Weather.WeatherType = ASA_Interpolation.GetInterpolatedWx(loc_closestaiport.Latitude, loc_closestaiport.Longitude, 0, , loc_closestaiport.ICAOID, , True)
        CreateATISScript(newatis, CurrentVoice)
        PlayScript()
    End Sub
End Class

Imports System.IO
Imports System.Text.RegularExpressions
Imports AS2012
Imports WorldData
Imports DraroFenSimConnect1

''' <summary>
''' The program's output jobs as its own threads run them (voice ATIS, the radar image for the
''' simulator's gauge, wake and effects), with the stand-ins of RunningProgram.
''' </summary>
<Collection("Running program")>
Public Class OutputJobsTests

    Private ReadOnly prog As RunningProgram

    Public Sub New(ByVal fixture As RunningProgram)
        prog = fixture
    End Sub

    ''' <summary>Clip name of a script entry (the path ends in the voice folder's file name).</summary>
    Private Shared Function ClipName(ByVal entry As String) As String
        Dim name As String = entry.Substring(entry.LastIndexOfAny({"/"c, "\"c}) + 1)
        Return name.Substring(0, name.Length - 4)
    End Function

    <Fact>
    Public Sub AtisOfTheClosestStationIsSpokenFromItsWeather()
        ' voice set 1: a short silent clip for every word the ATIS script can say
        Dim voice As String = Path.Combine(Application.StartupPath, "Voices", "Voice_01")
        Directory.CreateDirectory(voice)
        Dim words As New List(Of String)({"ATIS", "ZULU", "WEATHER", "WIND", "LIGHT", "AT", "with", "visibility", "L1_8", "1_8", "1_4",
            "1_2", "3_4", "1m14", "FIFTEEN", "17", "2m14", "2m15", "cavok", "cloudlayers", "BROKEN", "few", "thousand", "bigzero",
            "SCATTERED", "OVERCAST", "cumulonimbus", "heavy", "very_light", "rain", "snow", "TSTMS", "temperature", "MINUS",
            "dewpoint", "qnh", "minig"})
        For c As Integer = 0 To 25
            words.Add(ChrW(65 + c)) : words.Add(ChrW(97 + c))
        Next
        For d As Integer = 0 To 9
            words.Add(d.ToString())
        Next
        Dim wav() As Byte = SilentWav()
        For Each w In words
            File.WriteAllBytes(Path.Combine(voice, w & ".wav"), wav)
        Next
        ASA_Data.ASAOptions.SetOption("IsActivateATIS", True)
        ' the pilot tunes COM1 to the ATIS frequency
        FlightSimulator.Comms = New SimConnectStructs.Struct9 With {.com1frequency = 8704, .com1transmit = True}
        Dim script() As String = Nothing
        Try
            Assert.True(RunningProgram.WaitFor(120, Function()
                                                       script = ASA_Data.ASAVoice.ScriptList
                                                       Return script IsNot Nothing AndAlso script.Length > 8 AndAlso ClipName(script(script.Length - 2)) = "minig"
                                                   End Function), "no ATIS script")
        Finally
            FlightSimulator.Comms = Nothing
        End Try
        Dim clips() As String = script.Select(AddressOf ClipName).ToArray()
        Dim icao As String = Station.ClosestStations.Closest.ICAOID
        Dim metar As String = Weather.GetPointData(icao).SourceStrings.METAR
        ' station, "ATIS", the code letter (again at the end)
        Assert.Equal(icao.Select(Function(ch) ch.ToString()).Concat({"ATIS"}), clips.Take(icao.Length + 1))
        Assert.Equal(clips(icao.Length + 1), clips.Last())
        ' wind speed, temperature and dew point as the station reports them
        Dim wind As Match = Regex.Match(metar, " (\d{3}|VRB)(\d{2})(G\d\d)?KT ")
        If CInt(wind.Groups(2).Value) < 3 Then
            Assert.Equal("LIGHT", clips(Array.IndexOf(clips, "WIND") + 1))
        Else
            Assert.Equal(wind.Groups(2).Value.Select(Function(ch) ch.ToString()), clips.Skip(Array.IndexOf(clips, "AT") + 1).Take(2))
        End If
        Dim temps As Match = Regex.Match(metar, " (M?\d\d)/(M?\d\d) ")
        Assert.Equal(Spoken(temps.Groups(1).Value), clips.Skip(Array.IndexOf(clips, "temperature") + 1).TakeWhile(Function(c) c <> "dewpoint"))
        Assert.Equal(Spoken(temps.Groups(2).Value), clips.Skip(Array.IndexOf(clips, "dewpoint") + 1).Take(Spoken(temps.Groups(2).Value).Length))
    End Sub

    ''' <summary>A temperature group as the ATIS speaks it: MINUS, then two digits.</summary>
    Private Shared Function Spoken(ByVal group As String) As String()
        Dim digits = group.Replace("M", "").Select(Function(ch) ch.ToString())
        Return If(group.StartsWith("M"), {"MINUS"}.Concat(digits), digits).ToArray()
    End Function

    ''' <summary>A 10 ms 8 kHz 8-bit mono PCM clip of silence.</summary>
    Private Shared Function SilentWav() As Byte()
        Using m As New MemoryStream, w As New BinaryWriter(m)
            w.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : w.Write(36 + 80) : w.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write(Text.Encoding.ASCII.GetBytes("data")) : w.Write(80)
            For i As Integer = 1 To 80
                w.Write(CByte(128))
            Next
            w.Flush()
            Return m.ToArray()
        End Using
    End Function

    <Fact>
    Public Sub RadarImageForTheSimulatorsGaugeShowsTheWeather()
        Dim simData As String = Path.Combine(prog.Installed.Tmp, "FSXAppData")
        Dim image As String = Path.Combine(simData, "liveclouds.jpg")
        ' the radar gauge in the simulator writes its settings: stations, clouds, precipitation,
        ' range, and the decoded weather of the closest station
        Dim eq As String = g.av(1018849040)
        File.WriteAllLines(Path.Combine(simData, g.av(1018863141)), {g.av(1018863157) & eq & "1", g.av(1018863127) & eq & "1",
            g.av(1018863133) & eq & "1", g.av(1018863187) & eq & "300", g.av(1018861992) & eq & "1"})
        Try
            Assert.True(RunningProgram.WaitFor(120, Function() File.Exists(image)), "no radar image")
            Threading.Thread.Sleep(1000)
        Finally
            ' the gauge is closed again: no more map builds while later tests replace the weather
            ' (a map built while no weather is loaded ends the program)
            ASA_Data.ASAMapImage.DrawAirplane = False
        End Try
        Using bmp As New Bitmap(New MemoryStream(File.ReadAllBytes(image)))
            Assert.Equal(New Size(373, 281), bmp.Size)
            ' the closest station's decoded weather: light text on a darkened box at the top left
            Dim bright As Integer = 0, box As Single = 0, below As Single = 0
            For x As Integer = 10 To 250
                For y As Integer = 2 To 125
                    If bmp.GetPixel(x, y).GetBrightness() > 0.75 Then bright += 1
                    box += bmp.GetPixel(x, y).GetBrightness()
                    below += bmp.GetPixel(x, y + 150).GetBrightness()
                Next
            Next
            Assert.True(bright > 100 And box < below * 0.8, "no decoded weather in the image: " & bright & " " & box & "/" & below)
        End Using
    End Sub

    <Fact>
    Public Sub WakeThermalsAndWindEffectsReachTheSimulator()
        Dim log As String = Path.Combine(ASA_Data.ASAAppData, "SimConnectStandIn.log")
        ' the effects options as the Options panel sets them
        With ASA_Data.ASAOptions
            .SetOption(g.av(1018825946), 1)             ' wake turbulence
            .SetOption("multiplier", 60)
            .SetOption(g.av(1018863453), 100)           ' chance of a thermal
            .SetOption("thermal_strength_c", 600)
            .SetOption("ASAEnableDWC", True)
            .SetOption("ASADownloadWindsMaxLayerWindspeed", 100)
        End With
        ' the aircraft flies (wake is felt in the air only)
        SyncLock FlightSimulator.Lock
            FlightSimulator.General.ATCID = "N172SP"
            FlightSimulator.General.weight = 2400
            FlightSimulator.Instruments.simOnGround = False
        End SyncLock
        Try
            Assert.True(RunningProgram.WaitFor(150, Function()
                                                       Dim text As String = File.ReadAllText(log)
                                                       Return text.Contains(" thermal ") And text.Contains(" rotation ") And text.Contains(" ambient wind ")
                                                   End Function), "effects sent: " & String.Join(" | ", File.ReadAllLines(log).Where(Function(l) Not l.Contains(" weather ("))))
        Finally
            FlightSimulator.Instruments.simOnGround = True
        End Try
        ' the wind held at the aircraft is the closest station's surface wind
        Dim metar As String = Weather.GetPointData(Station.ClosestStations.Closest.ICAOID).SourceStrings.METAR
        Dim wind As Match = Regex.Match(metar, " (\d{3})(\d{2})KT ")
        If wind.Success Then
            Assert.Equal(CInt(wind.Groups(1).Value), FlightSimulator.WindOverrideDir)
            Assert.Equal(CInt(wind.Groups(2).Value), FlightSimulator.WindOverrideSpeed)
        End If
    End Sub

    <Fact>
    Public Sub CaptureChosenByTheWeatherIsInstalledIntoTheSimulator()
        ' the list of simulator files a capture holds, as the capture writes it
        Directory.CreateDirectory(Path.Combine(ASA_Data.ASAAppData, "Database_FS"))
        ASA_Graphics_Capture.CreateNewFileList()
        ' one capture per weather type and one that fits any weather ("notset"), each with its own
        ' haze texture (the type's name as content)
        Dim conditions() As String = {"Clear", "Rain", "Snow", "Storm", "Fog", "Overcast", "notset"}
        For Each c In conditions
            Dim capture As String = Path.Combine(ASA_Data.ASASnapshotPath, c & "Day")
            Directory.CreateDirectory(Path.Combine(capture, "Texture"))
            File.WriteAllText(Path.Combine(capture, "Texture", "haze_layer01.bmp"), c)
            File.WriteAllLines(capture & ".ini", {"[Snapshot]", "WxConditions=" & c, "Author=Auto"})
        Next
        Dim installed As String = Path.Combine(prog.Installed.Tmp, "FSX", "Texture", "haze_layer01.bmp")
        Assert.True(RunningProgram.WaitFor(120, Function() ASA_WxInfluenced.WxInfluencedLastUpdateTime <> Nothing), "no weather values")
        ' as the Briefing panel does after a flight plan when the user picks a capture install
        prog.OnUi(Function()
                      ASA_WxInfluenced.AutoInstallSnapshot(ASA_WxInfluenced.InstallMode.RouteAverage)
                      Return True
                  End Function)
        Assert.True(RunningProgram.WaitFor(60, Function() File.Exists(installed)), "no capture installed")
        Dim chosen As String = File.ReadAllText(installed)
        Assert.Contains(chosen, conditions)
        ' the closest station reports no precipitation: neither a rain, snow nor storm capture
        Dim metar As String = Weather.GetPointData(Station.ClosestStations.Closest.ICAOID).SourceStrings.METAR
        If Not Regex.IsMatch(metar, " [-+]?[A-Z]*(RA|SN|TS)") Then
            Assert.DoesNotContain(chosen, {"Rain", "Snow", "Storm"})
            Assert.Equal(0, ASA_WxInfluenced.WxInfluencedValues.RainIntensity + ASA_WxInfluenced.WxInfluencedValues.SnowIntensity)
        End If
    End Sub

    <Fact>
    Public Sub AirportsNearTheAircraftBecomeSimulatorStationsOnce()
        ' the Options panel's Create Virtual Stations
        ASA_Data.ASAOptions.SetOption(ASA_Options.CREATE_VIRTUAL_STATIONS, True)
        Try
            Assert.True(RunningProgram.WaitFor(150, Function()
                                                       SyncLock FlightSimulator.Lock
                                                           Return FlightSimulator.Stations.ContainsKey("OBOS")
                                                       End SyncLock
                                                   End Function), "no virtual station made for KBOS")
            ' the airport it was made from is marked, so the next pass does not make it again
            Assert.True(RunningProgram.WaitFor(30, Function() Station.StationLookup("KBOS", False).Generated), "KBOS not marked as generated")
        Finally
            ASA_Data.ASAOptions.SetOption(ASA_Options.CREATE_VIRTUAL_STATIONS, False)
        End Try
    End Sub
End Class

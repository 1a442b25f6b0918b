' STAND-IN weather servers (see WxServer.vb): the sample weather of data/ and the replies built from it.
' The samples are a recorded cycle of hourly slots (72 hours from the first slot of metars.txt). Any hour
' asked for is served from the slot at the same place in the cycle, and every time group of the reports
' (METAR ddhhmmZ, TAF ddhh/ddhh and FMddhhmm, AIRMET/SIGMET ddhhmm, PIREP /TM hhmm) is moved to that hour.
#If WXSERVER Then
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions


    Public Class SampleWeather
        Private ReadOnly S0 As DateTime
        Private ReadOnly Cycle As Integer
        Private ReadOnly Stations As New List(Of String())        ' ICAO, lat, lon, elev, name
        Private ReadOnly Navaids As New List(Of String())         ' ident, lat, lon, elev, freq, name, kind
        Private ReadOnly Metars As New Dictionary(Of Integer, Dictionary(Of String, String))
        Private ReadOnly Tafs As New Dictionary(Of String, SortedList(Of Integer, String))
        Private ReadOnly Alofts As New Dictionary(Of String, SortedList(Of Integer, String))
        Private ReadOnly Sigmets As New List(Of String())         ' id, issued, until, type, name, poly, text
        Private ReadOnly Pireps As New List(Of String())          ' lat, lon, location, type, report, time
        Private ReadOnly Posted As New List(Of String())          ' PIREPs posted to this server (real time)
        Private Shared ReadOnly Inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Private Const TimeFmt As String = "yyyy-MM-dd HH:mm:ss"

        Public Sub New(ByVal folder As String)
            For Each f In Rows(folder, "stations.txt") : Stations.Add(f) : Next
            For Each f In Rows(folder, "navaids.txt") : Navaids.Add(f) : Next
            Dim first As DateTime = DateTime.MaxValue
            Dim raw As New List(Of String())
            For Each f In Rows(folder, "metars.txt")
                raw.Add(f)
                Dim s As DateTime = Slot(f(0))
                If s < first Then first = s
            Next
            S0 = first
            For Each f In raw
                Dim k As Integer = SlotIndex(f(0))
                If Not Metars.ContainsKey(k) Then Metars(k) = New Dictionary(Of String, String)
                Metars(k)(f(1)) = f(2)
            Next
            Cycle = Metars.Keys.Max() + 1
            Keyed(folder, "tafs.txt", Tafs)
            Keyed(folder, "aloft.txt", Alofts)
            For Each f In Rows(folder, "sigmets.txt") : Sigmets.Add(f) : Next
            For Each f In Rows(folder, "pireps.txt") : Pireps.Add(f) : Next
        End Sub

        Public ReadOnly Property Summary As String
            Get
                Return Stations.Count & " stations, " & Navaids.Count & " navaids, " & Cycle & "-hour cycle from " &
                    S0.ToString("yyyy-MM-dd HH") & "Z, " & Sigmets.Count & " AIRMETs/SIGMETs, " & Pireps.Count & " PIREPs"
            End Get
        End Property

        Private Shared Function Rows(ByVal folder As String, ByVal name As String) As IEnumerable(Of String())
            Return File.ReadAllLines(Path.Combine(folder, name)).Where(Function(l) l.Length > 0 AndAlso Not l.StartsWith("#")).Select(Function(l) l.Split("|"c))
        End Function

        Private Shared Function Slot(ByVal s As String) As DateTime
            Return DateTime.ParseExact(s, "yyyy-MM-dd HH", Inv)
        End Function

        Private Function SlotIndex(ByVal s As String) As Integer
            Return CInt((Slot(s) - S0).TotalHours)
        End Function

        Private Sub Keyed(ByVal folder As String, ByVal name As String, ByVal target As Dictionary(Of String, SortedList(Of Integer, String)))
            For Each f In Rows(folder, name)
                If Not target.ContainsKey(f(1)) Then target(f(1)) = New SortedList(Of Integer, String)
                target(f(1))(SlotIndex(f(0))) = f(2)
            Next
        End Sub

        ''' <summary>Place of hour t in the cycle, and how far the sample slot lies from t.</summary>
        Private Sub Map(ByVal t As DateTime, ByRef idx As Integer, ByRef delta As TimeSpan)
            Dim h As Long = CLng(Math.Floor((t - S0).TotalHours))
            idx = CInt(((h Mod Cycle) + Cycle) Mod Cycle)
            delta = t - S0.AddHours(idx)
        End Sub

        ''' <summary>The latest issue at or before slot idx (from the previous cycle when none), re-dated.</summary>
        Private Function Latest(ByVal list As SortedList(Of Integer, String), ByVal idx As Integer, ByVal delta As TimeSpan) As String
            If list Is Nothing OrElse list.Count = 0 Then Return ""
            Dim k As Integer = -1
            For Each key In list.Keys
                If key <= idx Then k = key
            Next
            Dim d As TimeSpan = delta
            If k < 0 Then
                k = list.Keys.Last()
                d = delta - TimeSpan.FromHours(Cycle)
            End If
            Return Redate(list(k), S0.AddHours(k), d)
        End Function

        Private Function Record(ByVal icao As String, ByVal idx As Integer, ByVal delta As TimeSpan) As String
            Dim m As String = Nothing
            If Not Metars(idx).TryGetValue(icao, m) Then Return Nothing
            Dim taf As SortedList(Of Integer, String) = Nothing, aloft As SortedList(Of Integer, String) = Nothing
            Tafs.TryGetValue(icao, taf)
            Alofts.TryGetValue(icao, aloft)
            Return icao & "|" & Redate(m, S0.AddHours(idx), delta) & "|" & Latest(taf, idx, delta) & "|" & Latest(aloft, idx, delta) & "<=<="
        End Function

        ''' <summary>Global file: every station's reports of the 24 hours up to t, oldest first, so the newest
        ''' of each station is the one left standing.</summary>
        Public Function GlobalText(ByVal t As DateTime, ByRef count As Integer) As String
            Dim sb As New StringBuilder
            count = 0
            For back As Integer = 23 To 0 Step -1
                Dim idx As Integer, delta As TimeSpan
                Map(t.AddHours(-back), idx, delta)
                For Each st In Stations
                    Dim r As String = Record(st(0), idx, delta)
                    If r IsNot Nothing Then sb.Append(r) : count += 1
                Next
            Next
            Return sb.Append(vbLf).ToString()    ' the file ends with a line feed after its last "<=<="
        End Function

        ''' <summary>Historical weather: the reports of hour t, of the stations asked for (all when none).</summary>
        Public Function HourText(ByVal t As DateTime, ByVal wanted As String(), ByRef count As Integer) As String
            Dim sb As New StringBuilder
            Dim idx As Integer, delta As TimeSpan
            Map(t, idx, delta)
            count = 0
            For Each st In Stations
                If wanted.Length > 0 AndAlso Not wanted.Contains(st(0), StringComparer.OrdinalIgnoreCase) Then Continue For
                Dim r As String = Record(st(0), idx, delta)
                If r IsNot Nothing Then sb.Append(r) : count += 1
            Next
            Return sb.Append(vbLf).ToString()
        End Function

        Public Function CurrentMetar(ByVal icao As String, ByVal now As DateTime) As String
            Dim idx As Integer, delta As TimeSpan
            Map(New DateTime(now.Year, now.Month, now.Day, now.Hour, 0, 0), idx, delta)
            Dim m As String = Nothing
            If Not Metars(idx).TryGetValue(icao, m) Then Return Nothing
            Return Redate(m, S0.AddHours(idx), delta)
        End Function

        ''' <summary>Sample time standing for now, and the shift from sample to real time.</summary>
        Private Sub MapNow(ByVal now As DateTime, ByRef sampleNow As DateTime, ByRef delta As TimeSpan)
            Dim hour As New DateTime(now.Year, now.Month, now.Day, now.Hour, 0, 0)
            Dim idx As Integer
            Map(hour, idx, delta)
            sampleNow = S0.AddHours(idx) + (now - hour)
        End Sub

        ''' <summary>AIRMETs and SIGMETs in force now: ID|issued|valid until|type|name|polygon|text.</summary>
        Public Function SigmetText(ByVal now As DateTime, ByRef count As Integer) As String
            Dim sampleNow As DateTime, delta As TimeSpan
            MapNow(now, sampleNow, delta)
            Dim sb As New StringBuilder
            count = 0
            For Each s In Sigmets
                For k As Integer = -1 To 1
                    Dim shift As TimeSpan = TimeSpan.FromHours(k * Cycle)
                    Dim issued As DateTime = DateTime.ParseExact(s(1), TimeFmt, Inv), until As DateTime = DateTime.ParseExact(s(2), TimeFmt, Inv)
                    If issued + shift <= sampleNow AndAlso sampleNow < until + shift Then
                        Dim d As TimeSpan = delta + shift
                        sb.Append(s(0) & "|" & (issued + d).ToString(TimeFmt, Inv) & "|" & (until + d).ToString(TimeFmt, Inv) & "|" &
                                  s(3) & "|" & s(4) & "|" & s(5) & "|" & Redate(s(6), issued, d) & "<=<=")
                        count += 1
                    End If
                Next
            Next
            Return sb.ToString()
        End Function

        ''' <summary>PIREPs of the last 90 minutes (and those posted here in the last 3 hours):
        ''' lat|lon|location|aircraft|report|time.</summary>
        Public Function PirepText(ByVal now As DateTime, ByRef count As Integer) As String
            Dim sampleNow As DateTime, delta As TimeSpan
            MapNow(now, sampleNow, delta)
            Dim sb As New StringBuilder
            count = 0
            For Each p In Pireps
                Dim tm As DateTime = DateTime.ParseExact(p(5), TimeFmt, Inv)
                For k As Integer = -1 To 1
                    Dim shift As TimeSpan = TimeSpan.FromHours(k * Cycle)
                    If tm + shift <= sampleNow AndAlso tm + shift > sampleNow.AddMinutes(-90) Then
                        Dim d As TimeSpan = delta + shift
                        sb.Append(p(0) & "|" & p(1) & "|" & p(2) & "|" & p(3) & "|" & Redate(p(4), tm, d) & "|" & (tm + d).ToString(TimeFmt, Inv) & "<=<=")
                        count += 1
                    End If
                Next
            Next
            SyncLock Posted
                For Each p In Posted
                    If DateTime.ParseExact(p(5), TimeFmt, Inv) > now.AddHours(-3) Then
                        sb.Append(String.Join("|", p) & "<=<=")
                        count += 1
                    End If
                Next
            End SyncLock
            Return sb.ToString()
        End Function

        Public Function AddPosted(ByVal lat As Double, ByVal lon As Double, ByVal location As String, ByVal actype As String, ByVal report As String) As Integer
            SyncLock Posted
                Posted.Add(New String() {lat.ToString("0.000", Inv), lon.ToString("0.000", Inv), location, actype, report, DateTime.UtcNow.ToString(TimeFmt, Inv)})
                Return Posted.Count
            End SyncLock
        End Function

        ''' <summary>Airport list for getairportsasa: ICAO|lat|lon|elev ft|name.</summary>
        Public Function AirportListText() As String
            Return String.Concat(Stations.Select(Function(s) String.Join("|", s) & "<=<="))
        End Function

        ''' <summary>Navaids in the station layout for getnavaidsasa: ident|lat|lon|elev ft|name.</summary>
        Public Function NavaidStationText() As String
            Return String.Concat(Navaids.Select(Function(n) n(0) & "|" & n(1) & "|" & n(2) & "|" & n(3) & "|" & n(5) & "<=<="))
        End Function

        ''' <summary>VORs or NDBs for getniavds/getndbds: ident|lat|lon|elev ft|freq|name.</summary>
        Public Function NavaidText(ByVal kind As String) As String
            Return String.Concat(Navaids.Where(Function(n) n(6) = kind).Select(Function(n) String.Join("|", n.Take(6)) & "<=<="))
        End Function

        ' ---- re-dating the time groups of a report ----
        Private Shared ReadOnly ReDayTimeZ As New Regex("\b(\d{2})(\d{2})(\d{2})Z\b")
        Private Shared ReadOnly RePeriod As New Regex("\b(\d{2})(\d{2})/(\d{2})(\d{2})\b")
        Private Shared ReadOnly ReFrom As New Regex("\bFM(\d{2})(\d{2})(\d{2})\b")
        Private Shared ReadOnly ReBulletin As New Regex("(KKCI |VALID UNTIL |WA )(\d{2})(\d{2})(\d{2})\b")
        Private Shared ReadOnly ReTM As New Regex("/TM (\d{2})(\d{2})")
        Private Shared ReadOnly ReBeyond As New Regex("BYD (\d{2})Z")

        ''' <summary>Moves every time group of text (written around sample time reference) by delta.</summary>
        Public Shared Function Redate(ByVal text As String, ByVal reference As DateTime, ByVal delta As TimeSpan) As String
            If delta = TimeSpan.Zero OrElse String.IsNullOrEmpty(text) Then Return text
            Dim moved = Function(dd As String, hh As String, mm As String) Resolve(CInt(dd), CInt(hh), CInt(mm), reference) + delta
            text = ReDayTimeZ.Replace(text, Function(m) moved(m.Groups(1).Value, m.Groups(2).Value, m.Groups(3).Value).ToString("ddHHmm") & "Z")
            text = RePeriod.Replace(text, Function(m) DayHour(moved(m.Groups(1).Value, m.Groups(2).Value, "0"), m.Groups(2).Value = "24") & "/" &
                                                       DayHour(moved(m.Groups(3).Value, m.Groups(4).Value, "0"), m.Groups(4).Value = "24"))
            text = ReFrom.Replace(text, Function(m) "FM" & moved(m.Groups(1).Value, m.Groups(2).Value, m.Groups(3).Value).ToString("ddHHmm"))
            text = ReBulletin.Replace(text, Function(m) m.Groups(1).Value & moved(m.Groups(2).Value, m.Groups(3).Value, m.Groups(4).Value).ToString("ddHHmm"))
            text = ReTM.Replace(text, Function(m)
                                          Dim t As DateTime = reference.Date.AddHours(CInt(m.Groups(1).Value)).AddMinutes(CInt(m.Groups(2).Value))
                                          If t > reference.AddHours(12) Then t = t.AddDays(-1)
                                          If t < reference.AddHours(-12) Then t = t.AddDays(1)
                                          Return "/TM " & (t + delta).ToString("HHmm")
                                      End Function)
            text = ReBeyond.Replace(text, Function(m) "BYD " & ((CInt(m.Groups(1).Value) + CInt(Math.Round(delta.TotalHours)) Mod 24 + 24) Mod 24).ToString("00") & "Z")
            Return text
        End Function

        ''' <summary>The date with day-of-month dd (hour hh may be 24) nearest to reference.</summary>
        Private Shared Function Resolve(ByVal dd As Integer, ByVal hh As Integer, ByVal mm As Integer, ByVal reference As DateTime) As DateTime
            Dim best As DateTime = reference, bestGap As Double = Double.MaxValue
            For m As Integer = -1 To 1
                Dim first As DateTime = New DateTime(reference.Year, reference.Month, 1).AddMonths(m)
                If dd < 1 OrElse dd > DateTime.DaysInMonth(first.Year, first.Month) Then Continue For
                Dim c As DateTime = first.AddDays(dd - 1).AddHours(hh).AddMinutes(mm)
                Dim gap As Double = Math.Abs((c - reference).TotalHours)
                If gap < bestGap Then best = c : bestGap = gap
            Next
            Return best
        End Function

        ''' <summary>ddHH, writing midnight as hour 24 of the day before where the group had 24.</summary>
        Private Shared Function DayHour(ByVal t As DateTime, ByVal was24 As Boolean) As String
            If was24 AndAlso t.Hour = 0 Then Return t.AddDays(-1).ToString("dd") & "24"
            Return t.ToString("ddHH")
        End Function
    End Class

#End If

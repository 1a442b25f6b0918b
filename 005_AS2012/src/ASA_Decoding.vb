' Decodes a station's weather source strings into a Weather.WeatherType record and turns that
' record into readable text. DecodeFromSourceStrings is the entry point. It runs Decode_METAR,
' Decode_TAF and Decode_Aloft in that order, and each decoder receives the record returned by the
' one before it. Decode_METAR resets the METAR-derived fields, splits the report into tokens and
' rejoins split fractional visibilities through Re_Attach_Broken_Vis. It then classifies each
' token with Identify_Element and passes it to Decode_Element, keeping a growing list of found
' element types that Identify_Element checks so that single-instance elements are claimed once.
' Decode_Aloft fills the Layers array from wind-aloft groups, and DecodedTextString formats
' Layers(0), visibility, clouds, precipitation and altimeter into a multi-line summary.
Option Explicit On

Imports PeldaTo.HiFi_Logging
Imports WorldData
Imports WorldData.Weather
Imports WorldData.Station

Partial Public Class ASA_Decoding


    ''' <summary>
    ''' Classification that Identify_Element gives each METAR token. Decode_METAR skips tokens typed
    ''' UnidentifiedElement or NoDataElement: they are not decoded and not added to its found list.
    ''' Every other value is recorded and decoded.
    ''' </summary>
    Public Enum ElementType
        StationID
        ReportType
        AUTO
        COR
        ValidTime
        NIL

        SurfaceWinds

        SurfaceWindsVariability

        CAVOK

        Visibility
        PartialObscuration

        SkyConditions
        RVR

        PresentConditions 'Thunderstorm, precip, etc.
        Temperature
        Altimeter
        NoDataElement 'some elements can trigger detection of multiple elements. i.e. No SP locally with SP nearby as a TL+6
        UnidentifiedElement
    End Enum

    Public Shared decrand As New System.Random

    ''' <summary>
    ''' A source string is decoded only when it is longer than four characters, so a null, blank or
    ''' very short string leaves the matching fields as they were. The record returned by each
    ''' decoder becomes the input of the next.
    ''' </summary>
    Overloads Shared Function DecodeFromSourceStrings(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        Dim SrcMETAR As String
        Dim SrcTAF As String
        Dim SrcAloft As String

        If inwx.ICAOID = "KELM" Then
            Dim x As Integer = 0
        End If

        SrcMETAR = inwx.SourceStrings.METAR
        SrcTAF = inwx.SourceStrings.TAF
        SrcAloft = inwx.SourceStrings.Aloft

        ' Each decoder has its own Try. An exception is logged together with the offending source
        ' text, and the later decoders still run on the record held before the failing call.
        Try
            If SrcMETAR IsNot Nothing AndAlso (SrcMETAR <> String.Empty And SrcMETAR.Length > 4) Then
                inwx = Decode_METAR(inwx)
            End If
        Catch ex As Exception
            LogMessage(ASA_Data.ASAAppData, "Exception decoding METAR: " & ex.Message & ": " & SrcMETAR, LOGIDGeneralError, False, True)
        End Try

        Try
            If SrcTAF IsNot Nothing AndAlso (SrcTAF <> String.Empty And SrcTAF.Length > 4) Then
                inwx = Decode_TAF(inwx)
            End If
        Catch ex As Exception
            LogMessage(ASA_Data.ASAAppData, "Exception decoding TAF: " & ex.Message & ": " & SrcTAF, LOGIDGeneralError, False, True)
        End Try

        Try
            If SrcAloft IsNot Nothing AndAlso SrcAloft.Length > 4 Then
                inwx = Decode_Aloft(inwx)
            End If
        Catch ex As Exception
            LogMessage(ASA_Data.ASAAppData, "Exception decoding Aloft Winds: " & ex.Message & ": " & SrcAloft, LOGIDGeneralError, False, True)
        End Try

        If inwx.ICAOID Is Nothing Then
            inwx.ICAOID = "ZZZZ"
        End If

        Return inwx
    End Function

    ''' <summary>
    ''' Rejoins a visibility such as "1 1/2SM" that the space split broke into two tokens. The
    ''' trigger is a one-character token with a value of 1 to 3, followed by a token containing "/"
    ''' and "SM" after its first character. Example: {"KABC","121756Z","1","1/2SM","BKN010"} becomes
    ''' {"KABC","121756Z","1 1/2SM","BKN010"}. Only the first such pair is merged. Nothing input
    ''' returns Nothing, and any exception returns the input unchanged.
    ''' </summary>
    Public Shared Function Re_Attach_Broken_Vis(ByVal ParsedElements() As String) As String()
        Dim i As Integer

        Dim tmpelements() As String
        Dim j As Integer

        Try
            If ParsedElements IsNot Nothing Then
                For i = 0 To UBound(ParsedElements)
                    ' InStr is 1-based, so "> 1" requires both "/" and "SM" to appear after the
                    ' first character. The AndAlso keeps ParsedElements(i + 1) from being read
                    ' past the end of the array.
                    If ParsedElements(i).Length = 1 And Val(ParsedElements(i)) > 0 And Val(ParsedElements(i)) < 4 _
                            AndAlso i + 1 <= UBound(ParsedElements) AndAlso (InStr(ParsedElements(i + 1), "/") > 1 And InStr(ParsedElements(i + 1), "SM") > 1) Then
                        ' The new array is one element shorter. Tokens before i are copied as they
                        ' are, slot i holds the joined text, and every later token shifts down by
                        ' one.
                        ReDim tmpelements(UBound(ParsedElements) - 1)
                        For j = 0 To i - 1
                            tmpelements(j) = ParsedElements(j)
                        Next j
                        tmpelements(i) = ParsedElements(i) & " " & ParsedElements(i + 1)
                        For j = i + 1 To UBound(ParsedElements) - 1
                            tmpelements(j) = ParsedElements(j + 1)
                        Next j
                        Return tmpelements
                    End If
                Next i
                Return ParsedElements
            End If
        Catch ex As Exception
            Return ParsedElements
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Linear scan of the found list. A Nothing list counts as empty and gives False, which is the
    ''' state at the start of each METAR.
    ''' </summary>
    Public Shared Function AlreadyFound(ByVal AlreadyFoundList() As ElementType, ByVal CompareFound As ElementType) As Boolean
        Dim i As Integer

        If AlreadyFoundList IsNot Nothing Then
            For i = 0 To UBound(AlreadyFoundList)
                If AlreadyFoundList(i) = CompareFound Then
                    Return True
                End If
            Next
        End If

        Return False
    End Function

    ''' <summary>
    ''' Tests the token against an ordered chain of rules and returns the first match, so the order
    ''' decides ambiguous tokens. ValidTime, SurfaceWinds, SurfaceWindsVariability, Visibility, RVR,
    ''' Temperature and Altimeter are accepted only while absent from AlreadyFoundList. A second
    ''' token of one of these kinds therefore falls through to later rules. Sky, weather and
    ''' report-type tokens may repeat. A token that matches nothing, or that throws, is logged and
    ''' returned as UnidentifiedElement.
    ''' </summary>
    Public Shared Function Identify_Element(ByVal Element As String, ByVal ElementPosition As Integer, ByVal AlreadyFoundList() As ElementType) As ElementType
        'StationID, [UNDECLARED]
        'ReportType, METAR, Special, etc.
        'AUTO
        'COR
        'ValidTime mmddhhmm
        'NIL
        'SurfaceWinds, length 7 to 13
        'SurfaceWindsVariability, length 7
        'CAVOK
        'Visibility, length 
        'PartialObscuration
        'SkyConditions
        'RVR
        'PresentConditions
        'Temperature
        'Altimeter
        Dim tmpstring As String
        Dim tmpstring1 As String

        Try
            ' Position 0 is taken as the station only when it is exactly four characters long.
            ' Nearly every later rule requires ElementPosition > 0.
            If ElementPosition = 0 And Element.Length > 3 And Element.Length < 5 Then
                Return ElementType.StationID
            ElseIf ElementPosition > 0 And ElementPosition < 6 And (Element = "METAR" Or Element = "SPECI" Or Element = "TAF") Then
                Return ElementType.ReportType
            ElseIf ElementPosition > 0 And (Element = "AUTO" Or Element = "Automated" Or Element = "RTD") Then
                Return ElementType.AUTO
            ElseIf ElementPosition > 0 And Element = "COR" Then
                Return ElementType.COR
            ElseIf ElementPosition > 0 And ElementPosition < 4 And Not AlreadyFound(AlreadyFoundList, ElementType.ValidTime) Then
                ' And evaluates both sides. An empty token, which comes from two adjacent spaces
                ' in the split, therefore makes Substring(0, -1) throw. The Catch logs it, and the
                ' token ends as UnidentifiedElement.
                If Element.ToUpper.EndsWith("Z") And IsNumeric(Element.Substring(0, Element.Length - 1)) Then
                    If Element.Length = 5 Or Element.Length = 7 Then
                        Return ElementType.ValidTime
                    End If
                ElseIf (Element.Length = 4) And IsNumeric(Element) Then 'testing case where zulu was annotated as "1234" only.
                    If Val(Element.Substring(0, 2)) <= 23 And Val(Element.Substring(2, 2)) <= 59 Then
                        Return ElementType.ValidTime
                    ElseIf Element.Length = 6 And IsNumeric(Element) Then
                        If Val(Element.Substring(0, 2)) <= 31 And Val(Element.Substring(2, 2)) <= 23 And Val(Element.Substring(4, 2)) <= 59 Then
                            Return ElementType.ValidTime
                        End If
                    End If
                End If
            End If
            If ElementPosition > 0 And Element = "NIL" Then
                Return ElementType.NIL
            ElseIf Not AlreadyFound(AlreadyFoundList, ElementType.SurfaceWinds) And ElementPosition > 0 And Element.Length >= 7 _
                    And Element.Length <= 13 AndAlso (Element.EndsWith("KT") Or Element.EndsWith("MPS") Or Element.EndsWith("KMH")) Then
                Return ElementType.SurfaceWinds
            ElseIf Not AlreadyFound(AlreadyFoundList, ElementType.SurfaceWindsVariability) And ElementPosition > 0 And Element.Length = 7 AndAlso (InStr(Element, "V") = 4 _
                    And Not (Val(Element.Substring(0, 3)) = 0 And Val(Element.Substring(4, 3)) = 0)) Then
                Return ElementType.SurfaceWindsVariability
            ElseIf ElementPosition > 0 And Element = "CAVOK" Then
                Return ElementType.CAVOK
            ElseIf ElementPosition > 0 And Not AlreadyFound(AlreadyFoundList, ElementType.Visibility) Then
                ' Visibility is a token ending in "SM" or "km", which includes a rejoined "1
                ' 1/2SM". It can also be a 4 to 7 character token whose first four characters are
                ' numeric, such as "9999" or "0800", but only after a time has been found.
                If Element.EndsWith("SM") Or Element.EndsWith("km") Then
                    Return ElementType.Visibility
                ElseIf Element.Length >= 4 And Element.Length <= 7 AndAlso (IsNumeric(Element.Substring(0, 4)) And AlreadyFound(AlreadyFoundList, ElementType.ValidTime)) Then
                    Return ElementType.Visibility
                End If
            End If
            ' Runway visual range must start with R, end with FT, be longer than 5 characters and
            ' have "/" as its 3rd or 4th character. For example, "R28/2400FT" has "/" at position
            ' 4.
            If Not AlreadyFound(AlreadyFoundList, ElementType.RVR) And ElementPosition > 0 And InStr(Element, "/") > 0 And Element.EndsWith("FT") AndAlso (Element.Length > 5 _
                    And InStr(Element, "/") <= 4 And InStr(Element, "/") >= 3 And Element.StartsWith("R")) Then
                Return ElementType.RVR
            ElseIf ElementPosition > 0 And Element.Length = 6 And (Element.EndsWith("000") Or Element.EndsWith("vv")) Then
                tmpstring = Element.Substring(0, 3)
                Select Case tmpstring
                    Case "VV." : Return ElementType.PartialObscuration
                    Case "VV0" : Return ElementType.PartialObscuration
                    Case "VVO" : Return ElementType.PartialObscuration
                    Case Else
                End Select
            End If
            If ElementPosition > 0 Then
                ' Sky tokens are not limited to one, so each cloud layer in a METAR is classified
                ' and decoded. For example, "BKN025CB" (8 characters, prefix BKN) qualifies, and
                ' so does any token longer than 2 characters that starts with VV.
                If Element = "CLR" Or Element = "CAVOK" Or (Element.Length > 2 And Element.StartsWith("VV")) Then
                    Return ElementType.SkyConditions
                ElseIf Element.Length = 6 Or Element.Length = 7 Or Element.Length = 8 Or Element.Length = 9 Then
                    tmpstring = Element.Substring(0, 3)
                    Select Case tmpstring
                        Case "VV."
                            Return ElementType.SkyConditions
                        Case "VV0"
                            Return ElementType.SkyConditions
                        Case "VVO"
                            Return ElementType.SkyConditions
                        Case "OVC", "FEW", "SCT", "BKN"
                            Return ElementType.SkyConditions
                        Case Else
                            'no need.
                    End Select
                Else
                    'no parameter needed - keep on scanning.  
                End If
            End If
            ' The "/" must not be the first character, and all "M" signs are removed before the
            ' numeric test. "M05/M10" becomes "05/10", and its part before the slash, "05", is
            ' numeric. Only one temperature token is taken.
            If ElementPosition > 0 And InStr(Element, "/") And Not AlreadyFound(AlreadyFoundList, ElementType.Temperature) AndAlso (Element.Length >= 2 And Not Element.StartsWith("/")) Then
                tmpstring = Replace(Element, "M", String.Empty) 'this is the negative temperature sign.
                If IsNumeric(tmpstring.Substring(0, InStr(tmpstring, "/") - 1)) Then
                    Return ElementType.Temperature
                End If
            End If
            ' An altimeter token is at least 4 characters, starts with A, Q or R, and is numeric
            ' after that first letter, as in "A2992" or "Q1013". Only the first is taken.
            If ElementPosition > 0 And Not AlreadyFound(AlreadyFoundList, ElementType.Altimeter) And Element.Length >= 4 Then
                If ((Element.StartsWith("A") Or Element.StartsWith("Q")) Or Element.StartsWith("R")) AndAlso IsNumeric(Element.Substring(1)) Then
                    Return ElementType.Altimeter
                End If
            End If
            ' A weather group is a non-numeric token of 2 to 7 characters. NOSIG matches directly.
            ' Otherwise, intensity signs are removed and the first two characters are looked up.
            ' For example, "+TSRA" becomes "TSRA", whose prefix "TS" matches. Unmatched prefixes
            ' fall through.
            If ElementPosition > 0 And Element.Length >= 2 And Element.Length <= 7 AndAlso Not IsNumeric(Element) Then
                If Element = "NOSIG" Then
                    Return ElementType.PresentConditions
                Else
                    tmpstring = Replace(Element, "+", String.Empty) 'temporary removal of power attribute on weather severity determination.
                    tmpstring = Replace(tmpstring, "-", String.Empty)
                    If tmpstring.Length >= 2 Then
                        tmpstring1 = tmpstring.Substring(0, 2)
                        Select Case tmpstring1
                            Case "TE" : Return ElementType.PresentConditions 'Tornado, or Extreme
                            Case "TS" : Return ElementType.PresentConditions 'thunderstorm, 
                            Case "BL" : Return ElementType.PresentConditions 'blowing
                            Case "DR" : Return ElementType.PresentConditions 'drifting
                            Case "SK" : Return ElementType.PresentConditions 'Sky, should not have any parameter.
                            Case "MI" : Return ElementType.PresentConditions 'Mist (obscuration)
                            Case "BR" : Return ElementType.PresentConditions 'Mist (obscuration)
                            Case "DU" : Return ElementType.PresentConditions 'Dust (obscuration)
                            Case "HZ" : Return ElementType.PresentConditions 'Haze (obscuration)
                            Case "FU" : Return ElementType.PresentConditions 'Smoke (obscuration)
                            Case "FG" : Return ElementType.PresentConditions 'Fog (obscuration)
                            Case "SG" : Return ElementType.PresentConditions 'Snow Grains (Precip)
                            Case "SH" : Return ElementType.PresentConditions 'Shower
                            Case "DZ" : Return ElementType.PresentConditions 'Drizzle (precip)            
                            Case "RA" : Return ElementType.PresentConditions 'Rain (precip)
                            Case "SN" : Return ElementType.PresentConditions 'Snow (precip)
                            Case "IC" : Return ElementType.PresentConditions 'Ice (precip)
                            Case "PL" : Return ElementType.PresentConditions 'Ice Pellets (precip)
                            Case "PO" : Return ElementType.PresentConditions 'Dust Devils (precip)
                            Case "VC" : Return ElementType.PresentConditions 'In Vicinity Modifier
                            Case "BC" : Return ElementType.PresentConditions 'Patches Modifier (dust, sand, etc.)
                            Case "FZ" : Return ElementType.PresentConditions 'Freezing
                            Case "SS" : Return ElementType.PresentConditions 'Sand Storm
                            Case "RE" : Return ElementType.PresentConditions 'Recent (i.e. REFZRA, RESNRA)
                            Case Else
                                'Return PresentConditions for acceptable contractions (i.e. SN+RA)
                        End Select
                    End If
                End If
            End If
            ' These tokens become NoDataElement at any position, so Decode_METAR skips them
            ' without recording a type.
            Select Case Element
                Case "/", "VRB", "vv", "CLA", "CLD", "SKC", "BHHD", "BHHM", "BHHH", "C34"
                    Return ElementType.NoDataElement
            End Select
        Catch ex As Exception
            LogMessage(ASA_Data.ASAAppData, "metar_decode element: " & Element & ": " & ex.Message, LOGIDGeneralError, False, True)
        End Try

        ' This line is reached both after a caught exception and when no rule matched, so every
        ' unclassified token is logged.
        LogMessage(ASA_Data.ASAAppData, "Unidentified Element: " & Element & " - see JDoe -", LOGIDGeneralError, False, False)

        Return ElementType.UnidentifiedElement
    End Function

    ''' <summary>
    ''' Returns Nothing when there is no METAR text. DecodeFromSourceStrings calls this only with
    ''' non-empty text. Parsing works on a copy, so SourceStrings.METAR itself is left intact.
    ''' </summary>
    Public Shared Function Decode_METAR(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        Dim AlreadyFound() As ElementType
        Dim Elements() As String
        Dim MetarString As String
        Dim i As Integer
        Dim tmpElement As ElementType

        If inwx.SourceStrings.METAR IsNot Nothing Then

            If inwx.ICAOID = "RJAA" Then
                Dim why = 0
            End If

            MetarString = inwx.SourceStrings.METAR 'be sure to preserve the original string.

            ' InStr is 1-based, so Substring(0, InStr - 1) keeps exactly the text before the
            ' space. For example, a match at position 20 keeps the first 19 characters and drops
            ' everything from the marker onward.
            If InStr(MetarString, " M/S") > 0 Then 'strip out wind shear data
                MetarString = MetarString.Substring(0, InStr(MetarString, " M/S") - 1)
            End If

            If InStr(MetarString, " $") > 0 Then 'strip out $ maintenance notice
                MetarString = MetarString.Substring(0, InStr(MetarString, " $") - 1)
            End If
            ' The split is on single spaces, so any run of spaces yields empty tokens, which
            ' Identify_Element must cope with.
            Elements = MetarString.Split(" "c)
            Elements = Re_Attach_Broken_Vis(Elements)

            ' Resets every METAR-derived field before decoding, so values from an earlier decode
            ' of this record do not survive when the new report lacks that element. Missing
            ' elements default to 10 SM visibility and a 1013.2 QNH reported as QNH.
            With inwx
                .Clouds = Nothing
                .Layers = Nothing
                .SourceStrings.METAR_Includes_Altimeter = False
                .SourceStrings.METAR_Includes_Clouds = False
                .SourceStrings.METAR_Includes_Dewpoint = False
                .SourceStrings.METAR_Includes_SurfaceWinds = False
                .SourceStrings.METAR_Includes_Temperature = False
                .SourceStrings.METAR_Includes_Visibility = False
                .SourceStrings.METAR_IsAuto = False
                .SourceStrings.METAR_IsCAVOK = False
                .SourceStrings.METAR_Conditions = Nothing

                .PrecipRate = 0
                .PrecipType = 0

                .VisibilitySM = 10.0F
                .AltimeterQNH = 1013.2
                .AltimeterReportingAsQNH = True
                .ThunderStorms = False

            End With

            AlreadyFound = Nothing
            If inwx.ICAOID = "KBGM" Then
                Dim why = 0
            End If
            ' The token index is passed as ElementPosition, so only the first token can be
            ' classified as the station.
            For i = 0 To UBound(Elements)
                tmpElement = Identify_Element(Elements(i), i, AlreadyFound)

                Select Case tmpElement
                    Case ElementType.UnidentifiedElement
                        'do nothing - just skip the element.
                    Case ElementType.NoDataElement
                        'do nothing, just skip the element.
                    Case Else
                        ' The type is appended before Decode_Element runs. Each later
                        ' Identify_Element call then sees every type accepted so far, which is
                        ' what limits single-instance elements to their first occurrence.
                        If AlreadyFound Is Nothing Then 'add the newly found element to the list.
                            ReDim AlreadyFound(0)
                        Else
                            ReDim Preserve AlreadyFound(UBound(AlreadyFound) + 1)
                        End If
                        AlreadyFound(UBound(AlreadyFound)) = tmpElement
                        inwx = Decode_Element(Elements(i), tmpElement, inwx)
                End Select
            Next i

            Return inwx

        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Returns the record unchanged, so TAF text has no effect on the decoded fields.
    ''' </summary>
    Public Shared Function Decode_TAF(ByVal inwx As Weather.WeatherType) As Weather.WeatherType 'future work

        Return inwx

    End Function

    ''' <summary>
    ''' Reads "/"-separated groups, each holding "direction,speed,temperature". Layers(0) is the
    ''' surface layer and is created at 1500 ft if missing. The altitude of a group comes from its
    ''' position i in the string, while its Layers index j counts only well-formed groups. Example:
    ''' "270,25,5/280,30,-2" gives Layers(1) = 3000 ft, 270, 25 kt, 5 C and Layers(2) = 6000 ft,
    ''' 280, 30 kt, -2 C.
    ''' </summary>
    Public Shared Function Decode_Aloft(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        Dim tmparry() As String
        Dim LayerArray() As String
        Dim tmpX As String
        Dim tmpY As String
        Dim tmpLayerDirectionT As Integer
        Dim tmpLayerTemp As Single
        Dim tmpLayerSpeed As Integer
        Dim tmpLayerAlt As Integer
        Dim i As Integer
        Dim j As Integer

        Dim LAglMSL As Single
        Dim ThisStation As StationStruct

        If inwx.SourceStrings.Aloft IsNot Nothing Then
            tmpX = inwx.SourceStrings.Aloft
            tmparry = Nothing
            tmparry = tmpX.Split("/"c)
            If tmparry IsNot Nothing Then
                If inwx.Layers Is Nothing Then
                    ReDim inwx.Layers(0)
                    inwx.Layers(0).AltitudeFT = 1500
                End If
                j = 0 'j increments with valid winds directly imported into the winds structure.
                For i = 0 To UBound(tmparry)
                    tmpY = tmparry(i)
                    LayerArray = tmpY.Split(","c)
                    ' Exactly three comma fields make a group. Any other group is skipped without
                    ' advancing j, but it still uses up its altitude slot.
                    If LayerArray IsNot Nothing AndAlso UBound(LayerArray) = 2 Then
                        j = j + 1
                        ' Val returns 0 for non-numeric text, so a garbled field gives 0 instead
                        ' of an error.
                        tmpLayerDirectionT = Val(LayerArray(0))
                        tmpLayerSpeed = Val(LayerArray(1))
                        tmpLayerTemp = Val(LayerArray(2))
                        tmpLayerAlt = 0
                        LAglMSL = 0.0
                        Try
                            ' The station elevation in feet sets the ground level. Any failure in
                            ' the lookup leaves LAglMSL at 0, which treats the station as sea
                            ' level.
                            ThisStation = IndexedStationData(inwx.LIndex).StationData(inwx.SIndex)
                            If ThisStation.ICAOID IsNot Nothing Then
                                LAglMSL = AvMath.Conversion.MetersToFeet(ThisStation.ElevationM)
                            End If
                        Catch ex As Exception

                        End Try

                        Select Case i
                            Case 0 : tmpLayerAlt = 3000
                            Case 1 : tmpLayerAlt = 6000
                            Case 2 : tmpLayerAlt = 9000
                            Case 3 : tmpLayerAlt = 12000
                            Case 4 : tmpLayerAlt = 18000
                            Case 5 : tmpLayerAlt = 24000
                            Case 6 : tmpLayerAlt = 30000
                            Case 7 : tmpLayerAlt = 34000
                            Case 8 : tmpLayerAlt = 39000
                            Case 9 : tmpLayerAlt = 44000
                            Case 10 : tmpLayerAlt = 49000
                            Case 11 : tmpLayerAlt = 54000
                            Case 12 : tmpLayerAlt = 59000
                            Case 13 : tmpLayerAlt = 64000
                            Case 14 : tmpLayerAlt = 69000
                            Case Else : tmpLayerAlt = tmpLayerAlt + 4000
                        End Select
                        ' Grows Layers just enough for index j. ReDim Preserve keeps the surface
                        ' layer and the earlier layers.
                        If UBound(inwx.Layers) < j Then
                            ReDim Preserve inwx.Layers(j)
                        End If
                        ' Layer temperature is clamped to the range -87 to 99.
                        If tmpLayerTemp > 99 Then
                            tmpLayerTemp = 99
                        End If
                        If tmpLayerTemp < -87 Then
                            tmpLayerTemp = -87
                        End If

                        With inwx.Layers(j)
                            .AltitudeFT = tmpLayerAlt
                            .DirectionT = tmpLayerDirectionT
                            .SpeedKT = tmpLayerSpeed
                            .Temperature = tmpLayerTemp
                            ' Dewpoint is not in the source string, so it is set 12 degrees below
                            ' temperature. For example, 5 C gives -7 C.
                            .Dewpoint = tmpLayerTemp - 12.0F

                            Try
                                ' A layer less than 1000 ft above station elevation takes the
                                ' surface layer's wind, temperature and dewpoint, but keeps its
                                ' own altitude. Example: for a station at 2500 ft, the 3000 ft
                                ' layer qualifies because 2500 > 2000.
                                If LAglMSL > tmpLayerAlt - 1000 Then
                                    ' would only result in winds blowing into the ground and are ignored.  
                                    .DirectionT = inwx.Layers(0).DirectionT
                                    .SpeedKT = inwx.Layers(0).SpeedKT
                                    .Temperature = inwx.Layers(0).Temperature
                                    .Dewpoint = inwx.Layers(0).Dewpoint
                                End If
                            Catch ex As Exception
                            End Try

                        End With

                    End If

                Next i

            End If

        End If

        Return inwx

    End Function

    ''' <summary>
    ''' Builds a multi-line summary from Layers(0) and the record's surface fields. A record without
    ''' Layers returns a one-line message instead. smallerversion replaces the two-line header with
    ''' the bare station ID.
    ''' </summary>
    Public Shared Function DecodedTextString(ByVal inwx As Weather.WeatherType, Optional ByVal smallerversion As Boolean = False) As String
        Dim i As Integer
        Dim outstring As String

        If inwx.Layers Is Nothing Then
            Return " no clouds at " & inwx.ICAOID
        End If

        outstring = Nothing

        If smallerversion Then
            outstring = inwx.ICAOID & vbCrLf
        Else
            outstring = "Make-believe Internal Weather for " & inwx.ICAOID & vbCrLf
            outstring = outstring & vbCrLf
        End If
        outstring = outstring & "Winds: "
        If inwx.Layers(0).IsVariable Then
            outstring = outstring & "Variable"
        Else
            ' Direction is padded to three digits, so 90 prints as "090".
            outstring = outstring & inwx.Layers(0).DirectionT.ToString("000") & " " 'Generated wind.
        End If
        outstring = outstring & " to "
        outstring = outstring & inwx.Layers(0).SpeedKT.ToString & " KT"
        If inwx.Layers(0).GustingToKT > 0 Then
            outstring = outstring & ". Gusts to " & inwx.Layers(0).GustingToKT.ToString
        End If
        outstring = outstring & vbCrLf

        If inwx.Layers(0).IsVariable Then
            outstring = outstring & "Variability: " & inwx.Layers(0).VariableTLow.ToString("000") & " V " & inwx.Layers(0).VariableTHigh.ToString("000") & vbCrLf
        End If

        outstring = outstring & "Visibility: "
        ' A visibility of exactly 10.1 prints as "10 or more". Any other value prints in statute
        ' miles to one decimal, followed by the converted metres.
        If inwx.VisibilitySM = 10.1F Then
            outstring = outstring & "10 or more"
        Else
            outstring = outstring & inwx.VisibilitySM.ToString("0.0") & "SM, " & AvMath.Conversion.SMToMeters(inwx.VisibilitySM).ToString("0") & "m "
        End If
        outstring = outstring & vbCrLf

        outstring = outstring & "Sky Condition: "

        ' With no cloud array, CloudsAbove20K chooses between the high-cloud text and CLR.
        If inwx.Clouds Is Nothing Then
            If inwx.CloudsAbove20K Then
                outstring = outstring & "SVR (above 20,000 ft) "
            Else
                outstring = outstring & "CLR "
            End If
        Else
            For i = 0 To UBound(inwx.Clouds)
                ' Coverage 1-2 prints FEW, 3-4 SCT, 5-7 BKN and 8 OVC. Any other value prints two
                ' spaces. Layers are separated by ", ", and the last layer ends the line.
                Select Case inwx.Clouds(i).Coverage
                    Case 1 To 2 : outstring = outstring & "FEW"
                    Case 3 To 4 : outstring = outstring & "SCT"
                    Case 5 To 7 : outstring = outstring & "BKN"
                    Case 8 : outstring = outstring & "OVC"
                    Case Else : outstring = outstring & "  "
                End Select
                outstring = outstring & inwx.Clouds(i).BaseAltitudeFT.ToString("0") & " FT "
                If i <> UBound(inwx.Clouds) Then
                    outstring = outstring & ", "
                Else
                    outstring = outstring & vbCrLf
                End If

            Next i


        End If

        outstring = outstring & "Temperature " & inwx.Layers(0).Temperature.ToString("0.0") & "C, "
        outstring = outstring & "Dewpoint " & inwx.Layers(0).Dewpoint.ToString("0.0") & "C, "

        ' Precipitation text needs both a type and a rate above 0. A rate above 5, or a type other
        ' than 1 or 2, adds no word.
        If inwx.PrecipType > 0 And inwx.PrecipRate > 0 Then
            outstring = outstring & "Precipitation: "

            Select Case inwx.PrecipRate
                Case 1 To 2 : outstring = outstring & "Light "
                Case 3 To 4 : outstring = outstring & "Moderate "
                Case 5 : outstring = outstring & "Heavy "
            End Select

            Select Case inwx.PrecipType
                Case 1 : outstring = outstring & "Rain "
                Case 2 : outstring = outstring & "Frozen/Mixed "
                Case Else
            End Select

        Else
            outstring = outstring & "No Precip "
        End If
        outstring = outstring & vbCrLf

        outstring = outstring & "Altimeter QNH: "
        ' QNH is shown in whole millibars and in inches to two decimals. For example, 1013.2
        ' prints as 1013mb (29.92").
        outstring = outstring & inwx.AltimeterQNH.ToString("0") & "mb (" & AvMath.Conversion.MillibarsToInches(inwx.AltimeterQNH).ToString("0.00") & """)"


        ' The thunderstorm note is appended after the altimeter text, with no line break at the
        ' end.
        If inwx.ThunderStorms Then
            outstring = outstring & ". Thunderstorms in area."
        End If

        Return outstring
    End Function

End Class

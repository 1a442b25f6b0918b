''' <summary>
''' Keeps station, airport, VOR and NDB reference records in shared arrays and answers lookups and
''' range scans against them. Stations and airports are spread over 147 buckets chosen by
''' GetIndexBasedonICAOID. Each add grows one bucket by a single element with ReDim Preserve, and
''' each lookup by ID scans only the bucket that ID maps to. Airport records are loaded from
''' AllAirports.csv when AirportLookup finds bucket 104 empty, while VORData and NDBData are filled
''' from their binary files on first use by the matching lookups. The two scan properties walk every
''' bucket, measure distance with AvMath.LLFuncs.Calculate_Distance and return the nearest entry
''' plus a list; ScanClosestDataStations reaches station coordinates through
''' Weather.IndexedPointData.
''' </summary>
Public Class Station

    ''' <summary>
    ''' Result of a range scan. Closest is the nearest entry found. WithinRange grows by one element
    ''' per accepted entry and stays Nothing when none is accepted. LastUpdate is set to Now only
    ''' when the scan completes; a failed scan returns the default structure instead.
    ''' </summary>
    Public Structure ClosestStationStruct
        Dim Closest As ClosestStationStructPre
        Dim WithinRange() As ClosestStationStructPre
        Dim LastUpdate As Date
    End Structure

    ''' <summary>
    ''' One scan hit. StationLIndex is the bucket number (0 to 146) the hit came from.
    ''' ScanClosestStations fills StationDataIndex with the position in that bucket's StationData,
    ''' while ScanClosestDataStations fills PointDataIndex with the position in
    ''' Weather.IndexedPointData for that bucket; the index the scan does not fill stays 0.
    ''' </summary>
    Public Structure ClosestStationStructPre
        Dim ICAOID As String
        Dim StationDataIndex As Integer
        Dim StationLIndex As Integer
        Dim PointDataIndex As Integer
        ''' <summary>
        ''' Holds the value returned by Calculate_Distance; ScanClosestStations compares it directly
        ''' with withinrange and pseudorange, so those must be given in the same unit.
        ''' </summary>
        Dim RangeNM As Single
        Dim LastRangeNM As Single
    End Structure
    ''' <summary>
    ''' One bucket. StationData is Nothing until the first record for that bucket is added, and
    ''' every reader checks for Nothing before calling UBound.
    ''' </summary>
    Public Structure IndexStationStruct
        Dim StationData() As StationStruct
    End Structure

    ''' <summary>
    ''' Record used for both weather stations and airports. Because it is a structure, the lookups
    ''' hand back copies, so changing a returned value does not change the stored one.
    ''' </summary>
    Public Structure StationStruct

        Dim ICAOID As String
        Dim Latitude As Single
        Dim Longitude As Single
        Dim Name As String

        Dim City As String
        Dim StateorProvice As String
        Dim Country As String
        ''' <summary>
        ''' Populate_Airport_Data stores meters here, converted from the whole-number feet it reads
        ''' from the file.
        ''' </summary>
        Dim ElevationM As Integer

        Dim MagVar As Single

        ''' <summary>
        ''' Populate_Airport_Data sets Airport, and StationLookup forces Airport on any record it
        ''' finds through AirportLookup.
        ''' </summary>
        Dim StationType As StationTypes

        Dim LastWriteUpdate As Date
        Dim LastInterpUpdate As Date
        Dim LastSynthesisUpdate As Date

        Dim LastDrawRotation As Integer 'degrees

        Dim Generated As Boolean

        Dim InterpSource As Integer

        ''' <summary>
        ''' Set by AddStation to the record's position within its bucket's StationData. AddAirport
        ''' and Populate_Airport_Data leave it at 0, and AddOrUpdateStation keeps the stored value.
        ''' </summary>
        Dim Index As Integer
    End Structure

    Public Enum StationTypes As Integer
        Airport = 0
        WeatherReportingStation = 1
        DynamicStation = 2
        Virtual = 3
        Weather_Avoid = 4
        GPS = 5
        StationTypeFSCode = 6
        NA = 7
        Unknown = 8
    End Enum

    ''' <summary>
    ''' 147 elements, index 0 to 146, one per bucket number from GetIndexBasedonICAOID. AddStation,
    ''' AddOrUpdateStation, StationLookup and both scans work on this array.
    ''' </summary>
    Public Shared IndexedStationData(146) As IndexStationStruct
    ''' <summary>
    ''' Separate airport buckets, filled by AddAirport and Populate_Airport_Data. AirportLookup
    ''' treats a non-empty bucket 104 as meaning the CSV has already been loaded.
    ''' </summary>
    Public Shared IndexedAirportData(146) As IndexStationStruct
    Public Shared ClosestStations As New ClosestStationStruct
    ''' <summary>
    ''' airportdatafolder is where AllAirports.csv, VORData.bin and NDBData.bin are read from (with a
    ''' trailing separator). It starts as the Datafiles folder beside the program, where the part's
    ''' data files are copied; the program may set another.
    ''' </summary>
    Public Shared LastUpdate As New Date, airportdatafolder As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Datafiles") & IO.Path.DirectorySeparatorChar
    ''' <summary>
    ''' Maps an ID to one of 147 buckets, numbered 0 to 146, by its leading characters. Nothing or a
    ''' one-character ID goes to 0. A first letter A-J, L and M maps to 1-10, 12 and 13 (lowercase a
    ''' to 11), and O and Q-U map to 51 and 89-93; N, P and K are split by the second character into
    ''' 14-50, 52-88 and 94-130. Lowercase b-p maps to 131-145, and any other first character maps
    ''' to 146. For example, "KJFK" gives 102.
    ''' </summary>
    Public Shared Function GetIndexBasedonICAOID(ByVal stationID As String) As Integer
        ' Nothing and one-character IDs both land in bucket 0. This length check also keeps the
        ' Substring(1, 1) calls below from running on a string too short for them.
        If stationID Is Nothing Then
            Return 0
        ElseIf stationID.Length <= 1 Then
            Return 0
        Else
            ' Only the first character picks the bucket unless it is N, P or K. Characters not
            ' listed, such as digits, fall to Case Else, so "1ABC" shares bucket 146 with every
            ' other unlisted start.
            Select Case stationID.Substring(0, 1)
                Case "A"
                    Return 1
                Case "B"
                    Return 2
                Case "C"
                    Return 3
                Case "D"
                    Return 4
                Case "E"
                    Return 5
                Case "F"
                    Return 6
                Case "G"
                    Return 7
                Case "H"
                    Return 8
                Case "I"
                    Return 9
                Case "J"
                    Return 10
                Case "a"
                    Return 11
                Case "L"
                    Return 12
                Case "M"
                    Return 13
                Case "N"
                    ' Under N, a second character outside B-U and a-p, including A, Z and digits,
                    ' falls to Case Else, so "NZAA" and "NAAA" both give 50.
                    Select Case stationID.Substring(1, 1)
                        Case "B"
                            Return 14
                        Case "C"
                            Return 15
                        Case "D"
                            Return 16
                        Case "E"
                            Return 17
                        Case "F"
                            Return 18
                        Case "G"
                            Return 19
                        Case "H"
                            Return 20
                        Case "I"
                            Return 21
                        Case "J"
                            Return 22
                        Case "K"
                            Return 23
                        Case "L"
                            Return 24
                        Case "M"
                            Return 25
                        Case "N"
                            Return 26
                        Case "O"
                            Return 27
                        Case "P"
                            Return 28
                        Case "Q"
                            Return 29
                        Case "R"
                            Return 30
                        Case "S"
                            Return 31
                        Case "T"
                            Return 32
                        Case "U"
                            Return 33
                        Case "a"
                            Return 34
                        Case "b"
                            Return 35
                        Case "c"
                            Return 36
                        Case "d"
                            Return 37
                        Case "e"
                            Return 38
                        Case "f"
                            Return 39
                        Case "g"
                            Return 40
                        Case "h"
                            Return 41
                        Case "i"
                            Return 42
                        Case "j"
                            Return 43
                        Case "k"
                            Return 44
                        Case "l"
                            Return 45
                        Case "m"
                            Return 46
                        Case "n"
                            Return 47
                        Case "o"
                            Return 48
                        Case "p"
                            Return 49
                        Case Else
                            Return 50
                    End Select
                Case "O"
                    Return 51
                Case "P"
                    ' Same split for P: "PHNL" gives 58, while "PANC", whose second character A is
                    ' not listed, gives 88.
                    Select Case stationID.Substring(1, 1)
                        Case "B"
                            Return 52
                        Case "C"
                            Return 53
                        Case "D"
                            Return 54
                        Case "E"
                            Return 55
                        Case "F"
                            Return 56
                        Case "G"
                            Return 57
                        Case "H"
                            Return 58
                        Case "I"
                            Return 59
                        Case "J"
                            Return 60
                        Case "K"
                            Return 61
                        Case "L"
                            Return 62
                        Case "M"
                            Return 63
                        Case "N"
                            Return 64
                        Case "O"
                            Return 65
                        Case "P"
                            Return 66
                        Case "Q"
                            Return 67
                        Case "R"
                            Return 68
                        Case "S"
                            Return 69
                        Case "T"
                            Return 70
                        Case "U"
                            Return 71
                        Case "a"
                            Return 72
                        Case "b"
                            Return 73
                        Case "c"
                            Return 74
                        Case "d"
                            Return 75
                        Case "e"
                            Return 76
                        Case "f"
                            Return 77
                        Case "g"
                            Return 78
                        Case "h"
                            Return 79
                        Case "i"
                            Return 80
                        Case "j"
                            Return 81
                        Case "k"
                            Return 82
                        Case "l"
                            Return 83
                        Case "m"
                            Return 84
                        Case "n"
                            Return 85
                        Case "o"
                            Return 86
                        Case "p"
                            Return 87
                        Case Else
                            Return 88
                    End Select
                Case "Q"
                    Return 89
                Case "R"
                    Return 90
                Case "S"
                    Return 91
                Case "T"
                    Return 92
                Case "U"
                    Return 93
                Case "K"
                    ' IDs starting with K are split the same way into 94-130.
                    Select Case stationID.Substring(1, 1)
                        Case "B"
                            Return 94
                        Case "C"
                            Return 95
                        Case "D"
                            Return 96
                        Case "E"
                            Return 97
                        Case "F"
                            Return 98
                        Case "G"
                            Return 99
                        Case "H"
                            Return 100
                        Case "I"
                            Return 101
                        Case "J"
                            Return 102
                        Case "K"
                            Return 103
                        Case "L"
                            Return 104
                        Case "M"
                            Return 105
                        Case "N"
                            Return 106
                        Case "O"
                            Return 107
                        Case "P"
                            Return 108
                        Case "Q"
                            Return 109
                        Case "R"
                            Return 110
                        Case "S"
                            Return 111
                        Case "T"
                            Return 112
                        Case "U"
                            Return 113
                        Case "a"
                            Return 114
                        Case "b"
                            Return 115
                        Case "c"
                            Return 116
                        Case "d"
                            Return 117
                        Case "e"
                            Return 118
                        Case "f"
                            Return 119
                        Case "g"
                            Return 120
                        Case "h"
                            Return 121
                        Case "i"
                            Return 122
                        Case "j"
                            Return 123
                        Case "k"
                            Return 124
                        Case "l"
                            Return 125
                        Case "m"
                            Return 126
                        Case "n"
                            Return 127
                        Case "o"
                            Return 128
                        Case "p"
                            Return 129
                        ' A second character outside B-U and a-p, such as the A in "KABC" or a
                        ' digit in "K1G4", gives 130.
                        Case Else
                            Return 130
                    End Select
                Case "b"
                    Return 131
                Case "c"
                    Return 132
                Case "d"
                    Return 133
                Case "e"
                    Return 134
                Case "f"
                    Return 135
                Case "g"
                    Return 136
                Case "h"
                    Return 137
                Case "i"
                    Return 138
                Case "j"
                    Return 139
                Case "k"
                    Return 140
                Case "l"
                    Return 141
                Case "m"
                    Return 142
                Case "n"
                    Return 143
                Case "o"
                    Return 144
                Case "p"
                    Return 145
                Case Else
                    Return 146
            End Select
        End If
    End Function
    ''' <summary>
    ''' Adds a station to IndexedStationData under the bucket its ID maps to; a record whose ICAOID
    ''' is Nothing is ignored. With replace left False no search is made, so the same ID can be
    ''' stored twice and StationLookup will return the earlier one.
    ''' </summary>
    Public Shared Sub AddStation(insta As StationStruct, Optional replace As Boolean = False)
        If insta.ICAOID Is Nothing Then Return
        Dim idx As Integer = GetIndexBasedonICAOID(insta.ICAOID)
        ' In replace mode the ID is searched for in its own bucket; when no entry matches, the
        ' station is appended as in append mode.
        Dim i As Integer = -1
        ' The search runs only in replace mode and only within the ID's own bucket, comparing IDs
        ' with =. An empty bucket skips the search and the record is appended.
        If replace AndAlso IndexedStationData(idx).StationData IsNot Nothing Then
            For j As Integer = 0 To UBound(IndexedStationData(idx).StationData)
                If IndexedStationData(idx).StationData(j).ICAOID = insta.ICAOID Then
                    i = j
                    Exit For
                End If
            Next
        End If
        ' The replaced element keeps its position, so Index stays equal to i and any other
        ' position-based references into this bucket still point at the same ID.
        If i >= 0 Then
            insta.Index = i
            IndexedStationData(idx).StationData(i) = insta
        Else
            If IndexedStationData(idx).StationData Is Nothing Then
                ReDim IndexedStationData(idx).StationData(0)
            Else
                ReDim Preserve IndexedStationData(idx).StationData(UBound(IndexedStationData(idx).StationData) + 1)
            End If
            ' Index has to be set on insta before the assignment because the structure is copied
            ' into the array; setting it afterwards would not reach the stored element. Example: a
            ' bucket holding three records grows to UBound 3, so the new record gets Index 3 and
            ' lands at position 3.
            insta.Index = UBound(IndexedStationData(idx).StationData)
            IndexedStationData(idx).StationData(UBound(IndexedStationData(idx).StationData)) = insta
        End If
    End Sub


    ''' <summary>
    ''' Appends an airport to IndexedAirportData with no duplicate check and without setting Index;
    ''' IDs that are Nothing are ignored. AirportLookup loads the CSV only while bucket 104 is
    ''' empty, so adding an ID beginning "KL" here before the first lookup means the file is never
    ''' read.
    ''' </summary>
    Public Shared Sub AddAirport(insta As StationStruct)
        If insta.ICAOID Is Nothing Then Return
        Dim idx As Integer = GetIndexBasedonICAOID(insta.ICAOID)

        If IndexedAirportData(idx).StationData Is Nothing Then
            ReDim IndexedAirportData(idx).StationData(0)
        Else
            ReDim Preserve IndexedAirportData(idx).StationData(UBound(IndexedAirportData(idx).StationData) + 1)
        End If

        IndexedAirportData(idx).StationData(UBound(IndexedAirportData(idx).StationData)) = insta
    End Sub

    ''' <summary>
    ''' Adds the station and returns 1 when its ID is not yet in its bucket. When the ID is present,
    ''' only latitude, longitude and ElevationM of the first match are overwritten and the function
    ''' returns 0, because Return Nothing in a Byte function yields 0. A record whose ICAOID is
    ''' Nothing also returns 0 and changes nothing, so the result cannot tell that case apart from
    ''' an update.
    ''' </summary>
    Public Shared Function AddOrUpdateStation(insta As StationStruct) As Byte
        If insta.ICAOID Is Nothing Then
            Return Nothing
        End If

        Dim bAdd As Boolean = False
        Dim idx As Long = -1
        Dim st As Integer = GetIndexBasedonICAOID(insta.ICAOID)
        ' bAdd starts True either way; the loop below clears it on the first ID match and records
        ' that position in idx.
        If IndexedStationData(st).StationData Is Nothing Then
            bAdd = True
        Else
            bAdd = True
            For i As Long = 0 To UBound(IndexedStationData(st).StationData)
                If IndexedStationData(st).StationData(i).ICAOID = insta.ICAOID Then
                    bAdd = False
                    idx = i
                    Exit For
                End If
            Next
        End If

        If bAdd Then
            ' AddStation is called in append mode, since this bucket has just been searched and
            ' holds no matching ID.
            AddStation(insta)
            Return 1
        Else
            ' Name, type, timestamps and the other stored fields are left as they were, and
            ' insta.Index is ignored.
            IndexedStationData(st).StationData(idx).Latitude = insta.Latitude
            IndexedStationData(st).StationData(idx).Longitude = insta.Longitude
            IndexedStationData(st).StationData(idx).ElevationM = insta.ElevationM


            Return Nothing

        End If
    End Function

    ''' <summary>
    ''' Returns the first station with this exact ID from its bucket. If none is found and
    ''' LookupAirportsToo is True, it falls back to AirportLookup, which may load the airport CSV.
    ''' When neither finds the ID, the Get ends without a Return and yields a default StationStruct,
    ''' so callers test ICAOID Is Nothing to detect a miss.
    ''' </summary>
    Public Shared ReadOnly Property StationLookup(ICAOID As String, Optional LookupAirportsToo As Boolean = False) As StationStruct
        Get
            Dim i As Long
            Dim idx As Integer = GetIndexBasedonICAOID(ICAOID)
            ' GetIndexBasedonICAOID maps Nothing to bucket 0, so computing idx above never fails
            ' and a Nothing ID simply finds no match.
            If ICAOID IsNot Nothing And IndexedStationData(idx).StationData IsNot Nothing Then
                For i = 0 To UBound(IndexedStationData(idx).StationData)
                    If IndexedStationData(idx).StationData(i).ICAOID = ICAOID Then
                        Return IndexedStationData(idx).StationData(i)
                    End If
                Next
            End If
            If LookupAirportsToo Then
                Dim asd As StationStruct = AirportLookup(ICAOID)
                If asd.ICAOID Is Nothing Then

                Else
                    ' The airport record is a copy, so tagging it as Airport here only affects the
                    ' returned value.
                    asd.StationType = StationTypes.Airport
                    Return asd
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Measures the distance from (reflat, reflon) to the station behind each weather point in
    ''' Weather.IndexedPointData and reports the nearest. Each point's SIndex is used as a position
    ''' in IndexedStationData for the same bucket number k, so the point data must line up with the
    ''' current station buckets. An SIndex beyond the bucket raises an exception, which the Catch
    ''' turns into an empty result.
    ''' </summary>
    Public Shared ReadOnly Property ScanClosestDataStations(reflat As Single, reflon As Single, withinrange As Long, Optional pseudorange As Long = 0) As ClosestStationStruct
        Get
            If withinrange < 1 Then withinrange = 1
            If withinrange > 10000 Then withinrange = 10000
            Dim i As Long
            Dim currentRange As Single
            Dim rangestationindex As Single
            Dim stationindex As Integer
            Dim ClosestStationStructure As ClosestStationStruct = Nothing
            rangestationindex = 99999
            stationindex = 0
            Dim x As Integer = 0, limit As Integer = 5
            Dim usestation As Integer = 0
            Dim noEmpty As Boolean = False
            Dim k As Integer
            Try
                For k = 0 To 146
                    If Weather.IndexedPointData(k).PointData IsNot Nothing Then
                        For i = 0 To UBound(Weather.IndexedPointData(k).PointData)
                            If x > limit Then
                                x = 0
                            Else
                                x += 1
                            End If
                            ' A point is measured only when its bucket also has station data;
                            ' points in buckets without stations are passed over with no distance.
                            If IndexedStationData(k).StationData IsNot Nothing Then
                                currentRange = AvMath.LLFuncs.Calculate_Distance(IndexedStationData(k).StationData(Weather.IndexedPointData(k).PointData(i).SIndex).Latitude, IndexedStationData(k).StationData(Weather.IndexedPointData(k).PointData(i).SIndex).Longitude, reflat, reflon)

                                ' Strict < keeps the first of equal distances in bucket order.
                                ' Because the start value is 99999, a point is chosen only if it
                                ' is nearer than that.
                                If currentRange < rangestationindex Then
                                    usestation = k
                                    rangestationindex = currentRange
                                    stationindex = i
                                End If
                                ' Unlike ScanClosestStations, no distance filter is applied here:
                                ' every measured point is appended, so WithinRange lists all of
                                ' them with their ranges, and their StationDataIndex fields stay
                                ' 0.
                                If ClosestStationStructure.WithinRange Is Nothing Then
                                    ReDim ClosestStationStructure.WithinRange(0)
                                Else
                                    ReDim Preserve ClosestStationStructure.WithinRange(UBound(ClosestStationStructure.WithinRange) + 1)
                                End If

                                ClosestStationStructure.WithinRange(UBound(ClosestStationStructure.WithinRange)).ICAOID = Weather.IndexedPointData(k).PointData(i).ICAOID
                                ClosestStationStructure.WithinRange(UBound(ClosestStationStructure.WithinRange)).RangeNM = currentRange
                                ClosestStationStructure.WithinRange(UBound(ClosestStationStructure.WithinRange)).PointDataIndex = i
                                ClosestStationStructure.WithinRange(UBound(ClosestStationStructure.WithinRange)).StationLIndex = k
                                noEmpty = False

                            End If
                        Next
                    End If
                Next
                ' If no point was measured, usestation and stationindex are still 0, so this reads
                ' point 0 of bucket 0 with RangeNM left at 99999. When that bucket has no points,
                ' the exception is caught and the default structure is returned.
                ClosestStationStructure.Closest.ICAOID = Weather.IndexedPointData(usestation).PointData(stationindex).ICAOID
                ClosestStationStructure.Closest.RangeNM = rangestationindex
                ClosestStationStructure.Closest.PointDataIndex = stationindex
                ClosestStationStructure.Closest.StationLIndex = usestation
                ClosestStationStructure.LastUpdate = Now


                Return ClosestStationStructure
            Catch ex As Exception
                ' Return Nothing gives this structure's default value: WithinRange Nothing,
                ' Closest.ICAOID Nothing and LastUpdate unset.
                Return Nothing
            End Try

        End Get

    End Property
    ''' <summary>
    ''' Each hit locates its record as
    ''' IndexedStationData(StationLIndex).StationData(StationDataIndex), measured from that record's
    ''' own latitude and longitude.
    ''' </summary>
    Public Shared ReadOnly Property ScanClosestStations(reflat As Single, reflon As Single, withinrange As Long, Optional pseudorange As Long = 0) As ClosestStationStruct
        'Area:
        '  For given latitude and longitude, scan all icao stations and compute range.


        Get
            ' withinrange is clamped to 1 through 10000, so 0 becomes 1 and 20000 becomes 10000;
            ' pseudorange is used as given.
            If withinrange < 1 Then withinrange = 1
            If withinrange > 10000 Then withinrange = 10000
            Dim currentRange As Single
            Dim stationindex As Integer
            Dim rangestationindex As Single
            Dim ClosestStationStructure As ClosestStationStruct = Nothing
            rangestationindex = 99999
            stationindex = 0
            Dim x As Integer = 0, limit As Integer = 5
            Dim usestation As Integer = 0
            Dim k As Integer
            Try
                For k = 0 To 146
                    If IndexedStationData(k).StationData IsNot Nothing Then
                        For i As Long = 0 To UBound(IndexedStationData(k).StationData)
                            If x > limit Then
                                x = 0
                            Else
                                x += 1
                            End If
                            currentRange = AvMath.LLFuncs.Calculate_Distance(IndexedStationData(k).StationData(i).Latitude, IndexedStationData(k).StationData(i).Longitude, reflat, reflon)
                            '  Compute distance between input latitude/longitude and station (lat, lon)
                            If currentRange < rangestationindex Then
                                ' Strict < keeps the earliest of equal distances in bucket order,
                                ' and a station is chosen only if it is nearer than the 99999
                                ' start value.
                                usestation = k
                                rangestationindex = currentRange
                                stationindex = i
                            End If
                            ' Accepts a station within withinrange, or, when pseudorange is not 0,
                            ' a station whose ID starts with "A" and lies within pseudorange.
                            ' Example: with withinrange 50 and pseudorange 200, "ABCD" at 120 is
                            ' accepted and "KJFK" at 120 is not; at 40 both are accepted. Or and
                            ' And evaluate every operand, so StartsWith runs on every station, and
                            ' a stored ICAOID of Nothing would throw and end the scan with an
                            ' empty result.
                            If currentRange <= withinrange Or (currentRange <= pseudorange And IndexedStationData(k).StationData(i).ICAOID.StartsWith("A") And pseudorange <> 0) Then
                                If ClosestStationStructure.WithinRange Is Nothing Then
                                    ReDim ClosestStationStructure.WithinRange(0)
                                Else
                                    ReDim Preserve ClosestStationStructure.WithinRange(UBound(ClosestStationStructure.WithinRange) + 1)
                                End If

                                ClosestStationStructure.WithinRange(UBound(ClosestStationStructure.WithinRange)).ICAOID = IndexedStationData(k).StationData(i).ICAOID
                                ClosestStationStructure.WithinRange(UBound(ClosestStationStructure.WithinRange)).RangeNM = currentRange
                                ClosestStationStructure.WithinRange(UBound(ClosestStationStructure.WithinRange)).StationDataIndex = i
                                ClosestStationStructure.WithinRange(UBound(ClosestStationStructure.WithinRange)).StationLIndex = k
                            End If
                        Next
                    End If

                Next
                ' Closest is filled even when WithinRange is Nothing, so the nearest station still
                ' appears here when it lies beyond withinrange. If no station was measured, the
                ' indices are still 0, and reading an empty bucket 0 throws, giving the default
                ' structure from the Catch.
                ClosestStationStructure.Closest.ICAOID = IndexedStationData(usestation).StationData(stationindex).ICAOID
                ClosestStationStructure.Closest.RangeNM = rangestationindex
                ClosestStationStructure.Closest.StationDataIndex = stationindex
                ClosestStationStructure.Closest.StationLIndex = usestation
                ClosestStationStructure.LastUpdate = Now

                Return ClosestStationStructure
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
        'Purpose:
        '   Scans entire ICAO structure, returns ranges and icaoid
    End Property

    ''' <summary>
    ''' Gives the same distance the scans use, taking the station's coordinates first and the
    ''' aircraft's second, in the order the scans pass them to Calculate_Distance.
    ''' </summary>
    Public Shared Function GetRangeFromStation(Stationlatitude As Single, StationLongitude As Single, aclat As Single, aclon As Single) As Single
        Dim range As Single
        range = AvMath.LLFuncs.Calculate_Distance(Stationlatitude, StationLongitude, aclat, aclon)
        Return range
    End Function

    ''' <summary>
    ''' Returns the first airport with this exact ID from its bucket. When none matches, the
    ''' function ends without a Return and yields a default StationStruct with ICAOID Nothing.
    ''' </summary>
    Public Shared Function AirportLookup(icaoid As String) As StationStruct
        Dim i As Long
        Dim index As Integer = GetIndexBasedonICAOID(icaoid)
        ' Bucket 104 holds IDs beginning "KL", such as "KLAX", and stands for the whole table
        ' here. While it is empty, every call runs Populate_Airport_Data again, even when other
        ' buckets are already filled.
        If IndexedAirportData(104).StationData Is Nothing Then 'If not previously loaded...
            Populate_Airport_Data() 'load all airport data 
        End If
        If icaoid IsNot Nothing And IndexedAirportData(index).StationData IsNot Nothing Then
            For i = 0 To UBound(IndexedAirportData(index).StationData)
                If IndexedAirportData(index).StationData(i).ICAOID = icaoid Then
                    Return IndexedAirportData(index).StationData(i)
                End If
            Next
        End If


    End Function

    ''' <summary>
    ''' Reads AllAirports.csv one line at a time and appends an airport for each line that splits on
    ''' commas into exactly four fields: ID, latitude, longitude and elevation in feet. Nothing is
    ''' cleared first, so each call adds to whatever IndexedAirportData already holds.
    ''' </summary>
    Public Shared Sub Populate_Airport_Data()
        Dim filespec As String = airportdatafolder + "AllAirports.csv"
        ' Dir returns an empty string when the file is absent, and the airport buckets then stay
        ' as they were.
        If Dir(filespec) = String.Empty Then
            Exit Sub
        End If
        Dim fs As New IO.FileStream(filespec, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
        Dim sr As New IO.StreamReader(fs)
        Dim b As String
        b = sr.ReadLine
        Dim i As Long = -1


        While b IsNot Nothing
            ' The comma split does no quote handling, so a value containing a comma yields more
            ' than four fields and the line is skipped.
            Dim nArr() As String = b.Split(","c)
            If nArr Is Nothing Then
            ElseIf UBound(nArr) = 3 Then
                Dim ID As String = nArr(0) 'Receive ID
                ' Val reads the leading number, accepts only a period as decimal point regardless
                ' of culture, and returns 0 for text. A header such as "ID,Lat,Lon,Elev" passes
                ' the field count, but its ID has length 2 and is not stored.
                Dim lat As Single = Val(nArr(1)) 'convert latitude to Single... 
                Dim lon As Single = Val(nArr(2))
                Dim elev As Single = Val(nArr(3))
                Dim acstation As New StationStruct
                acstation.StationType = StationTypes.Airport
                acstation.ICAOID = ID
                acstation.Latitude = lat
                acstation.Longitude = lon
                ' CInt rounds the feet to a whole number before conversion, with halves going to
                ' the even number, so 12.5 ft becomes 12.
                acstation.ElevationM = AvMath.Conversion.FeetToMeters(CInt(elev))
                acstation.Name = "placeholder"
                ' Only four-character IDs are kept. For example, "KJFK,40.64,-73.78,13" goes to
                ' bucket 102, while a three-character ID on an otherwise valid line is dropped.
                If ID.Length = 4 Then
                    Dim KIndex As Integer = GetIndexBasedonICAOID(acstation.ICAOID)
                    If IndexedAirportData(KIndex).StationData Is Nothing Then
                        ReDim IndexedAirportData(KIndex).StationData(0)
                    Else
                        ReDim Preserve IndexedAirportData(KIndex).StationData(UBound(IndexedAirportData(KIndex).StationData) + 1)
                    End If
                    IndexedAirportData(KIndex).StationData(UBound(IndexedAirportData(KIndex).StationData)) = acstation
                End If
            End If
            b = sr.ReadLine

        End While
        sr.Close()
        fs.Close()
    End Sub


    ''' <summary>
    ''' One navaid record read from VORData.bin or NDBData.bin; Elev and Freq are stored as read,
    ''' without conversion.
    ''' </summary>
    Public Structure VORNDBStruct
        Dim Ident As String
        Dim Name As String
        Dim Type As String
        Dim Lat As Single
        Dim Lon As Single
        Dim Elev As Single
        Dim Freq As Single


    End Structure

    ''' <summary>
    ''' Both arrays stay Nothing until their first lookup. If the file is absent they remain
    ''' Nothing, and every later lookup tries to load again.
    ''' </summary>
    Public Shared VORData() As VORNDBStruct = Nothing
    Public Shared NDBData() As VORNDBStruct = Nothing
    ''' <summary>
    ''' Returns the first VOR with this exact Ident, or a default VORNDBStruct with Ident Nothing
    ''' when none matches. With bUseLatLon, the position must also match after CInt rounds both
    ''' sides to whole degrees. A stored 40.6 and a given 41.4 both become 41 and match, while 40.5
    ''' rounds to 40 and 41.5 to 42, because halves go to the even number.
    ''' </summary>
    Public Shared Function VORLookup(id As String, Optional bUseLatLon As Boolean = False, Optional latitude As Single = 0, Optional longitude As Single = 0) As VORNDBStruct
        If VORData Is Nothing Then
            Populate_VOR_Data()
        End If

        If id IsNot Nothing And VORData IsNot Nothing Then
            For i As Long = 0 To UBound(VORData)
                If VORData(i).Ident = id Then
                    If bUseLatLon Then
                        ' A same-Ident entry at another position does not stop the loop, so a
                        ' later entry whose rounded coordinates match can still be returned.
                        If CInt(VORData(i).Lat) = CInt(latitude) And CInt(VORData(i).Lon) = CInt(longitude) Then
                            Return VORData(i)
                        End If
                    Else
                        Return VORData(i)
                    End If


                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Collects every VOR with this Ident in file order, keeping only those at the same rounded
    ''' whole-degree position when bUseLatLon is set. Returns Nothing, not an empty array, when
    ''' there is no match or id is Nothing.
    ''' </summary>
    Public Shared Function VORLookupMultiple(id As String, Optional bUseLatLon As Boolean = False, Optional latitude As Single = 0, Optional longitude As Single = 0) As VORNDBStruct()
        If VORData Is Nothing Then
            Populate_VOR_Data()
        End If

        Dim ret() As VORNDBStruct = Nothing

        If id IsNot Nothing And VORData IsNot Nothing Then
            For i As Long = 0 To UBound(VORData)
                If VORData(i).Ident = id Then
                    If bUseLatLon Then
                        If CInt(VORData(i).Lat) = CInt(latitude) And CInt(VORData(i).Lon) = CInt(longitude) Then
                            If ret Is Nothing Then
                                ReDim ret(0)
                            Else
                                ReDim Preserve ret(UBound(ret) + 1)
                            End If
                            ret(UBound(ret)) = VORData(i)
                        End If
                    Else
                        If ret Is Nothing Then
                            ReDim ret(0)
                        Else
                            ReDim Preserve ret(UBound(ret) + 1)
                        End If
                        ret(UBound(ret)) = VORData(i)
                    End If


                End If
            Next
        End If
        Return ret
    End Function
    ''' <summary>
    ''' NDB counterpart of VORLookup over NDBData, with the same rounding rule and the same default
    ''' result on a miss.
    ''' </summary>
    Public Shared Function NDBLookup(id As String, Optional bUseLatLon As Boolean = False, Optional latitude As Single = 0, Optional longitude As Single = 0) As VORNDBStruct
        If NDBData Is Nothing Then
            Populate_NDB_Data()
        End If

        If id IsNot Nothing And NDBData IsNot Nothing Then
            For i As Long = 0 To UBound(NDBData)
                If NDBData(i).Ident = id Then
                    If bUseLatLon Then
                        If CInt(NDBData(i).Lat) = CInt(latitude) And CInt(NDBData(i).Lon) = CInt(longitude) Then
                            Return NDBData(i)
                        End If
                    Else
                        Return NDBData(i)
                    End If
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' NDB counterpart of VORLookupMultiple: returns the matches in file order, or Nothing when
    ''' there are none.
    ''' </summary>
    Public Shared Function NDBLookupMultiple(id As String, Optional bUseLatLon As Boolean = False, Optional latitude As Single = 0, Optional longitude As Single = 0) As VORNDBStruct()
        If NDBData Is Nothing Then
            Populate_NDB_Data()
        End If
        Dim ret() As VORNDBStruct = Nothing
        If id IsNot Nothing And NDBData IsNot Nothing Then
            For i As Long = 0 To UBound(NDBData)
                If NDBData(i).Ident = id Then
                    If bUseLatLon Then
                        If CInt(NDBData(i).Lat) = CInt(latitude) And CInt(NDBData(i).Lon) = CInt(longitude) Then
                            If ret Is Nothing Then
                                ReDim ret(0)
                            Else
                                ReDim Preserve ret(UBound(ret) + 1)
                            End If
                            ret(UBound(ret)) = NDBData(i)
                        End If
                    Else
                        If ret Is Nothing Then
                            ReDim ret(0)
                        Else
                            ReDim Preserve ret(UBound(ret) + 1)
                        End If
                        ret(UBound(ret)) = NDBData(i)
                    End If

                End If
            Next
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Loads VORData from VORData.bin. Each record holds one length byte, that many single-byte
    ''' ident characters, and one further byte that is read and not stored. Then come two
    ''' BinaryReader strings, name then type, each with its own length prefix, and four Singles:
    ''' latitude, longitude, elevation and frequency.
    ''' </summary>
    Public Shared Sub Populate_VOR_Data()
        ' The buffer has 10001 slots and is not grown inside the loop, so a file with more records
        ' throws IndexOutOfRangeException, which is not caught here.
        Dim arr(10000) As VORNDBStruct
        Dim filespec As String = airportdatafolder + "VORData.bin"
        If Dir(filespec) = String.Empty Then
            Exit Sub
        End If
        Dim fs As New IO.FileStream(filespec, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
        Dim br As New IO.BinaryReader(fs)
        Dim counter As Long = 0
        ' The loop relies on the file ending on a record boundary; a truncated last record makes a
        ' read throw EndOfStreamException, and VORData is then not replaced.
        While fs.Position < fs.Length
            Dim identlength As Byte = br.ReadByte() 'For each structure, the length of the ident.
            Dim elev As Single
            Dim strIdent As String = Nothing
            Dim freq As Single
            For i As Integer = 0 To identlength - 1
                ' A length byte of 0 leaves strIdent as Nothing, so that record can only be
                ' matched by a Nothing id, which the lookups reject.
                strIdent &= Chr(br.ReadByte())
            Next
            Dim typelength As Byte = br.ReadByte()
            Dim strName As String
            Dim strtype As String
            Dim lat As Single
            Dim lon As Single
            counter += 1
            strName = br.ReadString()
            strtype = br.ReadString()
            lat = br.ReadSingle()
            lon = br.ReadSingle()
            elev = br.ReadSingle()
            freq = br.ReadSingle()
            arr(counter - 1).Elev = elev
            arr(counter - 1).Freq = freq
            arr(counter - 1).Ident = strIdent
            arr(counter - 1).Lat = lat
            arr(counter - 1).Lon = lon
            arr(counter - 1).Name = strName
            arr(counter - 1).Type = strtype

        End While
        ' Trims the buffer to counter + 1 elements, which leaves one default entry at the end. For
        ' example, three records give indices 0 to 3 with entry 3 empty (Ident Nothing), and the
        ' lookups never match that entry for a non-Nothing id.
        ReDim Preserve arr(counter)

        ' VORData is assigned only after the whole file has been read, so a failed read leaves it
        ' as it was and the next lookup retries when it is Nothing.
        VORData = arr
        arr = Nothing
        br.Close()
        fs.Close()
    End Sub

    ''' <summary>
    ''' Uses the same record layout, 10001-record limit and end-of-file rule as Populate_VOR_Data,
    ''' reading NDBData.bin into NDBData.
    ''' </summary>
    Public Shared Sub Populate_NDB_Data()
        Dim arr(10000) As VORNDBStruct
        Dim filespec As String = airportdatafolder + "NDBData.bin"
        If Dir(filespec) = String.Empty Then
            Exit Sub
        End If
        Dim fs As New IO.FileStream(filespec, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
        Dim br As New IO.BinaryReader(fs)
        Dim counter As Long = 0
        While fs.Position < fs.Length

            Dim identlength As Byte = br.ReadByte() 'For each structure, the length of the ident.
            Dim elev As Single
            Dim strIdent As String = Nothing
            Dim freq As Single
            For i As Integer = 0 To identlength - 1
                strIdent &= Chr(br.ReadByte())
            Next
            Dim typelength As Byte = br.ReadByte()
            Dim strName As String
            Dim strtype As String
            Dim lat As Single
            Dim lon As Single
            counter += 1
            strName = br.ReadString()
            strtype = br.ReadString()
            lat = br.ReadSingle()
            lon = br.ReadSingle()
            elev = br.ReadSingle()
            freq = br.ReadSingle()
            arr(counter - 1).Elev = elev
            arr(counter - 1).Freq = freq
            arr(counter - 1).Ident = strIdent
            arr(counter - 1).Lat = lat
            arr(counter - 1).Lon = lon
            arr(counter - 1).Name = strName
            arr(counter - 1).Type = strtype

        End While
        ' As with VORData, the result has one extra default entry at the end, so counter records
        ' give counter + 1 elements.
        ReDim Preserve arr(counter)
        NDBData = arr
        arr = Nothing
        br.Close()
        fs.Close()


    End Sub

End Class

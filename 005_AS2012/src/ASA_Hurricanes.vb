' Builds an avoid-zone for a tropical storm out of weather stations. Generate_Hurricane places one
' eye station, coded WEHR plus a hex index, at the storm centre. It surrounds the eye with many
' WWHR "starshoot" stations laid out on rings from GenCirclePoints and GenCirclePointsSym, and
' passes every station to AddStation. Each ring generator returns a latlonlist whose offsets are
' added directly to the centre's latitude and longitude. IndexToHurricaneWithinRange later finds
' an eye by looking up WEHR0 to WEHRF, and the shared hurricanecounter ties each storm's star
' codes to the order in which storms were accepted.
Imports WorldData
Imports WorldData.Station
Imports AvMath

Public Class ASA_Hurricanes

    ''' <summary>
    ''' Chooses the name prefix Generate_Hurricane gives the eye station; every value has a matching
    ''' case there, so the prefix is never left unset.
    ''' </summary>
    Public Enum HurricaneType
        Hurricane
        TropicalStorm
        TropicalDepression
        Cyclone
        Typhoon
    End Enum

    ''' <summary>
    ''' Shared across all calls and never reset in this class. It is incremented once per storm that
    ''' passes the filters in Generate_Hurricane, and its value picks the nicxx tag in that storm's
    ''' star codes.
    ''' </summary>
    Public Shared hurricanecounter As Integer = 0

    ''' <summary>
    ''' Only codes that begin with WEHR or WWHR are examined; every other code returns False. A
    ''' storm's centre (WEHR and its index) is the eye.
    ''' </summary>
    Public Shared Function isclosetoeye(ByVal icaoid As String) As Boolean
        'Only supports E and W hurricanes..not tracking a hurricane in Indian Ocean or South Pacific
        If icaoid.Length >= 4 And (icaoid.StartsWith("WEHR") Or icaoid.StartsWith("WWHR")) Then
            ' An eye code is accepted on its prefix alone, whatever hex index follows it.
            If icaoid.StartsWith("WEHR") Then
                Return True
            End If
            Select Case icaoid.Substring(2, 2)
                Case "AR"
                    Return True
                Case "VT"
                    Return True
                Case "VU"
                    Return True
                Case "VA"
                    Return True
                Case "VB"
                    Return True
                Case "VC"
                    Return True
                Case "VD"
                    Return True
                Case "EA"
                    Return True
                Case "EB"
                    Return True
                Case "EC"
                    Return True

            End Select
        End If

        ' Codes shorter than 4 characters, or with any other prefix, end here.
        Return False
    End Function

    ''' <summary>
    ''' Places the eye at (inlat, inlon) and writes every star station before the eye. The replace
    ''' flag is passed unchanged to each AddStation call. Only hindex values 0 to 15 give eye codes
    ''' that IndexToHurricaneWithinRange searches.
    ''' </summary>
    Public Shared Sub Generate_Hurricane(ByVal inlat As Single, ByVal inlon As Single, ByVal Name As String, ByVal HType As HurricaneType, ByVal maxwinds As Integer, ByVal range As Integer, ByVal hindex As Integer, ByVal replace As Boolean)
        'do not track depressions
        If maxwinds < 40 Then
            Exit Sub
        End If
        'sometimes Carmen has a duplicate ICAO ID
        If Name = "CARMEN" Then
            Exit Sub
        End If
        ' Both exits above run before this increment, so a skipped storm does not use up a counter
        ' value.
        hurricanecounter += 1
        Dim inc As Single
        'the outermost circle of stations comprises the extent of the storm.
        Dim hur As New StationStruct
        With hur
            ' The padding only affects the display name; no station code is built from Name.
            If Name.Length < 3 Then
                Name = Name & "x"
            End If
            ' The index is written in hex without padding, so hindex 10 gives "WEHRA" and hindex 3
            ' gives "WEHR3".
            .ICAOID = "WEHR" + hindex.ToString("X")
            .Latitude = inlat
            .Longitude = inlon


            Dim nn As String = Nothing

            Select Case HType
                Case HurricaneType.Cyclone
                    nn = "CYCLONE "
                Case HurricaneType.Hurricane
                    nn = "HURRICANE "
                Case HurricaneType.TropicalDepression
                    nn = "T DEPRESS "
                Case HurricaneType.TropicalStorm
                    nn = "T STORM "
                Case HurricaneType.Typhoon
                    nn = "TYPHOON "

            End Select
            .Name = nn + Name
            .ElevationM = 0
            .StationType = StationTypes.Weather_Avoid

        End With
        Dim arr As StationStruct() = Nothing
        ' The radius steps 0.1, 0.3, 0.5, 0.7, 0.9, 1.1, 1.3, 1.5, giving eight rings; the next
        ' step, 1.7, fails the 1.6 bound.
        inc = 0.1F
        While inc <= 1.6
            Dim llp As New latlonlist
            ' Inner rings combine a GenCirclePoints ring of radius inc with a GenCirclePointsSym
            ' ring of radius inc + 0.1. For example, inc 0.1 gives a 0.1 ring plus a 0.2 ring.
            ' Outer rings use GenCirclePointsSym alone.
            If inc <= 0.7 Then
                llp = GenCirclePoints(inlat, inlon, inc)
                Dim llps As latlonlist = GenCirclePointsSym(inlat, inlon, inc + 0.1)
                If llps.lat IsNot Nothing Then
                    ' Appends the symmetric ring to llp, growing lat and lon together so that
                    ' index c stays a matching pair.
                    For c As Integer = 0 To UBound(llps.lat)
                        If llp.lat Is Nothing Then
                            ReDim llp.lat(0)
                        Else
                            ReDim Preserve llp.lat(UBound(llp.lat) + 1)
                        End If
                        If llp.lon Is Nothing Then
                            ReDim llp.lon(0)
                        Else
                            ReDim Preserve llp.lon(UBound(llp.lon) + 1)
                        End If
                        llp.lat(UBound(llp.lat)) = llps.lat(c)
                        llp.lon(UBound(llp.lon)) = llps.lon(c)
                    Next
                End If
            Else
                llp = GenCirclePointsSym(inlat, inlon, inc)
            End If


            ' A generator that produced no points leaves lat as Nothing, and the ring is skipped.
            If llp.lat IsNot Nothing Then
                For p As Integer = 0 To UBound(llp.lat)
                    'generate name for storm star
                    Dim nicxx As String = Nothing

                    ' The tag depends only on which storm this is, not on the point. It is a
                    ' single digit for counters 1 to 9 and a fixed two-letter tag for 10 to 15.
                    Select Case hurricanecounter
                        Case 1 To 9
                            nicxx = hurricanecounter.ToString("0")
                        Case 10
                            nicxx = "NA"
                        Case 11
                            nicxx = "SA"
                        Case 12
                            nicxx = "MM"
                        Case 13
                            nicxx = "YY"
                        Case 14
                            nicxx = "ZZ"
                        Case 15
                            nicxx = "OO"
                    End Select

                    ' arr grows by one slot for every star across all rings of this storm. The new
                    ' slot's index is therefore a running count that makes each star's code unique
                    ' within the storm.
                    If arr Is Nothing Then
                        ReDim arr(0)
                    Else
                        ReDim Preserve arr(UBound(arr) + 1)
                    End If
                    Dim xx As Integer = UBound(arr)
                    Dim sxx As String = xx.ToString("X")
                    sxx = Hex(xx)
                    ' Pads to at least two hex digits; for example, storm 3 and index 10 give
                    ' "WWHR30A". In exact arithmetic a storm yields 4 × (20 + 16) + 4 × 16 = 208
                    ' stars, indices 0 to CF, so two digits suffice.
                    If sxx.Length = 1 Then
                        sxx = "0" + sxx
                    End If
                    With arr(UBound(arr))
                        .ICAOID = "WWHR" + nicxx + sxx
                        .StationType = StationTypes.Weather_Avoid
                        .Name = "STARSHOOT " + hur.Name
                        .ElevationM = 0
                        .Latitude = llp.lat(p)
                        .Longitude = llp.lon(p)

                        ' Each star is added as soon as it is filled in; arr is kept only to
                        ' number the stars.
                        AddStation(arr(UBound(arr)), replace)


                    End With
                Next
            End If
            inc += 0.2
        End While

        ' The eye goes in last, after all its star stations.
        AddStation(hur, replace)

    End Sub


    ''' <summary>
    ''' Returns the index (0 to 15) of the first eye station, in index order, whose distance from
    ''' the given point is below range. Returns 99 when none is near, so callers must test for 99
    ''' before using the result as an index.
    ''' </summary>
    Public Shared Function IndexToHurricaneWithinRange(ByVal inlat As Single, ByVal inlon As Single, ByVal range As Single) As Integer
        'get the hurricane index if exists
        For count As Integer = 0 To 15
            Dim str As StationStruct = StationLookup("WEHR" + count.ToString("X"), False)
            ' A lookup whose returned ICAOID is unset is treated as no eye at that index.
            If str.ICAOID IsNot Nothing Then
                If LLFuncs.Calculate_Distance(inlat, inlon, str.Latitude, str.Longitude) < range Then
                    Return count
                End If
            End If
        Next
        Return 99
    End Function

    ''' <summary>
    ''' Builds a ring of points from a set of columns. The columns are x = -rad, -rad/2, 0, rad/2,
    ''' rad, which is five in exact arithmetic. Each column adds four points: (x, ±y) and a
    ''' half-scale copy (x/2, ±y/2). The result is 20 points. rad must be positive: at 0 the step is
    ''' 0 and the loop never advances, and a negative rad skips the loop and returns empty arrays.
    ''' </summary>
    Public Shared Function GenCirclePoints(ByVal lat As Single, ByVal lon As Single, ByVal rad As Single) As latlonlist
        Dim rs As Single
        Dim ll As New latlonlist
        rs = rad * rad
        Dim ix As Single = -rad
        Dim x As Single = 0
        Dim y As Single = 0
        ' rad/2 serves both as the column step and as an outward push added to every y. For
        ' example, rad 0.1 gives y = 0.15 at x = 0 and y = 0.05 at x = ±0.1.
        Dim offset As Single = rad / 2
        While ix <= rad
            ' y is the circle height for this column plus the push, and it is applied to latitude
            ' while x is applied to longitude.
            x = ix
            'positive latitudes
            y = Math.Sqrt(rs - x * x) + offset
            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon + x
            ll.lat(UBound(ll.lat)) = lat + y

            'negative latitudes
            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon + x
            ll.lat(UBound(ll.lat)) = lat - y

            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ' The half-scale points fill the space between the centre and the outer pair.
            ll.lon(UBound(ll.lon)) = lon + x / 2
            ll.lat(UBound(ll.lat)) = lat + y / 2

            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon + x / 2
            ll.lat(UBound(ll.lat)) = lat - y / 2
            ' Steps to the next column.
            ix += offset

        End While
        Return ll
    End Function

    ''' <summary>
    ''' Builds a ring that is symmetric in all four quadrants. It has the four compass points at
    ''' distance rad, then 12 mirrored points per loop pass. The result is a latlonlist whose lat
    ''' and lon arrays grow together.
    ''' </summary>
    Public Shared Function GenCirclePointsSym(ByVal lat As Single, ByVal lon As Single, ByVal rad As Single) As latlonlist
        Dim rs As Single
        Dim ll As New latlonlist
        Dim x As Single = 0.0F
        Dim y As Single = 0.0F
        Dim iy As Single = 0.0F
        rs = rad * rad
        Dim ia As Single = 0.0F
        Dim offset As Single = rad / 2
        Dim offset2 As Single = rad / 4
        'add N
        If ll.lat Is Nothing Then
            ReDim ll.lat(0)
        Else
            ReDim Preserve ll.lat(UBound(ll.lat) + 1)
        End If
        If ll.lon Is Nothing Then
            ReDim ll.lon(0)
        Else
            ReDim Preserve ll.lon(UBound(ll.lon) + 1)
        End If
        ll.lon(UBound(ll.lon)) = lon
        ll.lat(UBound(ll.lat)) = lat + rad

        If ll.lat Is Nothing Then
            ReDim ll.lat(0)
        Else
            ReDim Preserve ll.lat(UBound(ll.lat) + 1)
        End If
        If ll.lon Is Nothing Then
            ReDim ll.lon(0)
        Else
            ReDim Preserve ll.lon(UBound(ll.lon) + 1)
        End If
        ll.lon(UBound(ll.lon)) = lon
        ll.lat(UBound(ll.lat)) = lat - rad

        If ll.lat Is Nothing Then
            ReDim ll.lat(0)
        Else
            ReDim Preserve ll.lat(UBound(ll.lat) + 1)
        End If
        If ll.lon Is Nothing Then
            ReDim ll.lon(0)
        Else
            ReDim Preserve ll.lon(UBound(ll.lon) + 1)
        End If
        ll.lon(UBound(ll.lon)) = lon + rad
        ll.lat(UBound(ll.lat)) = lat


        If ll.lat Is Nothing Then
            ReDim ll.lat(0)
        Else
            ReDim Preserve ll.lat(UBound(ll.lat) + 1)
        End If
        If ll.lon Is Nothing Then
            ReDim ll.lon(0)
        Else
            ReDim Preserve ll.lon(UBound(ll.lon) + 1)
        End If
        ll.lon(UBound(ll.lon)) = lon - rad
        ll.lat(UBound(ll.lat)) = lat
        y = rad
        x = rad * 0.75
        iy = offset2
        ia = offset


        ' x and y are circle heights at iy = rad/4 and ia = rad/2, each pushed out by an eighth of
        ' its own step. These values scale linearly with rad. For rad 1 they give x ≈ 0.968 +
        ' 0.125 = 1.093 and y ≈ 0.866 + 0.25 = 1.116.
        x = Math.Sqrt(rs - iy * iy) + offset2 / 2
        y = Math.Sqrt(rs - ia * ia) + offset / 2

        ' Each pass mirrors three pairs into all four quadrants: (±ia, ±y), (±iy, ±x) and (±x,
        ' ±iy). With rad 1, the first pass runs because 0.5 < 1.116. After the step, ia = 1 and y
        ' = 0 + 0.25, so the loop stops. Because every value scales with rad, any positive rad
        ' gives one pass and 16 points in total.
        While ia < y
            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon + ia
            ll.lat(UBound(ll.lat)) = lat + y

            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon + ia
            ll.lat(UBound(ll.lat)) = lat - y

            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon - ia
            ll.lat(UBound(ll.lat)) = lat + y

            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon - ia
            ll.lat(UBound(ll.lat)) = lat - y


            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon + iy
            ll.lat(UBound(ll.lat)) = lat + x

            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon + iy
            ll.lat(UBound(ll.lat)) = lat - x

            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon - iy
            ll.lat(UBound(ll.lat)) = lat + x

            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon - iy
            ll.lat(UBound(ll.lat)) = lat - x


            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon + x
            ll.lat(UBound(ll.lat)) = lat + iy

            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon + x
            ll.lat(UBound(ll.lat)) = lat - iy

            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon - x
            ll.lat(UBound(ll.lat)) = lat + iy

            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon - x
            ll.lat(UBound(ll.lat)) = lat - iy

            ' ia advances by rad/2 and iy by rad/4. x and y are then recomputed at the new
            ' positions for the loop test.
            ia += offset
            iy += offset2

            y = Math.Sqrt(rs - ia * ia) + offset / 2
            x = Math.Sqrt(rs - iy * iy) + offset2 / 2

        End While

        If ia = y Then

            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon + ia
            ll.lat(UBound(ll.lat)) = lat + y

            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon + ia
            ll.lat(UBound(ll.lat)) = lat - y

            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon - ia
            ll.lat(UBound(ll.lat)) = lat + y

            If ll.lat Is Nothing Then
                ReDim ll.lat(0)
            Else
                ReDim Preserve ll.lat(UBound(ll.lat) + 1)
            End If
            If ll.lon Is Nothing Then
                ReDim ll.lon(0)
            Else
                ReDim Preserve ll.lon(UBound(ll.lon) + 1)
            End If
            ll.lon(UBound(ll.lon)) = lon - ia
            ll.lat(UBound(ll.lat)) = lat - y

        End If

        Return ll
    End Function


    ''' <summary>
    ''' Holds points as parallel arrays in which index i of lat and lon form one point. Both arrays
    ''' are Nothing until the first point is appended, and every append grows them together.
    ''' </summary>
    Public Structure latlonlist
        Public lat As Single()
        Public lon As Single()
    End Structure

End Class

Public Class Weather
    Inherits WeatherConstants

	Public Structure StringType
		Dim METAR As String
		Dim Aloft As String
		Dim TAF As String
		Dim METAR_Includes_Altimeter As Boolean
		Dim METAR_Includes_Temperature As Boolean
		Dim METAR_Includes_Dewpoint As Boolean
		Dim METAR_Includes_SurfaceWinds As Boolean
		Dim METAR_Includes_Visibility As Boolean
		Dim METAR_Includes_Clouds As Boolean
		Dim METAR_IsAuto As Boolean
		Dim METAR_IsCAVOK As Boolean
		Dim METAR_Conditions() As String
	End Structure

    Public Structure WeatherType
        Dim StationIndex As Long
        Dim ICAOID As String
        Dim Clouds() As CloudType
        Dim Layers() As LayerType
        Dim SourceStrings As StringType '"string form of the original input - METAR or TAF and RAOB"
        Dim ZuluValidTime As Date 'time at which the weather values are represented
        Dim AltimeterQNH As Single '"always expressed in QNH (sea-level pressure adjust)"
        Dim AltimeterReportingAsQNH As Boolean
        Dim VisibilitySM As Single 'Visibility in statute miles.
        Dim VisibilityCeilingFT As Integer
        Dim PrecipRate As Byte 'Rain is 1=light, 2=medium, 3=heavy, 0 for clear sky. Snow is 4=light, 5=medium, 6=heavy
        Dim PrecipType As Byte 'Encoding of precipitation 
        Dim ThunderStorms As Boolean 'Indicates whether the other layer is a thunderstorm
        Dim LastSourceUpdate As Date
        Dim LastSynthesisUpdate As Date
        Dim Index As Integer 'pointdata index
        Dim StormLocAdded As Boolean 'just an internal variable, not saved.
        Dim CloudsAbove20K As Boolean 'TRUE if there are clouds above 20,000 feet. 
        Dim LIndex As Integer 'Lat/long index
        Dim SIndex As Integer 'Station index
        Dim InterpolationInformation As String 'No longer needed, but we want to maintain backwards compatibility with the serialized data.
    End Structure

    ''' <summary>
    ''' There are 147 buckets, indices 0 to 146. ClearPointData loops over the same fixed range, so
    ''' both must change together.
    ''' </summary>
    Public Shared IndexedPointData(146) As IndexPointData
    Public Shared InterpData() As WeatherType
    Public Shared ThermalData() As ThermalType
    Public Shared TempThermalData() As ThermalType
	Public Shared LastUpdate As Date

	Public Structure FWType
		Dim TypeForecast As Byte '0=Empty 1=BECMG - becoming 2=PROB - probability 3=TEMPO temporary
		Dim StartTimeZ As Date '(represents starting time of forecast in UTC)
		Dim EndTimeZ As Date '(represents ending time of forecast in UTC)
		'Individual Weather. When True, is forecast to replace in case of BECMG.
		Dim Clouds() As CloudType
		Dim Layers() As LayerType
		Dim AltimeterQNH As Single '"always expressed in QNH (sealevel pressure adjust)"
		    Dim EncodedMETARString As String '"string form of the original input - METAR or TAF and RAOB"
	End Structure
	Public Structure CloudType
		Dim BaseAltitudeFT As Integer '"in feet"
		Dim ThicknessFT As Integer '"in feet"
		Dim TypeCloud As Byte 'Type(1: AltoStratus, 2: Cirrus, 3: Cumulonimbus, 4: Cumulus, 5: Nimbostratus, 6: Stratocumulus, 7: Stratus) if Type = 0; then use layer's wind and verticalspeed for effect. 
		Dim Coverage As Byte 'Coverage(scattered(2), broken(3), or overcast(4))
		Dim Turbulence As Byte 'Turbulence(light(1), moderate(2), emodrate or severe(15)); Note, only use this field for simulations of aircraft.
		Dim Shear As Byte 'Shear(light(5), moderate(10), or strong(15))
		Dim TopShape As Byte 'TopShape(flat(1), round(2))
		Dim IcingRate As Byte 'IceRate(trace(55), light(60), moderate(65), heavy(70))
	End Structure

    ''' <summary>
    '''  Required for LayerType.
    ''' LayerType includes arrays of most of it's data, giving the possibility of having several weather systems in the same vertical location.
    ''' </summary>
    ''' <remarks></remarks>
	Public Structure LayerType
		'These values will be interpolated for values between defined locations. For slowly changing values, such as pressure, temperature and wind speed.
		Dim AltitudeFT As Long '"in feet"
		Dim DirectionT As Integer '"(in True) from which the wind is blowing"
		Dim SpeedKT As Integer '"(in knots) - means that the value is averaged"
		Dim GustingToKT As Integer '"in knots"
		Dim IsVariable As Boolean
		Dim VariableTLow As Integer
		Dim VariableTHigh As Integer
		Dim Turbulence As Byte '(Except weather analysis and simulation purposes this parameter is only taken into account for aircraft when LayerType.Clouds.Type = CloudType.TBC)
		Dim Temperature As Single 'in degrees C.
		Dim Dewpoint As Single 'in degrees C.
		Dim Shear As Byte '(Except weather analysis and simulation purposes this parameter is only taken into account for aircraft when CloudType = TBC)
	End Structure

	''' <summary>
	''' This is one bucket. Records are kept in insertion order, and the array grows by one for each
	''' new ID.
	''' </summary>
	Public Structure IndexPointData
		Dim PointData() As WeatherType
	End Structure

	''' <summary>
	''' The thermaltype describes invisible forces that affect the air at a given point. These can be
	''' random, universal, or special - such as an ability for a plane to locate thermals, or take advantage
	''' of thermals in flight.
	''' </summary>
	''' <remarks></remarks>
	Public Structure ThermalType
		Dim Lat As Single '"in real degrees"
		Dim Lon As Single '"in real degrees"
		Dim BaseAlt As Long '"in feet (ASL)"
		Dim UpperAlt As Long '"in feet (ASL)"
		Dim Decay As Single '"in degrees Kelvin per minute"
		Dim FPM As Integer '"in Feet per minute"
		Dim Range As Single 'In Nautical miles
		Dim Generated As Boolean
		Dim Index As Integer
	End Structure

    Public Structure LocalACType
        Dim Latitude As Single
        Dim Longitude As Single
        Dim Altitude As Single
        Dim ATCID As String
        Dim Weight As Single
    End Structure

    ''' <summary>
    ''' Returns the first record in the ID's bucket with a matching ICAOID.
    ''' </summary>
    Public Shared Function GetPointData(ICAOID As String) As WeatherType
        Dim SIndex As Integer = Station.GetIndexBasedonICAOID(ICAOID)
        If Not ICAOID Is Nothing And Not IndexedPointData(SIndex).PointData Is Nothing Then
            Dim i As Integer
            For i = 0 To UBound(IndexedPointData(SIndex).PointData)
                If IndexedPointData(SIndex).PointData(i).ICAOID = ICAOID Then
                    Return IndexedPointData(SIndex).PointData(i)
                End If
            Next
        End If
        ' When nothing is found, this returns a default record whose ICAOID is Nothing, which
        ' callers can test.
        Dim ct As WeatherType
        Return ct
    End Function


    ''' <summary>
    ''' Stores the whole record, replacing the one with the same ICAOID in its bucket or appending a
    ''' new one. IDs the station lookup does not know are ignored.
    ''' </summary>
    Public Shared Sub SetPointData(inwx As WeatherType)
        If inwx.ICAOID Is Nothing Then Exit Sub
        Dim st As Station.StationStruct = Station.StationLookup(inwx.ICAOID, False)
        If st.ICAOID Is Nothing Then
            Exit Sub
        End If 'nothing to do.
		Dim i As Integer = -1
		Dim LIndex As Integer = Station.GetIndexBasedonICAOID(inwx.ICAOID)
		If IndexedPointData(LIndex).PointData Is Nothing Then 'empty
			ReDim IndexedPointData(LIndex).PointData(0)
			i = 0
		Else 'something already there...
            For l As Int64 = 0 To UBound(IndexedPointData(LIndex).PointData)
                If IndexedPointData(LIndex).PointData(l).ICAOID = inwx.ICAOID Then
                    i = l
                    Exit For
                End If
            Next

			If i = -1 Then
				' ReDim Preserve copies the bucket, so each new ID costs a copy of the whole
				' bucket.
				ReDim Preserve IndexedPointData(LIndex).PointData(UBound(IndexedPointData(LIndex).PointData) + 1)
				i = UBound(IndexedPointData(LIndex).PointData)
			End If
		End If
        ' Index is the slot within the bucket. It stays valid because entries are never removed
        ' one at a time; only whole buckets are cleared.
        inwx.Index = i
		inwx.LIndex = LIndex
		inwx.SIndex = st.Index
		' Both timestamps are local time from Now, not UTC.
		inwx.LastSynthesisUpdate = Now
		IndexedPointData(LIndex).PointData(i) = inwx
		LastUpdate = Now
	End Sub

	''' <summary>
	''' This is a linear search, and the first match wins. Both the empty-array and not-found cases
	''' return a default record with ICAOID Nothing.
	''' </summary>
	Public Shared Function GetInterpData(ICAOID As String) As WeatherType
		Dim i As Int64
		If InterpData Is Nothing Then
			Return Nothing
		Else
			For i = 0 To UBound(InterpData)
				If InterpData(i).ICAOID = ICAOID Then
					Return InterpData(i)
				End If
			Next
		End If
        Dim ct As WeatherType
        Return ct
    End Function

	''' <summary>
	''' Unlike SetPointData, no station lookup is needed here. Any ID that is not Nothing gets an
	''' entry in this flat list.
	''' </summary>
	Public Shared Sub SetInterpData(inwx As WeatherType)
		If inwx.ICAOID Is Nothing Then Exit Sub
		Dim i As Int64 = -1
		If InterpData Is Nothing Then 'empty
			ReDim InterpData(0)
			i = 0
		Else 'something already there...
			For l As Int64 = 0 To UBound(InterpData)
				If InterpData(l).ICAOID = inwx.ICAOID Then
					i = l
					Exit For
				End If
			Next
			If i = -1 Then
				ReDim Preserve InterpData(UBound(InterpData) + 1)
				i = UBound(InterpData)
			End If
		End If
		inwx.LastSynthesisUpdate = Now
		inwx.Index = i
		InterpData(i) = inwx
	End Sub

    ''' <summary>
    ''' Copies only the source strings and index fields into the stored record. Clouds, layers,
    ''' altimeter and the other fields keep their previous values. With suppressing set, the
    ''' incoming strings are discarded and the stored METAR is only marked.
    ''' </summary>
    Public Shared Sub SetOnlyNewSourceStrings(inwx As WeatherType, Optional suppressing As Boolean = False)
        If inwx.ICAOID Is Nothing Then Exit Sub
        Dim st As Station.StationStruct = Station.StationLookup(inwx.ICAOID, False)
        If st.ICAOID Is Nothing Then
            ' Unknown stations are accepted only when the ID starts with "MAP", and then only if
            ' no record with another ID in bucket 7 carries the same MKEY.
            If inwx.ICAOID.StartsWith("MAP") Then
                If Not Weather.IndexedPointData(7).PointData Is Nothing Then 'This is where all non-physical station data goes.
                    For l As Integer = 0 To UBound(Weather.IndexedPointData(7).PointData)
                        If Not Weather.IndexedPointData(7).PointData(l).SourceStrings.METAR Is Nothing Then
                            If Weather.IndexedPointData(7).PointData(l).SourceStrings.METAR <> "Not Included" Then
                                Dim tMKEY As String = Weather.IndexedPointData(7).PointData(l).SourceStrings.METAR
                                If tMKEY.Contains("MKEY:") Then
                                    ' InStr is 1-based and finds the "M", so adding 4 gives the
                                    ' 0-based index just past "MKEY:". For "A MKEY:X12 B", InStr
                                    ' is 3, Substring(7) is "X12 B", and the next line cuts it at
                                    ' the space to "X12".
                                    Dim tMKEY2 As String = tMKEY.Substring(InStr(tMKEY, "MKEY:") + 4)
                                    If InStr(tMKEY2, " ") > 0 Then tMKEY2 = tMKEY2.Substring(0, InStr(tMKEY2, " ") - 1) 'Grab entire MKEY.
                                    If Not inwx.SourceStrings.METAR Is Nothing Then
                                        If inwx.SourceStrings.METAR <> "Not Included" Then
                                            Dim tNTMMKEY As String = inwx.SourceStrings.METAR
                                            If tNTMMKEY.Contains("MKEY:") Then
                                                Dim tNTMMKEY2 As String = tNTMMKEY.Substring(InStr(tNTMMKEY, "MKEY:") + 4)
                                                If InStr(tNTMMKEY2, " ") > 0 Then tNTMMKEY2 = tNTMMKEY2.Substring(0, InStr(tNTMMKEY2, " ") - 1) 'Grab entire MKEY.
                                                ' A shared key only blocks the update when it
                                                ' belongs to a different ID. The same ID falls
                                                ' through and is updated normally.
                                                If tMKEY2 = tNTMMKEY2 And Weather.IndexedPointData(7).PointData(l).ICAOID <> inwx.ICAOID Then
                                                    Exit Sub
                                                    'There is a match.
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Else
                Exit Sub
            End If
        End If
		Dim i As Int64 = -1
		Dim LIndex As Integer = Station.GetIndexBasedonICAOID(inwx.ICAOID)
		Dim SIndex As Integer = st.Index
		If Weather.IndexedPointData(LIndex).PointData Is Nothing Then 'empty
			ReDim Weather.IndexedPointData(LIndex).PointData(0)
			i = 0
		Else 'something already there...
			For l As Int64 = 0 To UBound(Weather.IndexedPointData(LIndex).PointData)
				If Weather.IndexedPointData(LIndex).PointData(l).ICAOID = inwx.ICAOID Then
					i = l
					Exit For
				End If
			Next
			If i = -1 Then
                ' A new slot holds nothing to mark, so the incoming strings are always copied.
                suppressing = False 'No data yet...
                ReDim Preserve Weather.IndexedPointData(LIndex).PointData(UBound(Weather.IndexedPointData(LIndex).PointData) + 1)
				i = UBound(Weather.IndexedPointData(LIndex).PointData)
			End If

		End If
		' An identical METAR means nothing changed, so the record and LastUpdate are left alone.
		' VB string equality treats Nothing and "" as equal here.
		If inwx.SourceStrings.METAR = Weather.IndexedPointData(LIndex).PointData(i).SourceStrings.METAR Then
			Exit Sub
        End If
        ' Suppressing works on the stored METAR, so it is turned off when there is none, and the
        ' incoming strings are copied instead.
        If Weather.IndexedPointData(LIndex).PointData(i).SourceStrings.METAR Is Nothing Then
            suppressing = False 'keeps crashing on contains when this is set to true and the metar field is nothing.
        End If
        ' Replace drops both surrounding spaces, so "A BECMG B" becomes "AB". The Contains check
        ' keeps the marker from being appended twice on repeated calls. LastUpdate is not touched
        ' in this branch.
        If suppressing = True Then 'remove replaceability only, cause it's newer!
            If Weather.IndexedPointData(LIndex).PointData(i).SourceStrings.METAR.Contains(" BECMG ") Then
                Weather.IndexedPointData(LIndex).PointData(i).SourceStrings.METAR = Replace(Weather.IndexedPointData(LIndex).PointData(i).SourceStrings.METAR, " BECMG ", "")
            End If
            If Not Weather.IndexedPointData(LIndex).PointData(i).SourceStrings.METAR.Contains(" NoIntrp") Then
                Weather.IndexedPointData(LIndex).PointData(i).SourceStrings.METAR += " NoIntrp=TRUE"
            End If
        Else
            Weather.IndexedPointData(LIndex).PointData(i).SourceStrings.Aloft = inwx.SourceStrings.Aloft
            Weather.IndexedPointData(LIndex).PointData(i).SourceStrings.METAR = inwx.SourceStrings.METAR
            Weather.IndexedPointData(LIndex).PointData(i).SourceStrings.TAF = inwx.SourceStrings.TAF
            Weather.IndexedPointData(LIndex).PointData(i).ICAOID = inwx.ICAOID
            Weather.IndexedPointData(LIndex).PointData(i).Index = i
            Weather.IndexedPointData(LIndex).PointData(i).LIndex = LIndex
            Weather.IndexedPointData(LIndex).PointData(i).SIndex = SIndex
            Weather.IndexedPointData(LIndex).PointData(i).LastSourceUpdate = inwx.LastSourceUpdate
            Weather.LastUpdate = Now
        End If
    End Sub


	''' <summary>
	''' Setting each bucket to Nothing makes the next Set start a fresh array. InterpData and the
	''' thermal arrays are not cleared.
	''' </summary>
	Public Shared Sub ClearPointData()
        For i As Integer = 0 To 146
            Weather.IndexedPointData(i) = Nothing
		Next
		' Nothing for a Date is Date.MinValue, so the time of any later update is later than this.
		LastUpdate = Nothing
	End Sub


End Class

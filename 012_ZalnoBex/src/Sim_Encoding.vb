' Turns one parsed weather record into input for two simulator formats. EncodeforFSX builds a
' single space-separated text string, appending sections in a fixed order: station and time, wind
' layers, visibility, clouds, temperature pairs, then altimeter. EncodeforFS9 instead fills a
' fixed-size FS9.Store_Type record with cloud, wind, temperature, pressure and visibility entries.
' Both functions are shared and keep no state between calls, but both write some adjusted values
' back into the arrays of the record they receive. Both draw from Random for some cloud values, so
' the same input can give different output.
Imports WorldData, PeldaTo
Imports FS9 = CalleLor.FSUIPC_Structs
Imports AvMath

''' <summary>
''' Holds only shared functions, so callers use Sim_Encoding.EncodeforFSX or
''' Sim_Encoding.EncodeforFS9 without creating an instance.
''' </summary>
Public Class Sim_Encoding

#Region "FSX Encoding"

    ''' <summary>
    ''' Option priority throughout: when fsx_dwcenabled is set, the fsx_dwc values replace the
    ''' reported wind, temperature and pressure. lockwindoption only applies when fsx_dwcenabled is
    ''' off. The fsx_dvc values replace visibility. overpmdg decides whether altitudes are written
    ''' as absolute meters or as meters above elev.
    ''' </summary>
    Public Shared Function EncodeforFSX(ByVal inwx As Weather.WeatherType, ByVal elev As Integer, ByVal MaximumUpperVisibilitySM As Integer, ByVal SendGlobal As Boolean, _
                                        ByVal DisableWindsAloft As Boolean, ByVal ICAOIsCloseToEye As Boolean, Optional ByVal fsx_dwcenabled As Boolean = False, Optional ByVal fsx_dwcdir As Integer = 0, _
      Optional ByVal fsx_dwcspeed As Integer = 0, Optional ByVal fsx_dwctemp As Single = 0, Optional ByVal fsx_dwcbaro As Single = 0, Optional ByVal fsx_dvcenabled As Boolean = False, _
      Optional ByVal fsx_dvcvis As Single = 0, Optional ByVal currAltitude As Integer = 0, Optional ByVal overpmdg As Boolean = False, Optional ByVal lockwindoption As Boolean = False, _
                                        Optional ByVal LockWindDir As Integer = 0, Optional ByVal LockWindSpeed As Integer = 0) As String

        ' Both ICAOID and Layers must be present, otherwise Nothing is returned and callers must
        ' handle that. Layers(0) is read later without a length check, so Layers also needs at
        ' least one element.
        If Not inwx.ICAOID Is Nothing And Not inwx.Layers Is Nothing Then
            'Begin String Initialization
            Dim strReturn As String = inwx.ICAOID & " "
            Dim strTemp As String
            Dim strDewp As String
            Dim LowLimit As Integer
            Dim HighLimit As Integer
            Dim ALow As Boolean

            ' A default (Nothing) DateTime selects the fixed fallback stamp. Otherwise day, hour
            ' and minute are written as two digits each; for example, the 5th at 09:07 gives
            ' "050907Z ".
            If inwx.ZuluValidTime <> Nothing Then
                strReturn = strReturn + inwx.ZuluValidTime.Day.ToString("00") + inwx.ZuluValidTime.Hour.ToString("00") + inwx.ZuluValidTime.Minute.ToString("00") + "Z "
            Else
                strReturn = strReturn + "281953Z "
            End If
            'End String Initialization


            '*******************************************
            'Begin Winds
            '*******************************************
            Dim m As Integer
            ' With winds aloft disabled, only the surface layer 0 is encoded; otherwise every
            ' layer up to UBound(Layers) is.
            Dim WindUpperLimit As Integer = 0
            If DisableWindsAloft = True Then
                WindUpperLimit = 0
            Else
                WindUpperLimit = UBound(inwx.Layers)
            End If
            For m = 0 To WindUpperLimit  'NOTE!!!!! THIS IS DIFFERENT FROM THE OTHER FORMATS!!!!!
                ALow = False
                If ALow = False Or m = 0 Then
                    ' A negative direction is reset to 0 inside the record's own Layers array, so
                    ' "000" is written instead of a signed value such as "-005".
                    If inwx.Layers(m).DirectionT < 0 Then
                        inwx.Layers(m).DirectionT = 0
                    End If
                    ' Direction source, checked in order: the fsx_dwc direction, then LockWindDir,
                    ' then the reported direction. Inside this loop the lock direction applies to
                    ' every layer, while the lock speed below applies only to layer 0.
                    If fsx_dwcenabled = True Then
                        strReturn += fsx_dwcdir.ToString("000")
                    ElseIf lockwindoption = True Then
                        strReturn += LockWindDir.ToString("000")
                    Else
                        strReturn += inwx.Layers(m).DirectionT.ToString("000")
                    End If
                    ' The surface layer writes speed, an optional gust, "KT ", then its altitude
                    ' in meters with elev not subtracted. Upper layers use the separate altitude
                    ' rule in the Else branch.
                    If m = 0 Then
                        If fsx_dwcenabled = True Then
                            strReturn += fsx_dwcspeed.ToString("00")
                        ElseIf lockwindoption = True Then
                            strReturn += LockWindSpeed.ToString("00")
                        Else
                            strReturn += inwx.Layers(m).SpeedKT.ToString("00")
                        End If
                        ' A gust such as 25 kt is written as "G25". It is left out when
                        ' fsx_dwcenabled is on and currAltitude exceeds elev by more than 6000.
                        If inwx.Layers(m).GustingToKT > 0 Then
                            If fsx_dwcenabled = True And (currAltitude - elev) > 6000 Then
                            Else
                                strReturn = strReturn & "G" & inwx.Layers(m).GustingToKT.ToString("00")
                            End If
                        End If
                        strReturn = strReturn & "KT "
                        ' The surface altitude is converted from feet and written as five digits;
                        ' for example, 1000 ft is about 305 m, written "00305".
                        strReturn += AvMath.Conversion.FeetToMeters(inwx.Layers(m).AltitudeFT).ToString("00000")
                    Else
                        ' Upper layers take the fsx_dwc speed when it is enabled, but never
                        ' LockWindSpeed.
                        If fsx_dwcenabled = True Then
                            strReturn = strReturn & fsx_dwcspeed.ToString("00") & "KT "
                        Else
                            strReturn = strReturn & inwx.Layers(m).SpeedKT.ToString("00") & "KT "
                        End If
                        ' When fsx_dwcenabled is on and overpmdg is off, the absolute meters are
                        ' written. Otherwise elev is subtracted: a 3000 ft layer (about 914 m)
                        ' with elev 100 gives "00814", and a layer below elev gives a negative
                        ' field.
                        If fsx_dwcenabled = True And overpmdg = False Then
                            strReturn += AvMath.Conversion.FeetToMeters(inwx.Layers(m).AltitudeFT).ToString("00000")
                        Else
                            strReturn += (AvMath.Conversion.FeetToMeters(inwx.Layers(m).AltitudeFT) - elev).ToString("00000")
                        End If
                    End If


                    Dim HTurb As String
                    HTurb = Nothing
                    ' Maps the layer's turbulence to a token, and unknown values get the same
                    ' token as NONE. The cloud section below uses the same table, so the two
                    ' tables must be kept matching.
                    Select Case inwx.Layers(m).Turbulence
                        Case WorldData.Weather.TurbulenceConst.NONE
                            HTurb = "H"
                        Case WorldData.Weather.TurbulenceConst.LIGHT
                            HTurb = "HCA"
                        Case WorldData.Weather.TurbulenceConst.MLIGHT
                            HTurb = "HC"
                        Case WorldData.Weather.TurbulenceConst.MODERATE
                            HTurb = "HCC"
                        Case WorldData.Weather.TurbulenceConst.HEAVY
                            HTurb = "HRC"
                        Case Else
                            HTurb = "H"
                    End Select

                    Dim WSaT As String
                    WSaT = Nothing
                    ' The shear token is appended directly after the turbulence token with no
                    ' separator; for example, LIGHT turbulence with no shear gives "HCAG ".
                    Select Case inwx.Layers(m).Shear
                        Case WorldData.Weather.ShearConst.NONE
                            WSaT = "G"
                        Case WorldData.Weather.ShearConst.LIGHT
                            WSaT = "HCC"
                        Case WorldData.Weather.ShearConst.MODERATE
                            WSaT = "HRC"
                        Case WorldData.Weather.ShearConst.HEAVY
                            WSaT = "HX"
                        Case Else
                            WSaT = "G"
                    End Select

                    strReturn = strReturn & HTurb & WSaT & " "

                    ' The variable-wind token is skipped when fsx_dwcenabled is on and
                    ' currAltitude exceeds elev by more than 1500. HighLimit receives VariableTLow
                    ' and LowLimit receives VariableTHigh, so Low 200 and High 260 give "200V260
                    ' ". Two zero limits give "000V359".
                    If inwx.Layers(m).IsVariable = True Then
                        If fsx_dwcenabled = True And (currAltitude - elev) > 1500 Then
                        Else
                            HighLimit = inwx.Layers(m).VariableTLow
                            LowLimit = inwx.Layers(m).VariableTHigh
                            If HighLimit = 0 And LowLimit = 0 Then
                                HighLimit = 0
                                LowLimit = 359
                            End If


                            strReturn = strReturn & HighLimit.ToString("000") & "V" & LowLimit.ToString("000") & " "


                        End If
                    End If
                End If
            Next

            ' With winds aloft disabled and no fsx_dwc override, two fixed tokens follow the
            ' surface wind. The first embeds Layers(0).AltitudeFT + 5, unconverted feet; for
            ' example, 100 gives "00105".
            If DisableWindsAloft = True Then
                If fsx_dwcenabled = False Then
                    strReturn = strReturn & "200024005" & (inwx.Layers(0).AltitudeFT + 5).ToString("00000") & "H5C/// "
                    strReturn = strReturn & "H005C/// "
                End If
            End If

            '*******************************************
            'Begin Visibility
            '*******************************************
            If inwx.ICAOID.StartsWith("BGKK") Or inwx.ICAOID.StartsWith("BGJH") Then
                ' For stations starting with BGKK or BGJH, the whole visibility section is
                ' replaced by fixed tokens. The tokens are chosen by ICAOIsCloseToEye and by
                ' whether the fsx_dvc visibility override is on.
                If ICAOIsCloseToEye = True Then
                    If fsx_dvcenabled = True Then
                        strReturn = strReturn & AvMath.Conversion.SMToKM(fsx_dvcvis).ToString("00000") & "NDV "
                        strReturn = strReturn & "0000NE///// R00/000N "
                    Else
                        strReturn = strReturn & "9999NE///// R00/000N "
                    End If

                Else

                    If fsx_dvcenabled = True Then
                        strReturn = strReturn & AvMath.Conversion.SMToKM(fsx_dvcvis).ToString("00000") & "NDV "
                        strReturn = strReturn & "0000NW///// R00/000N "
                    Else
                        strReturn = strReturn & "5000NE///// R00/000N "
                    End If
                End If
                ' Jumps past the normal visibility and upper-visibility tokens, straight to the
                ' cloud section.
                GoTo WeatherPart
            End If


            ' The 0.05 SM floor is applied before the fsx_dvc override, so an override value is
            ' written without that floor.
            Dim fMWxVis As Single = inwx.VisibilitySM
            If fMWxVis < 0.05 Then fMWxVis = 0.05

            If fsx_dvcenabled = True Then
                fMWxVis = fsx_dvcvis
            End If

            ' Below 5 SM, the visibility is written in meters with four digits; for example, 3 SM
            ' is about 4828 m, giving "4828 ". From 5 SM up it is written in whole kilometers with
            ' five digits plus "NDV"; for example, 10 SM gives "00016NDV ".
            If fMWxVis < 5 Then
                strReturn = strReturn & AvMath.Conversion.SMToMeters(fMWxVis).ToString("0000") & " "
            Else
                strReturn = strReturn & AvMath.Conversion.SMToKM(fMWxVis).ToString("00000") & "NDV "
            End If
            ' The comparison is made in feet, but the stored value is meters, converted to
            ' Integer. For example, a 10000 ft ceiling becomes about 3048 m, then 5048 after
            ' adding 2000. A 1500 ft ceiling keeps the base 2000 and ends at 4000.
            Dim MaxVisAlt As Integer = 2000
            If inwx.VisibilityCeilingFT > 2000 Then
                MaxVisAlt = AvMath.Conversion.FeetToMeters(inwx.VisibilityCeilingFT)
            End If
            MaxVisAlt = MaxVisAlt + 2000
            If fsx_dvcenabled = True Then
                strReturn = strReturn & "0000NW///// R00/000N "
            Else
                strReturn = strReturn & "0000NW" & MaxVisAlt.ToString("00000") & " "
            End If

            ' An extra upper-visibility token is written only without the fsx_dvc override and
            ' only when MaximumUpperVisibilitySM is below 200. For example, 100 with MaxVisAlt
            ' 5048 gives "00100NW03048ND ".
            Dim UpperVisbLimit As Integer = MaximumUpperVisibilitySM
            If fsx_dvcenabled = False Then
                If UpperVisbLimit < 200 Then
                    If UpperVisbLimit > 199 Then UpperVisbLimit = 199
                    strReturn = strReturn & UpperVisbLimit.ToString("00000") & "NW" & (MaxVisAlt - 2000).ToString("00000") & "ND "
                End If
            End If

            '*******************************************
            'Begin Clouds
            '*******************************************
WeatherPart:
            ' Clouds are encoded only when present and when the station is not close to the eye.
            ' When the station is close to the eye, the Else branch writes a clear-sky token
            ' instead. When there are no clouds and the station is not close, nothing is written.
            If Not inwx.Clouds Is Nothing And ICAOIsCloseToEye = False Then
                ' A leading cumulonimbus trims the array to that single element using ReDim
                ' Preserve on inwx.Clouds, so later layers are dropped. Clouds(0) is read here, so
                ' an empty array raises an exception.
                If inwx.Clouds(0).TypeCloud = WorldData.Weather.CloudTypeConst.CUMULONIMBUS Then
                    ReDim Preserve inwx.Clouds(0)
                End If

                For m = 0 To UBound(inwx.Clouds)
                    'Determine Coverage Amount
                    Dim StrCoverage As String
                    ' Coverage is written as five digits; for example, 4 gives "00004".
                    StrCoverage = inwx.Clouds(m).Coverage.ToString("00000")

                    'Determine Cloud Type (Necessary to determine Thickness)
                    Dim CloudType As String
                    CloudType = Nothing
                    Dim PrecipScenic As String
                    PrecipScenic = Nothing
                    Dim LowerLim As Integer
                    Select Case inwx.Clouds(m).TypeCloud
                        ' Every case of the 1 to 10 draw gives the same pair, so stratus output
                        ' does not depend on the random value.
                        Case WorldData.Weather.CloudTypeConst.STRATOCLOUD
                            Dim rr As New Random
                            Select Case rr.Next(1, 10 + 1)
                                Case 1, 2, 3
                                    CloudType = "EW"
                                    PrecipScenic = "GP"
                                Case 5, 6, 7
                                    CloudType = "EW"
                                    PrecipScenic = "GP"
                                Case 8, 9, 10
                                    CloudType = "EW"
                                    PrecipScenic = "GP"
                                Case Else
                                    CloudType = "EW"
                                    PrecipScenic = "GP"
                            End Select
                        ' Chooses the type by base altitude: below 8000 gives CU, 8000 to 25000
                        ' gives AC, and above 25000 gives EW. Negative bases fall to Case Else and
                        ' get CU. AC is later turned into CU by the mapping before output, so only
                        ' EW changes the final token.
                        Case WorldData.Weather.CloudTypeConst.ALTOCLOUD
                            LowerLim = inwx.Clouds(m).BaseAltitudeFT
                            Select Case LowerLim
                                Case 0 To 7999
                                    CloudType = "CU"
                                    PrecipScenic = "GP"
                                Case 8000 To 25000
                                    CloudType = "AC"
                                    PrecipScenic = "GP"
                                Case Is > 25000
                                    CloudType = "EW"
                                    PrecipScenic = "GP"
                                Case Else
                                    CloudType = "CU"
                                    PrecipScenic = "GP"
                            End Select
                        ' Cirrus is CC unless its base is above 25000. The draw of 1 to 10 then
                        ' overwrites PrecipScenic: values 1 or 2 (about 20%) give "CI", and
                        ' anything else gives "GP".
                        Case WorldData.Weather.CloudTypeConst.CIRROCLOUD
                            LowerLim = inwx.Clouds(m).BaseAltitudeFT
                            Select Case LowerLim
                                Case 0 To 7999
                                    CloudType = "CC"
                                    PrecipScenic = "GP"
                                Case 8000 To 25000
                                    CloudType = "CC"
                                    PrecipScenic = "GP"
                                Case Is > 25000
                                    CloudType = "EW"
                                    PrecipScenic = "GP"
                                Case Else
                                    CloudType = "CC"
                                    PrecipScenic = "GP"
                            End Select
                            Dim r As Integer
                            r = New Random().Next(1, 10 + 1)
                            If r <= 2 Then
                                PrecipScenic = "CI"
                            Else
                                PrecipScenic = "GP"
                            End If

                        ' A cumulonimbus at or below 25000 gets tokens that contain spaces. This
                        ' splits this cloud's entry into several space-separated parts in the
                        ' output.
                        Case WorldData.Weather.CloudTypeConst.CUMULONIMBUS
                            If inwx.Clouds(m).BaseAltitudeFT > 25000 Then
                                CloudType = "EW"
                                PrecipScenic = "GP"
                            Else
                                CloudType = "C B"
                                PrecipScenic = "J RW"
                            End If


                        Case Else
                            CloudType = "EW"
                            PrecipScenic = "GP"
                    End Select

                    ' With precipitation reported, an alto cloud based below 12000 gets "CBRW".
                    ' The mapping before output turns that into "CU", so the type written is CU
                    ' and PrecipScenic is "GP".
                    If inwx.PrecipType > 0 And inwx.Clouds(m).BaseAltitudeFT < 12000 Then
                        If inwx.Clouds(m).TypeCloud = Weather.CloudTypeConst.ALTOCLOUD Then
                            CloudType = "CBRW"
                            PrecipScenic = "GP"
                        End If
                    End If



                    Dim UpperLimit As Double
                    Dim StrLowerLimit As String
                    StrLowerLimit = String.Empty
                    ' The base is written in hundreds of feet as three digits. With fsx_dwcenabled
                    ' on and overpmdg off, elev is converted to feet and added: a 2500 ft base
                    ' with elev 100 m (about 328 ft) gives Fix(28.28), written "028". Otherwise
                    ' the same base gives "025".
                    If fsx_dwcenabled = True And overpmdg = False Then
                        UpperLimit = Fix((inwx.Clouds(m).BaseAltitudeFT + AvMath.Conversion.MetersToFeet(elev)) / 100)
                        StrLowerLimit = UpperLimit.ToString("000")
                    Else
                        UpperLimit = Fix(inwx.Clouds(m).BaseAltitudeFT / 100)
                        StrLowerLimit = UpperLimit.ToString("000")
                    End If

                    '*************************************************************
                    'Turbulence String Part   
                    '*************************************************************
                    Dim TurbString2 As String
                    TurbString2 = Nothing
                    ' Uses the same turbulence table as the wind layers above.
                    Select Case inwx.Clouds(m).Turbulence
                        Case WorldData.Weather.TurbulenceConst.NONE
                            TurbString2 = "H"
                        Case WorldData.Weather.TurbulenceConst.LIGHT
                            TurbString2 = "HCA"
                        Case WorldData.Weather.TurbulenceConst.MLIGHT
                            TurbString2 = "HC"
                        Case WorldData.Weather.TurbulenceConst.MODERATE
                            TurbString2 = "HCC"
                        Case WorldData.Weather.TurbulenceConst.HEAVY
                            TurbString2 = "HRC"
                        Case Else
                            TurbString2 = "H"
                    End Select
                    '*************************************************************
                    'Rain Type String Part   
                    '*************************************************************
                    Dim RainTypeString As String
                    RainTypeString = Nothing
                    ' The rate comes from the whole report's PrecipRate, not from the cloud.
                    ' Clouds based at 25000 or higher always get "V".
                    If inwx.Clouds(m).BaseAltitudeFT < 25000 Then
                        Select Case inwx.PrecipRate
                            Case WorldData.Weather.RainRateConst.NONE, WorldData.Weather.RainRateConst.NONE_DUPLICATE
                                RainTypeString = "V"
                            Case WorldData.Weather.RainRateConst.LIGHT
                                RainTypeString = "HC"
                            Case WorldData.Weather.RainRateConst.MLIGHT
                                RainTypeString = "HCC"
                            Case WorldData.Weather.RainRateConst.MODERATE
                                RainTypeString = "CA"
                            Case WorldData.Weather.RainRateConst.HEAVY
                                RainTypeString = "HM"
                            Case Else
                                RainTypeString = "V"
                        End Select
                    Else
                        RainTypeString = "V"
                    End If

                    '*************************************************************
                    'Precipitation Type String 
                    '*************************************************************
                    Dim PrecipTypeString As String
                    PrecipTypeString = Nothing
                    ' The precipitation type also comes from the whole report. Clouds based at
                    ' 25000 or higher always get "H".
                    If inwx.Clouds(m).BaseAltitudeFT < 25000 Then
                        Select Case inwx.PrecipType
                            Case WorldData.Weather.PrecipTypeConst.NONE
                                PrecipTypeString = "H"
                            Case WorldData.Weather.PrecipTypeConst.OTHER
                                PrecipTypeString = "CI"
                            Case WorldData.Weather.PrecipTypeConst.RAIN
                                PrecipTypeString = "HRC"
                            Case WorldData.Weather.PrecipTypeConst.SNOW
                                PrecipTypeString = "GP"
                            Case WorldData.Weather.PrecipTypeConst.TSTORM
                                PrecipTypeString = "CA"
                            Case Else
                                PrecipTypeString = "H"
                        End Select
                    Else
                        PrecipTypeString = "H"
                    End If


                    Dim CloudIcing As String
                    CloudIcing = "PRW"
                    Dim CloudRemain As Double
                    CloudRemain = inwx.Clouds(m).ThicknessFT / 100
                    Dim CloudThickness As String
                    CloudThickness = CloudRemain.ToString("000")

                    Dim NuCloudIcing As String
                    NuCloudIcing = Nothing
                    ' Maps the cloud's icing rate to a token, and unknown rates get the same token
                    ' as NONE. This table differs from the turbulence table in its LIGHT entry.
                    Select Case inwx.Clouds(m).IcingRate
                        Case WorldData.Weather.IcingRateConst.NONE
                            NuCloudIcing = "H"
                        Case WorldData.Weather.IcingRateConst.LIGHT
                            NuCloudIcing = "HRW"
                        Case WorldData.Weather.IcingRateConst.MLIGHT
                            NuCloudIcing = "HC"
                        Case WorldData.Weather.IcingRateConst.MODERATE
                            NuCloudIcing = "HCC"
                        Case WorldData.Weather.IcingRateConst.HEAVY
                            NuCloudIcing = "HRC"
                        Case Else
                            NuCloudIcing = "H"
                    End Select

                    ' Collapses the chosen types before output: AC, CU and CBRW all become CU, JW
                    ' and JR become EW, and every other value passes through unchanged.
                    Select Case CloudType
                        Case "AC", "CU", "CBRW"
                            CloudType = "CU"
                        Case "JW", "JR"
                            CloudType = "EW"
                        Case Else
                    End Select

                    ' A cloud is skipped when its base string is negative or its type is NONE. The
                    ' token order is coverage, type, base, "0", type again, "000", scenic,
                    ' turbulence, rain rate, precipitation type, the fixed "PRW", and icing rate.
                    If StrLowerLimit.Contains("-") = True Or inwx.Clouds(m).TypeCloud = Weather.CloudTypeConst.NONE Then
                    Else
                        strReturn = strReturn & StrCoverage & CloudType & StrLowerLimit & "0" & CloudType & "000" & PrecipScenic & TurbString2 & RainTypeString & PrecipTypeString & CloudIcing & NuCloudIcing & " "
                    End If
                Next

            Else
                ' The clear-sky token carries trailing digits only when the fsx_dwc override is
                ' off.
                If ICAOIsCloseToEye = True Then
                    If fsx_dwcenabled = True Then
                        strReturn = strReturn & "SKC "
                    Else
                        strReturn = strReturn & "SKC350 "
                    End If

                End If
            End If

            '*******************************************
            'Begin Temperature
            '*******************************************
            'Get Temp and Dewpoint
            Dim fDryT As Single = 0
            Dim fWetT As Single = 0

            ' With the fsx_dwc override on, the temperature is taken from fsx_dwctemp and the
            ' dewpoint from layer 0. If that dewpoint is higher, it becomes the temperature minus
            ' 10; for example, temperature 5 and dewpoint 8 give a dewpoint of -5. Equal values
            ' are kept as they are.
            If fsx_dwcenabled = True Then
                fDryT = fsx_dwctemp
                fWetT = inwx.Layers(0).Dewpoint
                If fDryT < fWetT Then fWetT = fDryT - 10
            Else       'Regular
                fDryT = inwx.Layers(0).Temperature
                fWetT = inwx.Layers(0).Dewpoint
            End If


            'Parse Temps into strings
            strTemp = fDryT.ToString("00")
            ' "00" formatting rounds the Single to a whole number; for example, 15.6 gives "16"
            ' and -3.2 gives "-03".
            strDewp = fWetT.ToString("00")

            'Treat differently if temp strings begin with "-", which is incompatible with string processing
            If strTemp.StartsWith("-") Then strTemp = "HCC" & strTemp.Substring(1)

            ' A leading minus is replaced by the "HCC" prefix, so -3 is written as "HCC03".
            If strDewp.StartsWith("-") Then strDewp = "HCC" & strDewp.Substring(1)

            ' The surface pair is written as "temp/dew "; for example, "15/HCC03 ".
            strReturn = strReturn & strTemp & "/" & strDewp & " "


            'Special Temperature Encoding via &STG
            For m = 1 To UBound(inwx.Layers)
                ' Each upper layer from index 1 adds a temperature, dewpoint and altitude token.
                ' Layer 0 was already written as the surface pair.
                Dim isBelowElev As Boolean = False
                If (inwx.Layers(m).AltitudeFT - AvMath.Conversion.MetersToFeet(elev) < 1500 And 0) Then
                    isBelowElev = True
                End If

                If isBelowElev <> True Then
                    'Get Temp and Dewpoint
                    Dim fDryT2 As Single = inwx.Layers(m).Temperature
                    Dim fWetT2 As Single = inwx.Layers(m).Dewpoint

                    ' With the fsx_dwc override on, every upper layer takes the same fsx_dwctemp,
                    ' while keeping its own dewpoint.
                    If fsx_dwcenabled = True Then
                        fDryT2 = fsx_dwctemp
                    End If

                    Dim strTemp2 As String = fDryT2.ToString("00")
                    Dim strDewp2 As String = fWetT2.ToString("00")

                    ' The test runs on the rounded strings and before the "-" replacement, because
                    ' Val("HCC05") would read as 0. So 4.6 and 5.4 both become "05" and are
                    ' treated as equal. A dewpoint of "07" against "05" becomes -5, which is
                    ' finally written as "HCC05".
                    If Val(strDewp2) >= Val(strTemp2) Then
                        fWetT2 = Val(strTemp2) - 10
                        strDewp2 = fWetT2.ToString("00")
                    End If

                    'Treat differently if temp strings begin with "-", which is incompatible with string processing
                    If strTemp2.StartsWith("-") Then strTemp2 = "HCC" & strTemp2.Substring(1)
                    If strDewp2.StartsWith("-") Then strDewp2 = "HCC" & strDewp2.Substring(1)

                    'Get Altitude of Temperature Dewpoint Pair
                    Dim strAlt2 As String
                    strAlt2 = Nothing

                    ' The altitude follows the same rule as the upper wind layers: absolute meters
                    ' with the fsx_dwc override on and overpmdg off, and meters minus elev
                    ' otherwise.
                    If fsx_dwcenabled = True And overpmdg = False Then
                        strAlt2 = AvMath.Conversion.FeetToMeters(inwx.Layers(m).AltitudeFT).ToString("00000")
                    Else
                        strAlt2 = (AvMath.Conversion.FeetToMeters(inwx.Layers(m).AltitudeFT) - elev).ToString("00000")
                    End If


                    'Add Values to weather string
                    strReturn = strReturn & strTemp2 & "/" & strDewp2 & "G" & strAlt2 & " "
                End If
            Next

            '*******************************************
            'Begin Altimeter
            '*******************************************

            If fsx_dwcenabled = True Then
                ' A pressure outside 25 to 40 inHg is replaced by 29.99 inHg converted to
                ' millibars. QNH reporting writes "Q" plus four digits; for example, 1013.2 gives
                ' "Q1013". Otherwise the inches are multiplied by 100; for example, 29.92 gives
                ' "2992" after the prefix.
                Dim altinput As Single = fsx_dwcbaro
                If AvMath.Conversion.MillibarsToInches(altinput) < 25 Or AvMath.Conversion.MillibarsToInches(altinput) > 40 Then
                    altinput = AvMath.Conversion.InchesToMillibars(29.99)
                End If
                If inwx.AltimeterReportingAsQNH = True Then
                    strReturn = strReturn & "Q" & altinput.ToString("0000")
                Else
                    strReturn = strReturn & "J RW" & (AvMath.Conversion.MillibarsToInches(altinput) * 100).ToString("0000")
                End If
            Else

                ' Uses the same range check and formatting as the override branch, but applied to
                ' the reported AltimeterQNH.
                Dim fmAlt As Single = inwx.AltimeterQNH
                If AvMath.Conversion.MillibarsToInches(fmAlt) < 25 Or AvMath.Conversion.MillibarsToInches(fmAlt) > 40 Then
                    fmAlt = AvMath.Conversion.InchesToMillibars(29.99)
                End If
                If inwx.AltimeterReportingAsQNH = True Then
                    strReturn = strReturn & "Q" & fmAlt.ToString("0000")
                Else
                    strReturn = strReturn & "J RW" & (AvMath.Conversion.MillibarsToInches(fmAlt) * 100).ToString("0000")
                End If
            End If

            '*******************************************
            'Begin Global
            '*******************************************
            If SendGlobal = True Then
                ' Replaces the first four characters, the station ID position, with "GLOB"; for
                ' example, "KJFK 050907Z ..." becomes "GLOB 050907Z ...". The ID must be at least
                ' four characters long for this to land on the ID alone.
                strReturn = "GLOB" & strReturn.Substring(4)
            End If

            Return strReturn
        Else
            Return Nothing
        End If
    End Function
#End Region

#Region "FS9 Encoding"
    ''' <summary>
    ''' Fills the binary record. Any exception is passed on to the caller. The arrays hold 24
    ''' entries (0..23), so more than 24 clouds or layers throws.
    ''' </summary>
    Public Shared Function EncodeforFS9(ByVal WxStruct As Weather.WeatherType, ByVal GlobalWrite As Boolean, ByVal elev As Single, ByVal MagVar As Single, Optional ByVal DisableHaze As Boolean = False, Optional ByVal windlockoption As Boolean = False, Optional ByVal LockWindDir As Integer = 0, Optional ByVal LockWindSpeed As Integer = 0) As FS9.Store_Type
        Try
            ' The temperature, wind and cloud arrays are each sized to 24 entries (upper bound
            ' 23). Entries past the counters keep their default values.
            Dim TempStruct As New FS9.Store_Type
            Dim dirWind As Integer
            ReDim TempStruct.Wx_Data.temp(23)
            ReDim TempStruct.Wx_Data.Wind(23)
            ReDim TempStruct.Wx_Data.Cloud(23)
            TempStruct.ID = WxStruct.ICAOID
            TempStruct.QNH = WxStruct.AltimeterReportingAsQNH
            TempStruct.SaveMETARSTR = WxStruct.SourceStrings.METAR
            'Set ICAO Code
            If GlobalWrite = False Then 'Normal
                ' Only chICAO is switched to "GLOB" for a global write; the ID field keeps the
                ' real station.
                TempStruct.Wx_Data.chICAO = WxStruct.ICAOID
            Else 'Global Initialization
                TempStruct.Wx_Data.chICAO = "GLOB"
            End If
            If Not WxStruct.Clouds Is Nothing Then
                ' This count is overridden to 1 when thunderstorms are reported.
                TempStruct.Wx_Data.nCloudsCtr = WxStruct.Clouds.Length
            Else
                TempStruct.Wx_Data.nCloudsCtr = 0
            End If

            ' A thunderstorm replaces all reported clouds with one layer. Clouds(0) must exist, or
            ' an exception is raised to the caller.
            If WxStruct.ThunderStorms = True Then
                TempStruct.Wx_Data.nCloudsCtr = 1
                ' Coverage comes from METAR conditions that contain "TS" (a case-sensitive
                ' comparison). A first character of "+" gives 8, "-" gives 4, and anything else
                ' gives 6. A later matching condition overwrites an earlier one, and with no match
                ' the coverage stays at the record default.
                If Not WxStruct.SourceStrings.METAR_Conditions Is Nothing Then
                    For Each s1 As String In WxStruct.SourceStrings.METAR_Conditions
                        If InStr(s1, "TS", CompareMethod.Binary) > 0 Then
                            Dim TSstrength As String = s1.Substring(0, 1)
                            Select Case TSstrength
                                Case "+"
                                    TempStruct.Wx_Data.Cloud(0).Coverage = 8
                                Case "-"
                                    TempStruct.Wx_Data.Cloud(0).Coverage = 4
                                Case Else
                                    TempStruct.Wx_Data.Cloud(0).Coverage = 6
                            End Select
                        End If
                    Next
                End If

                Dim r As New Random
                ' The thickness is drawn from 15000 to 24999, because Next excludes the upper
                ' bound. It is written into the input's Clouds(0), so UpperAlt below uses it.
                Dim CloudThickness As Long = r.Next(15000, 25000)
                WxStruct.Clouds(0).ThicknessFT = CloudThickness
                TempStruct.Wx_Data.Cloud(0).Turbulence = WxStruct.Clouds(0).Turbulence
                TempStruct.Wx_Data.Cloud(0).Type = 10
                TempStruct.Wx_Data.Cloud(0).Icing = WxStruct.Clouds(0).IcingRate
                ' Altitudes are meters plus elev, so elev is in meters here. For example, a 3000
                ' ft base with elev 20 gives about 934.
                TempStruct.Wx_Data.Cloud(0).LowerAlt = AvMath.Conversion.FeetToMeters(WxStruct.Clouds(0).BaseAltitudeFT) + elev
                TempStruct.Wx_Data.Cloud(0).UpperAlt = AvMath.Conversion.FeetToMeters(WxStruct.Clouds(0).BaseAltitudeFT + WxStruct.Clouds(0).ThicknessFT) + elev
                TempStruct.Wx_Data.Cloud(0).PrecipType = WeatherConstants.PrecipTypeConst.TSTORM
                TempStruct.Wx_Data.Cloud(0).PrecipRate = WeatherConstants.RainRateConst.HEAVY
                TempStruct.Wx_Data.Cloud(0).PrecipBase = elev - 50
                TempStruct.Wx_Data.Cloud(0).TopShape = 0
                TempStruct.Wx_Data.Cloud(0).Deviation = 30

            ElseIf Not WxStruct.Clouds Is Nothing Then
                ' Each reported cloud is copied to the same index, so the input must not have more
                ' than 24 clouds.
                For m As Integer = 0 To WxStruct.Clouds.Length - 1
                    TempStruct.Wx_Data.Cloud(m).Coverage = WxStruct.Clouds(m).Coverage
                    TempStruct.Wx_Data.Cloud(m).Turbulence = WxStruct.Clouds(m).Turbulence
                    ' A cloud based above 25000 ft is forced to type 1 in both the input and the
                    ' output.
                    If WxStruct.Clouds(m).TypeCloud <> 1 And WxStruct.Clouds(m).BaseAltitudeFT > 25000 Then
                        WxStruct.Clouds(m).TypeCloud = 1
                    End If
                    TempStruct.Wx_Data.Cloud(m).Type = WxStruct.Clouds(m).TypeCloud
                    TempStruct.Wx_Data.Cloud(m).Icing = WxStruct.Clouds(m).IcingRate
                    TempStruct.Wx_Data.Cloud(m).LowerAlt = AvMath.Conversion.FeetToMeters(WxStruct.Clouds(m).BaseAltitudeFT) + elev
                    TempStruct.Wx_Data.Cloud(m).UpperAlt = AvMath.Conversion.FeetToMeters(WxStruct.Clouds(m).BaseAltitudeFT + WxStruct.Clouds(m).ThicknessFT) + elev
                    ' Only clouds whose LowerAlt, in meters including elev, is under 3000 receive
                    ' the report's precipitation. For example, elev 200 with a 8000 ft base gives
                    ' about 2638, which qualifies. Other clouds get PrecipBase -3 and keep the
                    ' default precipitation type and rate.
                    If WxStruct.PrecipType > 0 And TempStruct.Wx_Data.Cloud(m).LowerAlt < 3000 Then
                        TempStruct.Wx_Data.Cloud(m).PrecipType = WxStruct.PrecipType
                        TempStruct.Wx_Data.Cloud(m).PrecipRate = WxStruct.PrecipRate
                        TempStruct.Wx_Data.Cloud(m).PrecipBase = elev - 50
                    Else
                        TempStruct.Wx_Data.Cloud(m).PrecipBase = -3
                    End If
                    TempStruct.Wx_Data.Cloud(m).TopShape = 0
                    TempStruct.Wx_Data.Cloud(m).Deviation = 30

                Next
            End If


            'Set Wind
            TempStruct.Wx_Data.nWindsCtr = WxStruct.Layers.Length
            ' Layers must not be Nothing, since its Length is read. The lock applies only to the
            ' surface entry here, for both direction and speed.
            For m As Integer = 0 To WxStruct.Layers.Length - 1
                dirWind = WxStruct.Layers(m).DirectionT

                'Wind direction is not encoded with a variance in mind
                If windlockoption = True And m = 0 Then
                    dirWind = LockWindDir
                End If

                'Wind need not be more than 360 or 0 in true directions
                '(which greatly improves wind change performance at the sim level)
                If dirWind > 359 Then
                    ' Adds or removes 360 only once, so 370 becomes 10 and -20 becomes 340.
                    dirWind = dirWind - 360
                End If

                If dirWind < 0 Then
                    dirWind = dirWind + 360
                End If

                ' The direction is scaled as a fraction of the full circle over 65536; for
                ' example, 90 gives 16384 and 270 gives 49152.
                TempStruct.Wx_Data.Wind(m).Direction = dirWind / 360 * 65536
                TempStruct.Wx_Data.Wind(m).Speed = WxStruct.Layers(m).SpeedKT
                If windlockoption = True And m = 0 Then
                    TempStruct.Wx_Data.Wind(0).Speed = LockWindSpeed
                End If
                ' The surface speed is floored at 2 kt after any lock, so a calm 0 or a lock speed
                ' of 1 becomes 2.
                If TempStruct.Wx_Data.Wind(m).Speed < 2 And m = 0 Then
                    TempStruct.Wx_Data.Wind(m).Speed = 2
                End If


                'Wind Variance
                If WxStruct.Layers(m).IsVariable = True And m = 0 Then
                    ' Only the surface layer gets a variance: the width of the range scaled like
                    ' the direction. For example, limits of 200 and 260 give 60/360*65536, about
                    ' 10923.
                    TempStruct.Wx_Data.Wind(m).Variance = Math.Abs(WxStruct.Layers(m).VariableTHigh - WxStruct.Layers(m).VariableTLow) / 360 * 65536
                End If

                'Wind Gust
                If WxStruct.Layers(m).GustingToKT > WxStruct.Layers(m).SpeedKT Then
                    ' The surface gust is stored as the excess over the reported steady speed (for
                    ' example, 15 G25 gives 10), not over any lock speed. When the gust is not
                    ' above the speed, the raw GustingToKT is stored instead.
                    If m = 0 Then
                        TempStruct.Wx_Data.Wind(m).Gust = WxStruct.Layers(m).GustingToKT - WxStruct.Layers(m).SpeedKT
                    End If
                Else
                    If m = 0 Then
                        TempStruct.Wx_Data.Wind(m).Gust = WxStruct.Layers(m).GustingToKT
                    End If
                End If
                TempStruct.Wx_Data.Wind(m).Turbulence = WxStruct.Layers(m).Turbulence
                TempStruct.Wx_Data.Wind(m).Shear = WxStruct.Layers(m).Shear
                If m <> WxStruct.Layers.Length - 1 Then
                    ' Each layer's top is the midpoint to the next layer. For example, layers at
                    ' 3000 and 6000 ft give 4500 ft, about 1372 m. The last layer's top is its own
                    ' altitude plus 2000 ft, and elev is not added in either case.
                    TempStruct.Wx_Data.Wind(m).UpperAlt = AvMath.Conversion.FeetToMeters(WxStruct.Layers(m + 1).AltitudeFT - ((WxStruct.Layers(m + 1).AltitudeFT - WxStruct.Layers(m).AltitudeFT) / 2))
                Else
                    TempStruct.Wx_Data.Wind(m).UpperAlt = AvMath.Conversion.FeetToMeters(WxStruct.Layers(m).AltitudeFT + 2000)
                End If
            Next

            'Set Temps
            TempStruct.Wx_Data.nTempCtr = WxStruct.Layers.Length
            For m As Integer = 0 To WxStruct.Layers.Length - 1
                ' The layer temperature is stored in the Day field, next to its dewpoint.
                TempStruct.Wx_Data.temp(m).DewPoint = WxStruct.Layers(m).Dewpoint
                TempStruct.Wx_Data.temp(m).Day = WxStruct.Layers(m).Temperature
            Next
            ' The first 12 temperature entries get fixed altitudes of 200 m plus set feet levels
            ' in meters, whatever the layers' own altitudes are. For example, 3000 ft is about 914
            ' m, giving about 1114. These entries exist even with fewer layers, because the array
            ' holds 24.
            TempStruct.Wx_Data.temp(0).Alt = 200
            TempStruct.Wx_Data.temp(1).Alt = AvMath.Conversion.FeetToMeters(3000) + 200
            TempStruct.Wx_Data.temp(2).Alt = AvMath.Conversion.FeetToMeters(6000) + 200
            TempStruct.Wx_Data.temp(3).Alt = AvMath.Conversion.FeetToMeters(9000) + 200
            TempStruct.Wx_Data.temp(4).Alt = AvMath.Conversion.FeetToMeters(12000) + 200
            TempStruct.Wx_Data.temp(5).Alt = AvMath.Conversion.FeetToMeters(18000) + 200
            TempStruct.Wx_Data.temp(6).Alt = AvMath.Conversion.FeetToMeters(24000) + 200
            TempStruct.Wx_Data.temp(7).Alt = AvMath.Conversion.FeetToMeters(30000) + 200
            TempStruct.Wx_Data.temp(8).Alt = AvMath.Conversion.FeetToMeters(34000) + 200
            TempStruct.Wx_Data.temp(9).Alt = AvMath.Conversion.FeetToMeters(39000) + 200
            TempStruct.Wx_Data.temp(10).Alt = AvMath.Conversion.FeetToMeters(44000) + 200
            TempStruct.Wx_Data.temp(11).Alt = AvMath.Conversion.FeetToMeters(49000) + 200

            'Set Altimeter
            Dim altimeter As Integer
            ' Int drops the fraction, so 1013.7 becomes 1013. A value outside 25 to 40 inHg falls
            ' back to 29.92 inHg converted to millibars. The stored pressure is the whole number
            ' times 16; for example, 1013 gives 16208.
            altimeter = Int(WxStruct.AltimeterQNH)
            If AvMath.Conversion.MillibarsToInches(altimeter) < 25 Or AvMath.Conversion.MillibarsToInches(altimeter) > 40 Then
                altimeter = AvMath.Conversion.InchesToMillibars(29.92)
            End If
            TempStruct.Wx_Data.Press.Pressure = Int(altimeter * 16)

            'Set visibility
            If DisableHaze = True Then
                ' With haze disabled, the visibility layer reaches 70000 ft, about 21336 m.
                ' Otherwise it uses the reported ceiling converted to meters.
                TempStruct.Wx_Data.Vis.UpperAlt = AvMath.Conversion.FeetToMeters(70000)
            Else
                TempStruct.Wx_Data.Vis.UpperAlt = AvMath.Conversion.FeetToMeters(WxStruct.VisibilityCeilingFT)
            End If
            ' The 0.05 SM floor is written back into the input's VisibilitySM. Range is in
            ' hundredths of a statute mile, rounded by CInt; for example, 10 SM gives 1000 and
            ' 0.05 gives 5.
            If WxStruct.VisibilitySM < 0.05 Then WxStruct.VisibilitySM = 0.05
            TempStruct.Wx_Data.Vis.Range = CInt(WxStruct.VisibilitySM * 100)

            'Set up command signals
            TempStruct.Wx_Data.uCommand = 257
            ' uCommand and ulSignature are set to the same constants on every call, whatever the
            ' weather input is.
            TempStruct.Wx_Data.ulSignature = 8580

            Return TempStruct
        Catch ex As Exception
            ' A bare Throw rethrows the original exception with its stack trace intact, so callers
            ' see the failing line inside this function.
            Throw
        End Try
    End Function
#End Region


End Class

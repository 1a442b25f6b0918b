' Turns decoded station weather into a full synthesized cloud, wind and visibility profile, and
' marks stations for resynthesis when the current weather changes. RefreshWx sets shared reset
' flags and rewrites the per-point update stamps in Weather.IndexedPointData. SynthPoint decodes
' one point's source strings, passes the result through PostDecodeSynthesis and stores it with
' Weather.SetPointData. PostDecodeSynthesis calls the stage functions in a fixed order; each takes
' the weather record and returns it, and the caller reassigns the result. The stages first
' generate extra cloud layers, then sort, type and size them, resolve overlaps and assign
' turbulence, icing, shear and visibility limits. Probabilities and limits come from ASAOptions,
' and every random draw comes from the one shared SynRand.
Imports System.Math
Imports PeldaTo
Imports WorldData
Public Class ASA_Synthesis
    ''' <summary>
    ''' One generator shared by every stage and every point, so the values drawn for a point depend
    ''' on how many draws earlier stages and earlier points have already taken.
    ''' </summary>
    Public Shared SynRand As New Random
    ''' <summary>
    ''' Counts the layers whose coverage or type Adjust_3DCloud_Doubling has changed, summed over
    ''' all calls; nothing in this class resets it.
    ''' </summary>
    Public Shared dubcount As Integer = 0

    ''' <summary>
    ''' These four marks are only ever set to True here, by RefreshWx; clearing them and acting on
    ''' them is left to whatever code reads them.
    ''' </summary>
    Public Shared ResetFS9Mark As Boolean = False
    Public Shared ResetGlobMark As Boolean = False
    Public Shared ResetSmoothMark As Boolean = False
    Public Shared ResetDWCMark As Boolean = False

    ''' <summary>
    ''' Flags that the current weather must be rebuilt. If a synthesis run is in progress it only
    ''' sets SynthResetForce; otherwise it rewrites the update stamps of every loaded point. A
    ''' compulsory call skips the smoothing reset and always takes the stamp-refresh path rather
    ''' than the forced-download path.
    ''' </summary>
    Public Shared Sub RefreshWx(Optional ByVal compulsary As Boolean = False)
        If bASASwitchtoGlobal Then
            ResetDWCMark = True
        End If
        ' Only a non-compulsory call with forced smoothing on FS9 sets the smoothing mark, and
        ' LockWindDir = -1 releases the held wind direction so the reset can change it.
        If fsVersion = FS9 And ASAOptions(Option_Smoothing) = Smoothing_Forced And compulsary = False Then
            ResetSmoothMark = True
            ASA_WeatherOutput.LockWindDir = -1 ' unlock for force reset.
        End If
        ' While a run is active the stamps are left alone; SynthResetForce is the only change, so
        ' the run in progress decides when to restart.
        If SynthRunInProgress Then
            HiFi_Logging.LogMessage(ASAAppData, "Resynthesis Requested", LogSource, False, True)
            SynthResetForce = True
        Else
            If compulsary Then
                HiFi_Logging.LogMessage(ASAAppData, "NEW CURRENT WEATHER Compulsory Resynthesis Requested", LogSource, True, True)
            Else
                HiFi_Logging.LogMessage(ASAAppData, "NEW CURRENT WEATHER Flagged", LogSource, False, True)
            End If
            ' A pending hurricane flag under FS9 with no smoothing is consumed here in place of
            ' setting the FS9 and global reset marks; in every other case both marks are set.
            If NewHurricaneSynthFlag And fsVersion = FS9 And ASAOptions(Option_Smoothing) = Smoothing_None Then
                NewHurricaneSynthFlag = False
            Else
                ResetFS9Mark = True
                ResetGlobMark = True
            End If
            ' On FS10, once the progress display has started, the refresh is also reported as a
            ' location change; a location change already flagged is left as it is.
            If mMainUI.progDepict > 0 And fsVersion = FS10 And FS_LocationChanged = False Then FS_LocationChanged = True
            ' With background METAR generation on, a non-compulsory refresh clears both stamps on
            ' every point and forces a new download; otherwise the points are restamped locally
            ' and no download is forced.
            If ASAOptions(Option_GenerateBackgroundMetars) And compulsary = False Then
                ' Walks all 147 index buckets (0 to 146); a bucket with no PointData array is
                ' skipped.
                For i As Integer = 0 To 146
                    If Weather.IndexedPointData(i).PointData IsNot Nothing Then
                        For j As Integer = 0 To UBound(Weather.IndexedPointData(i).PointData)
                            Weather.IndexedPointData(i).PointData(j).LastSourceUpdate = Nothing
                            Weather.IndexedPointData(i).PointData(j).LastSynthesisUpdate = Nothing
                            ' this below ensures a reasonable chance that a source METAR will be selected in the event that
                            ' synthesis is set to prioritise source ahead of background.
                            If Weather.IndexedPointData(i).PointData(j).SourceStrings.METAR IsNot Nothing Then
                                ' The Contains check keeps repeated refreshes from appending the
                                ' marker more than once to the same METAR string.
                                If Not Weather.IndexedPointData(i).PointData(j).SourceStrings.METAR.Contains("(gen)") Then Weather.IndexedPointData(i).PointData(j).SourceStrings.METAR &= "(gen)"
                            End If
                        Next
                    End If
                Next
                ' Clearing Weather.LastUpdate together with setting ForceDownload is what starts a
                ' fresh download in this branch.
                Weather.LastUpdate = Nothing
                ForceDownload = True
            Else
                offloadtoggle = False ' ensures that immediate refresh occurs before download begins
                ' force all stations currently loaded to synthesis for next cycle
                For i As Integer = 0 To 146
                    If Weather.IndexedPointData(i).PointData IsNot Nothing Then
                        For j As Integer = 0 To UBound(Weather.IndexedPointData(i).PointData)
                            ' clear the last synthesis update and stamp the source update with the current time
                            Weather.IndexedPointData(i).PointData(j).LastSynthesisUpdate = Nothing
                            ' The synthesis stamp is cleared and the source stamp set to Now, so
                            ' each loaded point carries a source update newer than any synthesis
                            ' of it.
                            Weather.IndexedPointData(i).PointData(j).LastSourceUpdate = Now
                        Next
                    End If
                Next
                ' Unlike the download branch, this branch stamps the weather as updated now rather
                ' than clearing the stamp.
                Weather.LastUpdate = Now()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds and stores one point. A record with no ICAOID is ignored, and nothing is stored when
    ''' decoding yields no ICAOID, so a failed decode leaves the stored point unchanged.
    ''' </summary>
    Public Shared Sub SynthPoint(ByVal inwx As Weather.WeatherType)
        ' Decode and process the metar to produce a usable weather object.
        If Not inwx.ICAOID Is Nothing Then
            Dim RawNotSyn As Weather.WeatherType
            If inwx.ICAOID = "WSSS" Then
                Dim p As Integer = 0
            End If
            ' DecodeFromSourceStrings produces the raw decoded record; PostDecodeSynthesis then
            ' runs only on a record that kept its ICAOID.
            RawNotSyn = DecodeFromSourceStrings(inwx)
            If Not RawNotSyn.ICAOID Is Nothing Then
                RawNotSyn = PostDecodeSynthesis(RawNotSyn)
            End If
            ' While StartedInject is set, each point pauses the calling thread for one millisecond
            ' before it is stored.
            If StartedInject Then Threading.Thread.Sleep(1)
            If Not RawNotSyn.ICAOID Is Nothing Then Call Weather.SetPointData(RawNotSyn)
        End If

    End Sub

    ''' <summary>
    ''' Runs the synthesis pipeline on a decoded record. With raw = True the random cloud generators
    ''' and every stage after Apply_Overcast_Enhancement are skipped, so only the sanity
    ''' corrections, sorting, typing, thicknesses and overcast enhancement apply. A record whose
    ''' METAR is missing or "N/a" is returned untouched by the pipeline.
    ''' </summary>
    Public Shared Function PostDecodeSynthesis(ByVal inwx As Weather.WeatherType, Optional ByVal raw As Boolean = False) As Weather.WeatherType
        If inwx.ICAOID = "KTRI" Then
            Dim Z As Integer = 0
        End If
        ' Every synthesis step sits inside this guard, so a point with no usable METAR text keeps
        ' exactly what the decoder produced.
        If inwx.SourceStrings.METAR IsNot Nothing And inwx.SourceStrings.METAR <> "N/a" Then
            '-------------------------------------------------------------------------------------------
            ' synthesis process starts here - random weather generation, if selected is done first
            '-------------------------------------------------------------------------------------------
            Dim to_CumulusThicknessMinFT As Integer = 1000
            ' The thickness bounds are passed on as given and each upper bound is exclusive under
            ' Random.Next, so cumulus thickness ranges from 1000 to 14999 ft.
            Dim to_CumulusThicknessMaxFT As Integer = 15000
            Dim to_CBThicknessMinFT As Integer = 10000
            Dim to_CBThicknessMaxFT As Long = 40000
            Dim to_CloudLayersMax As Integer = 10
            Dim to_StratusThicknessMinFT As Int32 = 1
            Dim to_StratusThicknessMaxFT As Int32 = 9000
            ' The generation and maximum-layer values set here are overwritten from ASAOptions
            ' inside their stage functions, so only the thickness bounds above change behaviour.
            Dim to_UnSpecifiedCloudGeneration As Int32 = 1
            Dim to_CirrusCloudGeneration As Int32 = 2
            Dim to_CAVOKCloudGeneration As Int32 = 30

            ' Example: temperature 10 and dewpoint 12 gives dewpoint 5, always 5 below the
            ' temperature. Only done when the METAR supplied a temperature.
            If inwx.Layers IsNot Nothing And inwx.SourceStrings.METAR_Includes_Temperature Then
                If inwx.Layers(0).Dewpoint > inwx.Layers(0).Temperature Then inwx.Layers(0).Dewpoint = inwx.Layers(0).Temperature - 5 ' metar from erroneous source - supercooled fog
            End If
            ' A thunderstorm report always leaves a precipitation type of at least 1 and a rate of
            ' at least 4, so later stages see precipitation.
            If inwx.ThunderStorms Then
                ' all CB's should be precipitating
                If inwx.PrecipType < 0 Then inwx.PrecipType = 1
                If inwx.PrecipRate < 3 Then inwx.PrecipRate = 4
            End If
            If inwx.Layers IsNot Nothing Then
                ' A surface layer at an altitude below 1 ft is moved to 1500 ft.
                If inwx.Layers(0).AltitudeFT < 1 Then
                    inwx.Layers(0).AltitudeFT = 1500 ' attempt to avoid extreme low levels due to using one metar for a slew of stations
                End If
            End If

            ' The generators run in this order so that CAVOK and unspecified-cloud generation can
            ' erase a fog layer made just before them, while cirrus generation only adds to what
            ' exists.
            If Not raw Then
                inwx = Fog_Layer_Generation(inwx) ' Added 1.9.1
                inwx = CAVOK_Cloud_Generation(inwx, to_CAVOKCloudGeneration)
                inwx = UnSpecified_Cloud_Generation(inwx, to_UnSpecifiedCloudGeneration)
                inwx = Cirrus_Cloud_Generation(inwx, to_CirrusCloudGeneration)
            End If
            ' Sorting must come before typing and the overlap checks, which compare each layer
            ' only with its neighbour above.
            inwx = Sort_Cloud_Layers(inwx)
            ' Only layers that still have no type are typed, so fog layers and any type the
            ' decoder set are kept.
            inwx = Apply_Cloud_Types(inwx)
            ' Thickness depends on type, so it must follow Apply_Cloud_Types;
            ' Apply_Overcast_Enhancement then sets its own inserted thicknesses, which this stage
            ' never revisits.
            inwx = Apply_Cloud_Thicknesses(inwx, _
                to_StratusThicknessMinFT, _
                to_StratusThicknessMaxFT, _
                to_CumulusThicknessMinFT, _
                to_CumulusThicknessMaxFT, _
                to_CBThicknessMinFT, _
                to_CBThicknessMaxFT)
            inwx = Apply_Overcast_Enhancement(inwx)
            If Not raw Then
                ' Overlap trimming needs sorted layers with thicknesses, and it runs before
                ' Hurricane_Force, whose fixed layers therefore pass through unadjusted.
                inwx = Adjust_Cloud_Conflicts(inwx)
                inwx = Adjust_Cirrus_Doubling(inwx)
                inwx = Adjust_3DCloud_Doubling(inwx)
                inwx = Hurricane_Force(inwx)
                ' The layer cap comes after all layer-adding stages except
                ' Apply_Cloud_Precipitation and Apply_Thunderstorm_Depiction, whose layers are not
                ' cut by it.
                inwx = Apply_Cloud_Max_Layers(inwx, to_CloudLayersMax)
                inwx = Apply_Cloud_Turbulence(inwx)
                inwx = Apply_Cloud_Icing(inwx)
                inwx = Apply_Cloud_Precipitation(inwx)
                inwx = Apply_Layer_Turbulence(inwx)
                ' Extend_Metar_Maximum runs before Apply_Min_Max_Visibility, so the user's maximum
                ' visibility still caps the visibility it draws.
                inwx = Apply_Max_Surface_Wind(inwx)
                inwx = Apply_Wind_Shear(inwx)
                inwx = Extend_Metar_Maximum(inwx)
                inwx = Apply_Min_Max_Visibility(inwx)
                inwx = Apply_Vis_Ceiling(inwx)

                ' Last stage: a thunderstorm report replaces the whole cloud profile here,
                ' discarding the work of every cloud stage above.
                inwx = Apply_Thunderstorm_Depiction(inwx)
            End If
        End If
        If inwx.Clouds IsNot Nothing Then
            If inwx.Clouds(0).TypeCloud = 1 And inwx.Clouds(0).BaseAltitudeFT < 10000 Then
                Dim p As Integer = 0
            End If
        End If
        Dim c3 As Integer
        If Not inwx.Clouds Is Nothing Then
            For Each JJ As WorldData.Weather.CloudType In inwx.Clouds
                If JJ.BaseAltitudeFT <= 0 Or JJ.TypeCloud = 0 Or JJ.ThicknessFT <= 0 Then
                    c3 = 0
                End If
            Next
        End If

        Return inwx

    End Function

    ''' <summary>
    ''' With the option on and visibility under 2.9 statute miles, makes sure the lowest layer is a
    ''' full-cover low layer of type 8 (mist preference) or 9. Thunderstorm reports with clouds are
    ''' left untouched.
    ''' </summary>
    Public Shared Function Fog_Layer_Generation(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        If ASAOptions(Option_UseFogLayerGeneration) Then
            Dim nofogpref As Boolean = ASAOptions(Option_UseNoFogButMistPref)
            ' visibility is below 2.9 statute miles
            If inwx.VisibilitySM < 2.9 Then
                ' No clouds at all: a single layer at 200 ft, 3000 ft thick and 8/8 is created.
                If inwx.Clouds Is Nothing Then
                    ReDim inwx.Clouds(0)
                    inwx.Clouds(0).BaseAltitudeFT = 200
                    inwx.Clouds(0).ThicknessFT = 3000
                    inwx.Clouds(0).Coverage = 8

                    If nofogpref Then
                        inwx.Clouds(0).TypeCloud = 8
                    Else
                        inwx.Clouds(0).TypeCloud = 9
                    End If
                Else
                    If inwx.ICAOID.Contains("2EP4") Then
                        Dim p As Integer = 0
                    End If
                    ' With a thunderstorm reported, existing clouds are kept as decoded even at
                    ' low visibility.
                    If inwx.ThunderStorms = False Then
                        ' A lowest base under 1000 ft is turned into the fog layer in place; the
                        ' 2000 ft cap cannot apply here because the base is already below 1000.
                        If inwx.Clouds(0).BaseAltitudeFT < 1000 Then
                            Dim tp As Integer = inwx.Clouds(0).BaseAltitudeFT
                            If tp > 2000 Then tp = 2000
                            inwx.Clouds(0).Coverage = 8
                            ' Example: a base of 600 ft gives a thickness of 590 ft, so the layer
                            ' reaches down close to the base value; a base of 5 ft gives -5,
                            ' raised to the minimum of 1.
                            inwx.Clouds(0).ThicknessFT = (tp) - 10
                            If inwx.Clouds(0).ThicknessFT < 1 Then inwx.Clouds(0).ThicknessFT = 1
                            If nofogpref Then
                                inwx.Clouds(0).TypeCloud = 8
                            Else
                                inwx.Clouds(0).TypeCloud = 9
                            End If
                        Else
                            ' A lowest base of 1000 ft or more keeps that layer and inserts a new
                            ' fog layer beneath it.
                            Dim tp As Integer = inwx.Clouds(0).BaseAltitudeFT
                            If tp > 2000 Then tp = 2000
                            ' The array grows by one and every layer shifts up one index, leaving
                            ' a copy of the old lowest layer at index 0 to be reshaped.
                            ReDim Preserve inwx.Clouds(UBound(inwx.Clouds) + 1)
                            For i As Integer = UBound(inwx.Clouds) To 1 Step -1
                                inwx.Clouds(i) = inwx.Clouds(i - 1)
                            Next
                            ' Only base, coverage, thickness and type are set, so the new layer
                            ' carries the other fields copied from the old lowest layer. Example:
                            ' an old base of 1500 ft gives 1490 ft thickness; 5000 ft is capped to
                            ' 2000, giving 1990 ft.
                            inwx.Clouds(0).BaseAltitudeFT = 200
                            inwx.Clouds(0).Coverage = 8
                            inwx.Clouds(0).ThicknessFT = (tp) - 10
                            If nofogpref Then
                                inwx.Clouds(0).TypeCloud = 8
                            Else
                                inwx.Clouds(0).TypeCloud = 9
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return inwx
    End Function


    ''' <summary>
    ''' When the METAR is CAVOK and the roll passes, replaces all clouds with one to three generated
    ''' layers. Whether or not the roll passes, a CAVOK METAR afterwards gets a visibility floor of
    ''' 5 and has its thunderstorm flag and condition text cleared.
    ''' </summary>
    Public Shared Function CAVOK_Cloud_Generation(ByVal inwx As Weather.WeatherType, ByVal to_CAVOKCloudGeneration As Integer) As Weather.WeatherType
        ' The argument is replaced by the user option, so the value passed in by
        ' PostDecodeSynthesis has no effect.
        to_CAVOKCloudGeneration = ASAOptions(Option_CAVOKGeneration)
        Dim Cloud_First_lowerlimit As Integer = 0
        Dim Cloud_First_upperlimit As Integer = 4
        If to_CAVOKCloudGeneration > 0 Then
            ' Example: a setting of 30 lets rolls 0–29 through, a 30% chance. A failed roll
            ' skips generation, but not the CAVOK visibility and thunderstorm handling at the end.
            Dim genroll As Boolean = SynRand.Next(0, 100) < to_CAVOKCloudGeneration
            ' continue with generation.
            If inwx.SourceStrings.METAR_IsCAVOK And genroll Then
                ' Any clouds decoded with the CAVOK report are discarded before generation.
                Erase inwx.Clouds
                ' select the lower and upper limits for number of clouds based on the cloud probability option setting.
                Select Case to_CAVOKCloudGeneration
                    Case 0
                        Cloud_First_lowerlimit = 0
                        Cloud_First_upperlimit = 0
                    Case 1 To 25
                        Cloud_First_lowerlimit = 0
                        Cloud_First_upperlimit = 1
                    Case 26 To 50
                        Cloud_First_lowerlimit = 0
                        Cloud_First_upperlimit = 1
                    Case 51 To 75
                        Cloud_First_lowerlimit = 0
                        Cloud_First_upperlimit = 1
                    Case 76 To 100
                        Cloud_First_lowerlimit = 0
                        Cloud_First_upperlimit = 2
                End Select

                Dim rp As Random = SynRand
                ' Settings 1 to 75 draw 0 or 1 and 76 to 100 draw 0 to 2; the loop below runs one
                ' more time than the value drawn, giving 1 to 2 or 1 to 3 attempts.
                Dim x1 As Integer = rp.Next(Cloud_First_lowerlimit, Cloud_First_upperlimit + 1)
                For i As Integer = 0 To x1
                    Dim alb As Long = 0
                    Dim coload As Boolean = False


                    If inwx.Layers IsNot Nothing And inwx.SourceStrings.METAR_Includes_Temperature = True And inwx.SourceStrings.METAR_Includes_Dewpoint Then
                        If i = 0 Then
                            ' The first base is half the temperature-dewpoint spread in thousands
                            ' of feet. Example: 15 and 5 give 5000, which is not below 5000, so
                            ' after the jitter it lands between 4500 and 5400 ft.
                            alb = ((inwx.Layers(0).Temperature - inwx.Layers(0).Dewpoint) / 2) * 1000
                            If alb < 5000 Then
                                ' A spread under 5000 ft is replaced by a base of 5001 to 6000 ft;
                                ' over 24000 ft it is pushed to 19000 to 19999 ft.
                                alb = 5000 + rp.Next(1, 1001)
                            End If
                            If alb > 24000 Then
                                alb = 20000 - rp.Next(1, 1001) ' push down from 20k limit for the first to 19-20k
                            End If
                            ' Random.Next(-5, 5) gives -5 to 4, so the jitter is -500 to +400 ft.
                            alb = alb + (rp.Next(-5, 5) * 100)
                        Else
                            ' If an earlier attempt added nothing there is no previous layer at i
                            ' - 1, so this attempt also adds nothing.
                            If i - 1 > UBound(inwx.Clouds) Then
                                coload = True
                            Else
                                ' A previous base of 24000 ft or more leaves no room below the
                                ' 24900 ft top, so no layer is added.
                                If (inwx.Clouds(i - 1).BaseAltitudeFT / 100 + 10) >= 250 Then
                                    coload = True
                                Else
                                    ' Each later layer is placed between the previous base plus
                                    ' 1000 ft and 24900 ft, in whole hundreds. Example: a previous
                                    ' base of 12000 ft gives 13000 to 24900 ft.
                                    alb = rp.Next(CInt(inwx.Clouds(i - 1).BaseAltitudeFT / 100 + 10), 250) * 100
                                End If
                            End If
                        End If
                    Else
                        ' Without temperature and dewpoint, each base is drawn from 5000 to 20000
                        ' ft in hundreds, with no ordering between layers.
                        alb = rp.Next(50, 201) * 100
                    End If
                    If coload = False Then
                        If inwx.Clouds Is Nothing Then
                            ReDim inwx.Clouds(0)
                        Else
                            ReDim Preserve inwx.Clouds(UBound(inwx.Clouds) + 1)
                        End If
                        inwx.Clouds(UBound(inwx.Clouds)).BaseAltitudeFT = alb
                        ' Coverage is 1 to 4; type and thickness are left for Apply_Cloud_Types
                        ' and Apply_Cloud_Thicknesses.
                        inwx.Clouds(UBound(inwx.Clouds)).Coverage = rp.Next(1, 5)
                    End If
                Next
            End If
        End If
        ' This runs whether or not layers were generated, so every CAVOK point loses its
        ' thunderstorm flag and METAR conditions.
        If inwx.SourceStrings.METAR_IsCAVOK = True Then
            If inwx.VisibilitySM < 5 And inwx.SourceStrings.METAR_Includes_Visibility Then inwx.VisibilitySM = 5
            If inwx.ThunderStorms Then inwx.ThunderStorms = False
            inwx.SourceStrings.METAR_Conditions = Nothing
        End If
        Return inwx

    End Function


    ''' <summary>
    ''' When the roll passes and the METAR reports no clouds, replaces the cloud array with one to
    ''' three generated layers. The option value sets both the chance and the count bands.
    ''' </summary>
    Public Shared Function UnSpecified_Cloud_Generation(ByVal inwx As Weather.WeatherType, ByVal to_UnSpecifiedCloudGeneration As Integer) As Weather.WeatherType
        to_UnSpecifiedCloudGeneration = ASAOptions(Option_UnSpecifiedCloudGeneration)
        ' these affect the number of clouds that can be synthesised based on the info of temperature 
        ' and dewpoint
        Dim Cloud_First_lowerlimit As Integer = 0
        Dim Cloud_First_upperlimit As Integer = 4
        If to_UnSpecifiedCloudGeneration > 0 Then
            ' Example: an option of 1 passes only on a roll of 0, a 1 in 100 chance.
            If SynRand.Next(0, 100) < to_UnSpecifiedCloudGeneration Then
                ' A METAR that does report clouds keeps them whatever the roll.
                If inwx.SourceStrings.METAR_Includes_Clouds = False Then
                    Erase inwx.Clouds
                    ' select the lower and upper limits for number of clouds based on the cloud probability option setting.
                    Select Case to_UnSpecifiedCloudGeneration
                        Case 0
                            Cloud_First_lowerlimit = 0
                            Cloud_First_upperlimit = 0
                        Case 1 To 25
                            Cloud_First_lowerlimit = 0
                            Cloud_First_upperlimit = 1
                        Case 26 To 50
                            Cloud_First_lowerlimit = 0
                            Cloud_First_upperlimit = 1
                        Case 51 To 75
                            Cloud_First_lowerlimit = 0
                            Cloud_First_upperlimit = 1
                        Case 76 To 100
                            Cloud_First_lowerlimit = 0
                            Cloud_First_upperlimit = 2
                    End Select

                    Dim rp As Random = SynRand
                    Dim x2 As Integer = rp.Next(Cloud_First_lowerlimit, Cloud_First_upperlimit + 1)
                    For i As Integer = 0 To x2
                        ' The array grows before the base is worked out, so Clouds(i - 1) below is
                        ' the layer added on the previous pass.
                        If inwx.Clouds Is Nothing Then
                            ReDim inwx.Clouds(0)
                        Else
                            ReDim Preserve inwx.Clouds(UBound(inwx.Clouds) + 1)
                        End If
                        Dim alb As Long = 0


                        If inwx.Layers IsNot Nothing And inwx.SourceStrings.METAR_Includes_Temperature = True And inwx.SourceStrings.METAR_Includes_Dewpoint Then
                            If i = 0 Then
                                ' Example: temperature 12 and dewpoint 10 give 1000 ft; after the
                                ' 0 to +400 ft jitter the first base is 1000 to 1400 ft. Spreads
                                ' under 1000 ft are raised to 1000, and over 20000 ft reset to
                                ' 19000 to 19999 ft.
                                alb = ((inwx.Layers(0).Temperature - inwx.Layers(0).Dewpoint) / 2) * 1000
                                If alb < 1000 Then
                                    alb = 1000
                                End If
                                If alb > 20000 Then
                                    alb = 20000 - rp.Next(1, 1001)
                                End If
                                alb = alb + (rp.Next(0, 5) * 100)
                            Else
                                ' Later bases lie from 100 ft above the previous base up to an
                                ' upper bound that grows 1000 ft per layer. Example: previous 1200
                                ' ft on the second layer gives 1300 to 20900 ft.
                                alb = rp.Next(CInt(inwx.Clouds(i - 1).BaseAltitudeFT / 100 + 1), 200 + (i * 10)) * 100
                            End If
                        Else
                            ' Without temperature and dewpoint each base is drawn from 1000 to
                            ' 25000 ft in hundreds.
                            alb = rp.Next(10, 251) * 100
                        End If
                        inwx.Clouds(UBound(inwx.Clouds)).BaseAltitudeFT = alb
                        inwx.Clouds(UBound(inwx.Clouds)).Coverage = rp.Next(1, 5)
                    Next
                End If
            End If
        End If
        Return inwx
    End Function


    ''' <summary>
    ''' Adds one or two high cirrus-height layers (25000 to 50000 ft) when the roll passes. With no
    ''' clouds they form the whole profile; with clouds they are appended on top unless a layer of
    ''' type 1 is already present.
    ''' </summary>
    Public Shared Function Cirrus_Cloud_Generation(ByVal inwx As Weather.WeatherType, ByVal to_CirrusCloudGeneration As Integer) As Weather.WeatherType
        to_CirrusCloudGeneration = ASAOptions(Option_CirrusCloudGeneration)
        ' these affect the number of clouds that can be synthesised based on the info of temperature 
        ' and dewpoint
        Dim Cloud_First_lowerlimit As Integer = 0
        Dim Cloud_First_upperlimit As Integer = 4
        ' The stage goes on only when the roll is at or below the option. Example: an option of 2
        ' proceeds on rolls 0, 1 and 2, a 3 in 100 chance.
        If SynRand.Next(0, 100) > to_CirrusCloudGeneration Then
            Return inwx
        End If

        ' An option of 0 can pass the roll on a draw of 0 but still adds nothing here.
        If to_CirrusCloudGeneration > 0 Then
            If inwx.Clouds Is Nothing Then
                Erase inwx.Clouds
                ' select the lower and upper limits for number of clouds based on the cloud probability option setting.
                Select Case to_CirrusCloudGeneration
                    Case 0
                        Cloud_First_lowerlimit = 1
                        Cloud_First_upperlimit = 1
                    Case 1 To 25 ' lowered density of cirrus
                        Cloud_First_lowerlimit = 1
                        Cloud_First_upperlimit = 1
                    Case 26 To 50
                        Cloud_First_lowerlimit = 1
                        Cloud_First_upperlimit = 1
                    Case 51 To 75
                        Cloud_First_lowerlimit = 1
                        Cloud_First_upperlimit = 2
                    Case 76 To 100
                        Cloud_First_lowerlimit = 1
                        Cloud_First_upperlimit = 2
                End Select

                Dim rp As Random = SynRand
                ' Options up to 50 always give one layer; 51 and above give one or two.
                Dim x3 As Integer = rp.Next(Cloud_First_lowerlimit, Cloud_First_upperlimit + 1)
                If x3 > Cloud_First_upperlimit Then x3 = Cloud_First_upperlimit
                ' For options 51 to 75 a draw of two is cut back to one on 7 rolls in 10; from 76
                ' up, two layers stand.
                If x3 > 1 And to_CirrusCloudGeneration < 76 Then
                    If rp.Next(1, 11) <= 7 Then
                        x3 = 1 'now 70% chance of cirrus being a single layer of 1-2 layers at first or second level
                    End If
                End If
                ' Builds x3 layers; unlike the CAVOK stage, the loop stops one short of the drawn
                ' count.
                For i As Integer = 0 To x3 - 1
                    If inwx.Clouds Is Nothing Then
                        ReDim inwx.Clouds(0)
                    Else
                        ReDim Preserve inwx.Clouds(UBound(inwx.Clouds) + 1)
                    End If
                    Dim alb As Long = 0


                    If inwx.Layers IsNot Nothing And inwx.SourceStrings.METAR_Includes_Temperature = True And inwx.SourceStrings.METAR_Includes_Dewpoint Then
                        If i = 0 Then
                            ' Example: temperature 20 and dewpoint 10 give 5000, plus 20001 to
                            ' 25000, so the base is 25001 to 30000 ft. Results under 25000 are
                            ' redrawn as 25001 to 30000; over 50000 as 45000 to 49999.
                            alb = ((inwx.Layers(0).Temperature - inwx.Layers(0).Dewpoint) / 2) * 1000
                            alb = alb + (20000 + rp.Next(1, 5001))
                            If alb < 25000 Then alb = 25000 + rp.Next(1, 5001)
                            If alb > 50000 Then alb = 50000 - rp.Next(1, 5001)
                        Else
                            alb = ((inwx.Layers(0).Temperature - inwx.Layers(0).Dewpoint) / 2) * 1000
                            alb = alb + (20000 + rp.Next(1, 5001) + i * 100)
                            If alb < 25000 Then alb = 25000 + rp.Next(1, 5001)
                            If alb > 50000 Then alb = 50000 - rp.Next(1, 5001)
                            ' A second layer never sits at or below the first; it is moved 1 to
                            ' 1000 ft above it.
                            If alb <= inwx.Clouds(i - 1).BaseAltitudeFT Then
                                alb = inwx.Clouds(i - 1).BaseAltitudeFT + rp.Next(1, 1001)
                            End If
                        End If
                    Else
                        ' Without temperature and dewpoint the base is drawn from 25000 to 50000
                        ' ft.
                        alb = rp.Next(25000, 50001)
                    End If
                    inwx.Clouds(UBound(inwx.Clouds)).BaseAltitudeFT = alb
                    ' Coverage here is 1 to 7; the append branch below allows 1 to 8.
                    inwx.Clouds(UBound(inwx.Clouds)).Coverage = rp.Next(1, 8)
                Next
            Else

                ' only add cirrus if no cirrus layer (cloud type 1) is already in the profile
                Dim addcir As Boolean = False
                If Not inwx.Clouds Is Nothing Then
                    For i As Integer = 0 To UBound(inwx.Clouds)
                        If inwx.Clouds(i).TypeCloud = 1 Then addcir = True
                    Next
                End If

                ' The flag is set when any existing layer has type 1, and in that case nothing is
                ' appended.
                If addcir Then Return inwx

                Cloud_First_lowerlimit = 0
                Cloud_First_upperlimit = 4
                Select Case to_CirrusCloudGeneration
                    Case 0
                        Cloud_First_lowerlimit = 1
                        Cloud_First_upperlimit = 1
                    Case 1 To 25 ' lowered density of cirrus
                        Cloud_First_lowerlimit = 1
                        Cloud_First_upperlimit = 1
                    Case 26 To 50
                        Cloud_First_lowerlimit = 1
                        Cloud_First_upperlimit = 1
                    Case 51 To 75
                        Cloud_First_lowerlimit = 1
                        Cloud_First_upperlimit = 2
                    Case 76 To 100
                        Cloud_First_lowerlimit = 1
                        Cloud_First_upperlimit = 2
                End Select

                Dim rp As Random = SynRand
                Dim x3 As Integer = rp.Next(Cloud_First_lowerlimit, Cloud_First_upperlimit + 1)
                If x3 > Cloud_First_upperlimit Then x3 = Cloud_First_upperlimit
                ' Indexing starts at the current layer count, so i always equals the index of the
                ' layer just appended and Clouds(i - 1) is the one below it.
                Dim stm As Integer = UBound(inwx.Clouds) + 1
                For i As Integer = stm To stm + x3 - 1
                    If inwx.Clouds Is Nothing Then
                        ReDim inwx.Clouds(0)
                    Else
                        ReDim Preserve inwx.Clouds(UBound(inwx.Clouds) + 1)
                    End If
                    Dim alb As Long = 0


                    If inwx.Layers IsNot Nothing And inwx.SourceStrings.METAR_Includes_Temperature = True And inwx.SourceStrings.METAR_Includes_Dewpoint Then
                        If i = stm Then
                            alb = ((inwx.Layers(0).Temperature - inwx.Layers(0).Dewpoint) / 2) * 1000
                            alb = alb + (20000 + rp.Next(1, 5001))
                            If alb < 25000 Then alb = 25000 + rp.Next(1, 5001)
                            If alb > 50000 Then alb = 50000 - rp.Next(1, 5001)
                        Else
                            alb = ((inwx.Layers(0).Temperature - inwx.Layers(0).Dewpoint) / 2) * 1000
                            ' The i * 100 term uses the array index, so the offset grows with the
                            ' number of layers already present.
                            alb = alb + (20000 + rp.Next(1, 5001) + i * 100)
                            If alb < 25000 Then alb = 25000 + rp.Next(1, 5001)
                            If alb > 50000 Then alb = 50000 - rp.Next(1, 5001)
                            If alb <= inwx.Clouds(i - 1).BaseAltitudeFT Then
                                alb = inwx.Clouds(i - 1).BaseAltitudeFT + rp.Next(1, 1001)
                            End If
                        End If
                    Else
                        alb = rp.Next(25000, 50001)
                    End If
                    inwx.Clouds(UBound(inwx.Clouds)).BaseAltitudeFT = alb
                    inwx.Clouds(UBound(inwx.Clouds)).Coverage = rp.Next(1, 9)
                Next
            End If
        End If

        Return inwx
    End Function

    ''' <summary>
    ''' Orders the layers by base altitude, lowest first, then removes layers that repeat an earlier
    ''' base. The removal only runs for three or more layers, so two layers with equal bases both
    ''' stay.
    ''' </summary>
    Public Shared Function Sort_Cloud_Layers(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        ' first sort the cloud layers from lowest to highest
        If Not inwx.Clouds Is Nothing Then
            If UBound(inwx.Clouds) > 0 Then
                Dim temparray(UBound(inwx.Clouds)) As Long
                For i As Long = 0 To UBound(inwx.Clouds)
                    temparray(i) = inwx.Clouds(i).BaseAltitudeFT
                Next
                ' Array.Sort(keys, items) reorders the clouds by the copied bases; this sort is
                ' not stable, so among equal bases the survivor of the removal below is whichever
                ' lands first.
                Array.Sort(temparray, inwx.Clouds)
            End If
        End If
        ' now check and remove duplicate layers.
        Dim baser As Integer
        Dim Del As New List(Of Integer)
        Dim skipaddition As Boolean
        Dim skipindex As Integer
        If inwx.Clouds IsNot Nothing Then
            If UBound(inwx.Clouds) > 1 Then
                For i As Long = 0 To UBound(inwx.Clouds)
                    baser = inwx.Clouds(i).BaseAltitudeFT
                    ' For each base, every later index with the same base is listed; an index may
                    ' be listed more than once, which only matters as membership. Example: bases
                    ' 3000, 3000, 5000 list index 1 and leave 3000, 5000.
                    For ii As Integer = i To UBound(inwx.Clouds)
                        If i <> ii Then
                            If inwx.Clouds(ii).BaseAltitudeFT = baser Then
                                Del.Add(ii)
                            End If
                        End If
                    Next
                Next
                ' Survivors are copied in order into a new array that replaces the old one, so the
                ' sorted order is kept.
                If Not Del Is Nothing AndAlso Del.Count > 0 Then
                    Dim ktcl() As WorldData.Weather.CloudType = Nothing
                    For ii As Integer = 0 To UBound(inwx.Clouds)
                        skipaddition = False
                        For Each skipindex In Del
                            If skipindex = ii Then skipaddition = True
                        Next
                        If skipaddition = True Then Continue For
                        If ktcl Is Nothing Then
                            ReDim ktcl(0)
                        Else
                            ReDim Preserve ktcl(UBound(ktcl) + 1)
                        End If
                        ktcl(UBound(ktcl)) = inwx.Clouds(ii)
                    Next
                    inwx.Clouds = ktcl
                End If
            End If
        End If

        Return inwx
    End Function


    ''' <summary>
    ''' Gives each untyped layer a type. The default is cumulus; stratus is chosen with a chance set
    ''' by the non-precipitating layout option, and altitude rules may then turn the layer into
    ''' cirrus or the lowest layer into cumulonimbus.
    ''' </summary>
    Public Shared Function Apply_Cloud_Types(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        If Not inwx.Clouds Is Nothing Then
            Dim rp As Random = SynRand
            For cloudi As Long = 0 To UBound(inwx.Clouds)
                ' gets cloud type
                Dim s As String = Nothing
                If inwx.ICAOID IsNot Nothing Then
                    s = inwx.ICAOID
                Else
                    s = String.Empty
                End If
                ' Station IDs starting with KUSA or KAFF make every layer cumulus, replacing any
                ' type it already had.
                If s.StartsWith("KUSA") Or s.StartsWith("KAFF") Then
                    inwx.Clouds(cloudi).TypeCloud = WorldData.Weather.CloudTypes.ctCumulus
                Else
                    ' Layers that already carry a type of 1 or more, such as fog layers, keep it
                    ' and skip all the rules below.
                    If inwx.Clouds(cloudi).TypeCloud < 1 Then
                        Dim randompart As Integer = ASAOptions(Option_NonPrecipCloudLayout) ' midrange = 50 - allows variation

                        ' probabilityoffactor to skew results affected by user optiona setting.
                        Dim rn As Integer = SynRand.Next(0, 101)
                        ' experimental addition to check effect of randomness
                        If randompart <> 100 Then
                            ' The roll 0 to 100 is multiplied by 1.3 and rounded unless the option
                            ' is exactly 100, so at 100 every roll passes and the layer starts as
                            ' stratus.
                            rn = rn * 1.3
                        End If
                        ' With the no-stratus option, an option of 0 and a base above 6000 ft, the
                        ' option becomes 10; rolls 0 to 8 pass, about 9 in 101, and those layers
                        ' turn to cirrus just below.
                        If ASAOptions(Option_EnableNoStratus) And inwx.Clouds(cloudi).BaseAltitudeFT > 6000 And randompart = 0 Then
                            randompart = 10
                        End If
                        ' default to cumulus
                        Dim pty As Integer = WorldData.Weather.CloudTypes.ctCumulus

                        ' Example: an option of 50 passes rolls 0 to 38 (38 becomes 49, 39 becomes
                        ' 51), 39 chances in 101. An option of 0 never gives stratus.
                        If rn <= randompart And randompart <> 0 Then pty = WorldData.Weather.CloudTypes.ctStratus
                        If ASAOptions(Option_EnableNoStratus) And inwx.Clouds(cloudi).BaseAltitudeFT > 6000 And pty = WorldData.Weather.CloudTypes.ctStratus Then
                            pty = WorldData.Weather.CloudTypes.ctCirrus
                        End If

                        inwx.Clouds(cloudi).TypeCloud = pty
                        Dim tempr8 As Single = 0
                        Dim tempr7 As Single = 0

                        ' The fourth wind layer's temperature is used when there are at least four
                        ' layers; otherwise the surface temperature minus 15.
                        If UBound(inwx.Layers) < 3 Then
                            tempr8 = inwx.Layers(0).Temperature - 15
                        Else
                            tempr8 = inwx.Layers(3).Temperature
                        End If
                        tempr7 = tempr8 - -10
                        ' Example: a temperature of -20 gives (-10 / 2) * 1000 + 9000 = 4000,
                        ' which is raised to the 17000 ft minimum; the result is always 17000 to
                        ' 22000 ft.
                        Dim NoStratus As Single = tempr7 / 2 * 1000 + 9000
                        If NoStratus < 17000 Then NoStratus = 17000
                        If NoStratus > 22000 Then NoStratus = 22000

                        ' A layer based above a height drawn from that value up to 2999 ft higher
                        ' becomes cirrus, whatever type was picked above.
                        Dim limit As Integer = SynRand.Next(NoStratus, NoStratus + 3000)
                        If inwx.Clouds(cloudi).BaseAltitudeFT > limit Then
                            inwx.Clouds(cloudi).TypeCloud = WorldData.Weather.CloudTypes.ctCirrus
                        End If

                        ' With a thunderstorm reported, the lowest layer becomes cumulonimbus when
                        ' it reached here untyped; this overrides the cirrus rule.
                        If inwx.ThunderStorms And cloudi = 0 Then
                            inwx.Clouds(cloudi).TypeCloud = WorldData.Weather.CloudTypes.ctCumulonimbus
                        End If

                    End If
                End If
            Next

        End If
        Return inwx
    End Function
    ' revised 1.8.0
    Public Shared Function Apply_Overcast_Enhancement(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        ' With the option on, the first 8/8 stratus or cumulus layer becomes a 1 ft stratus layer
        ' topped by a 5000 ft 8/8 cumulus layer and a 3000 ft 8/8 cirrus layer. Before inserting
        ' them, layers within 10000 ft above the lowest 8/8 base are removed. A profile that
        ' already has three 8/8 layers in a row from that point is returned unchanged.
        If Not ASAOptions(Option_EnableMultiLayerOvercast) Then Return inwx

        If Not inwx.Clouds Is Nothing Then

            Dim cloudnumbercoveriscov As Integer
            cloudnumbercoveriscov = -1 ' initialise to no change
            ' Stops at the first qualifying layer; the index kept is the layer above it, and stays
            ' -1 when no stratus or cumulus layer is 8/8.
            For cloudi As Integer = 0 To UBound(inwx.Clouds)
                ' Check to see if cloud cover is 8/8 (overcast)
                ' does not change if forced multi layering of another lower cloud already exists
                If inwx.Clouds(cloudi).Coverage = 8 And ( _
                    inwx.Clouds(cloudi).TypeCloud = WorldData.Weather.CloudTypes.ctStratus Or _
                     inwx.Clouds(cloudi).TypeCloud = WorldData.Weather.CloudTypes.ctCumulus) Then
                    ' The index check makes sure two layers exist above before they are read.
                    If cloudi < inwx.Clouds.Length - 2 AndAlso (inwx.Clouds(cloudi).Coverage = 8 And inwx.Clouds(cloudi + 1).Coverage = 8 And inwx.Clouds(cloudi + 2).Coverage = 8) Then
                        Return inwx
                    Else
                        ' cloudnumbercoveriscov contains the level above the original overcast
                        cloudnumbercoveriscov = cloudi + 1
                        Exit For
                    End If
                End If
            Next

            ' True both when no overcast was found (-1) and when the overcast is not the top
            ' layer; in the first case the block below finds nothing to do.
            If cloudnumbercoveriscov < UBound(inwx.Clouds) + 1 Then
                ' look for lowest cloud that is still fully overcast in the original syntheised profile
                Dim baserano As Integer = 99999
                Dim baseranofoundindex As Integer = 0
                Dim ctr8 As Integer = 0
                ' The lowest 8/8 base of any type is found here; the pruning below measures from
                ' it.
                For IndexOverC As Integer = 0 To UBound(inwx.Clouds)
                    If inwx.Clouds(IndexOverC).Coverage = 8 Then
                        ctr8 += 1
                        If inwx.Clouds(IndexOverC).BaseAltitudeFT < baserano Then
                            baserano = inwx.Clouds(IndexOverC).BaseAltitudeFT
                            baseranofoundindex = IndexOverC
                        End If
                    End If
                Next

                Dim applychange As Boolean = False
                Dim prequel() As WorldData.Weather.CloudType = Nothing
                If cloudnumbercoveriscov > 0 And ctr8 > 0 Then
                    ' keep the layers up to the overcast, then drop the layers less than 10000 ft above the lowest overcast.
                    ReDim prequel(cloudnumbercoveriscov - 1)
                    For copyexist2 As Integer = 0 To cloudnumbercoveriscov - 1
                        prequel(copyexist2) = inwx.Clouds(copyexist2)
                    Next
                    For copyexist As Integer = cloudnumbercoveriscov To UBound(inwx.Clouds)
                        ' Example: lowest overcast at 1500 ft with layers above at 6000 and 14000
                        ' ft: 6000 is below 11500 and is dropped, 14000 is kept. The array is
                        ' replaced only if something was dropped.
                        If inwx.Clouds(copyexist).BaseAltitudeFT < baserano + 10000 And inwx.Clouds(baseranofoundindex).Coverage = 8 Then
                            applychange = True
                        Else
                            If prequel Is Nothing Then
                                ReDim prequel(0)
                            Else
                                ReDim Preserve prequel(UBound(prequel) + 1)
                            End If
                            prequel(UBound(prequel)) = inwx.Clouds(copyexist)
                        End If
                    Next
                    If applychange Then
                        inwx.Clouds = prequel
                    End If
                End If
            End If

            ' Runs whether or not pruning happened, as long as a qualifying overcast was found.
            If cloudnumbercoveriscov > 0 Then

                ' Sized for every current layer plus the two inserted ones.
                Dim ovcstfill(UBound(inwx.Clouds) + 2) As WorldData.Weather.CloudType
                For i0 As Integer = 0 To cloudnumbercoveriscov - 1
                    ovcstfill(i0) = inwx.Clouds(i0) ' copy over to ovcfill from originalcloud up to one shy of the overcast layer 
                Next

                ' Both inserted entries start as copies of the overcast layer, so they keep its
                ' fields other than those set below.
                ovcstfill(cloudnumbercoveriscov) = inwx.Clouds(cloudnumbercoveriscov - 1) ' then add a new level exactly on top of the overcast layer. this is selected to be a different type.
                ovcstfill(cloudnumbercoveriscov + 1) = inwx.Clouds(cloudnumbercoveriscov - 1) ' and then another layer which is a different type again.

                For i0 As Integer = cloudnumbercoveriscov To UBound(inwx.Clouds) ' copy over the remainder of the cloud layers so that the original is still represented beyond the new overcast.
                    ovcstfill(i0 + 2) = inwx.Clouds(i0) ' push down the layer so as to move its position later in order to keep the original next layer.
                Next

                ' Example: an overcast at 1500 ft becomes stratus 1 ft thick at 1500, then cumulus
                ' 8/8 from 3500 to 8500 ft, then cirrus 8/8 from 8500 to 11500 ft, followed by any
                ' layer kept above.
                ovcstfill(cloudnumbercoveriscov - 1).TypeCloud = WorldData.Weather.CloudTypes.ctStratus
                ovcstfill(cloudnumbercoveriscov - 1).ThicknessFT = 1
                ovcstfill(cloudnumbercoveriscov).BaseAltitudeFT = inwx.Clouds(cloudnumbercoveriscov - 1).BaseAltitudeFT + 2000
                ovcstfill(cloudnumbercoveriscov).TypeCloud = WorldData.Weather.CloudTypes.ctCumulus
                ovcstfill(cloudnumbercoveriscov).Coverage = 8
                ovcstfill(cloudnumbercoveriscov).ThicknessFT = 5000

                ovcstfill(cloudnumbercoveriscov + 1).BaseAltitudeFT = ovcstfill(cloudnumbercoveriscov).BaseAltitudeFT + 5000
                ovcstfill(cloudnumbercoveriscov + 1).TypeCloud = WorldData.Weather.CloudTypes.ctCirrus
                ovcstfill(cloudnumbercoveriscov + 1).Coverage = 8
                ovcstfill(cloudnumbercoveriscov + 1).ThicknessFT = 3000
                Dim p3t As Integer = 0

                ' final test for value integrity and safety.
                For Each JJ As WorldData.Weather.CloudType In ovcstfill
                    If JJ.BaseAltitudeFT <= 0 Or JJ.TypeCloud = 0 Or JJ.ThicknessFT <= 0 Then
                        p3t = 0
                    End If
                Next
                inwx.Clouds = ovcstfill

            End If
        End If

        Return inwx
    End Function


    ''' <summary>
    ''' Sets each layer's thickness by type: cirrus 20 to 200 ft and the others from the bounds
    ''' passed in, upper bound exclusive. Layers whose type matches none of the four cases keep
    ''' their thickness.
    ''' </summary>
    Public Shared Function Apply_Cloud_Thicknesses(ByVal inwx As Weather.WeatherType, _
        ByVal to_StratusThicknessMinFT As Integer, _
        ByVal to_StratusThicknessMaxFT As Integer, _
        ByVal to_CumulusThicknessMinFT As Integer, _
        ByVal to_CumulusThicknessMaxFT As Integer, _
        ByVal to_CBThicknessMinFT As Integer, _
        ByVal to_CBThicknessMaxFT As Long) As Weather.WeatherType

        If Not inwx.Clouds Is Nothing Then
            ' cirrus thicknesses are fixed. 
            Dim rp As Random = SynRand
            For cloudi As Long = 0 To UBound(inwx.Clouds)
                ' set cloud thickness for cirrus - fixed at between 20 and 200 feet.
                Select Case inwx.Clouds(cloudi).TypeCloud
                    Case WorldData.Weather.CloudTypes.ctCirrus
                        inwx.Clouds(cloudi).ThicknessFT = rp.Next(20, 201)
                    Case WorldData.Weather.CloudTypes.ctStratus
                        ' With the bounds passed by PostDecodeSynthesis, stratus gets 1 to 8999
                        ' ft.
                        inwx.Clouds(cloudi).ThicknessFT = rp.Next(to_StratusThicknessMinFT, to_StratusThicknessMaxFT)
                        ' Station IDs starting with KAFF or KUSA get the fixed upper bound in
                        ' place of the random draw.
                        If inwx.ICAOID.StartsWith("KAFF") Or inwx.ICAOID.StartsWith("KUSA") Then
                            inwx.Clouds(cloudi).ThicknessFT = to_StratusThicknessMaxFT
                        End If
                    Case WorldData.Weather.CloudTypes.ctCumulus
                        inwx.Clouds(cloudi).ThicknessFT = rp.Next(to_CumulusThicknessMinFT, to_CumulusThicknessMaxFT)
                        If inwx.ICAOID.StartsWith("KAFF") Or inwx.ICAOID.StartsWith("KUSA") Then
                            inwx.Clouds(cloudi).ThicknessFT = to_CumulusThicknessMaxFT
                        End If
                    Case WorldData.Weather.CloudTypes.ctCumulonimbus
                        ' Cumulonimbus gets 10000 to 39999 ft; the Long upper bound is passed to
                        ' Random.Next as an Integer.
                        inwx.Clouds(cloudi).ThicknessFT = rp.Next(to_CBThicknessMinFT, to_CBThicknessMaxFT)
                End Select
            Next
        End If
        Return inwx
    End Function

    ''' <summary>
    ''' Returns the record as received, with no change to any layer.
    ''' </summary>
    Public Shared Function Apply_Cloud_Bundling(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        Return inwx
    End Function

    ''' <summary>
    ''' Walks the sorted layers bottom up so that no layer reaches into the one above it. A
    ''' cumulonimbus that overlaps instead ends the profile at itself.
    ''' </summary>
    Public Shared Function Adjust_Cloud_Conflicts(ByVal inwx As Weather.WeatherType) As Weather.WeatherType

        ' examine cloud layer depth for conflicts between top of one and base of another.
        If inwx.Clouds IsNot Nothing Then
            For i As Integer = 0 To UBound(inwx.Clouds)
                ' if not the last cloud, check if the clouds intersect each other
                ' i.e. cloud 1 = 2000 thick, cloud 2 = 1500 above base of cloud 1 - will cause modification
                ' of cloud 1 thickness to end before base of cloud 2. A cumulonimbus instead cuts off all clouds above it.
                If i < UBound(inwx.Clouds) Then
                    ' Example: base 2000 ft, 2000 ft thick, next base 3500 ft: the top at 4000
                    ' exceeds 3500, so the thickness becomes 1495 ft.
                    If inwx.Clouds(i).BaseAltitudeFT + inwx.Clouds(i).ThicknessFT > inwx.Clouds(i + 1).BaseAltitudeFT Then
                        If inwx.Clouds(i).TypeCloud <> WorldData.Weather.CloudTypes.ctCumulonimbus Then
                            ' ensure that the clouds do not join together.
                            inwx.Clouds(i).ThicknessFT = (inwx.Clouds(i + 1).BaseAltitudeFT - inwx.Clouds(i).BaseAltitudeFT) - 5
                        Else
                            ' Keeps layers 0 to i and stops the walk, so every layer above an
                            ' overlapping cumulonimbus is discarded.
                            ReDim Preserve inwx.Clouds(i)
                            Exit For
                        End If
                    End If
                End If
            Next
        End If


        If Not inwx.Clouds Is Nothing Then
            ' safety - re- examine the profile.
            For Each p As WorldData.Weather.CloudType In inwx.Clouds
                If p.BaseAltitudeFT <= 0 Or p.TypeCloud = 0 Or p.ThicknessFT <= 0 Then
                    Dim ip11 As Integer = 0
                End If
            Next
        End If
        Return inwx
    End Function

    ''' <summary>
    ''' Caps the number of layers using the user option, read as the highest index to keep.
    ''' </summary>
    Public Shared Function Apply_Cloud_Max_Layers(ByVal inwx As Weather.WeatherType, ByVal to_CloudLayersMax As Integer) As Weather.WeatherType
        to_CloudLayersMax = ASAOptions(Option_MaximumLayerCount)
        ' the highest layer index is limited to between 0 and 100; layers above it are cut off.
        If to_CloudLayersMax < 0 Then to_CloudLayersMax = 0
        If to_CloudLayersMax > 100 Then to_CloudLayersMax = 100
        If Not inwx.Clouds Is Nothing Then
            ' Example: an option of 5 on eight layers keeps indices 0 to 5, six layers; the array
            ' is never grown.
            If UBound(inwx.Clouds) > to_CloudLayersMax Then
                ReDim Preserve inwx.Clouds(to_CloudLayersMax)
            End If
        End If
        Return inwx
    End Function


    ''' <summary>
    ''' A point with precipitation but no clouds gets one cumulus layer, based 5000 to 20000 ft,
    ''' 3000 to 10000 ft thick, with coverage 7 or 8. Existing clouds are never changed.
    ''' </summary>
    Public Shared Function Apply_Cloud_Precipitation(ByVal inwx As Weather.WeatherType) As Weather.WeatherType

        If inwx.PrecipRate > 0 Then
            ' precipation has some causal relationship to storm and rain.
            ' if no cloud is present, create a precipitating cloud layer to fortify the metar

            Dim rp As Random = SynRand
            If inwx.Clouds Is Nothing Then
                ReDim inwx.Clouds(0)
                inwx.Clouds(0).BaseAltitudeFT = rp.Next(5000, 20001)
                inwx.Clouds(0).ThicknessFT = rp.Next(3000, 10001)
                inwx.Clouds(0).TypeCloud = WorldData.Weather.CloudTypes.ctCumulus
                inwx.Clouds(0).Coverage = rp.Next(7, 9)
            End If

        End If
        Return inwx
    End Function

    ''' <summary>
    ''' Rolls in-cloud turbulence for each layer by type: 1 in 10 for cirrus, 5 for stratus, 7 for
    ''' cumulus, always for cumulonimbus, never for other types. A failed roll leaves the existing
    ''' Turbulence value as it was.
    ''' </summary>
    Public Shared Function Apply_Cloud_Turbulence(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        If Not inwx.Clouds Is Nothing Then
            Dim rp As Random = SynRand
            For i As Long = 0 To UBound(inwx.Clouds)
                Dim turbprob As Integer = 0
                Select Case inwx.Clouds(i).TypeCloud ' set probability based on cloud type.
                    Case Weather.CloudTypes.ctCirrus
                        turbprob = 1
                    Case Weather.CloudTypes.ctStratus
                        turbprob = 5
                    Case Weather.CloudTypes.ctCumulus
                        turbprob = 7
                    Case Weather.CloudTypes.ctCumulonimbus
                        turbprob = 10 ' definite turbulence inside cumulonimbus
                End Select
                ' The roll is 1 to 10 and passes when it does not exceed the type's probability.
                If turbprob >= rp.Next(1, 11) Then
                    Dim ividelta As Integer = 0
                    Dim ividelta2 As Integer = 0

                    Select Case inwx.Clouds(i).TypeCloud
                        Case Weather.CloudTypes.ctCirrus
                            ividelta = 1
                            ividelta2 = 1
                        Case Weather.CloudTypes.ctStratus
                            ividelta = 1
                            ividelta2 = 2
                        Case Weather.CloudTypes.ctCumulus
                            ividelta = 1
                            ividelta2 = 3
                        Case Weather.CloudTypes.ctCumulonimbus
                            ividelta = 3
                            ividelta2 = 4
                        Case Else
                            ividelta = 1
                            ividelta2 = 2
                    End Select
                    ' Options map to a 0 to 4 scale as option / 20 - 1. Example: 60 gives 2 and
                    ' 100 gives 4; 20 or less ends at 0 after the clamp.
                    Dim mintrub As Integer = ASAOptions(Option_CloudTurbulenceMinimum) / 2 / 10 - 1
                    Dim maxtrub As Integer = ASAOptions(Option_CloudTurbulenceMaximum) / 2 / 10 - 1

                    If mintrub < 0 Then mintrub = 0
                    If mintrub > 4 Then mintrub = 4
                    If maxtrub < 0 Then maxtrub = 0
                    If maxtrub > 4 Then maxtrub = 4
                    ' The type's range is narrowed to the user limits, and if the minimum then
                    ' exceeds the maximum the maximum is raised to it. Example: cumulus 1 to 3
                    ' with a minimum option of 60 becomes 2 to 3.
                    If ividelta < mintrub Then ividelta = mintrub
                    If ividelta2 > maxtrub Then ividelta2 = maxtrub
                    If ividelta > ividelta2 Then ividelta2 = ividelta

                    inwx.Clouds(i).Turbulence = rp.Next(ividelta, ividelta2 + 1)
                End If
            Next
        End If
        Return inwx
    End Function

    ''' <summary>
    ''' Rolls turbulence for each wind layer from its speed, gusts, altitude and thunderstorms.
    ''' Unlike the cloud version, a failed roll sets the layer's turbulence to 0.
    ''' </summary>
    Public Shared Function Apply_Layer_Turbulence(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        If Not inwx.Layers Is Nothing Then
            Dim rp As Random = SynRand
            For i As Long = 0 To UBound(inwx.Layers)
                Dim turbprob As Integer = 0
                Select Case inwx.Layers(i).SpeedKT
                    Case 0 To 5
                        turbprob = 1
                    Case 6 To 10
                        turbprob = 3
                    Case 11 To 15
                        turbprob = 5
                    Case Is > 15
                        turbprob = 7
                End Select
                ' Gusts raise the chance to 10 before the altitude reduction below, so a gusting
                ' layer can still drop under 10.
                If inwx.Layers(i).GustingToKT > 0 Then turbprob = 10
                ' decreases with altitude but increases if c.b. thunderstorm cloud is present.
                turbprob = turbprob - inwx.Layers(i).AltitudeFT / 1000 / 5
                ' Example: 12 kt at 10000 ft starts at 5 and loses 2 for altitude, a 3 in 10
                ' chance. A thunderstorm restores 10 after the reduction.
                If inwx.ThunderStorms Then turbprob = 10
                If turbprob < 0 Then turbprob = 0
                If turbprob > 10 Then turbprob = 10
                If turbprob >= rp.Next(1, 11) Then
                    Dim ividelta As Integer = 0
                    Dim ividelta2 As Integer = 0
                    If inwx.Layers(i).GustingToKT > 0 Then
                        Select Case inwx.Layers(i).SpeedKT
                            Case 0 To 9
                                ividelta = 1 : ividelta2 = 2
                            Case 10 To 15
                                ividelta = 1 : ividelta2 = 2
                            Case 16 To 20
                                ividelta = 1 : ividelta2 = 2
                            Case Is > 20
                                ividelta = 1 : ividelta2 = 3
                        End Select

                    End If


                    ' Whenever the speed falls into one of these cases it replaces the range set
                    ' by the gust block above, so the base range is 1 to 2.
                    Select Case inwx.Layers(i).SpeedKT
                        Case 0 To 9
                            ividelta = 1 : ividelta2 = 2
                        Case 10 To 15
                            ividelta = 1 : ividelta2 = 2
                        Case 16 To 20
                            ividelta = 1 : ividelta2 = 2
                        Case Is > 20
                            ividelta = 1 : ividelta2 = 2
                    End Select
                    ' With thunderstorms the range depends on altitude: 2 to 4 below 10000 ft, 1
                    ' to 3 up to 25000 ft, and exactly 1 above.
                    If inwx.ThunderStorms Then
                        If inwx.Layers(i).AltitudeFT < 10000 Then
                            ' a cb layer would be turbulent - low layers being higher value generally downbursts.
                            ividelta = 2 : ividelta2 = 4
                        ElseIf inwx.Layers(i).AltitudeFT >= 10000 And inwx.Layers(i).AltitudeFT < 25000 Then
                            ividelta = 1 : ividelta2 = 3
                        Else
                            ividelta = 1 : ividelta2 = 1
                        End If
                    End If


                    ' The same option / 20 - 1 mapping and clamps as for cloud turbulence, with
                    ' the final range always at least one value wide.
                    Dim mintrub As Integer = ASAOptions(Option_LayerTurbulenceMinimum) / 2 / 10 - 1
                    Dim maxtrub As Integer = ASAOptions(Option_LayerTurbulenceMaximum) / 2 / 10 - 1
                    If mintrub < 0 Then mintrub = 0
                    If mintrub > 4 Then mintrub = 4
                    If maxtrub < 0 Then maxtrub = 0
                    If maxtrub > 4 Then maxtrub = 4
                    If ividelta < mintrub Then ividelta = mintrub
                    If ividelta2 > maxtrub Then ividelta2 = maxtrub
                    If ividelta > ividelta2 Then ividelta2 = ividelta
                    inwx.Layers(i).Turbulence = rp.Next(ividelta, ividelta2 + 1)

                Else
                    inwx.Layers(i).Turbulence = 0
                End If
            Next
        End If
        Return inwx
    End Function

    ''' <summary>
    ''' Caps both the surface wind speed and the gust speed at the user maximum. Example: maximum 30
    ''' with 35 kt gusting 45 gives 30 gusting 30. Upper layers are not touched.
    ''' </summary>
    Public Shared Function Apply_Max_Surface_Wind(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        ' look for cap on surface wind speed. replaces speed with maximum windspeed
        If Not inwx.Layers Is Nothing Then
            If inwx.Layers(0).SpeedKT > ASAOptions(Option_MaximumSurfaceWindKT) Then
                inwx.Layers(0).SpeedKT = ASAOptions(Option_MaximumSurfaceWindKT)
            End If
            If inwx.Layers(0).GustingToKT > ASAOptions(Option_MaximumSurfaceWindKT) Then
                inwx.Layers(0).GustingToKT = ASAOptions(Option_MaximumSurfaceWindKT)
            End If
        End If
        Return inwx
    End Function
    ''' <summary>
    ''' Sets shear on the first two wind layers only, from their gust speeds, narrowed by the user
    ''' limits on a 0 to 3 scale. A record with fewer than two layers is returned unchanged.
    ''' </summary>
    Public Shared Function Apply_Wind_Shear(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        ' shear is derived from the gusts of the layer being examined.
        If Not inwx.Layers Is Nothing Then
            If UBound(inwx.Layers) < 1 Then Return inwx

            Dim rp As Random = SynRand
            For a As Long = 0 To 1 ' Layer 0 and layer 1 only needs be considered.
                Dim ividelta As Integer = 0
                Dim ividelta2 As Integer = 0

                ' Ranges: no gust 0 to 1, 1 to 10 kt 0 to 2, 11 to 20 kt 1 to 2, over 20 kt 1 to
                ' 3.
                Select Case inwx.Layers(a).GustingToKT
                    Case 0
                        ividelta = 0
                        ividelta2 = 1
                    Case 1 To 10
                        ividelta = 0
                        ividelta2 = 2
                    Case 11 To 20
                        ividelta = 1
                        ividelta2 = 2
                    Case Is > 20
                        ividelta = 1
                        ividelta2 = 3
                End Select

                ' Same option / 20 - 1 mapping as turbulence but clamped to 3. Example: gusting 15
                ' with a maximum option of 40 gives a range of 1 to 1, so shear 1.
                Dim mintrub As Integer = ASAOptions(Option_WindShearMinimum) / 2 / 10 - 1
                Dim maxtrub As Integer = ASAOptions(Option_WindShearMaximum) / 2 / 10 - 1

                If mintrub < 0 Then mintrub = 0
                If mintrub > 3 Then mintrub = 3
                If maxtrub < 0 Then maxtrub = 0
                If maxtrub > 3 Then maxtrub = 3
                If ividelta < mintrub Then ividelta = mintrub
                If ividelta2 > maxtrub Then ividelta2 = maxtrub
                If ividelta > ividelta2 Then ividelta2 = ividelta

                inwx.Layers(a).Shear = rp.Next(ividelta, ividelta2 + 1)
            Next
        End If

        Return inwx
    End Function

    ''' <summary>
    ''' Rolls an icing rate for each cloud layer from an estimated temperature at its base, with
    ''' cumulonimbus always rolled and cirrus never. A failed roll leaves the existing IcingRate.
    ''' </summary>
    Public Shared Function Apply_Cloud_Icing(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        ' icing can orginate as a result of temperature at the level higher than base minus 2C per 1000ft
        ' often below the level of clouds. icing can also be present in the more convective elements
        ' in such cases it will also be present in the clouds.
        If Not inwx.Clouds Is Nothing Then
            Dim rp As Random = SynRand
            For i As Long = 0 To UBound(inwx.Clouds)
                ' Surface temperature minus 2 degrees per 1000 ft of base. Example: 15 at the
                ' surface with a 6000 ft base gives 3, which falls in the 0 to 5 case for a 5 in
                ' 10 chance.
                Dim ICT As Single = inwx.Layers(0).Temperature - (inwx.Clouds(i).BaseAltitudeFT / 1000) * 2

                ' icing severity based on the icing temperature found.
                Dim iciprob As Integer = 0
                ' Select Case takes the first match, so exactly 0 gets 5 and the next case covers
                ' -5 up to just below 0; below -5 there is no icing.
                Select Case ICT
                    Case Is > 5 ' icing temperature is above 5 deg c.
                        iciprob = 0
                    Case 0 To 5
                        iciprob = 5
                    Case -5 To 0
                        iciprob = 7
                    Case Else
                        iciprob = 0
                End Select

                ' if cumulonimbus just set top layer to maximum icing.
                If inwx.Clouds(i).TypeCloud = WorldData.Weather.CloudTypes.ctCumulonimbus Then
                    iciprob = 10
                End If
                ' dont set icing on top of cirrus layers.
                If inwx.Clouds(i).TypeCloud = WorldData.Weather.CloudTypes.ctCirrus Then
                    iciprob = 0
                End If


                If iciprob >= rp.Next(1, 11) Then
                    Dim minice As Integer = 0
                    Dim maxice As Integer = 0
                    Select Case inwx.Clouds(i).TypeCloud
                        Case Weather.CloudTypes.ctCirrus
                            minice = 0
                            maxice = 0
                        Case Weather.CloudTypes.ctStratus
                            minice = 1
                            maxice = 2
                        Case Weather.CloudTypes.ctCumulus
                            minice = 1
                            maxice = 2
                        Case Weather.CloudTypes.ctCumulonimbus
                            minice = 3
                            maxice = 4
                        Case Else
                            minice = 1
                            maxice = 2
                    End Select
                    ' Options map to the 0 to 4 scale as option / 20 - 1, as for turbulence.
                    Dim miniceprefval As Integer = (ASAOptions(Option_CloudIcingMinimum) / 2) / 10 - 1
                    Dim maxiceprefval As Integer = (ASAOptions(Option_CloudIcingMaximum) / 2) / 10 - 1
                    If miniceprefval < 0 Then miniceprefval = 0
                    If miniceprefval > 4 Then miniceprefval = 4
                    If maxiceprefval < 0 Then maxiceprefval = 0
                    If maxiceprefval > 4 Then maxiceprefval = 4
                    If minice < miniceprefval Then minice = miniceprefval
                    If maxice > maxiceprefval Then maxice = maxiceprefval
                    If minice > maxice Then maxice = minice

                    inwx.Clouds(i).IcingRate = rp.Next(minice, maxice + 1)
                    ' A maximum option of 0 still leaves the minimum-over-maximum raise able to
                    ' produce 1 or more, so the rate is forced to 0 here.
                    If ASAOptions(Option_CloudIcingMaximum) = 0 Then inwx.Clouds(i).IcingRate = 0
                End If
            Next
        End If
        Return inwx
    End Function

    ''' <summary>
    ''' A CAVOK METAR below 9 miles is raised to 9.9, then visibility is clamped to the user minimum
    ''' and maximum; the clamp runs last, so a maximum below 9.9 still applies to CAVOK.
    ''' </summary>
    Public Shared Function Apply_Min_Max_Visibility(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        ' if cavok definitely is more than 9 miles
        If inwx.SourceStrings.METAR_IsCAVOK Then
            If inwx.VisibilitySM < 9 Then inwx.VisibilitySM = 9.9
        End If
        Dim minvisfrompref, maxvisfrompref As Integer
        minvisfrompref = ASAOptions(Option_MinimumVisibility)
        maxvisfrompref = ASAOptions(Option_MaximumVisibility)

        ' Example: minimum 2 and maximum 30 turn 0.5 into 2 and 45 into 30.
        If inwx.VisibilitySM < minvisfrompref Then
            inwx.VisibilitySM = minvisfrompref
        End If
        If inwx.VisibilitySM > maxvisfrompref Then
            inwx.VisibilitySM = maxvisfrompref
        End If
        Return inwx
    End Function

    Public Shared Function Apply_Vis_Ceiling(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        ' The visibility ceiling is derived from the cloud bases: a layer below 3000 feet sets it to its base plus 4000 feet,
        ' and a following layer with its base between 3000 and 8000 feet sets it just below that base.
        Dim visibilityceiling As Integer = 2999 ' from floor to 3000 feet minimum.
        If Not inwx.Clouds Is Nothing Then
            ' Later layers overwrite earlier results, so the last match wins. Example: bases 1200
            ' and 5000 ft first give 5200, then 4999 from the second base; with no match the value
            ' stays 2999.
            For i As Integer = 0 To UBound(inwx.Clouds)
                If inwx.Clouds(i).BaseAltitudeFT < 3000 Then visibilityceiling = inwx.Clouds(i).BaseAltitudeFT + 4000
                If UBound(inwx.Clouds) >= i + 1 Then
                    If inwx.Clouds(i + 1).BaseAltitudeFT < 8000 And inwx.Clouds(i + 1).BaseAltitudeFT > 3000 Then visibilityceiling = inwx.Clouds(i + 1).BaseAltitudeFT - 1
                End If
            Next
        End If
        inwx.VisibilityCeilingFT = visibilityceiling
        Return inwx
    End Function

    ''' <summary>
    ''' Makes cirrus layers stacked above one another use different coverage bands. The bands are 1
    ''' to 2, 3 to 4, 5 to 7 and 8; a cirrus layer whose band a lower cirrus already used is moved
    ''' to the top of the lowest free band.
    ''' </summary>
    Public Shared Function Adjust_Cirrus_Doubling(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        If Not inwx.Clouds Is Nothing Then
            ' Holds the coverages, after adjustment, of the cirrus layers already passed, lowest
            ' first.
            Dim Dbleader() As Byte = Nothing
            For i As Integer = 0 To UBound(inwx.Clouds)
                ' compare the coverage of each cirrus layer with the coverages of the cirrus layers below it.
                If inwx.Clouds(i).TypeCloud = WorldData.Weather.CloudTypes.ctCirrus Then
                    If Not Dbleader Is Nothing Then
                        ' if the dbleader previously was filled
                        Dim cirrusfine As Boolean = False
                        Dim stratusfine As Boolean = False
                        Dim cumulusfine As Boolean = False
                        Dim cumulonimbusfine As Boolean = False
                        Dim coverproblem As Boolean = False
                        ' Each flag marks one coverage band as taken by a lower cirrus layer.
                        For fi As Integer = 0 To UBound(Dbleader)
                            Select Case Dbleader(fi)
                                Case 1, 2
                                    cirrusfine = True
                                Case 3, 4
                                    stratusfine = True
                                Case 5, 6, 7
                                    cumulusfine = True
                                Case 8
                                    cumulonimbusfine = True
                            End Select
                        Next
                        Select Case inwx.Clouds(i).Coverage
                            Case 1, 2
                                If cirrusfine Then coverproblem = True
                            Case 3, 4
                                If stratusfine Then coverproblem = True
                            Case 5, 6, 7
                                If cumulusfine Then coverproblem = True
                            Case 8
                                If cumulonimbusfine Then coverproblem = True
                        End Select
                        ' Example: a lower cirrus at 2 and this one at 1 share the first band, so
                        ' this one becomes 4. If all four bands are taken, the profile is cut to
                        ' end just below this layer and the walk stops.
                        If coverproblem = True Then
                            If cirrusfine = False Then
                                inwx.Clouds(i).Coverage = 2
                            ElseIf stratusfine = False Then
                                inwx.Clouds(i).Coverage = 4
                            ElseIf cumulusfine = False Then
                                inwx.Clouds(i).Coverage = 7
                            ElseIf cumulonimbusfine = False Then
                                inwx.Clouds(i).Coverage = 8
                            Else
                                ' if we get to this point is can only be because ALL coverages are already used
                                ReDim Preserve inwx.Clouds(i - 1)
                                Exit For
                            End If
                        End If
                    End If
                    If Dbleader Is Nothing Then
                        ReDim Dbleader(0)
                    Else
                        ReDim Preserve Dbleader(UBound(Dbleader) + 1)
                    End If
                    ' The adjusted coverage is recorded, so later cirrus layers compare against
                    ' the changed value.
                    Dbleader(UBound(Dbleader)) = inwx.Clouds(i).Coverage
                End If

            Next
        End If

        If Not inwx.Clouds Is Nothing Then
            ' safety - re- examine the profile.
            For Each p As WorldData.Weather.CloudType In inwx.Clouds
                If p.BaseAltitudeFT <= 0 Or p.TypeCloud = 0 Or p.ThicknessFT <= 0 Then
                    Dim ip11a As Integer = 0
                End If
            Next
        End If
        Return inwx
    End Function

    ''' <summary>
    ''' Breaks up repeated layers of type 8 or 9 that match the layer below in both type and
    ''' coverage. Station IDs starting with KAFF or KUSA and single-layer profiles are left alone.
    ''' </summary>
    Public Shared Function Adjust_3DCloud_Doubling(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        ' clean up and randomise cumulus and cb's when tiled in high coverage. otherwise they tend to look a little too regular.

        If Not inwx.Clouds Is Nothing AndAlso (UBound(inwx.Clouds) > 0 And inwx.ICAOID.StartsWith("KAFF") = False And inwx.ICAOID.StartsWith("KUSA") = False) Then
            For i As Integer = 1 To UBound(inwx.Clouds)
                ' start at one since covering is never an issue off the lowest cloud which is not required to have cover 
                ' just because the upper cloud is covered.
                If inwx.Clouds(i).TypeCloud = 8 Or inwx.Clouds(i).TypeCloud = 9 Then
                    Dim Ok As Boolean = False
                    ' A layer counts as doubled only when it matches the layer directly below in
                    ' both type and coverage.
                    If inwx.Clouds(i).Coverage = inwx.Clouds(i - 1).Coverage And inwx.Clouds(i).TypeCloud = inwx.Clouds(i - 1).TypeCloud Then Ok = True
                    ' if the text for cover % and the same layer type, then the layer is deemed to be duplicated and requiring change
                    ' check for stratus layers
                    If Ok = True Then
                        ' Two type 8 layers in a row are never changed, so only type 9 pairs go on
                        ' to the change below.
                        If inwx.Clouds(i - 1).TypeCloud = 8 And inwx.Clouds(i).TypeCloud = 8 Then Ok = False
                    End If
                    If Ok = True Then
                        ' Each changed layer adds one to the shared dubcount.
                        dubcount += 1
                        ' if layer is doubled in cover % change the % cover
                        ' so as to be reducing the initial overcast repetition.
                        Select Case inwx.Clouds(i).Coverage
                            ' Coverages swap 1 and 2, and 3 and 4; 5 and 7 become 6, and 6 becomes
                            ' 7. The walk is bottom up, so each comparison sees the already
                            ' changed layer below. Example: three type 9 layers at 5/8 become 5,
                            ' 6, 5.
                            Case 1 'less than 1/8
                                inwx.Clouds(i).Coverage = 2
                            Case 2 '2/8 to 3/8
                                inwx.Clouds(i).Coverage = 1
                            Case 3 '3 to 4/8
                                inwx.Clouds(i).Coverage = 4
                            Case 4 ' 4/8
                                inwx.Clouds(i).Coverage = 3
                            Case 5 ' 6/8
                                inwx.Clouds(i).Coverage = 6
                            Case 6 ' 6/8-> 7/8
                                inwx.Clouds(i).Coverage = 7
                            Case 7 ' 7/8 - >6/8
                                inwx.Clouds(i).Coverage = 6
                            ' At 8/8 the coverage stays and the type changes; a doubled type 9
                            ' layer here becomes type 1.
                            Case 8 ' 8/8 -> CHANGE LAYER TYPE.
                                If inwx.Clouds(i).TypeCloud = 9 Then
                                    inwx.Clouds(i).TypeCloud = 1
                                Else
                                    inwx.Clouds(i).TypeCloud = 9
                                End If
                        End Select
                    End If

                End If
            Next
        End If

        If Not inwx.Clouds Is Nothing Then
            ' safety - re- examine the profile.
            For Each p As WorldData.Weather.CloudType In inwx.Clouds
                If p.BaseAltitudeFT <= 0 Or p.TypeCloud = 0 Or p.ThicknessFT <= 0 Then
                    Dim ip11ab As Integer = 0
                End If
            Next
        End If
        Return inwx
    End Function


    ''' <summary>
    ''' A visibility of exactly 10 is replaced by a whole number from 20 to 50 inclusive; any other
    ''' value, including 9.9, is kept.
    ''' </summary>
    Public Shared Function Extend_Metar_Maximum(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        Dim rp As Random = SynRand
        Dim mingenvis As Integer = 20
        Dim maxgenvis As Integer = 50
        If inwx.VisibilitySM = 10 Then

            inwx.VisibilitySM = rp.Next(mingenvis, maxgenvis + 1)
        End If
        Return inwx
    End Function

    ''' <summary>
    ''' For station IDs starting with KAFF, replaces the clouds with a fixed four-layer profile and
    ''' sets visibility to 1. Because Adjust_Cloud_Conflicts has already run, these bases and
    ''' thicknesses reach the later stages as written, although turbulence, icing and precipitation
    ''' stages may still reroll their fields.
    ''' </summary>
    Public Shared Function Hurricane_Force(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        If inwx.IcaoId.StartsWith("KAFF") Then
            inwx.Clouds = Nothing
            inwx.VisibilitySM = 1
            ' The flag is set so the record reads as having reported clouds.
            inwx.SourceStrings.METAR_Includes_Clouds = True

            ReDim inwx.Clouds(3)
            inwx.Clouds(0).BaseAltitudeFT = 3000
            inwx.Clouds(0).Coverage = 8
            inwx.Clouds(0).IcingRate = 0
            inwx.Clouds(0).Shear = 2
            inwx.Clouds(0).ThicknessFT = 8000
            inwx.Clouds(0).Turbulence = 3
            inwx.Clouds(0).TypeCloud = WorldData.Weather.CloudTypes.ctCumulonimbus
            inwx.Clouds(1).BaseAltitudeFT = 10000
            inwx.Clouds(1).Coverage = 7
            inwx.Clouds(1).IcingRate = 0
            inwx.Clouds(1).Shear = 2
            inwx.Clouds(1).ThicknessFT = 8000
            inwx.Clouds(1).Turbulence = 3
            inwx.Clouds(1).TypeCloud = WorldData.Weather.CloudTypes.ctCumulus

            inwx.Clouds(2).BaseAltitudeFT = 15000
            inwx.Clouds(2).Coverage = 8
            inwx.Clouds(2).IcingRate = 0
            inwx.Clouds(2).Shear = 2
            inwx.Clouds(2).ThicknessFT = 8000
            inwx.Clouds(2).Turbulence = 3
            inwx.Clouds(2).TypeCloud = WorldData.Weather.CloudTypes.ctCumulus
            inwx.Clouds(3).BaseAltitudeFT = 20000

            inwx.Clouds(3).Coverage = 6
            inwx.Clouds(3).IcingRate = 0
            inwx.Clouds(3).Shear = 2
            inwx.Clouds(3).ThicknessFT = 8000
            inwx.Clouds(3).Turbulence = 3
            inwx.Clouds(3).TypeCloud = WorldData.Weather.CloudTypes.ctCumulus

        End If
        Return inwx
    End Function


    Public Shared Function Apply_Thunderstorm_Depiction(ByVal inwx As Weather.WeatherType) As Weather.WeatherType

        If inwx.ThunderStorms = False Then Return inwx

        ' Random.Next(1, 4) gives 1, 2 or 3, so each of the three fixed thunderstorm profiles is
        ' equally likely; whichever is chosen replaces every cloud field, including TopShape.
        Select Case SynRand.Next(1, 4)

            ' Four layers from 1000 to 28000 ft, with an 8/8 cumulonimbus at the bottom.
            Case 1
                inwx.Clouds = Nothing
                ReDim inwx.Clouds(3)
                inwx.Clouds(0).BaseAltitudeFT = 1000
                inwx.Clouds(0).Coverage = 8
                inwx.Clouds(0).TopShape = 1
                inwx.Clouds(0).IcingRate = 3
                inwx.Clouds(0).Turbulence = 4
                inwx.Clouds(0).ThicknessFT = 10000
                inwx.Clouds(0).TypeCloud = WorldData.Weather.CloudTypes.ctCumulonimbus
                inwx.Clouds(1).BaseAltitudeFT = 7000
                inwx.Clouds(1).Coverage = 7
                inwx.Clouds(1).TopShape = 0
                inwx.Clouds(1).IcingRate = 1
                inwx.Clouds(1).Turbulence = 2
                inwx.Clouds(1).ThicknessFT = 5000
                inwx.Clouds(1).TypeCloud = WorldData.Weather.CloudTypes.ctCumulus
                inwx.Clouds(2).BaseAltitudeFT = 18000
                inwx.Clouds(2).Coverage = 6
                inwx.Clouds(2).TopShape = 1
                inwx.Clouds(2).IcingRate = 1
                inwx.Clouds(2).Turbulence = 3
                inwx.Clouds(2).ThicknessFT = 6000
                inwx.Clouds(2).TypeCloud = WorldData.Weather.CloudTypes.ctCumulus

                inwx.Clouds(3).BaseAltitudeFT = 28000
                inwx.Clouds(3).Coverage = 7
                inwx.Clouds(3).TopShape = 0
                inwx.Clouds(3).IcingRate = 0
                inwx.Clouds(3).Turbulence = 0
                inwx.Clouds(3).ThicknessFT = 100
                inwx.Clouds(3).TypeCloud = WorldData.Weather.CloudTypes.ctCirrus
            ' Three layers with a 7/8 cumulonimbus at 2000 ft, 15000 ft thick, at the bottom.
            Case 2
                inwx.Clouds = Nothing
                ReDim inwx.Clouds(2)
                inwx.Clouds(0).BaseAltitudeFT = 2000
                inwx.Clouds(0).Coverage = 7
                inwx.Clouds(0).TopShape = 0
                inwx.Clouds(0).IcingRate = 3
                inwx.Clouds(0).Turbulence = 4
                inwx.Clouds(0).ThicknessFT = 15000
                inwx.Clouds(0).TypeCloud = WorldData.Weather.CloudTypes.ctCumulonimbus
                inwx.Clouds(1).BaseAltitudeFT = 9000
                inwx.Clouds(1).Coverage = 8
                inwx.Clouds(1).TopShape = 1
                inwx.Clouds(1).IcingRate = 1
                inwx.Clouds(1).Turbulence = 2
                inwx.Clouds(1).ThicknessFT = 8000
                inwx.Clouds(1).TypeCloud = WorldData.Weather.CloudTypes.ctCumulus
                inwx.Clouds(2).BaseAltitudeFT = 19000
                inwx.Clouds(2).Coverage = 6
                inwx.Clouds(2).TopShape = 1
                inwx.Clouds(2).IcingRate = 1
                inwx.Clouds(2).Turbulence = 3
                inwx.Clouds(2).ThicknessFT = 16000
                inwx.Clouds(2).TypeCloud = WorldData.Weather.CloudTypes.ctCumulus
            ' Three layers with the cumulonimbus in the middle at 6200 ft and a cumulus beneath
            ' it.
            Case 3
                inwx.Clouds = Nothing
                ReDim inwx.Clouds(2)
                inwx.Clouds(0).BaseAltitudeFT = 2400
                inwx.Clouds(0).Coverage = 6
                inwx.Clouds(0).TopShape = 1
                inwx.Clouds(0).IcingRate = 4
                inwx.Clouds(0).Turbulence = 2
                inwx.Clouds(0).ThicknessFT = 20000
                inwx.Clouds(0).TypeCloud = WorldData.Weather.CloudTypes.ctCumulus
                inwx.Clouds(1).BaseAltitudeFT = 6200
                inwx.Clouds(1).Coverage = 8
                inwx.Clouds(1).TopShape = 1
                inwx.Clouds(1).IcingRate = 1
                inwx.Clouds(1).Turbulence = 4
                inwx.Clouds(1).ThicknessFT = 18000
                inwx.Clouds(1).TypeCloud = WorldData.Weather.CloudTypes.ctCumulonimbus
                inwx.Clouds(2).BaseAltitudeFT = 24000
                inwx.Clouds(2).Coverage = 6
                inwx.Clouds(2).TopShape = 0
                inwx.Clouds(2).IcingRate = 1
                inwx.Clouds(2).Turbulence = 1
                inwx.Clouds(2).ThicknessFT = 16000
                inwx.Clouds(2).TypeCloud = WorldData.Weather.CloudTypes.ctCumulus
        End Select

        Return inwx
    End Function

    ''' <summary>
    ''' Only the type changes; thickness and coverage stay as they were, so a converted layer keeps
    ''' the thickness it was given as cumulus.
    ''' </summary>
    Public Shared Function Fine_Tune_High_Cloud_Types(ByVal inwx As Weather.WeatherType) As Weather.WeatherType
        If inwx.Clouds IsNot Nothing Then
            For i As Integer = 0 To UBound(inwx.Clouds)
                ' The test is strict, so a cumulus based at exactly 25000 ft stays cumulus.
                If inwx.Clouds(i).BaseAltitudeFT > (25000) And inwx.Clouds(i).TypeCloud = WorldData.Weather.CloudTypes.ctCumulus Then
                    ' a cumulus type layer above 25000 ft becomes cirrus
                    inwx.Clouds(i).TypeCloud = WorldData.Weather.CloudTypes.ctCirrus
                End If
            Next
        End If
        Return inwx
    End Function
End Class

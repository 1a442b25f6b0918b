#Region "Imports"

Imports System.IO
Imports System.Xml

#End Region

''' <summary>
''' Holds the logic which makes FSXE "weather dependent"
''' </summary>
''' <remarks></remarks>
<Reflection.Obfuscation(Feature:="renaming", ApplyToMembers:=True)> Public Class FSXE_Wx_Influenced

    ''' <summary>
    ''' Parallel arrays: index i in each holds the name and the six weather values of one variant.
    ''' They are filled by getTextureVals and read by popWeightingArray.
    ''' </summary>
    Private Shared mTextureVarArray() As String
    Private Shared mTextureVisArray() As Integer
    Private Shared mTextureSuWindArray() As Integer
    Private Shared mTextureCloudCoverArray() As Integer
    Private Shared mTextureSnowIntensityArray() As Integer
    Private Shared mTextureRainIntensityArray() As Integer
    Private Shared mTextureAloftWindArray() As Integer
    ''' <summary>
    ''' Variant names repeated according to weight and then shuffled. A single random index into it
    ''' makes the weighted choice.
    ''' </summary>
    Private Shared mTextureVarWeightedArray() As String

    ''' <summary>
    ''' Deletes the previous log first, so WxInfluencedLog.txt only holds entries from this run.
    ''' Exceptions from the selection are logged, not rethrown.
    ''' </summary>
    Public Shared Sub InstallWxInfluenced()

        If File.Exists(FSXE_Data_Class.FSXEAppData & "\WxInfluencedLog.txt") = True Then
            Kill(FSXE_Data_Class.FSXEAppData & "\WxInfluencedLog.txt")
        End If

        Try

            GetWxRelatedTextures()

        Catch ex As Exception
            FSXE_Error_Logging.LogError(ex.Message, "Install Wx Influenced Error!")
        End Try

    End Sub

    Public Shared Sub GetWeatherData()

        If File.Exists(FSXE_Data_Class.FSXAppData & "as2012-wx-info.dat") = True Then
            LoadASXConfig()
        End If


    End Sub

    ''' <summary>
    ''' Reads key=value lines into the weather readings and ASX flags. Keys are matched
    ''' case-insensitively. Lines of one character or less, lines starting with // or [, and lines
    ''' without exactly one "=" are skipped.
    ''' </summary>
    Private Shared Sub LoadASXConfig()

        Dim fChannel As Integer
        Dim fname As String
        Dim Line As String
        Dim Parts() As String
        Dim dataName As String
        Dim dataValue As String
        Dim dataNameUC As String

        fname = FSXE_Data_Class.FSXAppData & "as2012-wx-info.dat"

        If fname Is Nothing Then Exit Sub

        If Dir(fname) = "" Then Exit Sub

        Try

            'Open the ini file for input
            fChannel = FreeFile()
            FileOpen(fChannel, fname, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

            Line = Nothing

            Do Until EOF(fChannel)
                Line = LineInput(fChannel)

                'Ignore any lines beginning with [ or //
                If Line.Length > 1 And Line.StartsWith("//") = False And Line.StartsWith("[") = False Then

                    If InStr(Line, "=") Then

                        Parts = Nothing
                        Parts = Split(Line, "=")

                        If Not Parts Is Nothing Then
                            If UBound(Parts) = 1 Then
                                'Ensure we trim the variable name and value
                                dataName = Trim(Parts(0))
                                dataValue = Trim(Parts(1))
                                If dataName IsNot Nothing And dataValue IsNot Nothing Then
                                    'Now assign the values returned to the relevant variables
                                    dataNameUC = UCase(dataName)
                                    If dataNameUC = "AUTOINSTALL" Then
                                        ' Values are assigned as strings and converted implicitly,
                                        ' so a value that does not convert throws. The Catch then
                                        ' ends reading, and readings taken before that line keep
                                        ' their new values.
                                        FSXE_Data_Class.bASXAutoInstall = dataValue

                                    ElseIf dataNameUC = "AVGCLOUDCOVER" Then
                                        FSXE_Wx_influenced_Props.ASXCloudCover = dataValue

                                    ElseIf dataNameUC = "AVGALOFTWINDSPEED" Then
                                        FSXE_Wx_influenced_Props.ASXAloftWind = dataValue

                                    ElseIf dataNameUC = "AVGSURFACEWINDSPEED" Then
                                        FSXE_Wx_influenced_Props.ASXSurfaceWind = dataValue

                                    ElseIf dataNameUC = "AVGSNOWINTENSITY" Then
                                        FSXE_Wx_influenced_Props.ASXSnowIntensity = dataValue

                                    ElseIf dataNameUC = "AVGRAININTENSITY" Then
                                        FSXE_Wx_influenced_Props.ASXRainIntensity = dataValue

                                    ElseIf dataNameUC = "AVGSURFACEVIS" Then
                                        FSXE_Wx_influenced_Props.ASXVisibility = dataValue

                                    ElseIf dataNameUC = "SKYSCAPEMODE" Then
                                        FSXE_Data_Class.bASXSkyScapeMode = dataValue
                                    End If
                                End If
                            End If
                        End If

                    End If

                End If

            Loop

            FileClose(fChannel)

        Catch ex As Exception
            Dim count As Integer

            count = 0
        End Try

    End Sub

    ''' <summary>
    ''' Get the weather related textures 
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Sub GetWxRelatedTextures()

        RandomizeWxTextures()

    End Sub

    ''' <summary>
    ''' Randomize the weather related textures 
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Sub RandomizeWxTextures()

        ' The randomize log is deleted first so it only describes the current set of choices.
        If File.Exists(FSXE_Data_Class.FSXEAppData & "\RandomizeLog.txt") = True Then
            Kill(FSXE_Data_Class.FSXEAppData & "\RandomizeLog.txt")
        End If

        'select random airports
        FSXE_Logging.LogMessage("Airport Variants", "RandomizeLog.txt")
        ' Each group writes a header, then one line per choice, then a divider, so the log reads
        ' in this order.
        selectRandomAirports()
        FSXE_Logging.LogMessage("-------------------------------------------------------------------", "RandomizeLog.txt")


        'select random Clouds
        FSXE_Logging.LogMessage("Cloud Variants", "RandomizeLog.txt")
        selectRandomClouds()
        FSXE_Logging.LogMessage("-------------------------------------------------------------------", "RandomizeLog.txt")


        'select random Water
        FSXE_Logging.LogMessage("Water Variants", "RandomizeLog.txt")
        selectRandomWater()
        FSXE_Logging.LogMessage("-------------------------------------------------------------------", "RandomizeLog.txt")


        'select random Sky
        FSXE_Logging.LogMessage("Sky Variants", "RandomizeLog.txt")
        selectRandomSky()
        FSXE_Logging.LogMessage("-------------------------------------------------------------------", "RandomizeLog.txt")


        'select random Sun And Moon
        FSXE_Logging.LogMessage("Sun And Moon Variants", "RandomizeLog.txt")
        selectRandomSunMoon()
        FSXE_Logging.LogMessage("-------------------------------------------------------------------", "RandomizeLog.txt")


        'select random Lightning And Flare
        FSXE_Logging.LogMessage("Lightning And Flare Variants", "RandomizeLog.txt")
        selectRandomLightningFlare()
        FSXE_Logging.LogMessage("-------------------------------------------------------------------", "RandomizeLog.txt")


        'select random Road And Rail
        FSXE_Logging.LogMessage("Road And Rail Variants", "RandomizeLog.txt")
        selectRandomRoadRail()
        FSXE_Logging.LogMessage("-------------------------------------------------------------------", "RandomizeLog.txt")


        'select random Lights
        FSXE_Logging.LogMessage("Lights Variants", "RandomizeLog.txt")
        selectRandomLights()
        FSXE_Logging.LogMessage("-------------------------------------------------------------------", "RandomizeLog.txt")


        'select random Sounds
        FSXE_Logging.LogMessage("Sounds Variants", "RandomizeLog.txt")
        selectRandomSounds()

        'set IsDirty to true
        'This tells the main window to update the fsxe dat file
        FSXE_Texture_Set_Props.IsDirty = True

    End Sub

    ''' <summary>
    ''' Each entry stores the chosen variant name together with the Data folder it is read from.
    ''' Name and path are set as a pair.
    ''' </summary>
    Private Shared Sub selectRandomAirports()

        Dim textureWeightedStr As String

        'parking - select random airport parking
        textureWeightedStr = popTextureProp("Airports", "parking")
        writeToRandomizeLog("Parking Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mParking = textureWeightedStr
        FSXE_Texture_Set_Props.mParkingPath = FSXE_Data_Class.AppPath & "\Data\Airports\airport_parking_space\"

        '------------------------------------------------
        'textures\asphalt
        'runway12 - select random Asphalt runway texture
        textureWeightedStr = popTextureProp("Airports", "runway12")
        writeToRandomizeLog("Asphalt Runway Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mRwyAsphalt = textureWeightedStr
        FSXE_Texture_Set_Props.mRwyAsphaltPath = FSXE_Data_Class.AppPath & "\Data\Airports\runway_detail02\"

        '------------------------------------------------
        'textures\asphalthw
        'runway12_hw - select random Asphalt runway HW texture
        textureWeightedStr = popTextureProp("Airports", "runway12_hw")
        writeToRandomizeLog("Asphalt Runway HW Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mRwyAsphaltHw = textureWeightedStr
        FSXE_Texture_Set_Props.mRwyAsphaltHwPath = FSXE_Data_Class.AppPath & "\Data\Airports\runway12_hw\"

        '------------------------------------------------
        'textures\concrete
        'runway11 - select random Concrete runway texture
        textureWeightedStr = popTextureProp("Airports", "runway11")
        writeToRandomizeLog("Concrete Runway Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mRwyConcrete = textureWeightedStr
        FSXE_Texture_Set_Props.mRwyConcretePath = FSXE_Data_Class.AppPath & "\Data\Airports\runway_detail\"

        '------------------------------------------------
        'textures\concretehw
        'runway11_hw - select random Concrete runway HW texture
        textureWeightedStr = popTextureProp("Airports", "runway11_hw")
        writeToRandomizeLog("Concrete Runway HW Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mRwyConcreteHw = textureWeightedStr
        FSXE_Texture_Set_Props.mRwyConcreteHwPath = FSXE_Data_Class.AppPath & "\Data\Airports\runway11_hw\"

        '------------------------------------------------
        'textures\marking
        'runway_marks - select random runway markings texture
        textureWeightedStr = popTextureProp("Airports", "runway_marks")
        writeToRandomizeLog("Runway Markings Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mRwyMarks = textureWeightedStr
        FSXE_Texture_Set_Props.mRwyMarksPath = FSXE_Data_Class.AppPath & "\Data\Airports\runway_marks\"

        '------------------------------------------------
        'textures\reflective
        'runway_bump - select random runway reflections texture
        textureWeightedStr = popTextureProp("Airports", "runway_bump")
        writeToRandomizeLog("Runway Reflections Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mRwyBump = textureWeightedStr
        FSXE_Texture_Set_Props.mRwyBumpPath = FSXE_Data_Class.AppPath & "\Data\Airports\runway_bump\"

        '------------------------------------------------
        'textures\taxiway 'taxiway_asphalt' is taxi_asphalt
        'taxi_asphalt - select random taxiway texture
        textureWeightedStr = popTextureProp("Airports", "taxi_asphalt")
        writeToRandomizeLog("Asphalt Taxiway Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mTwyAsphalt = textureWeightedStr
        FSXE_Texture_Set_Props.mTwyAsphaltPath = FSXE_Data_Class.AppPath & "\Data\Airports\taxi_asphalt\"

        '------------------------------------------------
        'textures\taxiwayconcrete
        'taxi_concrete - select random taxiway texture
        textureWeightedStr = popTextureProp("Airports", "taxi_concrete")
        writeToRandomizeLog("Concrete Taxiway Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mTwyConcrete = textureWeightedStr
        FSXE_Texture_Set_Props.mTwyConcretePath = FSXE_Data_Class.AppPath & "\Data\Airports\taxi_concrete\"

        '------------------------------------------------
        'textures\taxiwaymarking
        'taxiway_marks - select random taxiway markings texture
        textureWeightedStr = popTextureProp("Airports", "taxiway_marks")
        writeToRandomizeLog("Taxiway Markings Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mTwyMarks = textureWeightedStr
        FSXE_Texture_Set_Props.mTwyMarksPath = FSXE_Data_Class.AppPath & "\Data\Airports\taxiway_marks\"

        '------------------------------------------------
        'textures\aptsign
        'aptsign - select random airport signs
        textureWeightedStr = popTextureProp("Airports", "aptsign")
        writeToRandomizeLog("Airport Signs Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mAptsign = textureWeightedStr
        FSXE_Texture_Set_Props.mAptsignPath = FSXE_Data_Class.AppPath & "\Data\Airports\aptsign\"

    End Sub

    Private Shared Sub selectRandomWater()

        Dim textureWeightedStr As String

        'wave - select random wave texture
        textureWeightedStr = popTextureProp("Water", "wave")
        writeToRandomizeLog("Waves Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mWaterWave = textureWeightedStr
        FSXE_Texture_Set_Props.mWaterWavePath = FSXE_Data_Class.AppPath & "\Data\Water\wave\"

        '------------------------------------------------
        'colorInlandBlue - select random colorInlandBlue texture
        textureWeightedStr = popTextureProp("Water", "colorInlandBlue")
        writeToRandomizeLog("Inland Blue Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mWaterColorInlandBlue = textureWeightedStr
        FSXE_Texture_Set_Props.mWaterColorInlandBluePath = FSXE_Data_Class.AppPath & "\Data\Water\colorInlandBlue\"

        '------------------------------------------------
        'colorInlandBrown - select random colorInlandBrown texture
        textureWeightedStr = popTextureProp("Water", "colorInlandBrown")
        writeToRandomizeLog("Inland Brown Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mWaterColorInlandBrown = textureWeightedStr
        FSXE_Texture_Set_Props.mWaterColorInlandBrownPath = FSXE_Data_Class.AppPath & "\Data\Water\colorInlandBrown\"

        '------------------------------------------------
        'colorOcean - select random colorOcean texture
        textureWeightedStr = popTextureProp("Water", "colorOcean")
        writeToRandomizeLog("Ocean Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mWaterColorOcean = textureWeightedStr
        FSXE_Texture_Set_Props.mWaterColorOceanPath = FSXE_Data_Class.AppPath & "\Data\Water\colorOcean\"

        '------------------------------------------------
        'colorTropical - select random colorTropical texture
        textureWeightedStr = popTextureProp("Water", "colorTropical")
        writeToRandomizeLog("Tropical Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mWaterColorTropical = textureWeightedStr
        FSXE_Texture_Set_Props.mWaterColorTropicalPath = FSXE_Data_Class.AppPath & "\Data\Water\colorTropical\"

    End Sub

    Private Shared Sub selectRandomClouds()

        Dim textureWeightedStr As String

        'Cloud_Textures
        'cirrus
        'cirrus(cloudbase) - select random cirrus texture
        textureWeightedStr = popTextureProp("Cirrus_Clouds", "cirrus")
        writeToRandomizeLog("Cirrus Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mCirrus = textureWeightedStr
        FSXE_Texture_Set_Props.mCirrusPath = FSXE_Data_Class.AppPath & "\Data\Clouds\cirrus\"

        '------------------------------------------------
        'stratus
        'stratus - select random stratus texture
        textureWeightedStr = popTextureProp("Solid_Clouds", "stratus")
        writeToRandomizeLog("Stratus Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mStratus = textureWeightedStr
        FSXE_Texture_Set_Props.mStratusPath = FSXE_Data_Class.AppPath & "\Data\Clouds\stratus\"

        '------------------------------------------------
        'wispy
        'wispy - select random wispy texture
        textureWeightedStr = popTextureProp("Solid_Clouds", "wispy")
        writeToRandomizeLog("Wispy Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mWispy = textureWeightedStr
        FSXE_Texture_Set_Props.mWispyPath = FSXE_Data_Class.AppPath & "\Data\Clouds\wispy\"

        '------------------------------------------------
        'cumulus
        'cumulus - select random cumulus texture
        textureWeightedStr = popTextureProp("Solid_Clouds", "cumulus")
        writeToRandomizeLog("Cumulus Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mCumulus = textureWeightedStr
        FSXE_Texture_Set_Props.mCumulusPath = FSXE_Data_Class.AppPath & "\Data\Clouds\cumulus\"

    End Sub

    Private Shared Sub selectRandomSky()

        Dim textureWeightedStr As String

        'Sky_Textures
        'sky_dawn - select random sky dawn texture
        textureWeightedStr = popTextureProp("Sky", "sky_dawn")
        writeToRandomizeLog("Sky Dawn Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mSkyDawn = textureWeightedStr
        FSXE_Texture_Set_Props.mSkyDawnPath = FSXE_Data_Class.AppPath & "\Data\Sky\Dawn\"

        '------------------------------------------------
        'sky_day - select random sky day texture
        textureWeightedStr = popTextureProp("Sky", "sky_day")
        writeToRandomizeLog("Sky Day Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mSkyDay = textureWeightedStr
        FSXE_Texture_Set_Props.mSkyDayPath = FSXE_Data_Class.AppPath & "\Data\Sky\Day\"

        '------------------------------------------------
        'sky_dusk - select random sky dusk texture
        textureWeightedStr = popTextureProp("Sky", "sky_dusk")
        writeToRandomizeLog("Sky Dusk Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mSkyDusk = textureWeightedStr
        FSXE_Texture_Set_Props.mSkyDuskPath = FSXE_Data_Class.AppPath & "\Data\Sky\Dusk\"

        '------------------------------------------------
        'sky_night - select random sky night texture
        textureWeightedStr = popTextureProp("Sky", "sky_night")
        writeToRandomizeLog("Sky Night Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mSkyNight = textureWeightedStr
        FSXE_Texture_Set_Props.mSkyNightPath = FSXE_Data_Class.AppPath & "\Data\Sky\Night\"

    End Sub

    Private Shared Sub selectRandomSunMoon()

        Dim textureWeightedStr As String

        'Sun_And_Moon
        'Sun - select random sun texture
        textureWeightedStr = popTextureProp("Sun_And_Moon", "Sun")
        writeToRandomizeLog("Sun Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mSun = textureWeightedStr
        FSXE_Texture_Set_Props.mSunPath = FSXE_Data_Class.AppPath & "\Data\Sun_And_Moon\Sun\"

        '------------------------------------------------
        'Moon - select random moon texture
        textureWeightedStr = popTextureProp("Sun_And_Moon", "Moon")
        writeToRandomizeLog("Moon Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mMoon = textureWeightedStr
        FSXE_Texture_Set_Props.mMoonPath = FSXE_Data_Class.AppPath & "\Data\Sun_And_Moon\Moon\"

    End Sub

    Private Shared Sub selectRandomLightningFlare()

        Dim textureWeightedStr As String

        'Lightning_And_Flare
        'Lightning - select random lightning texture
        textureWeightedStr = popTextureProp("Lightning_And_Flare", "Lightning")
        writeToRandomizeLog("Lightning Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mLightning = textureWeightedStr
        FSXE_Texture_Set_Props.mLightningPath = FSXE_Data_Class.AppPath & "\Data\Lightning_And_Flare\Lightning\"

        '------------------------------------------------
        'Flare - select random flare texture
        textureWeightedStr = popTextureProp("Lightning_And_Flare", "Flare")
        writeToRandomizeLog("Flare Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mFlare = textureWeightedStr
        FSXE_Texture_Set_Props.mFlarePath = FSXE_Data_Class.AppPath & "\Data\Lightning_And_Flare\Flare\"

    End Sub

    Private Shared Sub selectRandomRoadRail()

        Dim textureWeightedStr As String

        'Road_And_Rail
        'Road - select random road texture
        textureWeightedStr = popTextureProp("Road_And_Rail", "Road")
        writeToRandomizeLog("Road Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mRoads = textureWeightedStr
        FSXE_Texture_Set_Props.mRoadsPath = FSXE_Data_Class.AppPath & "\Data\Road_And_Rail\Road\"

        '------------------------------------------------
        'Road_Hw - select random road hw texture
        textureWeightedStr = popTextureProp("Road_And_Rail", "Road_Hw")
        writeToRandomizeLog("Road Hw Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mRoadsHw = textureWeightedStr
        FSXE_Texture_Set_Props.mRoadsHwPath = FSXE_Data_Class.AppPath & "\Data\Road_And_Rail\Road_Hw\"

        '------------------------------------------------
        'Railroad - select random railroad texture
        textureWeightedStr = popTextureProp("Road_And_Rail", "Railroad")
        writeToRandomizeLog("Railroad Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mRail = textureWeightedStr
        FSXE_Texture_Set_Props.mRailPath = FSXE_Data_Class.AppPath & "\Data\Road_And_Rail\Railroad\"

    End Sub

    Private Shared Sub selectRandomLights()

        Dim textureWeightedStr As String

        'Lights
        'halo - select random halo texture
        textureWeightedStr = popTextureProp("Lights", "halo")
        writeToRandomizeLog("Runway Lights Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mHalo = textureWeightedStr
        FSXE_Texture_Set_Props.mHaloPath = FSXE_Data_Class.AppPath & "\Data\Lights\halo\"

        '------------------------------------------------
        'strobe - select random strobe texture
        textureWeightedStr = popTextureProp("Lights", "strobe")
        writeToRandomizeLog("Aircraft Strobe Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mStrobe = textureWeightedStr
        FSXE_Texture_Set_Props.mStrobePath = FSXE_Data_Class.AppPath & "\Data\Lights\strobe\"

        '------------------------------------------------
        'spot - select random spot texture
        textureWeightedStr = popTextureProp("Lights", "spot")
        writeToRandomizeLog("Landing Lights Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mSpot = textureWeightedStr
        FSXE_Texture_Set_Props.mSpotPath = FSXE_Data_Class.AppPath & "\Data\Lights\spot\"

    End Sub

    Private Shared Sub selectRandomSounds()

        Dim textureWeightedStr As String

        'Sounds
        'precip_cockpit - select random precip_cockpit texture
        textureWeightedStr = popTextureProp("Sounds", "precip_cockpit")
        writeToRandomizeLog("Cockpit Precipitation Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mCockpitPrecip = textureWeightedStr
        FSXE_Texture_Set_Props.mCockpitPrecipPath = FSXE_Data_Class.AppPath & "\Data\Sounds\precip_cockpit\"

        '------------------------------------------------
        'precip_external - select random precip_external texture
        textureWeightedStr = popTextureProp("Sounds", "precip_external")
        writeToRandomizeLog("Cockpit Precipitation Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mExternalPrecip = textureWeightedStr
        FSXE_Texture_Set_Props.mExternalPrecipPath = FSXE_Data_Class.AppPath & "\Data\Sounds\precip_external\"

        '------------------------------------------------
        'thunderstorm - select random thunderstorm texture
        textureWeightedStr = popTextureProp("Sounds", "thunderstorm")
        writeToRandomizeLog("Thunderstorms Variant ", textureWeightedStr)
        'set the texture with calculated random value
        FSXE_Texture_Set_Props.mThunderstorm = textureWeightedStr
        FSXE_Texture_Set_Props.mThunderstormPath = FSXE_Data_Class.AppPath & "\Data\Sounds\thunderstorm\"

    End Sub

    ''' <summary>
    ''' The two steps share the class-level arrays: popWxTextureArray fills them and
    ''' popWeightingArray reads them. Calls must therefore run one at a time and in this order.
    ''' </summary>
    Private Shared Function popTextureProp(ByVal parentNode As String, ByVal textureName As String) As String

        'call a function that will collect the variations with their
        'given wx influences
        popWxTextureArray(parentNode, textureName)

        'call a function that will select the variant
        'based on the wx influence calculations
        Return popWeightingArray()

    End Function

    ''' <summary>
    ''' Scores every collected variant against the current weather readings and picks one at random,
    ''' where a higher score means more copies in the pool. It returns "Default" when there are no
    ''' variants or no weighted entries.
    ''' </summary>
    Private Shared Function popWeightingArray() As String

        Dim mCount, visVal, suWindVal, cloudVal As Integer
        Dim weightArray() As Integer = Nothing
        Dim randomIndex As Integer
        Dim randomTexture As String

        If mTextureVarArray IsNot Nothing Then

            'calculate the weighted value between weather textures
            'visibility
            'surface wind
            'cloud cover
            'snow intensity
            'rain intensity
            'aloft wind
            'the weighted value between the ASX sim input and the FSXE "normal" texture value
            'is then used in texture variation selection. The further the variation is 
            'from the ASX sim value, the less chance it will be selected.
            For mCount = 0 To mTextureVarArray.Length - 1

                ' Each factor compares the variant's value at index mCount with the current
                ' weather reading. All six arrays must be at least as long as mTextureVarArray.
                visVal = returnWeightingVal(mTextureVisArray(mCount), FSXE_Wx_influenced_Props.ASXVisibility)

                suWindVal = returnWeightingVal(mTextureSuWindArray(mCount), FSXE_Wx_influenced_Props.ASXSurfaceWind)

                cloudVal = returnWeightingVal(mTextureCloudCoverArray(mCount), FSXE_Wx_influenced_Props.ASXCloudCover)

                Dim ri As Integer = returnWeightingVal(mTextureRainIntensityArray(mCount), FSXE_Wx_influenced_Props.ASXRainIntensity)

                Dim si As Integer = returnWeightingVal(mTextureSnowIntensityArray(mCount), FSXE_Wx_influenced_Props.ASXSnowIntensity)

                Dim w As Integer = returnWeightingVal(mTextureAloftWindArray(mCount), FSXE_Wx_influenced_Props.ASXAloftWind)

                '                            Total Weighting                                       Number Of Weighting Factors
                Dim tw As Integer = CInt((visVal + suWindVal + cloudVal + si + ri + w) / 6)

                If mCount = 0 Then
                    ' weightArray(i) is the score of mTextureVarArray(i). The indices must stay
                    ' aligned because popVarWeightedArray pairs them by position.
                    ReDim weightArray(0)
                Else
                    ReDim Preserve weightArray(0 To mCount)
                End If

                weightArray(mCount) = tw

            Next

            'now we have the total weighting value for each texture variation
            'we need to create another array which has each variation a number of times
            'that grows with its weighted value
            'Then we produce a random number between 0 and the length of the new weighted 
            'array and that will be the texture variant used.
            popVarWeightedArray(weightArray)

            If mTextureVarWeightedArray IsNot Nothing Then

                ' Subtracting 1 assumes RandomizeSingleNumber(n) returns 1 to n, so the index
                ' covers 0 to Length - 1.
                randomIndex = FSXE_Randomize.RandomizeSingleNumber(mTextureVarWeightedArray.Length) - 1
                randomTexture = mTextureVarWeightedArray(randomIndex)

            Else
                randomTexture = "Default"
            End If

            'return calculated variant 
            Return randomTexture

        Else

            Return "Default"
        End If

    End Function

    ''' <summary>
    ''' Builds mTextureVarWeightedArray, where each variant name appears once per tenth of its
    ''' weight plus one. A uniform pick from it then favours closer weather matches.
    ''' </summary>
    Private Shared Sub popVarWeightedArray(ByVal percArray() As Integer)

        Dim i, mCount, weightedCount As Integer
        Dim percVal As Integer

        ' Cleared first, so when no variant weighs more than 0 the array stays Nothing and the
        ' pick is Default, not a name left from the previous texture.
        mTextureVarWeightedArray = Nothing

        If mTextureVarArray IsNot Nothing Then

            For i = 0 To mTextureVarArray.Length - 1

                ' A variant whose total weight is 0 never enters the weighted array, so it can
                ' never be chosen.
                If percArray IsNot Nothing AndAlso percArray(i) > 0 Then

                    'i is the variations number (0 to xxx)
                    'percArray(i) is the weight % value of the variation (0 to 100)
                    'mCount is the count of how many times a variation needs 
                    'to be repeated in the weighted array 
                    'percVal is the weight % value of the variation (0 to 10)
                    percVal = CInt(percArray(i) / 10)

                    ' Loop runs 0 To percVal, so each variant is added percVal + 1 times. A weight
                    ' of 80 gives 9 copies, a weight of 4 rounds to 0 but still gives 1 copy, and
                    ' a weight of 0 is skipped entirely by the check above.
                    For mCount = 0 To percVal

                        If weightedCount = 0 Then
                            ReDim mTextureVarWeightedArray(0)
                        Else
                            ReDim Preserve mTextureVarWeightedArray(0 To weightedCount)
                        End If
                        mTextureVarWeightedArray(weightedCount) = mTextureVarArray(i)
                        weightedCount = weightedCount + 1

                    Next

                End If

            Next

        End If

        'Now randomize the mTextureVarWeightedArray array
        'so the variations are no longer grouped in the order
        'they were added
        If mTextureVarWeightedArray IsNot Nothing Then shuffleWeightedArray()

    End Sub

    ''' <summary>
    ''' Reorders mTextureVarWeightedArray by drawing indices one at a time, without replacement,
    ''' from a shrinking pool. The result has the same entries, each exactly as many times as
    ''' before.
    ''' </summary>
    Private Shared Sub shuffleWeightedArray()

        Dim indexPool(), shuffledIdx(), remainingPool() As Integer
        Dim i, lastIdx, poolCount, poolIdx, remainingCount, rand As Integer
        Dim shuffled() As String = Nothing

        shuffledIdx = Nothing
        indexPool = Nothing
        remainingPool = Nothing

        For i = 0 To mTextureVarWeightedArray.Length - 1

            If i = 0 Then
                ReDim indexPool(0)
            Else
                ReDim Preserve indexPool(0 To i)
            End If

            indexPool(i) = i

        Next

        lastIdx = mTextureVarWeightedArray.Length - 1

        For i = 0 To lastIdx

            If i = 0 Then
                ReDim shuffledIdx(0)
            Else
                ReDim Preserve shuffledIdx(0 To i)
            End If

            'Find a value from the given range between 1 and indexPool.Length.
            poolCount = indexPool.Length
            ' rand is treated as 1-based, so indexPool(rand - 1) can be any remaining pool entry.
            rand = FSXE_Randomize.RandomizeSingleNumber(poolCount)

            shuffledIdx(i) = indexPool(rand - 1)

            'After a couple of iterations indexPool will be getting shorter,
            'we never want an index to be selected after
            'it already got selected, so we will have to trim the 
            'array indexPool.

            'trim from the indexPool array the selected shuffledIdx(i) value 

            'the real trimming is done here

            If poolCount <> 1 Then

                For poolIdx = 0 To indexPool.Length - 1

                    If indexPool(poolIdx) <> shuffledIdx(i) Then

                        If remainingCount = 0 Then
                            ReDim remainingPool(0 To remainingCount)
                        Else
                            ReDim Preserve remainingPool(0 To remainingCount)
                        End If

                        remainingPool(remainingCount) = indexPool(poolIdx)

                        remainingCount = remainingCount + 1

                    End If

                Next

                remainingCount = 0
                indexPool = Nothing
                ReDim indexPool(0 To remainingPool.Length)
                ' The pool is replaced by the survivors, so an index once drawn can never be drawn
                ' again. shuffledIdx ends as a permutation of 0 to Length - 1.
                indexPool = remainingPool
                remainingPool = Nothing

            End If

        Next

        'establish an array of variations from the shuffledIdx array of
        'random numbers selected from the indexPool array of numbers
        For i = 0 To shuffledIdx.Length - 1

            If i = 0 Then
                ReDim shuffled(0)
            Else
                ReDim Preserve shuffled(0 To i)
            End If

            shuffled(i) = mTextureVarWeightedArray(shuffledIdx(i))

        Next

        mTextureVarWeightedArray = Nothing
        mTextureVarWeightedArray = shuffled

    End Sub

    ''' <summary>
    ''' Returns the smaller value as a percentage of the larger one, from 0 to 100 when both are
    ''' non-negative. For example, 30 against 60 gives 50 either way round. If one value is 0 and
    ''' the other is not, the result is 0.
    ''' </summary>
    Private Shared Function returnWeightingVal(ByVal fsxeVal As Integer, ByVal asxVal As Integer) As Integer

        'Here to deal with a situation where both FSXE and ASX values
        'Are the SAME - such that nothing will display if we divide
        '0 by 0
        If fsxeVal < asxVal Then

            Return CInt((fsxeVal / asxVal) * 100)

        ElseIf asxVal < fsxeVal Then

            Return CInt((asxVal / fsxeVal) * 100)

        Else
            'We're here if ASX == FSXE value
            Return 100

        End If

    End Function

    ''' <summary>
    ''' Looks up textureName under Wx_Related_Variations/parentNode in WxVariants.xml and hands its
    ''' variations to getTextureVals. The first match ends both loops.
    ''' </summary>
    Private Shared Sub popWxTextureArray(ByVal parentNode As String, ByVal textureName As String)

        ' Cleared first, so a texture not found, or with every variant left out, has no variants
        ' and its pick is Default, not one of the previous texture's variants.
        mTextureVarArray = Nothing

        Dim XMLdoc As New XmlDocument
        ' With no resolver, DTDs and external entities in the XML are not fetched.
        XMLdoc.XmlResolver = Nothing

        XMLdoc.Load(FSXE_Data_Class.FSXEAppData & "\WxVariants.xml")

        'Get the top child of the given node that contains the nodes with the texture variations
        Dim variantNodeList As XmlNodeList =
        XMLdoc.SelectSingleNode("Wx_Related_Variations").SelectSingleNode(parentNode).ChildNodes

        Dim foundTexture As Boolean

        For nCount = 0 To variantNodeList.Count - 1

            For mCount = 0 To variantNodeList.Item(nCount).ChildNodes.Count - 1

                'child is each variant with different texture variation settings eg. <GA_Gliding500>
                Dim variantName As String
                Dim pChild As XmlNode

                variantName = variantNodeList(nCount).ChildNodes(mCount).InnerText
                ' ChildNodes(1) is taken as the node holding the variations, so each texture entry
                ' needs its variations container as its second child, whatever child held the
                ' matching name.
                pChild = variantNodeList(nCount).ChildNodes(1)

                'Does the variant contain the texture we are looking for?
                If variantName.Trim() = textureName.Trim() Then

                    'record in the log
                    FSXE_Logging.LogMessage("Wx Influenced Vals For " & variantName, "WxInfluencedLog.txt")
                    FSXE_Logging.LogMessage("--------------------------------------------------------", "WxInfluencedLog.txt")

                    'If it does, collect the weather related variations
                    getTextureVals(pChild, variantName, FSXE_Data_Class.bASXSkyScapeMode)

                    'texture found so leave the loops
                    foundTexture = True

                    Exit For

                End If
            Next

            If foundTexture Then
                Exit For
            End If

        Next

    End Sub

    ''' <summary>
    ''' Public lookup of one variation's six weather values, loaded from fileName in FSXEAppData. It
    ''' returns Nothing when the texture name is not found, and all zeros when the texture is found
    ''' but the variation is not.
    ''' </summary>
    Public Shared Function popWxTextureArray(ByVal parentNode As String, ByVal textureName As String, ByVal variationName As String, ByVal fileName As String) As Integer()

        Dim foundTexture As Boolean
        Dim XMLdoc As New XmlDocument
        XMLdoc.XmlResolver = Nothing

        XMLdoc.Load(FSXE_Data_Class.FSXEAppData & "\" & fileName)

        'Get the top child of the given node that contains the nodes with the texture variations
        Dim variantNodeList As XmlNodeList =
        XMLdoc.SelectSingleNode("Wx_Related_Variations").SelectSingleNode(parentNode).ChildNodes

        Dim valArray(0) As Integer
        valArray = Nothing

        For nCount = 0 To variantNodeList.Count - 1

            For mCount = 0 To variantNodeList.Item(nCount).ChildNodes.Count - 1

                Dim variantName As String
                Dim pChild As XmlNode

                variantName = variantNodeList(nCount).ChildNodes(mCount).InnerText
                pChild = variantNodeList(nCount).ChildNodes(1)

                'Does the variant contain the texture we are looking for?
                If variantName.Trim() = textureName.Trim() Then

                    'record in the log
                    FSXE_Logging.LogMessage("Wx Influenced Vals For " & variantName, "WxInfluencedLog.txt")
                    FSXE_Logging.LogMessage("--------------------------------------------------------", "WxInfluencedLog.txt")

                    'return the weather values of the given variation
                    valArray = getTextureVals(pChild, variationName)

                    foundTexture = True

                    Exit For

                End If
            Next

            If foundTexture Then
                Exit For
            End If

        Next

        foundTexture = False
        XMLdoc = Nothing

        Return valArray

    End Function

    'Returns True when the given variation of the texture
    'is listed in prevented.cfg
    Private Shared Function IsPrevented(ByVal intexture As String, ByVal thisitem As String) As Boolean

        Dim path As String
        Dim ptr As String
        Dim F As Integer
        Dim L As String
        Dim mStartFolder As String

        Select Case intexture
            'Airports
            Case "runway11_hw"
                mStartFolder = "Airports\runway11_hw"
            Case "runway12_hw"
                mStartFolder = "Airports\runway12_hw"
            Case "runway11"
                mStartFolder = "Airports\runway11"
            Case "runway12"
                mStartFolder = "Airports\runway12"
            Case "parking"
                mStartFolder = "Airports\airport_parking_space"
            Case "runway_marks"
                mStartFolder = "Airports\runway_marks"
            Case "runway_bump"
                mStartFolder = "Airports\runway_bump"
            Case "taxi_asphalt"
                mStartFolder = "Airports\taxi_asphalt"
            Case "taxi_concrete"
                mStartFolder = "Airports\taxi_concrete"
            Case "taxiway_marks"
                mStartFolder = "Airports\taxiway_marks"
            Case "aptsign"
                mStartFolder = "Airports\aptsign"
                'Clouds
            Case "cumulus"
                mStartFolder = "Clouds\Cumulus"
            Case "cirrus"
                mStartFolder = "Clouds\Cirrus"
            Case "stratus"
                mStartFolder = "Clouds\Stratus"
            Case "wispy"
                mStartFolder = "Clouds\Wispy"
                'Water
            Case "wave"
                mStartFolder = "Water\Wave"
            Case "colorOcean"
                mStartFolder = "Water\ColorOcean"
            Case "colorTropical"
                mStartFolder = "Water\ColorTropical"
            Case "colorInlandBlue"
                mStartFolder = "Water\ColorInlandBlue"
            Case "colorInlandBrown"
                mStartFolder = "Water\ColorInlandBrown"
                'Sky
            Case "sky_dawn"
                mStartFolder = "Sky\Dawn"
            Case "sky_dusk"
                mStartFolder = "Sky\Dusk"
            Case "sky_day"
                mStartFolder = "Sky\Day"
            Case "sky_night"
                mStartFolder = "Sky\Night"
                'Sun And Moon
            Case "Sun"
                mStartFolder = "Sun_And_Moon\Sun"
            Case "Moon"
                mStartFolder = "Sun_And_Moon\Moon"
                'Lightning And Flare
            Case "Lightning"
                mStartFolder = "Lightning_And_Flare\Lightning"
            Case "Flare"
                mStartFolder = "Lightning_And_Flare\Flare"
                'Road And Rail
            Case "Road"
                mStartFolder = "Road_And_Rail\Road"
            Case "Road_Hw"
                mStartFolder = "Road_And_Rail\Road_Hw"
            Case "Railroad"
                mStartFolder = "Road_And_Rail\Railroad"
                'Lights
            Case "halo"
                mStartFolder = "Lights\halo"
            Case "strobe"
                mStartFolder = "Lights\strobe"
            Case "spot"
                mStartFolder = "Lights\spot"
                'Sounds
            Case "precip_cockpit"
                mStartFolder = "Sounds\precip_cockpit"
            Case "precip_external"
                mStartFolder = "Sounds\precip_external"
            Case "thunderstorm"
                mStartFolder = "Sounds\thunderstorm"
            Case Else
                ' Any texture name not listed here is checked against the Clouds\Cumulus entries.
                mStartFolder = "Clouds\Cumulus"
        End Select

        path = FSXE_Data_Class.FSXEAppData & "\prevented.cfg"

        ' A match needs a prevented.cfg line exactly equal to folder\varName. The comparison is
        ' case-sensitive and untrimmed, so the file must use the folder spellings in this Select
        ' Case, which differ in case from some of the Data paths above, such as Clouds\Cumulus.
        ptr = mStartFolder & "\" & thisitem

        ' With no prevented.cfg, nothing is excluded.
        If File.Exists(path) = False Then
            Return False
        Else

            ' FreeFile gives an unused file number, and every exit path below closes it.
            F = FreeFile()

            FileOpen(F, path, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

            Do While Not EOF(F)
                L = LineInput(F)

                If L Is Nothing Then
                    Continue Do
                End If

                ' Section headers in prevented.cfg are skipped, so an entry matches no matter
                ' which section it sits under.
                If L.StartsWith("[") = True Then
                    Continue Do
                End If

                If ptr = L Then
                    FileClose(F)
                    Return True
                End If

            Loop

            FileClose(F)

        End If

        Return False

    End Function

    'get the texture variations additional properties used for 
    'wx and strengths and weaknesses
    'These values are stored in arrays and compared to the vals
    'read from the sim dat file
    Private Shared Sub getTextureVals(ByVal mXmlNode As XmlNode, ByVal texture As String, ByVal skyscape As Boolean)

        'each variations node
        Dim mXmlVariNode As XmlNode

        Dim mVarCount As Integer
        Dim varIndex As Integer
        Dim varName As String
        Dim asxVisibility As Integer
        Dim asxSuWind As Integer
        Dim asxCloud As Integer
        Dim snowIntensity As Integer
        Dim rainIntensity As Integer
        Dim asxAloftWind As Integer
        Dim useProperty As Boolean


        For mVarCount = 0 To mXmlNode.ChildNodes.Count - 1

            'hopefully we have a child node containing the variation properties of the texture
            'useProperty will take this value
            useProperty = True

            mXmlVariNode = mXmlNode.ChildNodes(mVarCount)

            'The skyscape condition is a special case. It excludes most
            'variations of the cirrus texture
            If skyscape = True AndAlso texture = "cirrus" Then

                'Filter out the simple cirrus
                'so only the complex cirrus remains
                If (InStr(mXmlVariNode.Item("varName").InnerText.ToLower, "strato ") > 0) Then
                    'this string is cirrus2 variation
                    useProperty = True
                Else
                    'We do NOT want this entry for skyscape mode
                    useProperty = False
                End If

            End If

            ' Exclusion is checked after the skyscape filter, and either one alone drops the
            ' variant.
            If IsPrevented(texture, mXmlVariNode.Item("varName").InnerText) = True Then
                useProperty = False
            End If

            If useProperty = True Then

                ' varIndex restarts at 0 on every call, so the first kept variant recreates all
                ' seven arrays. Every later one grows them together, and index i always describes
                ' the same variant in each array.
                If varIndex = 0 Then

                    ReDim mTextureVarArray(0)
                    ReDim mTextureVisArray(0)
                    ReDim mTextureSuWindArray(0)
                    ReDim mTextureCloudCoverArray(0)
                    ReDim mTextureSnowIntensityArray(0)
                    ReDim mTextureRainIntensityArray(0)
                    ReDim mTextureAloftWindArray(0)

                Else

                    ReDim Preserve mTextureVarArray(0 To varIndex)
                    ReDim Preserve mTextureVisArray(0 To varIndex)
                    ReDim Preserve mTextureSuWindArray(0 To varIndex)
                    ReDim Preserve mTextureCloudCoverArray(0 To varIndex)
                    ReDim Preserve mTextureSnowIntensityArray(0 To varIndex)
                    ReDim Preserve mTextureRainIntensityArray(0 To varIndex)
                    ReDim Preserve mTextureAloftWindArray(0 To varIndex)

                End If


                varName = mXmlVariNode.Item("varName").InnerText
                mTextureVarArray(varIndex) = varName
                FSXE_Logging.LogMessage("Variant Name: " & varName, "WxInfluencedLog.txt")

                'set and log the cloudVal for the variant texture
                asxCloud = mXmlVariNode.Item("cloudVal").InnerText
                mTextureCloudCoverArray(varIndex) = asxCloud
                FSXE_Logging.LogMessage("Cloud Val: " & asxCloud, "WxInfluencedLog.txt")

                'set and log the visibilityVal  for the variant texture
                asxVisibility = mXmlVariNode.Item("visibilityVal").InnerText
                mTextureVisArray(varIndex) = asxVisibility
                FSXE_Logging.LogMessage("Visibility Val: " & asxVisibility, "WxInfluencedLog.txt")

                'set and log the surfaceWindVal for the variant texture
                asxSuWind = mXmlVariNode.Item("surfaceWindVal").InnerText
                mTextureSuWindArray(varIndex) = asxSuWind
                FSXE_Logging.LogMessage("Surface Wind Val: " & asxSuWind, "WxInfluencedLog.txt")

                'set and log the snowIntensityVal for the variant texture
                snowIntensity = mXmlVariNode.Item("snowIntensityVal").InnerText
                mTextureSnowIntensityArray(varIndex) = snowIntensity
                FSXE_Logging.LogMessage("Snow Intensity Val: " & snowIntensity, "WxInfluencedLog.txt")

                'set and log the rainIntensityVal for the variant texture
                rainIntensity = mXmlVariNode.Item("rainIntensityVal").InnerText
                mTextureRainIntensityArray(varIndex) = rainIntensity
                FSXE_Logging.LogMessage("Rain Intensity Val: " & rainIntensity, "WxInfluencedLog.txt")

                'set and log the aloftWindVal for the variant texture
                asxAloftWind = mXmlVariNode.Item("aloftWindVal").InnerText
                mTextureAloftWindArray(varIndex) = asxAloftWind
                FSXE_Logging.LogMessage("Aloft Wind Val: " & asxAloftWind, "WxInfluencedLog.txt")

                FSXE_Logging.LogMessage("--------------------------------------------------------", "WxInfluencedLog.txt")

                varIndex = varIndex + 1

            End If

        Next

    End Sub

    'get the weather values of the given texture variation
    'used for wx textures interactions with the sim
    Private Shared Function getTextureVals(ByVal mXmlNode As XmlNode, ByVal variationName As String) As Integer()

        ' Fixed order: 0 cloud, 1 visibility, 2 surface wind, 3 snow intensity, 4 rain intensity,
        ' 5 aloft wind. If no variation named variationName is found, all six stay 0.
        Dim mValArray(0 To 5) As Integer

        'each variations node
        Dim mXmlVariNode As XmlNode

        Dim mVarCount As Integer
        Dim varName As String
        Dim asxVisibility As Integer
        Dim asxSuWind As Integer
        Dim asxCloud As Integer
        Dim snowIntensity As Integer
        Dim rainIntensity As Integer
        Dim asxAloftWind As Integer

        For mVarCount = 0 To mXmlNode.ChildNodes.Count - 1

            'hopefully we have a child node containing the variation properties of the texture
            mXmlVariNode = mXmlNode.ChildNodes(mVarCount)

            varName = mXmlVariNode.Item("varName").InnerText

            ' Exact, case-sensitive match on the variation name, and the first match wins.
            If variationName = varName Then

                FSXE_Logging.LogMessage("Variant Name: " & varName, "WxInfluencedLog.txt")

                'set and log the cloudVal for the variant texture
                asxCloud = mXmlVariNode.Item("cloudVal").InnerText
                mValArray(0) = asxCloud
                FSXE_Logging.LogMessage("Cloud Val: " & asxCloud, "WxInfluencedLog.txt")

                'set and log the visibilityVal  for the variant texture
                asxVisibility = mXmlVariNode.Item("visibilityVal").InnerText
                mValArray(1) = asxVisibility
                FSXE_Logging.LogMessage("Visibility Val: " & asxVisibility, "WxInfluencedLog.txt")

                'set and log the surfaceWindVal for the variant texture
                asxSuWind = mXmlVariNode.Item("surfaceWindVal").InnerText
                mValArray(2) = asxSuWind
                FSXE_Logging.LogMessage("Surface Wind Val: " & asxSuWind, "WxInfluencedLog.txt")

                'set and log the snowIntensityVal for the variant texture
                snowIntensity = mXmlVariNode.Item("snowIntensityVal").InnerText
                mValArray(3) = snowIntensity
                FSXE_Logging.LogMessage("Snow Intensity Val: " & snowIntensity, "WxInfluencedLog.txt")

                'set and log the rainIntensityVal for the variant texture
                rainIntensity = mXmlVariNode.Item("rainIntensityVal").InnerText
                mValArray(4) = rainIntensity
                FSXE_Logging.LogMessage("Rain Intensity Val: " & rainIntensity, "WxInfluencedLog.txt")

                'set and log the aloftWindVal for the variant texture
                asxAloftWind = mXmlVariNode.Item("aloftWindVal").InnerText
                mValArray(5) = asxAloftWind
                FSXE_Logging.LogMessage("Aloft Wind Val: " & asxAloftWind, "WxInfluencedLog.txt")

                Exit For

            End If

        Next

        Return mValArray

    End Function

    ''' <summary>
    ''' A failed write goes to error_log.txt instead of propagating, so logging cannot stop the
    ''' texture selection.
    ''' </summary>
    Private Shared Sub writeToRandomizeLog(ByVal varType As String, ByVal value As String)

        Try
            FSXE_Logging.LogMessage(varType & "(" & value & ") selected", "RandomizeLog.txt")
        Catch ex As Exception
            FSXE_Logging.LogMessage("Error writing to RandomizeLog.txt: " & ex.Message, "error_log.txt")

        End Try

    End Sub

End Class

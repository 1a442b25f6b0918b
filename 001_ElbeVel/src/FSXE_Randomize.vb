' Picks one random variant folder for each scenery, weather, light and sound kind, and records the
' choice in the shared texture-set properties. RandomizeTextures is the one public entry point. It
' resets RandomizeLog.txt and calls one group method per category, and each group method calls a
' pop method for every kind in it. Each pop method loads that kind's variant names into the shared
' mTextureVarArray, draws an index with Randomize, logs the pick, and stores both the chosen name
' and its folder under AppPath\Data in FSXE_Texture_Set_Props. Randomize and writeToRandomizeLog
' read mTextureVarArray instead of taking the list as a parameter, so each pop method must fill it
' before calling them. RandomizeSingleNumber is not used by the rest of the class and returns a
' one-based random number.
Imports System.IO
Imports System.Reflection

<Obfuscation(Feature:="renaming", ApplyToMembers:=True)>
Public Class FSXE_Randomize
    ''' <summary>
    ''' Holds the variant names for the kind currently being processed. Every pop method overwrites
    ''' it, so it only ever holds the most recently loaded list. Randomize and writeToRandomizeLog
    ''' read it directly rather than receiving it as an argument.
    ''' </summary>
    Shared mTextureVarArray() As String

    ''' <summary>
    ''' Runs the nine groups in a fixed order. It writes a header before each group and a dashed
    ''' separator after it, so the lines each group logs sit under the matching heading in
    ''' RandomizeLog.txt.
    ''' </summary>
    Public Shared Sub RandomizeTextures()
        ' Deletes any existing RandomizeLog.txt in the application data folder before the first
        ' header is logged.
        If File.Exists(FSXE_Data_Class.FSXEAppData & "\RandomizeLog.txt") Then Kill(FSXE_Data_Class.FSXEAppData & "\RandomizeLog.txt")
        FSXE_Logging.LogMessage("Airport Variants", "RandomizeLog.txt")
        selectRandomAirports()
        FSXE_Logging.LogMessage("--------------------------------------------------------", "RandomizeLog.txt")
        FSXE_Logging.LogMessage("Cloud Variants", "RandomizeLog.txt")
        selectRandomClouds()
        FSXE_Logging.LogMessage("--------------------------------------------------------", "RandomizeLog.txt")
        FSXE_Logging.LogMessage("Water Variants", "RandomizeLog.txt")
        selectRandomWater()
        FSXE_Logging.LogMessage("--------------------------------------------------------", "RandomizeLog.txt")
        FSXE_Logging.LogMessage("Sky Variants", "RandomizeLog.txt")
        selectRandomSky()
        FSXE_Logging.LogMessage("--------------------------------------------------------", "RandomizeLog.txt")
        FSXE_Logging.LogMessage("Sun And Moon Variants", "RandomizeLog.txt")
        selectRandomSunMoon()
        FSXE_Logging.LogMessage("--------------------------------------------------------", "RandomizeLog.txt")
        FSXE_Logging.LogMessage("Lightning And Flare Variants", "RandomizeLog.txt")
        selectRandomLightningFlare()
        FSXE_Logging.LogMessage("--------------------------------------------------------", "RandomizeLog.txt")
        FSXE_Logging.LogMessage("Road And Rail Variants", "RandomizeLog.txt")
        selectRandomRoadRail()
        FSXE_Logging.LogMessage("--------------------------------------------------------", "RandomizeLog.txt")
        FSXE_Logging.LogMessage("Lights Variants", "RandomizeLog.txt")
        selectRandomLights()
        FSXE_Logging.LogMessage("--------------------------------------------------------", "RandomizeLog.txt")
        FSXE_Logging.LogMessage("Sounds Variants", "RandomizeLog.txt")
        selectRandomSounds()
        FSXE_Logging.LogMessage("--------------------------------------------------------", "RandomizeLog.txt")
        ' Set only after all nine groups have assigned their names and paths, marking the texture
        ' set as changed.
        FSXE_Texture_Set_Props.IsDirty = True
    End Sub


    ''' <summary>
    ''' Airport group with thirteen pop calls. Each one sets its own pair of properties, so their
    ''' order only changes the order of lines in the log.
    ''' </summary>
    Private Shared Sub selectRandomAirports()
        popParking()
        popRwyAsphalt()
        popRwyAsphaltFeatures()
        popRwyAsphaltHw()
        popRwyConcrete()
        popRwyConcreteFeatures()
        popRwyConcreteHw()
        popRwyMarkings()
        popRwyBump()
        popTwyAsphalt()
        popTwyConcrete()
        popTwyMarks()
        popAptSigns()
    End Sub

    ''' <summary>
    ''' Template that every pop method below follows: load the names for one folder, draw an index,
    ''' log it, then store the name and the folder path. With names {A, B, C} and Rnd returning 0.5,
    ''' Randomize yields Int(1.5)+1-1 = 1, so mParking becomes B.
    ''' </summary>
    Private Shared Sub popParking()
        ' Drops the previous kind's list before the new one is loaded.
        mTextureVarArray = Nothing
        ' The path stored below is Data\Airports\airport_parking_space\, built from these same two
        ' names in reverse order; keep both in step when renaming a folder.
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("airport_parking_space", "Airports")
        ' Randomize reads the array just loaded, so calling it before getDirNames would draw from
        ' the previous kind's list.
        Dim i As Integer = Randomize("Parking")
        ' Must come after Randomize and before any reload, because the log line looks up the name
        ' in the shared array at index i.
        writeToRandomizeLog("Parking Variant ", i)
        FSXE_Texture_Set_Props.mParking = mTextureVarArray(i)
        ' Stored separately from the variant name, with the trailing backslash as part of the
        ' value.
        FSXE_Texture_Set_Props.mParkingPath = FSXE_Data_Class.AppPath & "\Data\Airports\airport_parking_space\"
    End Sub

    ''' <summary>
    ''' The features variant for asphalt runways comes from the runway12 folder, while the base
    ''' asphalt texture in popRwyAsphalt comes from runway_detail02.
    ''' </summary>
    Private Shared Sub popRwyAsphaltFeatures()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("runway12", "Airports")
        Dim i As Integer = Randomize("Asphalt Runway Features")
        writeToRandomizeLog("Asphalt Runway Features Variant ", i)
        FSXE_Texture_Set_Props.mRwyAsphaltFeatures = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mRwyAsphaltFeaturesPath = FSXE_Data_Class.AppPath & "\Data\Airports\runway12\"
    End Sub

    Private Shared Sub popRwyAsphalt()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("runway_detail02", "Airports")
        Dim i As Integer = Randomize("Asphalt Runway")
        writeToRandomizeLog("Asphalt Runway Variant ", i)
        FSXE_Texture_Set_Props.mRwyAsphalt = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mRwyAsphaltPath = FSXE_Data_Class.AppPath & "\Data\Airports\runway_detail02\"
    End Sub

    ''' <summary>
    ''' Winter counterpart of the features folder, runway12_hw. The label passed to Randomize,
    ''' "Asphalt Runway (Winter)", reaches only error_log.txt, while the "HW" label goes to
    ''' RandomizeLog.txt.
    ''' </summary>
    Private Shared Sub popRwyAsphaltHw()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("runway12_hw", "Airports")
        Dim i As Integer = Randomize("Asphalt Runway (Winter)")
        writeToRandomizeLog("Asphalt Runway HW Variant ", i)
        FSXE_Texture_Set_Props.mRwyAsphaltHw = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mRwyAsphaltHwPath = FSXE_Data_Class.AppPath & "\Data\Airports\runway12_hw\"
    End Sub

    ''' <summary>
    ''' The concrete kinds mirror the asphalt ones: runway_detail for the base, runway11 for
    ''' features and runway11_hw for winter.
    ''' </summary>
    Private Shared Sub popRwyConcrete()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("runway_detail", "Airports")
        Dim i As Integer = Randomize("Concrete Runway")
        writeToRandomizeLog("Concrete Runway Variant ", i)
        FSXE_Texture_Set_Props.mRwyConcrete = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mRwyConcretePath = FSXE_Data_Class.AppPath & "\Data\Airports\runway_detail\"
    End Sub

    Private Shared Sub popRwyConcreteFeatures()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("runway11", "Airports")
        Dim i As Integer = Randomize("Concrete Runway Features")
        writeToRandomizeLog("Concrete Runway Features Variant ", i)
        FSXE_Texture_Set_Props.mRwyConcreteFeatures = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mRwyConcreteFeaturesPath = FSXE_Data_Class.AppPath & "\Data\Airports\runway11\"
    End Sub

    Private Shared Sub popRwyConcreteHw()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("runway11_hw", "Airports")
        Dim i As Integer = Randomize("Concrete Runway (Winter)")
        writeToRandomizeLog("Concrete Runway HW Variant ", i)
        FSXE_Texture_Set_Props.mRwyConcreteHw = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mRwyConcreteHwPath = FSXE_Data_Class.AppPath & "\Data\Airports\runway11_hw\"
    End Sub

    Private Shared Sub popRwyMarkings()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("runway_marks", "Airports")
        Dim i As Integer = Randomize("Runway Markings")
        writeToRandomizeLog("Runway Markings Variant ", i)
        FSXE_Texture_Set_Props.mRwyMarks = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mRwyMarksPath = FSXE_Data_Class.AppPath & "\Data\Airports\runway_marks\"
    End Sub

    ''' <summary>
    ''' Both log labels say Reflections, while the folder and property are named runway_bump and
    ''' mRwyBump.
    ''' </summary>
    Private Shared Sub popRwyBump()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("runway_bump", "Airports")
        Dim i As Integer = Randomize("Runway Reflections")
        writeToRandomizeLog("Runway Reflections Variant ", i)
        FSXE_Texture_Set_Props.mRwyBump = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mRwyBumpPath = FSXE_Data_Class.AppPath & "\Data\Airports\runway_bump\"
    End Sub

    Private Shared Sub popTwyAsphalt()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("taxi_asphalt", "Airports")
        Dim i As Integer = Randomize("Asphalt Taxiway")
        writeToRandomizeLog("Asphalt Taxiway Variant ", i)
        FSXE_Texture_Set_Props.mTwyAsphalt = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mTwyAsphaltPath = FSXE_Data_Class.AppPath & "\Data\Airports\taxi_asphalt\"
    End Sub

    Private Shared Sub popTwyConcrete()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("taxi_concrete", "Airports")
        Dim i As Integer = Randomize("Concrete Taxiway")
        writeToRandomizeLog("Concrete Taxiway Variant ", i)
        FSXE_Texture_Set_Props.mTwyConcrete = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mTwyConcretePath = FSXE_Data_Class.AppPath & "\Data\Airports\taxi_concrete\"
    End Sub

    ''' <summary>
    ''' The log label says Marks while the Randomize label says Markings; only the Randomize label
    ''' can reach error_log.txt.
    ''' </summary>
    Private Shared Sub popTwyMarks()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("taxiway_marks", "Airports")
        Dim i As Integer = Randomize("Taxiway Markings")
        writeToRandomizeLog("Taxiway Marks Variant ", i)
        FSXE_Texture_Set_Props.mTwyMarks = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mTwyMarksPath = FSXE_Data_Class.AppPath & "\Data\Airports\taxiway_marks\"
    End Sub

    ''' <summary>
    ''' Last airport kind. After it returns, RandomizeTextures writes the separator that closes the
    ''' airport section.
    ''' </summary>
    Private Shared Sub popAptSigns()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("aptsign", "Airports")
        Dim i As Integer = Randomize("Airport Signs")
        writeToRandomizeLog("Airport Signs Variant ", i)
        FSXE_Texture_Set_Props.mAptsign = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mAptsignPath = FSXE_Data_Class.AppPath & "\Data\Airports\aptsign\"
    End Sub

    ''' <summary>
    ''' Cloud group with four kinds from Data\Clouds. Each kind gets its own draw, so two kinds may
    ''' land on the same index.
    ''' </summary>
    Private Shared Sub selectRandomClouds()
        popCirrus()
        popStratus()
        popWispy()
        popCumulus()
    End Sub

    Private Shared Sub popCirrus()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("cirrus", "Clouds")
        Dim i As Integer = Randomize("Cirrus")
        writeToRandomizeLog("Cirrus Variant ", i)
        FSXE_Texture_Set_Props.mCirrus = mTextureVarArray(i)
        ' Cloud folder names are lower case, and the stored path uses the same casing as the
        ' getDirNames call.
        FSXE_Texture_Set_Props.mCirrusPath = FSXE_Data_Class.AppPath & "\Data\Clouds\cirrus\"
    End Sub

    Private Shared Sub popStratus()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("stratus", "Clouds")
        Dim i As Integer = Randomize("Stratus")
        writeToRandomizeLog("Stratus Variant ", i)
        FSXE_Texture_Set_Props.mStratus = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mStratusPath = FSXE_Data_Class.AppPath & "\Data\Clouds\stratus\"
    End Sub

    Private Shared Sub popWispy()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("wispy", "Clouds")
        Dim i As Integer = Randomize("Wispy")
        writeToRandomizeLog("Wispy Variant ", i)
        FSXE_Texture_Set_Props.mWispy = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mWispyPath = FSXE_Data_Class.AppPath & "\Data\Clouds\wispy\"
    End Sub

    Private Shared Sub popCumulus()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("cumulus", "Clouds")
        Dim i As Integer = Randomize("Cumulus")
        writeToRandomizeLog("Cumulus Variant ", i)
        FSXE_Texture_Set_Props.mCumulus = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mCumulusPath = FSXE_Data_Class.AppPath & "\Data\Clouds\cumulus\"
    End Sub


    ''' <summary>
    ''' Sky group covering four times of day. The folder names are capitalised (Dawn, Day, Dusk,
    ''' Night), and the stored paths repeat that casing.
    ''' </summary>
    Private Shared Sub selectRandomSky()
        popSkyDawn()
        popSkyDay()
        popSkyDusk()
        popSkyNight()
    End Sub

    Private Shared Sub popSkyDawn()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("Dawn", "Sky")
        Dim i As Integer = Randomize("Sky Dawn")
        writeToRandomizeLog("Sky Dawn Variant ", i)
        FSXE_Texture_Set_Props.mSkyDawn = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mSkyDawnPath = FSXE_Data_Class.AppPath & "\Data\Sky\Dawn\"
    End Sub

    Private Shared Sub popSkyDay()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("Day", "Sky")
        Dim i As Integer = Randomize("Sky Day")
        writeToRandomizeLog("Sky Day Variant ", i)
        FSXE_Texture_Set_Props.mSkyDay = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mSkyDayPath = FSXE_Data_Class.AppPath & "\Data\Sky\Day\"
    End Sub

    Private Shared Sub popSkyDusk()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("Dusk", "Sky")
        Dim i As Integer = Randomize("Sky Dusk")
        writeToRandomizeLog("Sky Dusk Variant ", i)
        FSXE_Texture_Set_Props.mSkyDusk = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mSkyDuskPath = FSXE_Data_Class.AppPath & "\Data\Sky\Dusk\"
    End Sub

    Private Shared Sub popSkyNight()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("Night", "Sky")
        Dim i As Integer = Randomize("Sky Night")
        writeToRandomizeLog("Sky Night Variant ", i)
        FSXE_Texture_Set_Props.mSkyNight = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mSkyNightPath = FSXE_Data_Class.AppPath & "\Data\Sky\Night\"
    End Sub

    ''' <summary>
    ''' Sun and moon share the Sun_And_Moon parent folder but each gets a separate draw.
    ''' </summary>
    Private Shared Sub selectRandomSunMoon()
        popSun()
        popMoon()
    End Sub

    Private Shared Sub popSun()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("Sun", "Sun_And_Moon")
        Dim i As Integer = Randomize("Sun")
        writeToRandomizeLog("Sun Variant ", i)
        FSXE_Texture_Set_Props.mSun = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mSunPath = FSXE_Data_Class.AppPath & "\Data\Sun_And_Moon\Sun\"
    End Sub

    Private Shared Sub popMoon()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("Moon", "Sun_And_Moon")
        Dim i As Integer = Randomize("Moon")
        writeToRandomizeLog("Moon Variant ", i)
        FSXE_Texture_Set_Props.mMoon = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mMoonPath = FSXE_Data_Class.AppPath & "\Data\Sun_And_Moon\Moon\"
    End Sub

    ''' <summary>
    ''' Lightning and flare both live under Data\Lightning_And_Flare and are drawn independently.
    ''' </summary>
    Private Shared Sub selectRandomLightningFlare()
        popLightning()
        popFlare()
    End Sub

    Private Shared Sub popLightning()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("Lightning", "Lightning_And_Flare")
        Dim i As Integer = Randomize("Lightning")
        writeToRandomizeLog("Lightning Variant ", i)
        FSXE_Texture_Set_Props.mLightning = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mLightningPath = FSXE_Data_Class.AppPath & "\Data\Lightning_And_Flare\Lightning\"
    End Sub

    Private Shared Sub popFlare()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("Flare", "Lightning_And_Flare")
        Dim i As Integer = Randomize("Flare")
        writeToRandomizeLog("Flare Variant ", i)
        FSXE_Texture_Set_Props.mFlare = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mFlarePath = FSXE_Data_Class.AppPath & "\Data\Lightning_And_Flare\Flare\"
    End Sub

    ''' <summary>
    ''' Called second by RandomizeTextures, after clouds, although it is declared after lightning
    ''' and flare. Only the call order in RandomizeTextures fixes the log layout; declaration order
    ''' has no effect.
    ''' </summary>
    Private Shared Sub selectRandomWater()
        popWaves()
        popInlandBlue()
        popInlandBrown()
        popOcean()
        popTropical()
    End Sub

    ''' <summary>
    ''' The folder is named "wave", while the property and labels say Waves.
    ''' </summary>
    Private Shared Sub popWaves()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("wave", "Water")
        Dim i As Integer = Randomize("Waves")
        writeToRandomizeLog("Waves Variant ", i)
        FSXE_Texture_Set_Props.mWaterWave = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mWaterWavePath = FSXE_Data_Class.AppPath & "\Data\Water\wave\"
    End Sub

    ''' <summary>
    ''' The four water colour folders share the color prefix under Data\Water, and each fills its
    ''' own colour property.
    ''' </summary>
    Private Shared Sub popInlandBlue()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("colorInlandBlue", "Water")
        Dim i As Integer = Randomize("Inland Blue")
        writeToRandomizeLog("Inland Blue Variant ", i)
        FSXE_Texture_Set_Props.mWaterColorInlandBlue = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mWaterColorInlandBluePath = FSXE_Data_Class.AppPath & "\Data\Water\colorInlandBlue\"
    End Sub

    Private Shared Sub popInlandBrown()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("colorInlandBrown", "Water")
        Dim i As Integer = Randomize("Inland Brown")
        writeToRandomizeLog("Inland Brown Variant ", i)
        FSXE_Texture_Set_Props.mWaterColorInlandBrown = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mWaterColorInlandBrownPath = FSXE_Data_Class.AppPath & "\Data\Water\colorInlandBrown\"
    End Sub

    Private Shared Sub popOcean()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("colorOcean", "Water")
        Dim i As Integer = Randomize("Ocean")
        writeToRandomizeLog("Ocean Variant ", i)
        FSXE_Texture_Set_Props.mWaterColorOcean = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mWaterColorOceanPath = FSXE_Data_Class.AppPath & "\Data\Water\colorOcean\"
    End Sub

    Private Shared Sub popTropical()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("colorTropical", "Water")
        Dim i As Integer = Randomize("Tropical")
        writeToRandomizeLog("Tropical Variant ", i)
        FSXE_Texture_Set_Props.mWaterColorTropical = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mWaterColorTropicalPath = FSXE_Data_Class.AppPath & "\Data\Water\colorTropical\"
    End Sub

    ''' <summary>
    ''' Road group: summer roads, winter roads (Road_Hw) and railroads, all under
    ''' Data\Road_And_Rail.
    ''' </summary>
    Private Shared Sub selectRandomRoadRail()
        popRoads()
        popRoadsHw()
        popRail()
    End Sub

    Private Shared Sub popRoads()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("Road", "Road_And_Rail")
        Dim i As Integer = Randomize("Roads")
        writeToRandomizeLog("Road Variant ", i)
        FSXE_Texture_Set_Props.mRoads = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mRoadsPath = FSXE_Data_Class.AppPath & "\Data\Road_And_Rail\Road\"
    End Sub

    Private Shared Sub popRoadsHw()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("Road_Hw", "Road_And_Rail")
        Dim i As Integer = Randomize("Roads (Winter)")
        writeToRandomizeLog("Road HW Variant ", i)
        FSXE_Texture_Set_Props.mRoadsHw = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mRoadsHwPath = FSXE_Data_Class.AppPath & "\Data\Road_And_Rail\Road_Hw\"
    End Sub

    Private Shared Sub popRail()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("Railroad", "Road_And_Rail")
        Dim i As Integer = Randomize("Railroads")
        writeToRandomizeLog("Railroad Variant ", i)
        FSXE_Texture_Set_Props.mRail = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mRailPath = FSXE_Data_Class.AppPath & "\Data\Road_And_Rail\Railroad\"
    End Sub

    ''' <summary>
    ''' Lights group: halo, strobe and spot folders under Data\Lights, each drawn independently.
    ''' </summary>
    Private Shared Sub selectRandomLights()
        popHalo()
        popStrobe()
        popSpot()
    End Sub

    Private Shared Sub popHalo()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("halo", "Lights")
        Dim i As Integer = Randomize("Halo")
        writeToRandomizeLog("Halo Variant ", i)
        FSXE_Texture_Set_Props.mHalo = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mHaloPath = FSXE_Data_Class.AppPath & "\Data\Lights\halo\"
    End Sub

    Private Shared Sub popStrobe()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("strobe", "Lights")
        Dim i As Integer = Randomize("Strobe")
        writeToRandomizeLog("Strobe Variant ", i)
        FSXE_Texture_Set_Props.mStrobe = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mStrobePath = FSXE_Data_Class.AppPath & "\Data\Lights\strobe\"
    End Sub

    Private Shared Sub popSpot()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("spot", "Lights")
        Dim i As Integer = Randomize("Spot")
        writeToRandomizeLog("Spot Variant ", i)
        FSXE_Texture_Set_Props.mSpot = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mSpotPath = FSXE_Data_Class.AppPath & "\Data\Lights\spot\"
    End Sub

    ''' <summary>
    ''' Sound variants use the same name-and-path selection as the textures and are stored in the
    ''' same properties class.
    ''' </summary>
    Private Shared Sub selectRandomSounds()
        popCockpitPrecip()
        popExternalPrecip()
        popThunderstorms()
    End Sub

    Private Shared Sub popCockpitPrecip()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("precip_cockpit", "Sounds")
        Dim i As Integer = Randomize("Cockpit Precip")
        writeToRandomizeLog("Cockpit Precip Variant ", i)
        FSXE_Texture_Set_Props.mCockpitPrecip = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mCockpitPrecipPath = FSXE_Data_Class.AppPath & "\Data\Sounds\precip_cockpit\"
    End Sub

    Private Shared Sub popExternalPrecip()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("precip_external", "Sounds")
        Dim i As Integer = Randomize("External Precip")
        writeToRandomizeLog("External Precip Variant ", i)
        FSXE_Texture_Set_Props.mExternalPrecip = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mExternalPrecipPath = FSXE_Data_Class.AppPath & "\Data\Sounds\precip_external\"
    End Sub

    ''' <summary>
    ''' Last pop call of the run; RandomizeTextures sets IsDirty only after it returns.
    ''' </summary>
    Private Shared Sub popThunderstorms()
        mTextureVarArray = Nothing
        mTextureVarArray = FSXE_Texture_Set_Functions.getDirNames("thunderstorm", "Sounds")
        Dim i As Integer = Randomize("Thunderstorms")
        writeToRandomizeLog("Thunderstorm Variant ", i)
        FSXE_Texture_Set_Props.mThunderstorm = mTextureVarArray(i)
        FSXE_Texture_Set_Props.mThunderstormPath = FSXE_Data_Class.AppPath & "\Data\Sounds\thunderstorm\"
    End Sub

    ''' <summary>
    ''' Returns a zero-based index into mTextureVarArray. The index is drawn uniformly when the list
    ''' holds more than one entry, and is 0 otherwise. The argument is used only in the error
    ''' message.
    ''' </summary>
    Private Shared Function Randomize(ByVal textureType As String) As Integer
        Dim x As Integer
        Dim i As Integer
        Try
            ' A Nothing list falls back to index 0.
            If Not mTextureVarArray Is Nothing Then
                    x = mTextureVarArray.Length
                    ' One- and zero-entry lists skip the draw and return 0.
                    If x > 1 Then
                        ' Rnd returns a value in [0, 1), so Int(Rnd()*x)+1 runs from 1 to x. For
                        ' example, x = 4 and Rnd = 0.6 give Int(2.4)+1 = 3.
                        i = CInt(Int(Rnd() * x) + 1)
                        ' Shifts the range to 0..x-1 to match the zero-based array, so the 3 above
                        ' becomes index 2.
                        i = i - 1
                    Else
                        i = 0
                    End If
            Else
                i = 0
            End If
        Catch ex As Exception
            ' Any exception resets the pick to the default variant at index 0 and records the
            ' label in error_log.txt instead of stopping the run.
            i = 0
            FSXE_Logging.LogMessage("There was a randomize error randomizing texture " & textureType & _
                                " Default Variation will be used." & vbNewLine & ex.Message, "error_log.txt")
        End Try
        ' Both the normal path and the error path reach this single return, so the caller always
        ' receives an index.
        Return i
    End Function

    ''' <summary>
    ''' Unlike Randomize, the result is one-based, from 1 to maxVal. With maxVal = 5 and Rnd = 0.99,
    ''' Int(4.95)+1 = 5; with maxVal = 0 the result is 1. It touches no shared state.
    ''' </summary>
    Public Shared Function RandomizeSingleNumber(ByVal maxVal As Integer) As Integer
        Dim i As Integer = CInt(Int(Rnd() * maxVal) + 1)
        Return i

    End Function

    ''' <summary>
    ''' Writes one line such as "Cirrus Variant (name) selected" to RandomizeLog.txt, reading the
    ''' name from mTextureVarArray at index i.
    ''' </summary>
    Private Shared Sub writeToRandomizeLog(ByVal varType As String, ByVal i As Integer)
        ' A failure while indexing or logging is caught here and reported to error_log.txt rather
        ' than passed to the calling pop method.
        Try
            FSXE_Logging.LogMessage(varType & "(" & mTextureVarArray(i) & ") selected", "RandomizeLog.txt")
        Catch ex As Exception
            FSXE_Logging.LogMessage("Error writing to RandomizeLog.txt: " & ex.Message, "error_log.txt")
        End Try
    End Sub
End Class

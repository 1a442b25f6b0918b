''' <summary>
''' Stores one application-wide set of string settings, grouped by the region comments into airport
''' surfaces, lights and precipitation, clouds, roads and rail, celestial and sky, and water. Each
''' entry is a pair of Shared String properties, a value and a matching Path value, and each
''' property only stores to and returns its own private Shared field. Because every member is
''' Shared, all callers read and write the same single copy, and creating an instance does not give
''' a separate copy. The IsDirty flag sits alongside the strings, but no string setter touches it,
''' so callers decide when the set counts as changed.
''' </summary>
<System.Reflection.Obfuscation([Feature]:="renaming", ApplyToMembers:=True)> _
Public Class FSXE_Texture_Set_Props

#Region "Data"
    'Airport surfaces
    Public Shared Property mParking() As String
        Get
            ' VB identifiers are case-insensitive, so myPArking names the same myParking field
            ' that the setter below writes.
            Return myPArking
        End Get
        Set(ByVal value As String)
            ' The value is stored exactly as given, with no trimming, validation or existence
            ' check, so Nothing or an empty string is kept as is and returned by the getter.
            ' Assigning here leaves IsDirty unchanged.
            myParking = value
        End Set
    End Property
    ''' <summary>
    ''' These backing fields are declared after the property that uses them. VB resolves class
    ''' members regardless of where they are declared, so the order is harmless. Every field starts
    ''' as Nothing, so any getter returns Nothing until its setter has been called once.
    ''' </summary>
    Private Shared myParking, myAptsign, myRwyAsphalt, myRwyAsphaltFeatures, myRwyAsphaltHw, myRwyConcrete, _
     myRwyConcreteFeatures, myRwyConcreteHw, myRwyBump, myRwyMarks, myTwyConcrete, myTwyAsphalt, myTwyMarks, _
     myParkingPath, myAptsignPath, myRwyAsphaltPath, myRwyAsphaltFeaturesPath, _
     myRwyAsphaltHwPath, myRwyConcretePath, myRwyConcreteFeaturesPath, myRwyConcreteHwPath, _
     myRwyBumpPath, myRwyMarksPath, myTwyConcretePath, myTwyAsphaltPath, myTwyMarksPath As String
    ''' <summary>
    ''' Each surface property below follows the same get/set pattern over its own field, so adding a
    ''' surface means adding both the property and a field in the declaration above.
    ''' </summary>
    Public Shared Property mAptsign() As String
        Get
            Return myAptsign
        End Get
        Set(ByVal value As String)
            myAptsign = value
        End Set
    End Property
    Public Shared Property mRwyAsphalt() As String
        Get
            Return myRwyAsphalt
        End Get
        Set(ByVal value As String)
            myRwyAsphalt = value
        End Set
    End Property
    Public Shared Property mRwyAsphaltFeatures() As String
        Get
            Return myRwyAsphaltFeatures
        End Get
        Set(ByVal value As String)
            myRwyAsphaltFeatures = value
        End Set
    End Property
    Public Shared Property mRwyAsphaltHw() As String
        Get
            Return myRwyAsphaltHw
        End Get
        Set(ByVal value As String)
            myRwyAsphaltHw = value
        End Set
    End Property
    Public Shared Property mRwyBump() As String
        Get
            Return myRwyBump
        End Get
        Set(ByVal value As String)
            myRwyBump = value
        End Set
    End Property
    Public Shared Property mRwyMarks() As String
        Get
            Return myRwyMarks
        End Get
        Set(ByVal value As String)
            myRwyMarks = value
        End Set
    End Property
    Public Shared Property mTwyAsphalt() As String
        Get
            Return myTwyAsphalt
        End Get
        Set(ByVal value As String)
            myTwyAsphalt = value
        End Set
    End Property
    Public Shared Property mRwyConcrete() As String
        Get
            Return myRwyConcrete
        End Get
        Set(ByVal value As String)
            myRwyConcrete = value
        End Set
    End Property
    Public Shared Property mRwyConcreteFeatures() As String
        Get
            Return myRwyConcreteFeatures
        End Get
        Set(ByVal value As String)
            myRwyConcreteFeatures = value
        End Set
    End Property
    Public Shared Property mRwyConcreteHw() As String
        Get
            Return myRwyConcreteHw
        End Get
        Set(ByVal value As String)
            myRwyConcreteHw = value
        End Set
    End Property
    Public Shared Property mTwyConcrete() As String
        Get
            Return myTwyConcrete
        End Get
        Set(ByVal value As String)
            myTwyConcrete = value
        End Set
    End Property
    Public Shared Property mTwyMarks() As String
        Get
            Return myTwyMarks
        End Get
        Set(ByVal value As String)
            myTwyMarks = value
        End Set
    End Property
    ''' <summary>
    ''' The Path properties keep separate fields from their matching value properties, and nothing
    ''' links the two. Setting mParking leaves mParkingPath untouched, so callers that change one
    ''' must update the other themselves if the two are meant to agree.
    ''' </summary>
    Public Shared Property mParkingPath() As String
        Get
            Return myParkingPath
        End Get
        Set(ByVal value As String)
            myParkingPath = value
        End Set
    End Property
    Public Shared Property mAptsignPath() As String
        Get
            Return myAptsignPath
        End Get
        Set(ByVal value As String)
            myAptsignPath = value
        End Set
    End Property
    Public Shared Property mRwyAsphaltPath() As String
        Get
            Return myRwyAsphaltPath
        End Get
        Set(ByVal value As String)
            myRwyAsphaltPath = value
        End Set
    End Property
    Public Shared Property mRwyAsphaltFeaturesPath() As String
        Get
            Return myRwyAsphaltFeaturesPath
        End Get
        Set(ByVal value As String)
            myRwyAsphaltFeaturesPath = value
        End Set
    End Property
    Public Shared Property mRwyAsphaltHwPath() As String
        Get
            Return myRwyAsphaltHwPath
        End Get
        Set(ByVal value As String)
            myRwyAsphaltHwPath = value
        End Set
    End Property
    Public Shared Property mRwyBumpPath() As String
        Get
            Return myRwyBumpPath
        End Get
        Set(ByVal value As String)
            myRwyBumpPath = value
        End Set
    End Property
    Public Shared Property mRwyMarksPath() As String
        Get
            Return myRwyMarksPath
        End Get
        Set(ByVal value As String)
            myRwyMarksPath = value
        End Set
    End Property
    Public Shared Property mTwyAsphaltPath() As String
        Get
            Return myTwyAsphaltPath
        End Get
        Set(ByVal value As String)
            myTwyAsphaltPath = value
        End Set
    End Property
    Public Shared Property mRwyConcretePath() As String
        Get
            Return myRwyConcretePath
        End Get
        Set(ByVal value As String)
            myRwyConcretePath = value
        End Set
    End Property
    Public Shared Property mRwyConcreteFeaturesPath() As String
        Get
            Return myRwyConcreteFeaturesPath
        End Get
        Set(ByVal value As String)
            myRwyConcreteFeaturesPath = value
        End Set
    End Property
    Public Shared Property mRwyConcreteHwPath() As String
        Get
            Return myRwyConcreteHwPath
        End Get
        Set(ByVal value As String)
            myRwyConcreteHwPath = value
        End Set
    End Property
    Public Shared Property mTwyConcretePath() As String
        Get
            Return myTwyConcretePath
        End Get
        Set(ByVal value As String)
            myTwyConcretePath = value
        End Set
    End Property
    Public Shared Property mTwyMarksPath() As String
        Get
            Return myTwyMarksPath
        End Get
        Set(ByVal value As String)
            myTwyMarksPath = value
        End Set
    End Property

    'Lights and precipitation
    Public Shared Property mHalo() As String
        Get
            ' The six light and precipitation values and their six Path values read fields that
            ' are declared further down, in the combined declaration after mThunderstormPath.
            Return myHalo
        End Get
        Set(ByVal value As String)
            ' Like every setter in this class, this assignment only overwrites the shared field,
            ' so the last writer anywhere in the application wins.
            myHalo = value
        End Set
    End Property
    Public Shared Property mStrobe() As String
        Get
            Return myStrobe
        End Get
        Set(ByVal value As String)
            myStrobe = value
        End Set
    End Property
    Public Shared Property mSpot() As String
        Get
            Return mySpot
        End Get
        Set(ByVal value As String)
            mySpot = value
        End Set
    End Property
    Public Shared Property mCockpitPrecip() As String
        Get
            Return myCockpitPrecip
        End Get
        Set(ByVal value As String)
            myCockpitPrecip = value
        End Set
    End Property
    Public Shared Property mExternalPrecip() As String
        Get
            Return myExternalPrecip
        End Get
        Set(ByVal value As String)
            myExternalPrecip = value
        End Set
    End Property
    Public Shared Property mThunderstorm() As String
        Get
            Return myThunderstorm
        End Get
        Set(ByVal value As String)
            myThunderstorm = value
        End Set
    End Property

    ''' <summary>
    ''' The Path counterpart for the halo value. Like the other Path properties, it stores whatever
    ''' string it is given without checking it against mHalo.
    ''' </summary>
    Public Shared Property mHaloPath() As String
        Get
            Return myHaloPath
        End Get
        Set(ByVal value As String)
            myHaloPath = value
        End Set
    End Property
    Public Shared Property mStrobePath() As String
        Get
            Return myStrobePath
        End Get
        Set(ByVal value As String)
            myStrobePath = value
        End Set
    End Property
    Public Shared Property mSpotPath() As String
        Get
            Return mySpotPath
        End Get
        Set(ByVal value As String)
            mySpotPath = value
        End Set
    End Property
    Public Shared Property mCockpitPrecipPath() As String
        Get
            Return myCockpitPrecipPath
        End Get
        Set(ByVal value As String)
            myCockpitPrecipPath = value
        End Set
    End Property
    Public Shared Property mExternalPrecipPath() As String
        Get
            Return myExternalPrecipPath
        End Get
        Set(ByVal value As String)
            myExternalPrecipPath = value
        End Set
    End Property
    Public Shared Property mThunderstormPath() As String
        Get
            Return myThunderstormPath
        End Get
        Set(ByVal value As String)
            myThunderstormPath = value
        End Set
    End Property
    ''' <summary>
    ''' A single declaration holds the backing fields for both the lights and precipitation group
    ''' above and the cloud group below. When a cloud property is added or removed, this list must
    ''' be edited as well.
    ''' </summary>
    Private Shared myHalo, myStrobe, mySpot, myCockpitPrecip, myExternalPrecip, _
        myThunderstorm, myHaloPath, myStrobePath, mySpotPath, myCockpitPrecipPath, _
        myExternalPrecipPath, myThunderstormPath, myCirrus, myStratus, myWispy, myCumulus, _
        myCirrusPath, myStratusPath, myWispyPath, myCumulusPath As String

    'Textures --- Clouds
    Public Shared Property mCirrus() As String
        Get
            ' The four cloud values (cirrus, stratus, wispy, cumulus) each have one field and one
            ' Path field, all declared in the combined declaration above.
            Return myCirrus
        End Get
        Set(ByVal value As String)
            myCirrus = value
        End Set
    End Property
    Public Shared Property mStratus() As String
        Get
            Return myStratus
        End Get
        Set(ByVal value As String)
            myStratus = value
        End Set
    End Property
    Public Shared Property mWispy() As String
        Get
            Return myWispy
        End Get
        Set(ByVal value As String)
            myWispy = value
        End Set
    End Property
    Public Shared Property mCumulus() As String
        Get
            Return myCumulus
        End Get
        Set(ByVal value As String)
            myCumulus = value
        End Set
    End Property
    ''' <summary>
    ''' The cloud Path properties mirror the four cloud values one for one. Nothing here requires a
    ''' Path to be set when its value is set, or the reverse.
    ''' </summary>
    Public Shared Property mCirrusPath() As String
        Get
            Return myCirrusPath
        End Get
        Set(ByVal value As String)
            myCirrusPath = value
        End Set
    End Property
    Public Shared Property mStratusPath() As String
        Get
            Return myStratusPath
        End Get
        Set(ByVal value As String)
            myStratusPath = value
        End Set
    End Property
    Public Shared Property mWispyPath() As String
        Get
            Return myWispyPath
        End Get
        Set(ByVal value As String)
            myWispyPath = value
        End Set
    End Property
    Public Shared Property mCumulusPath() As String
        Get
            Return myCumulusPath
        End Get
        Set(ByVal value As String)
            myCumulusPath = value
        End Set
    End Property

    'Roads
    Public Shared Property mRoads() As String
        Get
            ' Roads, highway roads and rail use the same value and Path pairing. Their six backing
            ' fields are declared together just after mRailPath.
            Return myRoads
        End Get
        Set(ByVal value As String)
            myRoads = value
        End Set
    End Property
    Public Shared Property mRoadsHw() As String
        Get
            Return myRoadsHw
        End Get
        Set(ByVal value As String)
            ' The highway road value has its own field, separate from mRoads, so the two can hold
            ' different strings.
            myRoadsHw = value
        End Set
    End Property
    Public Shared Property mRail() As String
        Get
            Return myRail
        End Get
        Set(ByVal value As String)
            myRail = value
        End Set
    End Property
    Public Shared Property mRoadsPath() As String
        Get
            Return myRoadsPath
        End Get
        Set(ByVal value As String)
            myRoadsPath = value
        End Set
    End Property
    Public Shared Property mRoadsHwPath() As String
        Get
            Return myRoadsHwPath
        End Get
        Set(ByVal value As String)
            myRoadsHwPath = value
        End Set
    End Property
    Public Shared Property mRailPath() As String
        Get
            Return myRailPath
        End Get
        Set(ByVal value As String)
            myRailPath = value
        End Set
    End Property
    ''' <summary>
    ''' These six fields back only the roads and rail properties above. Like the others, they start
    ''' as Nothing.
    ''' </summary>
    Private Shared myRoads, myRoadsHw, myRail, myRoadsPath, myRoadsHwPath, myRailPath As String

    'Celestial
    Public Shared Property mSun() As String
        Get
            ' The sun and moon properties keep their fields in the declaration after the sky
            ' properties. mLightning, mFlare and the four sky properties, although placed in this
            ' Celestial region, use the fields listed under the SkyDome&Lightning comment.
            Return mySun
        End Get
        Set(ByVal value As String)
            mySun = value
        End Set
    End Property
    Public Shared Property mMoon() As String
        Get
            Return myMoon
        End Get
        Set(ByVal value As String)
            myMoon = value
        End Set
    End Property
    Public Shared Property mSunPath() As String
        Get
            Return mySunPath
        End Get
        Set(ByVal value As String)
            mySunPath = value
        End Set
    End Property
    Public Shared Property mMoonPath() As String
        Get
            Return myMoonPath
        End Get
        Set(ByVal value As String)
            myMoonPath = value
        End Set
    End Property
    ''' <summary>
    ''' The lightning and flare values are backed by fields declared in the SkyDome&amp;Lightning
    ''' block, not by the sun and moon declaration.
    ''' </summary>
    Public Shared Property mLightning() As String
        Get
            Return myLightning
        End Get
        Set(ByVal value As String)
            myLightning = value
        End Set
    End Property
    Public Shared Property mFlare() As String
        Get
            Return myFlare
        End Get
        Set(ByVal value As String)
            myFlare = value
        End Set
    End Property
    Public Shared Property mLightningPath() As String
        Get
            Return myLightningPath
        End Get
        Set(ByVal value As String)
            myLightningPath = value
        End Set
    End Property
    Public Shared Property mFlarePath() As String
        Get
            Return myFlarePath
        End Get
        Set(ByVal value As String)
            myFlarePath = value
        End Set
    End Property
    ''' <summary>
    ''' The sky has one value per period (dawn, day, dusk, night), each in its own field, so a
    ''' caller can change one period without affecting the others.
    ''' </summary>
    Public Shared Property mSkyDawn() As String
        Get
            Return mySkyDawn
        End Get
        Set(ByVal value As String)
            mySkyDawn = value
        End Set
    End Property
    Public Shared Property mSkyDay() As String
        Get
            Return mySkyDay
        End Get
        Set(ByVal value As String)
            mySkyDay = value
        End Set
    End Property
    Public Shared Property mSkyDusk() As String
        Get
            Return mySkyDusk
        End Get
        Set(ByVal value As String)
            mySkyDusk = value
        End Set
    End Property
    Public Shared Property mSkyNight() As String
        Get
            Return mySkyNight
        End Get
        Set(ByVal value As String)
            mySkyNight = value
        End Set
    End Property
    ''' <summary>
    ''' The four sky Path properties pair one to one with the four sky values above, in the same
    ''' dawn, day, dusk and night order.
    ''' </summary>
    Public Shared Property mSkyDawnPath() As String
        Get
            Return mySkyDawnPath
        End Get
        Set(ByVal value As String)
            mySkyDawnPath = value
        End Set
    End Property
    Public Shared Property mSkyDayPath() As String
        Get
            Return mySkyDayPath
        End Get
        Set(ByVal value As String)
            mySkyDayPath = value
        End Set
    End Property
    Public Shared Property mSkyDuskPath() As String
        Get
            Return mySkyDuskPath
        End Get
        Set(ByVal value As String)
            mySkyDuskPath = value
        End Set
    End Property
    Public Shared Property mSkyNightPath() As String
        Get
            Return mySkyNightPath
        End Get
        Set(ByVal value As String)
            mySkyNightPath = value
        End Set
    End Property
    ''' <summary>
    ''' This declaration covers only sun and moon. Moving a celestial property to another field list
    ''' needs no change to its property code, because VB does not care where in the class a field is
    ''' declared.
    ''' </summary>
    Private Shared mySun, myMoon, mySunPath, myMoonPath As String

    'SkyDome&Lightning
    Private Shared myLightning, myFlare, myLightningPath As String
    ''' <summary>
    ''' From here on, each backing field gets its own declaration line. These are the remaining
    ''' SkyDome and lightning fields, equivalent to the combined lists used elsewhere.
    ''' </summary>
    Private Shared myFlarePath As String
    Private Shared mySkyDawn As String
    Private Shared mySkyDay As String
    Private Shared mySkyDusk As String
    Private Shared mySkyNight As String
    Private Shared mySkyDawnPath As String
    Private Shared mySkyDayPath As String
    Private Shared mySkyDuskPath As String
    Private Shared mySkyNightPath As String


    'Water Waves--Water Color
    Public Shared Property mWaterWave() As String
        Get
            ' The water values hold one wave entry and four colour entries (inland blue, inland
            ' brown, ocean, tropical), each with its own field.
            Return myWaterWave
        End Get
        Set(ByVal value As String)
            myWaterWave = value
        End Set
    End Property
    Public Shared Property mWaterColorInlandBlue() As String
        Get
            Return myWaterColorInlandBlue
        End Get
        Set(ByVal value As String)
            myWaterColorInlandBlue = value
        End Set
    End Property
    Public Shared Property mWaterColorInlandBrown() As String
        Get
            Return myWaterColorInlandBrown
        End Get
        Set(ByVal value As String)
            myWaterColorInlandBrown = value
        End Set
    End Property
    Public Shared Property mWaterColorOcean() As String
        Get
            Return myWaterColorOcean
        End Get
        Set(ByVal value As String)
            myWaterColorOcean = value
        End Set
    End Property
    Public Shared Property mWaterColorTropical() As String
        Get
            Return myWaterColorTropical
        End Get
        Set(ByVal value As String)
            myWaterColorTropical = value
        End Set
    End Property
    ''' <summary>
    ''' The water Path properties pair with the five water values above. As elsewhere, each stores
    ''' its string independently of its value counterpart.
    ''' </summary>
    Public Shared Property mWaterWavePath() As String
        Get
            Return myWaterWavePath
        End Get
        Set(ByVal value As String)
            myWaterWavePath = value
        End Set
    End Property
    Public Shared Property mWaterColorInlandBluePath() As String
        Get
            Return myWaterColorInlandBluePath
        End Get
        Set(ByVal value As String)
            myWaterColorInlandBluePath = value
        End Set
    End Property
    Public Shared Property mWaterColorInlandBrownPath() As String
        Get
            Return myWaterColorInlandBrownPath
        End Get
        Set(ByVal value As String)
            myWaterColorInlandBrownPath = value
        End Set
    End Property
    Public Shared Property mWaterColorOceanPath() As String
        Get
            Return myWaterColorOceanPath
        End Get
        Set(ByVal value As String)
            myWaterColorOceanPath = value
        End Set
    End Property
    Public Shared Property mWaterColorTropicalPath() As String
        Get
            Return myWaterColorTropicalPath
        End Get
        Set(ByVal value As String)
            myWaterColorTropicalPath = value
        End Set
    End Property

    ''' <summary>
    ''' These ten fields back the five water values and their five Paths. They are Shared like every
    ''' other field here, so all code in the application sees the same water settings.
    ''' </summary>
    Private Shared myWaterWave, myWaterColorInlandBlue, myWaterColorInlandBrown, _
        myWaterColorOcean, myWaterColorTropical, myWaterWavePath, myWaterColorInlandBluePath, _
        myWaterColorInlandBrownPath, myWaterColorOceanPath, myWaterColorTropicalPath As String

    ''' <summary>
    ''' The explicit False matches the Boolean default, so the set starts out as unmodified.
    ''' </summary>
    Private Shared mIsDirty As Boolean = False
    ''' <summary>
    ''' IsDirty changes only through this setter. None of the string setters in this class raise it,
    ''' so code that edits a setting and wants the change tracked must set IsDirty to True itself,
    ''' and must reset it after saving or loading.
    ''' </summary>
    Public Shared Property IsDirty() As Boolean
        Get
            ' This returns whatever was last assigned, even if the strings have since been set
            ' back to earlier values, because the flag is not computed from the settings.
            Return mIsDirty
        End Get
        Set(ByVal value As Boolean)
            ' Assigning False here does not restore or compare any string values. It only clears
            ' the shared flag that every caller reads.
            mIsDirty = value
        End Set
    End Property
#End Region

End Class

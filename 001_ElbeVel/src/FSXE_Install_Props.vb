''' <summary>
''' Keeps one on/off choice for each install component as a Shared Boolean field, with a matching
''' Shared property that reads or writes it. Every field starts True, so a component stays selected
''' unless some caller sets its property to False before the flags are read. The state is Shared, so
''' every part of the process sees the same values, and there is no instance to create. Nothing here
''' resets the flags, so a value lasts until it is set again or the process ends. Setters accept any
''' Boolean without checks, and no flag is tied to another.
''' </summary>
<System.Reflection.Obfuscation(Feature:="renaming", ApplyToMembers:=True)> _
Public Class FSXE_Install_Props
    ''' <summary>
    ''' Each field is the backing store for the property with the same suffix below. Its
    ''' initializer, True, is what a reader gets if no setter has run yet.
    ''' </summary>
    Private Shared bCirrus As Boolean = True
    Private Shared bClouds3D As Boolean = True
    ''' <summary>
    ''' The four sky flags are separate fields. For example, setting InstallSkyDay to False leaves
    ''' dawn, dusk and night still True.
    ''' </summary>
    Private Shared bSkyDawn As Boolean = True
    Private Shared bSkyDay As Boolean = True
    Private Shared bSkyDusk As Boolean = True
    Private Shared bSkyNight As Boolean = True
    ''' <summary>
    ''' bWaterWaves is not linked to the colour flags. Turning waves off changes none of the four
    ''' water colours.
    ''' </summary>
    Private Shared bWaterWaves As Boolean = True
    ''' <summary>
    ''' Nothing forces a single water colour. All four may be True at once, which is the default, or
    ''' all four may be False.
    ''' </summary>
    Private Shared bWaterColorInlandBlue As Boolean = True
    Private Shared bWaterColorInlandBrown As Boolean = True
    Private Shared bWaterColorOcean As Boolean = True
    Private Shared bWaterColorTropical As Boolean = True
    Private Shared bSun As Boolean = True
    Private Shared bMoon As Boolean = True
    Private Shared bLightning As Boolean = True
    Private Shared bFlare As Boolean = True
    Private Shared bRoads As Boolean = True
    ''' <summary>
    ''' bRoadsHw is its own flag and is not derived from bRoads. Clearing InstallRoads alone leaves
    ''' InstallRoadsHw True.
    ''' </summary>
    Private Shared bRoadsHw As Boolean = True
    Private Shared bRail As Boolean = True
    ''' <summary>
    ''' Asphalt and concrete Rwy each have three flags: a base flag, a Features flag and an Hw flag.
    ''' None of them depends on another, so Features or Hw can stay True while the base flag is
    ''' False.
    ''' </summary>
    Private Shared bAsphaltRwy As Boolean = True
    Private Shared bAsphaltRwyFeatures As Boolean = True
    Private Shared bAsphaltRwyHw As Boolean = True
    Private Shared bConcreteRwy As Boolean = True
    Private Shared bConcreteRwyFeatures As Boolean = True
    Private Shared bConcreteRwyHw As Boolean = True
    ''' <summary>
    ''' bRwyMarkings and bRwyBump are not split by surface. One value covers both the asphalt and
    ''' concrete groups.
    ''' </summary>
    Private Shared bRwyMarkings As Boolean = True
    Private Shared bRwyBump As Boolean = True
    ''' <summary>
    ''' The taxiway surfaces follow the same pattern as Rwy but have no Features or Hw flags.
    ''' bTwyMarkings is shared by both surfaces.
    ''' </summary>
    Private Shared bAsphaltTwy As Boolean = True
    Private Shared bConcreteTwy As Boolean = True
    Private Shared bTwyMarkings As Boolean = True
    Private Shared bAirportSigns As Boolean = True
    Private Shared bParking As Boolean = True
    ''' <summary>
    ''' bHalo, bStrobe and bSpot are three separate flags with no grouping flag above them.
    ''' </summary>
    Private Shared bHalo As Boolean = True
    Private Shared bStrobe As Boolean = True
    Private Shared bSpot As Boolean = True
    ''' <summary>
    ''' The precipitation flags and bThunderstorm are independent. Disabling bThunderstorm does not
    ''' clear bLightning.
    ''' </summary>
    Private Shared bCockpitPrecip As Boolean = True
    Private Shared bExternalPrecip As Boolean = True
    Private Shared bThunderstorm As Boolean = True

    ''' <summary>
    ''' Every property follows this same pattern: the getter returns its field, and the setter
    ''' overwrites it. Nothing is raised on change, so code that showed an earlier value must read
    ''' the property again to see an update.
    ''' </summary>
    Public Shared Property InstallCirrus As Boolean
        Get
            Return bCirrus
        End Get
        Set(value As Boolean)
            ' This write replaces the value for the whole process. There is no lock, event or
            ' undo, so any later get returns this value until another set runs.
            bCirrus = value
        End Set
    End Property

    Public Shared Property InstallClouds3D As Boolean
        Get
            Return bClouds3D
        End Get
        Set(value As Boolean)
            bClouds3D = value
        End Set
    End Property

    Public Shared Property InstallSkyDawn As Boolean
        Get
            Return bSkyDawn
        End Get
        Set(value As Boolean)
            bSkyDawn = value
        End Set
    End Property

    Public Shared Property InstallSkyDay As Boolean
        Get
            Return bSkyDay
        End Get
        Set(value As Boolean)
            bSkyDay = value
        End Set
    End Property

    Public Shared Property InstallSkyDusk As Boolean
        Get
            Return bSkyDusk
        End Get
        Set(value As Boolean)
            bSkyDusk = value
        End Set
    End Property

    Public Shared Property InstallSkyNight As Boolean
        Get
            Return bSkyNight
        End Get
        Set(value As Boolean)
            bSkyNight = value
        End Set
    End Property

    Public Shared Property InstallWaterWaves As Boolean
        Get
            Return bWaterWaves
        End Get
        Set(value As Boolean)
            bWaterWaves = value
        End Set
    End Property

    Public Shared Property InstallWaterColorInlandBlue As Boolean
        Get
            Return bWaterColorInlandBlue
        End Get
        Set(value As Boolean)
            bWaterColorInlandBlue = value
        End Set
    End Property

    Public Shared Property InstallWaterColorInlandBrown As Boolean
        Get
            Return bWaterColorInlandBrown
        End Get
        Set(value As Boolean)
            bWaterColorInlandBrown = value
        End Set
    End Property

    Public Shared Property InstallWaterColorOcean As Boolean
        Get
            Return bWaterColorOcean
        End Get
        Set(value As Boolean)
            bWaterColorOcean = value
        End Set
    End Property

    Public Shared Property InstallWaterColorTropical As Boolean
        Get
            Return bWaterColorTropical
        End Get
        Set(value As Boolean)
            bWaterColorTropical = value
        End Set
    End Property

    Public Shared Property InstallSun As Boolean
        Get
            Return bSun
        End Get
        Set(value As Boolean)
            bSun = value
        End Set
    End Property

    Public Shared Property InstallMoon As Boolean
        Get
            Return bMoon
        End Get
        Set(value As Boolean)
            bMoon = value
        End Set
    End Property

    Public Shared Property InstallLightning As Boolean
        Get
            Return bLightning
        End Get
        Set(value As Boolean)
            bLightning = value
        End Set
    End Property

    Public Shared Property InstallFlare As Boolean
        Get
            Return bFlare
        End Get
        Set(value As Boolean)
            bFlare = value
        End Set
    End Property

    Public Shared Property InstallRoads As Boolean
        Get
            Return bRoads
        End Get
        Set(value As Boolean)
            bRoads = value
        End Set
    End Property

    Public Shared Property InstallRoadsHw As Boolean
        Get
            Return bRoadsHw
        End Get
        Set(value As Boolean)
            bRoadsHw = value
        End Set
    End Property

    Public Shared Property InstallRail As Boolean
        Get
            Return bRail
        End Get
        Set(value As Boolean)
            bRail = value
        End Set
    End Property

    ''' <summary>
    ''' Properties are declared in a different order from their fields. Each one is paired with its
    ''' field only by name, so the order in which they appear has no effect.
    ''' </summary>
    Public Shared Property InstallAsphaltRwyFeatures As Boolean
        Get
            Return bAsphaltRwyFeatures
        End Get
        Set(value As Boolean)
            bAsphaltRwyFeatures = value
        End Set
    End Property

    Public Shared Property InstallConcreteRwyFeatures As Boolean
        Get
            Return bConcreteRwyFeatures
        End Get
        Set(value As Boolean)
            bConcreteRwyFeatures = value
        End Set
    End Property

    ''' <summary>
    ''' Like the Features property above, this setter touches only its own field. The Hw and
    ''' Features flags for asphalt keep their current values.
    ''' </summary>
    Public Shared Property InstallAsphaltRwy As Boolean
        Get
            Return bAsphaltRwy
        End Get
        Set(value As Boolean)
            bAsphaltRwy = value
        End Set
    End Property

    Public Shared Property InstallAsphaltRwyHw As Boolean
        Get
            Return bAsphaltRwyHw
        End Get
        Set(value As Boolean)
            bAsphaltRwyHw = value
        End Set
    End Property

    Public Shared Property InstallConcreteRwy As Boolean
        Get
            Return bConcreteRwy
        End Get
        Set(value As Boolean)
            bConcreteRwy = value
        End Set
    End Property

    Public Shared Property InstallConcreteRwyHw As Boolean
        Get
            Return bConcreteRwyHw
        End Get
        Set(value As Boolean)
            bConcreteRwyHw = value
        End Set
    End Property

    ''' <summary>
    ''' A single markings value covers both Rwy surfaces. Setting it False removes markings no
    ''' matter which surface flags are still True.
    ''' </summary>
    Public Shared Property InstallRwyMarkings As Boolean
        Get
            Return bRwyMarkings
        End Get
        Set(value As Boolean)
            bRwyMarkings = value
        End Set
    End Property

    Public Shared Property InstallRwyBump As Boolean
        Get
            Return bRwyBump
        End Get
        Set(value As Boolean)
            bRwyBump = value
        End Set
    End Property

    Public Shared Property InstallAsphaltTwy As Boolean
        Get
            Return bAsphaltTwy
        End Get
        Set(value As Boolean)
            bAsphaltTwy = value
        End Set
    End Property

    Public Shared Property InstallConcreteTwy As Boolean
        Get
            Return bConcreteTwy
        End Get
        Set(value As Boolean)
            bConcreteTwy = value
        End Set
    End Property

    Public Shared Property InstallTwyMarkings As Boolean
        Get
            Return bTwyMarkings
        End Get
        Set(value As Boolean)
            bTwyMarkings = value
        End Set
    End Property

    Public Shared Property InstallAirportSigns As Boolean
        Get
            Return bAirportSigns
        End Get
        Set(value As Boolean)
            bAirportSigns = value
        End Set
    End Property

    ''' <summary>
    ''' bParking sits with the airport group, but its value is independent of the Rwy and taxiway
    ''' flags.
    ''' </summary>
    Public Shared Property InstallParking As Boolean
        Get
            Return bParking
        End Get
        Set(value As Boolean)
            bParking = value
        End Set
    End Property

    Public Shared Property InstallHalo As Boolean
        Get
            Return bHalo
        End Get
        Set(value As Boolean)
            bHalo = value
        End Set
    End Property

    Public Shared Property InstallStrobe As Boolean
        Get
            Return bStrobe
        End Get
        Set(value As Boolean)
            bStrobe = value
        End Set
    End Property

    Public Shared Property InstallSpot As Boolean
        Get
            Return bSpot
        End Get
        Set(value As Boolean)
            bSpot = value
        End Set
    End Property

    ''' <summary>
    ''' The cockpit and external precipitation values are stored separately. A caller can enable one
    ''' without the other.
    ''' </summary>
    Public Shared Property InstallCockpitPrecip As Boolean
        Get
            Return bCockpitPrecip
        End Get
        Set(value As Boolean)
            bCockpitPrecip = value
        End Set
    End Property

    Public Shared Property InstallExternalPrecip As Boolean
        Get
            Return bExternalPrecip
        End Get
        Set(value As Boolean)
            bExternalPrecip = value
        End Set
    End Property

    ''' <summary>
    ''' Like every other flag here, thunderstorm defaults to True and changes only through this
    ''' setter.
    ''' </summary>
    Public Shared Property InstallThunderstorm As Boolean
        Get
            Return bThunderstorm
        End Get
        Set(value As Boolean)
            bThunderstorm = value
        End Set
    End Property
End Class

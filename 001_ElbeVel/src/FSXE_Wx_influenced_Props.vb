''' <summary>
''' Holds program-wide settings that any code can read or write: three texture strings and two
''' parallel sets of six weather averages. Each one is exposed through a Shared property that stores
''' and returns its backing field unchanged, with no conversion or derived value. Because everything
''' is Shared, there is one copy per application domain. A write from any caller is what every later
''' reader sees, and the last write wins. No method here computes anything, so the values depend
''' entirely on the order in which callers set and read them.
''' </summary>
<System.Reflection.Obfuscation(Feature:="renaming", ApplyToMembers:=True)> _
Public Class FSXE_Wx_influenced_Props

#Region "Private Shared Variables"

    ''' <summary>
    ''' The texture strings stay Nothing, not empty, until a setter runs.
    ''' </summary>
    Private Shared mTextureCategory As String
    Private Shared mTextureType As String
    Private Shared mTextureVariant As String

    ''' <summary>
    ''' Weather averages start at 0 until set. The properties store any Integer as given, with no
    ''' range check, so negative or out-of-scale values pass through unchanged.
    ''' </summary>
    Private Shared avgClouds As Integer
    Private Shared avgVis As Integer
    Private Shared avgSuWind As Integer
    Private Shared avgAloftWind As Integer
    Private Shared avgRainIntensity As Integer
    Private Shared avgSnowIntensity As Integer

    ''' <summary>
    ''' This is a second, independent set of averages. Setting CloudCover never changes
    ''' ASXCloudCover, and the reverse is also true.
    ''' </summary>
    Private Shared asxAvgClouds As Integer
    Private Shared asxAvgVis As Integer
    Private Shared asxAvgSuWind As Integer
    Private Shared asxAvgAloftWind As Integer
    Private Shared asxAvgRainIntensity As Integer
    Private Shared asxAvgSnowIntensity As Integer

#End Region

#Region "Public Shared Variables"

    ''' <summary>
    ''' The three texture properties are set one at a time and nothing links them. If a caller
    ''' updates only TextureCategory, readers get the new category paired with whatever type and
    ''' variant were written earlier.
    ''' </summary>
    Public Shared Property TextureCategory As String
        Get
            Return mTextureCategory
        End Get
        Set(value As String)
            mTextureCategory = value
        End Set
    End Property

    Public Shared Property TextureType As String
        Get
            Return mTextureType
        End Get
        Set(value As String)
            mTextureType = value
        End Set
    End Property

    Public Shared Property TextureVariant As String
        Get
            Return mTextureVariant
        End Get
        Set(value As String)
            mTextureVariant = value
        End Set
    End Property

    ''' <summary>
    ''' Setting one average leaves the other five untouched. For example, after CloudCover = 5 and
    ''' Visibility = 10, SurfaceWind still returns its last written value, or 0 if it was never set.
    ''' </summary>
    Public Shared Property CloudCover As Integer
        Get
            Return avgClouds
        End Get
        Set(value As Integer)
            avgClouds = value
        End Set
    End Property

    Public Shared Property Visibility As Integer
        Get
            Return avgVis
        End Get
        Set(value As Integer)
            avgVis = value
        End Set
    End Property

    Public Shared Property SurfaceWind As Integer
        Get
            Return avgSuWind
        End Get
        Set(value As Integer)
            avgSuWind = value
        End Set
    End Property

    ''' <summary>
    ''' SurfaceWind and AloftWind are separate fields with no relation enforced, so aloft may be set
    ''' lower than surface and both are returned as given.
    ''' </summary>
    Public Shared Property AloftWind As Integer
        Get
            Return avgAloftWind
        End Get
        Set(value As Integer)
            avgAloftWind = value
        End Set
    End Property

    Public Shared Property RainIntensity As Integer
        Get
            Return avgRainIntensity
        End Get
        Set(value As Integer)
            avgRainIntensity = value
        End Set
    End Property

    ''' <summary>
    ''' RainIntensity and SnowIntensity do not exclude each other; both can hold nonzero values at
    ''' the same time.
    ''' </summary>
    Public Shared Property SnowIntensity As Integer
        Get
            Return avgSnowIntensity
        End Get
        Set(value As Integer)
            avgSnowIntensity = value
        End Set
    End Property

    ''' <summary>
    ''' These mirror the properties above but are backed by the asx fields. Callers must choose
    ''' which set to read.
    ''' </summary>
    Public Shared Property ASXCloudCover As Integer
        Get
            Return asxAvgClouds
        End Get
        Set(value As Integer)
            asxAvgClouds = value
        End Set
    End Property

    Public Shared Property ASXVisibility As Integer
        Get
            Return asxAvgVis
        End Get
        Set(value As Integer)
            asxAvgVis = value
        End Set
    End Property

    Public Shared Property ASXSurfaceWind As Integer
        Get
            Return asxAvgSuWind
        End Get
        Set(value As Integer)
            asxAvgSuWind = value
        End Set
    End Property

    ''' <summary>
    ''' As in the first set, the two ASX wind values are stored separately and neither limits the
    ''' other.
    ''' </summary>
    Public Shared Property ASXAloftWind As Integer
        Get
            Return asxAvgAloftWind
        End Get
        Set(value As Integer)
            asxAvgAloftWind = value
        End Set
    End Property

    Public Shared Property ASXRainIntensity As Integer
        Get
            Return asxAvgRainIntensity
        End Get
        Set(value As Integer)
            asxAvgRainIntensity = value
        End Set
    End Property

    ''' <summary>
    ''' ASXSnowIntensity is the last field of the second set. Like ASXRainIntensity, it keeps any
    ''' Integer written and is not cleared when the other ASX values change.
    ''' </summary>
    Public Shared Property ASXSnowIntensity As Integer
        Get
            Return asxAvgSnowIntensity
        End Get
        Set(value As Integer)
            asxAvgSnowIntensity = value
        End Set
    End Property

#End Region

#Region "Public Shared Methods"

#End Region

#Region "Private Shared Methods"

#End Region

End Class

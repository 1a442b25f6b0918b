''' <summary>
''' Codes held in the Byte fields of Weather.CloudType, LayerType and WeatherType. Weather inherits
''' this class, so callers reach the same enums as Weather.CloudTypes, Weather.PrecipTypeConst, ...
''' The values are the ones the program writes and reads: cloud type 1 cirrus, 8 stratus, 9 cumulus,
''' 10 cumulonimbus; turbulence and icing 0 (none) to 4; shear 0 to 3; precipitation type 0 none,
''' 1 rain, 2 snow (frozen/mixed); precipitation rate 0 to 5.
''' </summary>
Public Class WeatherConstants

    Public Enum CloudTypes As Byte
        ctCirrus = 1
        ctStratus = 8
        ctCumulus = 9
        ctCumulonimbus = 10
    End Enum

    ''' <summary>The encoders' names for the same cloud codes (ALTOCLOUD is the cumulus code).</summary>
    Public Enum CloudTypeConst As Byte
        NONE = 0
        CIRROCLOUD = CloudTypes.ctCirrus
        STRATOCLOUD = CloudTypes.ctStratus
        ALTOCLOUD = CloudTypes.ctCumulus
        CUMULONIMBUS = CloudTypes.ctCumulonimbus
    End Enum

    Public Enum TurbulenceConst As Byte
        NONE = 0
        LIGHT = 1
        MLIGHT = 2
        MODERATE = 3
        HEAVY = 4
    End Enum

    Public Enum IcingRateConst As Byte
        NONE = 0
        LIGHT = 1
        MLIGHT = 2
        MODERATE = 3
        HEAVY = 4
    End Enum

    Public Enum ShearConst As Byte
        NONE = 0
        LIGHT = 1
        MODERATE = 2
        HEAVY = 3
    End Enum

    ''' <summary>Rate 1 (very light) is encoded like no rain.</summary>
    Public Enum RainRateConst As Byte
        NONE = 0
        NONE_DUPLICATE = 1
        LIGHT = 2
        MLIGHT = 3
        MODERATE = 4
        HEAVY = 5
    End Enum

    Public Enum PrecipRates As Byte
        verylight = 1
        light = 2
        medium = 3
        heavy = 4
    End Enum

    Public Enum PrecipTypeConst As Byte
        NONE = 0
        RAIN = 1
        SNOW = 2
        OTHER = 3
        TSTORM = 4
    End Enum

    Public Enum PrecipTypes As Byte
        precip_rain = PrecipTypeConst.RAIN
        precip_snow = PrecipTypeConst.SNOW
    End Enum

    Public Enum WeatherPrecipType As Byte
        PRECIP_RA = PrecipTypeConst.RAIN
        PRECIP_SN = PrecipTypeConst.SNOW
    End Enum

End Class

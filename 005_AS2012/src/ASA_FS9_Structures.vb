''' <summary>
''' Value types that hold one station's weather report in layers: a header with position, elevation,
''' timestamp and identifiers, one pressure record, one visibility record, and arrays of
''' temperature, wind and cloud layers that carry altitude fields. Store_Type wraps that report with
''' station bookkeeping: ID, METAR time, distance, suppression and QNH flags, and the saved METAR
''' and wind text. The types only hold data; nothing here fills or reads them.
''' </summary>
Public Class ASA_FS9_Structures
    Public Structure New_Temp
        Public Alt As Integer
        Public Day As Integer
        Public DayNightVar As Integer
        Public DewPoint As Integer
    End Structure
    Public Structure New_Wind
        Public UpperAlt As Integer
        Public Speed As Integer
        Public Gust As Integer
        Public Direction As Integer
        Public Turbulence As Byte
        Public Shear As Byte
        Public Variance As Integer
        Public SpeedFract As Integer
        Public Spare As Integer
    End Structure
    Public Structure New_Cloud
        Public UpperAlt As Integer
        Public LowerAlt As Integer
        Public Deviation As Integer
        Public Coverage As Byte
        Public Type As Byte
        Public Turbulence As Byte
        Public Icing As Byte
        Public PrecipBase As Integer
        Public PrecipType As Byte
        Public PrecipRate As Byte
        Public TopShape As Byte
        Public Spare As Byte
    End Structure
    Public Structure New_Vis
        Public UpperAlt As Integer
        Public LowerAlt As Integer
        Public Range As Integer
        Public Spare As Integer
    End Structure
    Public Structure New_Pressure
        Public Pressure As Integer
        Public Drift As Integer
    End Structure
    Public Structure New_Weather_Type
        Public uCommand As Integer
        Public uFlags As Integer
        Public ulSignature As Long
        ''' <summary>
        ''' Array fields in a Structure start as Nothing, so chICAO, temp, Wind and Cloud must be
        ''' allocated with ReDim before any element is set or read.
        ''' </summary>
        Public chICAO() As Byte
        Public uDynamics As Integer
        Public uSpare As Integer
        Public dLatitude As Double
        Public dLongitude As Double
        Public nElevation As Long
        Public ulTimeStamp As Long
        Public Press As New_Pressure
        Public Vis As New_Vis
        Public nTempCtr As Long
        Public temp() As New_Temp
        Public nWindsCtr As Long
        Public Wind() As New_Wind
        Public nCloudsCtr As Long
        Public Cloud() As New_Cloud
    End Structure
    Public Structure Store_Type

        ''' <summary>
        ''' Assigning a Store_Type copies its nested structures by value, but the arrays inside
        ''' Wx_Data are shared by reference between the copies.
        ''' </summary>
        Public Wx_Data As New_Weather_Type
        Public ID As String
        Public METARDateTime As String
        Public SUPPRESSED As Boolean
        Public Dist As Integer
        Public QNH As Boolean
        Public SaveMETARSTR As String
        Public SaveWindSTR As String
    End Structure
End Class

' Declares constants and value types for the simulator-interface code: headers and a byte view
' laid out for unmanaged memory, plus records that group readings such as weather, lights, speeds,
' engines, position, controls, payload and radios. Only the first four structures carry
' StructLayout attributes that fix their packing. The others use the default layout, and those
' with String fields or arrays are not blittable. Everything is nested in FSUIPC_Structs, which
' the other files import so they can use the names unqualified, and no code here runs; it only
' holds data.
Imports System.Runtime.InteropServices

''' <summary>
''' Serves only as a container of constants and nested types, with no instance members.
''' </summary>
Public Class FSUIPC_Structs


    ''' <summary>
    ''' Plain codes 1 to 4, which fit in the low byte; the pending variants below add bit 256 on top
    ''' of them.
    ''' </summary>
    Public Const NW_SET As Integer = 1
    Public Const NW_SETEXACT As Integer = 2
    Public Const NW_CLEAR As Integer = 3
    Public Const NW_DYNAMICS As Integer = 4

    ''' <summary>
    ''' 256 is the single bit &amp;H100, so Or adds it without touching the low code. NW_SET_PENDING
    ''' is 257 and NW_SETEXACT_PENDING is 258, and And 255 on either gives back NW_SET or
    ''' NW_SETEXACT.
    ''' </summary>
    Public Const NW_SET_PENDING As Integer = (256 Or 1)
    Public Const NW_SETEXACT_PENDING As Integer = (256 Or 2)
    ''' <summary>
    ''' This is that bit on its own, so a value And NW_ACTIVATE is nonzero for 256, 257 and 258 and
    ''' zero for the plain codes 1 to 4.
    ''' </summary>
    Public Const NW_ACTIVATE As Integer = 256

    ''' <summary>
    ''' Three Int32 fields and then the IntPtr pDest. The size follows the process width: 16 bytes
    ''' in a 32-bit process, and 24 in a 64-bit one, where 4 bytes of padding come before the 8-byte
    ''' pointer.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Structure FS6IPC_READSTATEDATA_HDR
        Public dwId As Int32
        Public dwOffset As Int32
        Public nBytes As Int32
        Public pDest As IntPtr
    End Structure
    ''' <summary>
    ''' This is the read header without the pointer, so it is a fixed 12 bytes in either process
    ''' width.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Structure FS6IPC_WRITESTATEDATA_HDR
        Public dwId As Int32
        Public dwOffset As Int32
        Public nBytes As Int32
    End Structure
    ''' <summary>
    ''' Pack:=1 and three 4-byte Integers give a fixed 12-byte layout in the field order of the
    ''' Win32 SECURITY_ATTRIBUTES structure. CharSet has no effect because there are no string
    ''' fields.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi, Pack:=1)> Structure SEC_ATTRIBUTES
        Public nLength As Integer
        Public lpSecurityDescriptor As Integer
        Public bInheritHandle As Integer
    End Structure
    ''' <summary>
    ''' Pack:=1 with four Bytes makes this exactly 4 bytes with Byt0 at the lowest address. Laid
    ''' over &amp;H12345678 on a little-endian machine, it gives Byt0 = &amp;H78 and Byt3 =
    ''' &amp;H12.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> Structure DWORD
        Public Byt0 As Byte
        Public Byt1 As Byte
        Public Byt2 As Byte
        Public Byt3 As Byte
    End Structure

    Public Structure Struct0
        Public simversion As Short
        Public simini As Integer
        Public fsuipcversion As Integer
        Public fsuipcDllversion As Integer
    End Structure

    Public Structure StructWeather
        Dim METAR_Str As String
    End Structure

    ''' <summary>
    ''' Embeds a whole New_Weather_Type by value. Copying a Store_Type copies that record, but its
    ''' three arrays are references, so the copies share the same array contents.
    ''' </summary>
    Public Structure Store_Type
        Dim Wx_Data As New_Weather_Type
        Dim ID As String
        Dim METARDateTime As String
        Dim SUPPRESSED As Boolean
        Dim Dist As Short
        Dim QNH As Boolean
        Dim SaveMETARSTR As String
        Dim SaveWindSTR As String
        Dim RangeNM As Single
    End Structure
    ''' <summary>
    ''' chICAO has no VBFixedString attribute, so its length is not fixed, unlike the fixed-width
    ''' numeric fields around it.
    ''' </summary>
    Public Structure New_Weather_Type
        Dim uCommand As UShort
        Dim uFlags As UShort
        Dim ulSignature As UInteger
        Dim chICAO As String
        Dim uDynamics As UShort
        Dim uSpare As UShort
        Dim dLatitude As Double
        Dim dLongitude As Double
        Dim nElevation As Integer
        Dim ulTimeStamp As UInteger
        Dim Press As New_Pressure
        Dim Vis As New_Vis
        Dim nTempCtr As Integer
        ''' <summary>
        ''' VBFixedArray(2) sets an upper bound of 2, which means three elements, but the attribute
        ''' only guides VB file I/O such as FileGet and FilePut. The field stays Nothing until code
        ''' allocates it, for example with ReDim temp(2).
        ''' </summary>
        <VBFixedArray(2)> Dim temp() As New_Temp
        Dim nWindsCtr As Integer
        ''' <summary>
        ''' Same bound and same allocation rule as temp.
        ''' </summary>
        <VBFixedArray(2)> Dim Wind() As New_Wind
        Dim nCloudsCtr As Integer
        ''' <summary>
        ''' Same bound and allocation rule again; all three arrays must be allocated before any
        ''' element is assigned.
        ''' </summary>
        <VBFixedArray(2)> Dim Cloud() As New_Cloud
    End Structure
    ''' <summary>
    ''' Pressure is unsigned and Drift is signed, so only Drift can hold negative values.
    ''' </summary>
    Public Structure New_Pressure
        Dim Pressure As UShort
        Dim Drift As Short
    End Structure
    ''' <summary>
    ''' LowerAlt is signed while UpperAlt is unsigned. In New_Cloud both altitude bounds are
    ''' unsigned.
    ''' </summary>
    Public Structure New_Vis
        Dim UpperAlt As UShort
        Dim LowerAlt As Short

        Dim Range As UShort
        Dim Spare As UShort
    End Structure
    ''' <summary>
    ''' Alt is unsigned (0 to 65535), and the other three fields are signed 16-bit (-32768 to
    ''' 32767).
    ''' </summary>
    Public Structure New_Temp
        Dim Alt As UShort
        Dim Day As Short
        Dim DayNightVar As Short
        Dim DewPoint As Short
    End Structure
    ''' <summary>
    ''' Turbulence and Shear are single bytes (0 to 255) placed between 16-bit fields; every other
    ''' field is a UShort.
    ''' </summary>
    Public Structure New_Wind
        Dim UpperAlt As UShort
        Dim Speed As UShort
        Dim Gust As UShort
        Dim Direction As UShort
        Dim Turbulence As Byte
        Dim Shear As Byte
        Dim Variance As UShort
        Dim SpeedFract As UShort
        Dim Spare As UShort
    End Structure
    ''' <summary>
    ''' Has eight single-byte fields and four 16-bit ones, and PrecipBase is the only signed field.
    ''' </summary>
    Public Structure New_Cloud
        Dim UpperAlt As UShort
        Dim LowerAlt As UShort
        Dim Deviation As UShort
        Dim Coverage As Byte
        Dim Type As Byte
        Dim Turbulence As Byte
        Dim Icing As Byte
        Dim PrecipBase As Short
        Dim PrecipType As Byte
        Dim PrecipRate As Byte
        Dim TopShape As Byte
        Dim Spare As Byte
    End Structure
    ''' <summary>
    ''' Its String fields make it non-blittable. The sim date is held as four separate Int32 fields
    ''' rather than one DateTime.
    ''' </summary>
    Public Structure Struct1
        Dim title As String
        Dim gForce As Single
        Dim exitPctOpen As Int32
        Dim electronics As Boolean
        Dim avionics As Boolean
        Dim numStations As Int32
        Dim weight As Double
        Dim ATCID As String
        Dim simdatetime_day As Int32
        Dim simdatetime_month As Int32
        Dim simdatetime_year As Int32
        Dim simdatetime_time As Int32
        Dim simPaused As Boolean
    End Structure
    ''' <summary>
    ''' Ten Boolean flags sit beside the Int32 lightsStates, and nothing in the structure keeps the
    ''' two representations consistent.
    ''' </summary>
    Public Structure Struct2
        Dim strobeOn As Boolean
        Dim panelOn As Boolean
        Dim landingOn As Boolean
        Dim taxiOn As Boolean
        Dim beaconOn As Boolean
        Dim navOn As Boolean
        Dim logoOn As Boolean
        Dim wingOn As Boolean
        Dim recognitionOn As Boolean
        Dim cabinOn As Boolean
        Dim lightsStates As Int32
    End Structure
    Public Structure Struct3
        Dim groundSpeed As Single
        Dim airspeedTrue As Single
        Dim airspeedIndicated As Single
        Dim indicatedAltitude As Double
        Dim verticalSpeed As Single
        Dim stallWarning As Boolean
        Dim overspeedWarning As Boolean
        Dim simOnGround As Boolean
        Dim ParkingBrake As Boolean
    End Structure
    ''' <summary>
    ''' Has four fixed slots for each per-engine quantity, while numEngines is stored on its own and
    ''' is not tied to how many slots are in use.
    ''' </summary>
    Public Structure Struct4   ' engine data
        Dim numEngines As Int32
        Dim engineType As Int32
        Dim engine1Running As Boolean
        Dim engine2Running As Boolean
        Dim engine3Running As Boolean
        Dim engine4Running As Boolean
        Dim hydraulic1pressure As Int32
        Dim hydraulic2pressure As Int32
        Dim hydraulic3pressure As Int32
        Dim hydraulic4pressure As Int32
        Dim engineThrottleLeverPosn1 As Int32
        Dim engineThrottleLeverPosn2 As Int32
        Dim engineThrottleLeverPosn3 As Int32
        Dim engineThrottleLeverPosn4 As Int32
    End Structure
    ''' <summary>
    ''' altitude is a Double while altitudeAboveGround is an Integer, so the two carry different
    ''' precision.
    ''' </summary>
    Public Structure Struct5
        Dim latitude As Double
        Dim longitude As Double
        Dim altitude As Double
        Dim altitudeAboveGround As Integer
        Dim heading As Single
        Dim pitch As Single
        Dim bank As Single
        Dim windSpeed As Single
        Dim windDirection As Single
        Dim magVar As Single
        Dim timeOfDay As Int32
        Dim trueheading As Single
    End Structure
    ''' <summary>
    ''' brakePosition is the only Int64 in this file.
    ''' </summary>
    Public Structure Struct6
        Dim brakePosition As Int64
        Dim numFlapSettings As Int32
        Dim flapsPosn As Int32
        Dim aileronDeflection As Double
        Dim rudderDeflection As Double
        Dim elevatorDeflection As Double
        Dim gearPosn As Boolean
        Dim gearRetractable As Boolean
        Dim flapsAvailable As Boolean
    End Structure
    ''' <summary>
    ''' Has 61 Single fields, numbered 00 through 60, that are reached by name rather than by index,
    ''' so code cannot loop over them. FSUIPC_Write_Payload takes its station weights as a Double
    ''' array instead.
    ''' </summary>
    Public Structure Struct7   ' payload data
        Dim payloadStationweight00 As Single
        Dim payloadStationweight01 As Single
        Dim payloadStationweight02 As Single
        Dim payloadStationweight03 As Single
        Dim payloadStationweight04 As Single
        Dim payloadStationweight05 As Single
        Dim payloadStationweight06 As Single
        Dim payloadStationweight07 As Single
        Dim payloadStationweight08 As Single
        Dim payloadStationweight09 As Single
        Dim payloadStationweight10 As Single
        Dim payloadStationweight11 As Single
        Dim payloadStationweight12 As Single
        Dim payloadStationweight13 As Single
        Dim payloadStationweight14 As Single
        Dim payloadStationweight15 As Single
        Dim payloadStationweight16 As Single
        Dim payloadStationweight17 As Single
        Dim payloadStationweight18 As Single
        Dim payloadStationweight19 As Single
        Dim payloadStationweight20 As Single
        Dim payloadStationweight21 As Single
        Dim payloadStationweight22 As Single
        Dim payloadStationweight23 As Single
        Dim payloadStationweight24 As Single
        Dim payloadStationweight25 As Single
        Dim payloadStationweight26 As Single
        Dim payloadStationweight27 As Single
        Dim payloadStationweight28 As Single
        Dim payloadStationweight29 As Single
        Dim payloadStationweight30 As Single
        Dim payloadStationweight31 As Single
        Dim payloadStationweight32 As Single
        Dim payloadStationweight33 As Single
        Dim payloadStationweight34 As Single
        Dim payloadStationweight35 As Single
        Dim payloadStationweight36 As Single
        Dim payloadStationweight37 As Single
        Dim payloadStationweight38 As Single
        Dim payloadStationweight39 As Single
        Dim payloadStationweight40 As Single
        Dim payloadStationweight41 As Single
        Dim payloadStationweight42 As Single
        Dim payloadStationweight43 As Single
        Dim payloadStationweight44 As Single
        Dim payloadStationweight45 As Single
        Dim payloadStationweight46 As Single
        Dim payloadStationweight47 As Single
        Dim payloadStationweight48 As Single
        Dim payloadStationweight49 As Single
        Dim payloadStationweight50 As Single
        Dim payloadStationweight51 As Single
        Dim payloadStationweight52 As Single
        Dim payloadStationweight53 As Single
        Dim payloadStationweight54 As Single
        Dim payloadStationweight55 As Single
        Dim payloadStationweight56 As Single
        Dim payloadStationweight57 As Single
        Dim payloadStationweight58 As Single
        Dim payloadStationweight59 As Single
        Dim payloadStationweight60 As Single
    End Structure
    Public Structure Struct8
        Dim CofGPerc As Double
        Dim CofGPercLat As Double
    End Structure
    ''' <summary>
    ''' The frequencies are Doubles, the status fields are single Bytes and the receive and transmit
    ''' fields are Booleans.
    ''' </summary>
    Public Structure Struct9
        Dim com1frequency As Double
        Dim com2frequency As Double
        Dim comreceiveall As Boolean
        Dim com1status As Byte
        Dim com2status As Byte
        Dim com1transmit As Boolean
        Dim com2transmit As Boolean
    End Structure
    Public Structure Struct10
        Dim RotationZ As Double
    End Structure
    ''' <summary>
    ''' Every numeric field is a Double, even the heading, which Struct5 holds as a Single.
    ''' </summary>
    Public Structure Struct11
        Dim LAC_latitude As Double
        Dim LAC_longitude As Double
        Dim LAC_trueheading As Double
        Dim LAC_groundaltitude As Double
        Dim LAC_altitude As Double
        Dim LAC_simonground As Boolean
        Dim LAC_weight As Double
        Dim LAC_ATCID As String
    End Structure
End Class

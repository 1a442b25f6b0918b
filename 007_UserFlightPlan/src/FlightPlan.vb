''' <summary>
''' Holds one shared flight plan and loads it from a file, choosing between two loaders by the
''' file's content. importFlightPlan scans the file for a marker line, calls the matching loader's
''' getFP, converts that loader's FlightPlanDataStruct to FPStruct, stores it through FlightPlanData
''' and returns it. Every member is Shared, so all callers see the same plan and cancel flag.
''' </summary>
Public Class FlightPlan

    Public Shared ForceRefresh As Boolean = False
    Public Shared CustomWaypointCounter As Integer = 0

    Private Shared pFlightPlanData As FPStruct

    Private Shared pFlightPlanCancelled As Boolean

#Region " FPStruct "
    Public Structure FPStruct
        Public Destination As GenericStruct
        Public Departure As GenericStruct
        Public Alternate As GenericStruct
        Public FPSpd As Integer
        Public FPAlt As Integer
        Public FPClimbRate As Integer
        Public FPDescentRate As Integer
        Public CalcTOCTOD As Boolean
        Public FPType As FPTypes

        Public Waypoints() As Waypoint
    End Structure

    Public Structure GenericStruct
        Dim AirportICAO As String
        Dim AirportName As String
        Dim AirportDMSLat As String
        Dim AirportDMSLon As String
        Dim AirportElev As Single
        Dim AirportDecimalLon As Single
        Dim AirportDecimalLat As Single
    End Structure

    Public Enum FPTypes As Integer
        IFR = 0
        VFR = 1
    End Enum

    Public Enum WPTypes As Integer
        Airport = 0
        VOR = 1
        NDB = 2
        Intersection = 3
        User = 4
        ''' <summary>
        ''' Aliases share the underlying value, so IntCityROUTEWPT equals Intersection and NAV
        ''' equals VOR when compared.
        ''' </summary>
        IntCityROUTEWPT = Intersection
        NAV = VOR
    End Enum

    Public Enum WPRouteTypes As Integer
        Departure = 0
        Destination = 1
        Alternate = 2
        Enroute = 3
        ''' <summary>
        ''' Direct, Custom and High_Airway all equal Enroute (3), so a stored value cannot tell them
        ''' apart.
        ''' </summary>
        Direct = Enroute
        Custom = Enroute
        High_Airway = Enroute
        AIRWAY = 4
        SUARTE_RNAV = 5
    End Enum

    Public Structure Waypoint
        Dim ICAO As String
        Dim wpType As WPTypes
        Dim wpRouteType As WPRouteTypes

        Dim wpAirway As String
        Dim Lat As String
        Dim Lon As String

        Dim DecLat As Single
        Dim DecLon As Single
        Dim wpElev As Single

    End Structure
#End Region

    Public Shared Function importFlightPlan(ByVal FlightPlanName As String, ByVal AppPath As String) As FPStruct

        Dim FileNum As Integer = FreeFile()
        Dim str As String = Nothing
        Dim FPVersion As String = Crypto.FPVersion

        If System.IO.File.Exists(FlightPlanName) Then
            FileOpen(FileNum, FlightPlanName, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            ' The scan stops at the first matching line. A file with no match, or a missing file,
            ' keeps FPVersion at Crypto.FPVersion.
            Do Until EOF(FileNum)
                str = LineInput(FileNum)
                If str.Length > 1 And str.StartsWith(Crypto.Ver) Then
                    FPVersion = Crypto.FS9Ver

                    Exit Do
                End If
            Loop
        End If

        ' This runs whether or not the file existed.
        FileClose(FileNum)

        ' FPVersion differs from Crypto.FPVersion only after a marker line set it to
        ' Crypto.FS9Ver. Otherwise the FSXFP loader is used.
        If FPVersion = Crypto.FPVersion Then
            ' getFP works by side effect, filling the loader's shared FlightPlanDataStruct that is
            ' read on the next line.
            FSXFP.getFP(FlightPlanName, AppPath)
            FlightPlanData = CType(FSXFP.FlightPlanDataStruct, FPStruct)
            Return FlightPlanData
        Else
            Fs9FlightPlanLoader.getFP(FlightPlanName, AppPath)
            FlightPlanData = CType(Fs9FlightPlanLoader.FlightPlanDataStruct, FPStruct)
            Return FlightPlanData
        End If

    End Function


    ''' <summary>
    ''' Get returns a copy of the structure, so changing a field on the result leaves the stored
    ''' plan unchanged. The Waypoints array is still the same object.
    ''' </summary>
    Public Shared Property FlightPlanData() As FPStruct
        Get
            Return pFlightPlanData
        End Get
        Set(ByVal Value As FPStruct)
            pFlightPlanData = Value
        End Set
    End Property


    Public Shared Property FlightPlanCancelled() As Boolean
        Get
            Return pFlightPlanCancelled
        End Get
        Set(ByVal value As Boolean)
            pFlightPlanCancelled = value
        End Set
    End Property

End Class

''' <summary>
''' The records Sim_Main hands to its listeners whatever simulator is connected. They are the FSUIPC
''' link's records (CalleLor.FSUIPC_Structs), except Struct5, which also carries the values only
''' SimConnect reports: ground altitude, in-cloud flag and ambient temperature.
''' </summary>
Public Class Sim_Structs
    Inherits CalleLor.FSUIPC_Structs

    Public Shadows Structure Struct5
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
        Dim groundaltitude As Double
        Dim incloud As Int32
        Dim ambtemperature As Single
    End Structure
End Class

' Declares the value records that readers fill and raise in sendData: Struct6 from
' FSUIPC_Controls, Struct8 from FSUIPC_CofG, Struct9 from FSUIPC_Comms. FSUIPC_Data holds the
' shared copy of each, and a field changes only after a successful Get.
Option Strict On
Option Explicit On 

Public Module FSUIPC_Structs
    Public Structure Struct0
        Public simversion As Short
        Public simini As Integer
        Public fsuipcversion As Integer
        Public fsuipcDllversion As Integer
    End Structure
    Public Structure Struct1
        Public messagecode As Integer
        Public message As Integer
    End Structure
    Public Structure Struct2
        Public porttype As Integer
        Public comport As String
        Public comsettings As Integer
        Public connectionstate As Integer
    End Structure
    Public Structure Struct3
        Public framerate As Single
        Public cpuload As Integer
        Public simrate As Integer
        Public paused As Integer
    End Structure
    Public Structure Struct4
        Public latitude As Double
        Public longitude As Double
        Public altitude As Double
        Public groundaltitude As Double
        Public speedIAS As Integer
        Public speedGS As Integer
        Public verticalspeed As Double
        Public mach As Double
        Public heading As Integer
        Public onground As Boolean
        Public timestamp As Double
    End Structure
    Public Structure Struct5
        Public milseconds As Integer
        Public projectipaddress As String
        Public projectComport As Integer
        Public projecttime As Date
    End Structure
    Public Structure Struct6
        Public brakePosition As Short
        ''' <summary>
        ''' A raw count of 0 stays 0; otherwise it becomes CInt(16383 / raw + 1), so a raw 8192
        ''' gives 2.9999, stored as 3.
        ''' </summary>
        Public numFlapSettings As Integer
        Public aileronDeflection As Double
        Public elevatorDeflection As Double
        Public rudderDeflection As Double
        ''' <summary>
        ''' Ranges from 0 to numFlapSettings - 1. Example with 5 settings and a raw 8192: 50.003
        ''' percent rounds to 50, then 4 / 100 * 50 gives 2.
        ''' </summary>
        Public flapsPosn As Integer
        Public gearPosn As Boolean
        Public gearRetractable As Boolean
        Public flapsAvailable As Boolean
    End Structure
    Public Structure Struct7
        Public PanelState As Integer
        Public PitotHeat As Integer
        Public APUAvaliable As Integer
    End Structure
    Public Structure Struct8
        Public CofGPerc As Double
    End Structure
    Public Structure Struct9
        Public com1frequency As Ushort
        Public com2frequency As Ushort
        ''' <summary>
        ''' A flag byte of &amp;H80 or &amp;HA0 selects com1, &amp;H40 or &amp;H60 selects com2, and
        ''' only &amp;H60 and &amp;HA0 set comreceiveall. Any other byte clears all three.
        ''' </summary>
        Public com1transmit As Boolean
        Public com2transmit As Boolean
        Public comreceiveall As Boolean
    End Structure
End Module

''' <summary>
''' Model prefixes the traffic lookup in FSUIPC_OtherAircraft compares with the first three
''' upper-case characters of an aircraft's model text.
''' </summary>
Public Class FSUIPC_Constants
    Public Class Constants
        Public Const AIRCRAFT_DASH8_NEW As String = "DH8"
        Public Const AIRCRAFT_DASH8_OLD As String = "DHC"
        Public Const AIRCRAFT_DASH8_NEW_JACK As String = "DHJ"
        Public Const AIRCRAFT_BE2000 As String = "BE2"
        Public Const AIRCRAFT_BE2000_OLD As String = "B2K"
        Public Const AIRCRAFT_DA420 As String = "DA4"
        Public Const AIRCRAFT_B99k As String = "B99"
        Public Const AIRCRAFT_B95r As String = "B95"
        Public Const AIRCRAFT_B200 As String = "B20"
        Public Const AIRCRAFT_AT3_NEW As String = "AT3"
        Public Const AIRCRAFT_AT3_OLD As String = "AT4"
    End Class
End Class

Friend Module FSUIPC_Text
    ''' <summary>Padding added to model text shorter than four characters before its prefix is taken.</summary>
    Public Const FS98ContCharString As String = "   "
End Module

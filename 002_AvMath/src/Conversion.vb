Public Class Conversion
    
    ' Convert Decimal LL Position to Radians
    Public Shared Function LLDecimalToRadians(ByVal input As Single) As Double
        Return (input * Math.PI / 180.0)
    End Function

    Public Shared Function LLRadiansToDecimal(ByVal input As Double) As Single
        ' Narrowing to Single keeps about seven significant digits.
        Return (CType(input * 180.0 / Math.PI, Single))
    End Function


    
    ' Convert inches to millibar equivalent
    Public Shared Function InchesToMillibars(ByVal input As Single) As Single
        ' For example, 29.92 inHg gives about 1013.2 mb.
        Return (input * 33.864)
    End Function
    
    Public Shared Function MillibarsToInches(ByVal input As Single) As Single
        Return (input / 33.864)
    End Function
    
    ' Convert Meters to Feet
    Public Shared Function MetersToFeet(ByVal input As Integer) As Integer
        ' The Double result is rounded to a whole foot on return, so 100 m gives 328.08, returned
        ' as 328.
        Return (input * 3.2808)
    End Function

    ' Convert to Meters From Feet
    Public Shared Function FeetToMeters(ByVal input As Integer) As Integer
        Return (input / 3.2808)
    End Function

    ' Convert Kilometers per Hour to Knots
    Public Shared Function KMHToKT(ByVal input As Integer) As Integer
        Return (input / 1.8532)
    End Function
    Public Shared Function KTToKMH(ByVal input As Integer) As Integer
        Return (input * 1.8532)
    End Function


    ' Convert Meters per Second to Knots
    Public Shared Function MPSToKT(ByVal input As Integer) As Integer
        Return (input * 1.944)
    End Function
    Public Shared Function KTToMPS(ByVal input As Integer) As Integer
        Return (input / 1.944)
    End Function

    ' Convert Kilometers to Statute Miles
    Public Shared Function KMToSM(ByVal input As Single) As Single
        Return (input / 1.6094)
    End Function

    Public Shared Function SMToKM(ByVal input As Single) As Single
        Return (input * 1.6094)
    End Function

    ' Convert Meters to Statute Miles
    Public Shared Function MetersToSM(ByVal input As Single) As Single
        ' The Single argument is rounded to whole meters before the feet step. For example, 1609.4
        ' m becomes 1609 m, then 5279 ft, then 0.99981 SM.
        Return (MetersToFeet(input) / 5280.0)
    End Function

    ' Convert Statute Miles to Meters
    Public Shared Function SMToMeters(ByVal input As Single) As Single
        ' The result comes back in whole meters: 1 SM is 5280 ft, or 1609.36 m, returned as 1609.
        Return (FeetToMeters(input * 5280.0F))
    End Function

    ' Convert Feet into Statute Miles
    Public Shared Function FeetToSM(ByVal input As Single) As Single
        Return (input / 5280.0)
    End Function

    ' Convert Statute Miles into Feet
    Public Shared Function SMToFeet(ByVal input As Single) As Single
        Return (input * 5280.0)
    End Function

End Class

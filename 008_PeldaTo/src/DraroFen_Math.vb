' Converts an integer to a binary digit string, optionally prefixed with its decimal value.
Option Explicit On
Option Strict On

Imports System

#Region "Math"
Public Class DraroFen_Math

    ''' <summary>
    ''' Converts decimal to binary only up to 10 bits
    ''' </summary>
    ''' <param name="DecNum">number to convert</param>
    ''' <returns>binary string</returns>
    ''' <remarks></remarks>
    Public Shared Function Dec2Bin(ByVal DecNum As Integer, ByVal ShowDecNum As Boolean) As String


        Dim Limit As Integer = 10
        Dim Quicanaca(Limit, 2) As Integer
        Dim s As Integer
        Dim Output As String = Nothing
        Quicanaca(0, 1) = DecNum

        ' Each pass halves the previous quotient and appends the remainder, producing ten
        ' low-order bits least significant first; 5 gives "1010000000".
        For s = 1 To UBound(Quicanaca)
            Quicanaca(s, 1) = Quicanaca(s - 1, 1) \ 2
            Quicanaca(s, 2) = Quicanaca(s - 1, 1) Mod 2
            Output &= Quicanaca(s, 2)
        Next
        Dec2Bin = StrReverse(Output)

        ' Reversed "0000000101" becomes "101"; zero, or input whose low ten bits are zero such as
        ' 1024, yields an empty string.
        Dec2Bin = Dec2Bin.TrimStart("0"c)

        If ShowDecNum Then
            Return DecNum & " = " & Dec2Bin & "b"
        Else
            Return Dec2Bin
        End If

    End Function

End Class
#End Region

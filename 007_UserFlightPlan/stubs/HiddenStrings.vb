' Stand-in for the hidden strings of this part: Crypto (plan format markers) and StringLookup.ao
' (keys and markers of the FS9 plan reader). The texts are hidden, so each member returns a token
' made from its id or name (for example "ao-797036145" for StringLookup.ao(-797036145)); the same id
' always gives the same token. No text is decoded here.

''' <summary>Hidden plan format markers: a token per member name.</summary>
Public Class Crypto
    Public Shared ReadOnly Property FPVersion As String
        Get
            Return "cryptoFPVersion"
        End Get
    End Property
    Public Shared ReadOnly Property Ver As String
        Get
            Return "cryptoVer"
        End Get
    End Property
    Public Shared ReadOnly Property FS9Ver As String
        Get
            Return "cryptoFS9Ver"
        End Get
    End Property
End Class

''' <summary>Hidden strings by id: the token is "ao" followed by the id.</summary>
Public Class StringLookup
    Public Shared Function ao(ByVal id As Integer) As String
        Return "ao" & id.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
End Class

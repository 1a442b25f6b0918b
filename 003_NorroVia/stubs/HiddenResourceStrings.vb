' STAND-IN for the hidden resource strings My.Resources.Res008 .. Res191 of this part.
' The real texts are hidden in the product; they are NOT decoded here and no plain text stands in
' their place. Each property returns a token made from its id ("Res092" for Res092), so the same
' id always gives the same text.
Namespace My.Resources

    Friend Module HiddenResourceStrings

        Friend ReadOnly Property Res008 As String = "Res008"
        Friend ReadOnly Property Res022 As String = "Res022"
        Friend ReadOnly Property Res040 As String = "Res040"
        Friend ReadOnly Property Res057 As String = "Res057"
        Friend ReadOnly Property Res064 As String = "Res064"
        Friend ReadOnly Property Res065 As String = "Res065"
        Friend ReadOnly Property Res066 As String = "Res066"
        Friend ReadOnly Property Res067 As String = "Res067"
        Friend ReadOnly Property Res068 As String = "Res068"
        Friend ReadOnly Property Res069 As String = "Res069"
        Friend ReadOnly Property Res070 As String = "Res070"
        Friend ReadOnly Property Res089 As String = "Res089"
        Friend ReadOnly Property Res090 As String = "Res090"
        Friend ReadOnly Property Res091 As String = "Res091"
        Friend ReadOnly Property Res092 As String = "Res092"
        Friend ReadOnly Property Res093 As String = "Res093"
        Friend ReadOnly Property Res095 As String = "Res095"
        Friend ReadOnly Property Res096 As String = "Res096"
        Friend ReadOnly Property Res097 As String = "Res097"
        Friend ReadOnly Property Res098 As String = "Res098"
        Friend ReadOnly Property Res100 As String = "Res100"
        Friend ReadOnly Property Res101 As String = "Res101"
        Friend ReadOnly Property Res102 As String = "Res102"
        Friend ReadOnly Property Res103 As String = "Res103"
        Friend ReadOnly Property Res104 As String = "Res104"
        Friend ReadOnly Property Res105 As String = "Res105"
        Friend ReadOnly Property Res106 As String = "Res106"
        Friend ReadOnly Property Res107 As String = "Res107"
        Friend ReadOnly Property Res120 As String = "Res120"
        Friend ReadOnly Property Res121 As String = "Res121"
        Friend ReadOnly Property Res181 As String = "Res181"
        Friend ReadOnly Property Res187 As String = "Res187"
        Friend ReadOnly Property Res188 As String = "Res188"
        Friend ReadOnly Property Res189 As String = "Res189"
        Friend ReadOnly Property Res190 As String = "Res190"
        Friend ReadOnly Property Res191 As String = "Res191"

    End Module

End Namespace

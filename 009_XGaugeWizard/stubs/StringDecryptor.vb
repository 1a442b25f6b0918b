' STAND-IN for the program's hidden-string decoder (StringDecryptor.DecodeString). The texts it
' hides are not in this repository and are not decoded here: every id gives the token "ds" & id,
' for example "ds1256016068" for DecodeString(1256016068). The same id always gives the same
' token, so the file, folder and registry names built from it stay consistent.
Public Class StringDecryptor

    Public Shared Function DecodeString(ByVal id As Integer) As String
        Return "ds" & id.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

End Class

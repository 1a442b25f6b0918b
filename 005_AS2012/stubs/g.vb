' STAND-IN for the program's hidden-string class `g` (g.av(id)).
' The original texts are hidden; this stand-in decodes nothing and holds no plain text: it returns a
' token made from the id ("av" & id), so the same id always gives the same text (file, INI and
' registry names stay consistent).
Public NotInheritable Class g
    Public Shared Function av(ByVal id As Integer) As String
        Return "av" & id.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
End Class

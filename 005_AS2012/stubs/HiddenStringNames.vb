' STAND-IN for the program's hidden-string calls under two more names: `gs(id)` (Map_Control.WxFilesAndWaypoints) and
' `StringTable.Lookup(id)` (Wx_Config_Control). They are the same call as g.av(id) (see g.vb): no text is
' decoded or held here; the token made from the id comes back, so the same id always gives the same text.
Public Module HiddenStringNames
    Public Function gs(ByVal id As Integer) As String
        Return g.av(id)
    End Function
End Module

Public NotInheritable Class StringTable
    Public Shared Function Lookup(ByVal id As Integer) As String
        Return g.av(id)
    End Function
End Class

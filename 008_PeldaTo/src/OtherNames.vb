' Other names under which callers in the other parts use this part's classes: each is the
' same class (a subclass adding nothing), so every caller reaches the one implementation.

''' <summary>Same class as DraroFen_Logging.</summary>
Public Class HiFi_Logging
    Inherits DraroFen_Logging
End Class

''' <summary>Same class as DraroFen_INIFile.</summary>
Public Class HiFi_INIFile
    Inherits DraroFen_INIFile
End Class

''' <summary>Same class as DraroFen_FSPaths.</summary>
Public Class HiFi_FSPaths
    Inherits DraroFen_FSPaths
End Class

''' <summary>Same class as DraroFen_String_Methods.</summary>
Public Class HiFi_String_Methods
    Inherits DraroFen_String_Methods
End Class

''' <summary>Same dialog as HiFi_Util_Msg.</summary>
Public Class DraroFen_Util_Msg
    Inherits HiFi_Util_Msg
    Public Sub New(ByVal autoScaleSize As Single)
        MyBase.New(autoScaleSize)
    End Sub
End Class

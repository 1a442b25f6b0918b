''' <summary>
''' An AS_BASE subclass holding one string, AircraftSection, which starts empty and is stored and
''' returned as given.
''' </summary>
Friend Class AircraftLimitationsOptionsButtons
    Inherits AS_BASE
    ' Aircrafts Def
    Dim _AircraftSection As String = ""
    Public Property AircraftSection() As String
        Get
            Return _AircraftSection
        End Get
        Set(ByVal Value As String)
            _AircraftSection = Value
        End Set
    End Property


End Class

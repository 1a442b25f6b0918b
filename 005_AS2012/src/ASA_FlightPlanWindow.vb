''' <summary>
''' An AS_BASE subclass that declares no members of its own.
''' </summary>
Public Class ASA_FlightPlanWindow : Inherits AS_BASE
End Class

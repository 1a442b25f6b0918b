' STAND-IN for the language string table `LangRes` (Map_Control.MouseEvents), which the repository lacks.
' M056..M067 are the winds-level names; the program's own Briefing panel lists the same levels
' (Briefing_Control.PlanAndPrint, the winds-level combo text), so those are taken from there. M073 marks the
' route's end row of the waypoint grid, which Briefing_Control.Waypoints tests as "<end>". The texts of the
' other entries appear nowhere in the program: they return their own key.
Public NotInheritable Class LangRes
    Public Shared ReadOnly Property M056 As String = "None"
    Public Shared ReadOnly Property M057 As String = "3000"
    Public Shared ReadOnly Property M058 As String = "6000"
    Public Shared ReadOnly Property M059 As String = "9000"
    Public Shared ReadOnly Property M060 As String = "12000"
    Public Shared ReadOnly Property M061 As String = "18000"
    Public Shared ReadOnly Property M062 As String = "24000"
    Public Shared ReadOnly Property M063 As String = "30000"
    Public Shared ReadOnly Property M064 As String = "34000"
    Public Shared ReadOnly Property M065 As String = "38000"
    Public Shared ReadOnly Property M066 As String = "45000"
    Public Shared ReadOnly Property M067 As String = "FL500"
    Public Shared ReadOnly Property M068 As String = "M068"
    Public Shared ReadOnly Property M069 As String = "M069"
    Public Shared ReadOnly Property M070 As String = "M070"
    Public Shared ReadOnly Property M071 As String = "M071"
    Public Shared ReadOnly Property M072 As String = "M072"
    Public Shared ReadOnly Property M073 As String = "<end>"
    Public Shared ReadOnly Property M074 As String = "M074"
    Public Shared ReadOnly Property M075 As String = "M075"
End Class

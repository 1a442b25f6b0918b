''' <summary>
''' Texts of the Sigmet panel: grid column headers (also the columns' names) and the message shown
''' when a PIREP cannot be filed.
''' </summary>
Public NotInheritable Class ASA_Language
    Public NotInheritable Class Language
        Public Const Header_MetName As String = "Name"
        Public Const Header_MetText As String = "Text"
        Public Const Header_Position As String = "Position"
        Public Const Header_IssueZ As String = "Issued (Z)"
        Public Const Header_ValidZ As String = "Valid (Z)"
        Public Const Header_Report As String = "Report"
        Public Const Header_Latitiude As String = "Latitude"
        Public Const Header_Longitude As String = "Longitude"
        Public Const Header_Location_Text As String = "Location"
        Public Const Header_Aiport_Type As String = "Aircraft Type"
        Public Const Header_Type As String = "Type"
        Public Const Microsoft_Network_Check_2 As String = "A PIREP can be filed only with the online option on, while connected to the simulator and with the sim time within 30 minutes of real time."
        Public Const AS_Option_MessageCaption3 As String = "PIREP"
    End Class
End Class

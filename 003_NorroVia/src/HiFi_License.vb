' 005 calls DraroFen_License under the name HiFi_License, and its LicenseCheck as LC.
Public Class HiFi_License
    Inherits DraroFen_License

    Public Shared ReadOnly Property LC As DraroFen_LicenseCheck
        Get
            Return LicenseCheck
        End Get
    End Property

End Class

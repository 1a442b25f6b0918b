' Adds the hndRotorData field and an AircraftLimitationsOptionsButtons instance created with the
' form.
Partial Public Class ASA_Options : Inherits AS_BASE


    Dim hndRotorData As APHandData

    Dim AircraftLimitationsOptionsButtons_btns As New AircraftLimitationsOptionsButtons



End Class

Imports System.IO.Ports

Partial Public Class Main

    ' For handling of FireShutdown
    Dim FireControlModeSetting As String = GetApString("FireControlMode", "MANUAL")
    ''' <summary>
    ''' Both settings are read once, when Main is constructed.
    ''' </summary>
    Dim FireIndicator_ignore As String = GetApString("FireIndicatorIgnore", "")
    Public comPort As System.IO.Ports.SerialPort = Nothing
    Public Shared dataStr As String

#Region "Init Serial Ports"

    ''' <summary>
    ''' New Boolean(4) gives five elements, indices 0 to 4, one per tank group listed below.
    ''' </summary>
    Dim blinkingLights = New Boolean(4) {}
    ' 0 = left InnerTailTank_bmp
    ' 1 = left OuterTanks_bmp
    ' 2 = center both tanks_bmp
    ' 3 = right OuterTanks_bmp
    ' 4 = right InnerTailTank_bmp

#End Region


End Class

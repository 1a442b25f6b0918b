Imports System.IO
Imports System.Management

''' <summary>
''' A physical drive by its number, as Generate_MachineCode_R3 reads it (New DriveInfo(0),
''' SerialNumber): the serial number of the drive's hardware. Inside NorroVia this name stands
''' before System.IO.DriveInfo, which has neither member.
''' </summary>
Friend Class DriveInfo

    Private ReadOnly _serial As String

    Public Sub New(ByVal driveNumber As Integer)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' Whole disks are the /sys/block entries with a device behind them (no loop or ram disks).
            Dim disks As List(Of String) = Directory.GetDirectories("/sys/block").Where(Function(d) Directory.Exists(Path.Combine(d, "device"))).OrderBy(Function(d) d, StringComparer.Ordinal).ToList()
            Dim disk As String = disks(driveNumber)
            For Each serialFile As String In {Path.Combine(disk, "device", "serial"), Path.Combine(disk, "serial"), Path.Combine(disk, "device", "wwid")}
                If File.Exists(serialFile) Then
                    _serial = File.ReadAllText(serialFile).Trim()
                    If _serial <> "" Then Exit For
                End If
            Next
        Else
            Using search As New ManagementObjectSearcher("SELECT SerialNumber FROM Win32_PhysicalMedia")
                _serial = CStr(search.Get().Cast(Of ManagementBaseObject)().ElementAt(driveNumber)("SerialNumber"))
            End Using
        End If
        If _serial IsNot Nothing Then _serial = _serial.Trim()
    End Sub

    Public ReadOnly Property SerialNumber As String
        Get
            Return _serial
        End Get
    End Property

End Class

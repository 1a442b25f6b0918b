''' <summary>
''' Image files are opened and saved by the native GDI+ library, which takes a path as it stands.
''' The code builds its paths with "\"; this turns them into the separator of the running system
''' (unchanged on Windows, "/" under Mono on Linux).
''' </summary>
Public Class FilePath
    Public Shared Function Local(ByVal path As String) As String
        If path Is Nothing Then Return Nothing
        Return path.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function
End Class

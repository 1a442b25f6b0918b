' STAND-IN for the COM library "Microsoft Scripting Runtime" (Scripting.FileSystemObject), which
' exists only on Windows. Only the members ASA_Paths.CheckIsNonLocal calls: the drive name of a
' path and the type of that drive, answered from System.IO.DriveInfo.
Namespace Global.Scripting

    Public Enum DriveTypeConst
        UnknownType = 0
        Removable = 1
        Fixed = 2
        Remote = 3
        CDRom = 4
        RamDisk = 5
    End Enum

    Public Class FileSystemObject
        ''' <summary>"C:" for "C:\x\y", "\\server\share" for a UNC path, "" when there is none.</summary>
        Public Function GetDriveName(ByVal path As String) As String
            If path Is Nothing Then Return ""
            If path.Length >= 2 AndAlso path(1) = ":"c Then Return path.Substring(0, 2)
            If path.StartsWith("\\") Then
                Dim parts() As String = path.Substring(2).Split("\"c)
                If parts.Length >= 2 Then Return "\\" & parts(0) & "\" & parts(1)
            End If
            Return ""
        End Function

        Public Function GetDrive(ByVal driveSpec As String) As Drive
            If String.IsNullOrEmpty(driveSpec) Then Throw New IO.DriveNotFoundException(driveSpec)
            Return New Drive(driveSpec)
        End Function
    End Class

    Public Class Drive
        Private ReadOnly mSpec As String
        Friend Sub New(ByVal spec As String)
            mSpec = spec
        End Sub

        Public ReadOnly Property DriveType As DriveTypeConst
            Get
                If mSpec.StartsWith("\\") Then Return DriveTypeConst.Remote
                Dim info As IO.DriveInfo
                Try
                    info = New IO.DriveInfo(mSpec)
                Catch ex As ArgumentException
                    ' not a drive letter this system knows (e.g. under Mono): the root file system
                    info = New IO.DriveInfo(IO.Path.GetPathRoot(Environment.CurrentDirectory))
                End Try
                Select Case info.DriveType
                    Case IO.DriveType.Network : Return DriveTypeConst.Remote
                    Case IO.DriveType.Removable : Return DriveTypeConst.Removable
                    Case IO.DriveType.Fixed : Return DriveTypeConst.Fixed
                    Case IO.DriveType.CDRom : Return DriveTypeConst.CDRom
                    Case IO.DriveType.Ram : Return DriveTypeConst.RamDisk
                    Case Else : Return DriveTypeConst.UnknownType
                End Select
            End Get
        End Property
    End Class
End Namespace

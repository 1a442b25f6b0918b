Imports Microsoft.Win32

''' <summary>
''' Finds the folders of the simulator chosen in GlobalState.Index (0 FSX, 1 Prepar3D): the path the
''' user saved under the Flight Simulator Files key, else
''' (only when browse is True) a folder browser whose choice is saved for next time. Paths end in "\";
''' Nothing means no folder was found.
''' </summary>
Public Class SimulationDefaults

    Private Const SavedPathsKey As String = "Software\Microsoft\Microsoft Games\Flight Simulator\AutoSave\Playback\Flight Simulator Files"

    ''' <summary>The simulator's install folder.</summary>
    Public Shared Function ConfigFilePath(ByVal browse As Boolean) As String
        Dim path As String = SavedPath(If(GlobalState.Index = 1, "SAPX", "SAFSX"))
        If path Is Nothing AndAlso browse Then path = BrowseAndSave(If(GlobalState.Index = 1, "SAPX", "SAFSX"), "Prepar3D", "FSX")
        Return WithSlash(path)
    End Function

    ''' <summary>The simulator's application-data folder, where its configuration lives.</summary>
    Public Shared Function FileBackupPath(ByVal browse As Boolean) As String
        Dim path As String = SavedPath(If(GlobalState.Index = 1, "SAPPDATA", "SAFSXAD"))
        If path Is Nothing AndAlso browse Then path = BrowseAndSave(If(GlobalState.Index = 1, "SAPPDATA", "SAFSXAD"), "Prepar3D AppData", "FSX AppData")
        Return WithSlash(path)
    End Function

    Private Shared Function SavedPath(ByVal valueName As String) As String
        Try
            Dim saved As String = CStr(Registry.GetValue("HKEY_CURRENT_USER\" & SavedPathsKey, valueName, Nothing))
            If saved IsNot Nothing AndAlso IO.Directory.Exists(saved) Then Return saved
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    Private Shared Function BrowseAndSave(ByVal valueName As String, ByVal p3dName As String, ByVal fsxName As String) As String
        Using fbd As New FolderBrowserDialog
            fbd.ShowNewFolderButton = False
            fbd.Description = "Browse to your " & If(GlobalState.Index = 1, p3dName, fsxName) & " folder"
            If fbd.ShowDialog() <> DialogResult.OK OrElse Not IO.Directory.Exists(fbd.SelectedPath) Then Return Nothing
            Registry.SetValue("HKEY_CURRENT_USER\" & SavedPathsKey, valueName, fbd.SelectedPath, RegistryValueKind.String)
            Return fbd.SelectedPath
        End Using
    End Function

    Private Shared Function WithSlash(ByVal path As String) As String
        If path Is Nothing Then Return Nothing
        If Not path.EndsWith("\") AndAlso Not path.EndsWith("/") Then path &= "\"
        Return path
    End Function

End Class

' The folders of the avatar program's data that this clean-up tool works on. Form1 backs up the
' appdata folder (LocalApplicationData\HiFiSim\Avatar Schema 2012) into the user folder and deletes
' the user folder's SavedData: both name the same local data folder. The settings database sits in
' the roaming folder (ApplicationData\HiFiSim\Avatar Schema 2012), whose parent is removed once empty.
Imports System.IO

Public Module PathHelper

    Private Const ProductFolder As String = "\HiFiSim\Avatar Schema 2012"

    ''' <summary>
    ''' The local data folder. scale is the screen scale of the caller's dialogs (none shown here);
    ''' create makes the folder when it does not exist yet.
    ''' </summary>
    Public Function GetUserFolder(ByVal scale As Single, ByVal create As Boolean) As String
        Return MakeFolder(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & ProductFolder, create)
    End Function

    ''' <summary>
    ''' The roaming folder that holds the settings database (AS2012_Build.SettingsDB).
    ''' </summary>
    Public Function GetSettingsFolder(ByVal scale As Single, ByVal create As Boolean) As String
        Return MakeFolder(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & ProductFolder, create)
    End Function

    Private Function MakeFolder(ByVal folderPath As String, ByVal create As Boolean) As String
        If create AndAlso Not Directory.Exists(folderPath) Then Directory.CreateDirectory(folderPath)
        Return folderPath
    End Function

End Module

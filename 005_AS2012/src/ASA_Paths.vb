' Sets up the application's folders, config file and data files, holding all of its state in
' shared fields of ASA_Data. LoadASAPathInfo fixes ASAAppData, the base that most methods here
' append file names to. PopFSVersion then reads the version and the startup-choice flag from the
' config file that CreateDefaultConfigFile writes at the same path. PopFSPaths uses fsVersion to
' pick one of two branches and resolve the install paths; in the first branch it also chooses
' SimSelection from registry values it saved on an earlier run. CheckDatFiles and
' CheckCaptureFiles make sure the data and capture files exist, rebuild them when any is missing,
' and log failures instead of raising them.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System
Imports System.IO
Imports Scripting
Imports System.Environment
Imports System.Windows.Forms
Imports PeldaTo.HiFi_Logging
Imports PeldaTo.HiFi_FSPaths
Imports Microsoft.Win32

Public Class ASA_Paths
    Friend Shared Sub PopFSVersion()
        ' The startup-choice flag is read first because getFSVersion takes it as its last
        ' argument. Both calls read the config file that CreateDefaultConfigFile writes.
        ASA_Data.chooseFSVersionatStartup = getChooseFSVersionOption(ASA_Data.ASAAppData & g.av(1018826338), g.av(1018847665), g.av(1018847627))
        ASA_Data.fsVersion = getFSVersion(ASA_Data.ASAAppData & g.av(1018826338), g.av(1018847665), g.av(1018847716), ASA_Data.autoScaleSize, ASA_Data.chooseFSVersionatStartup)
        If ASA_Data.chooseFSVersionatStartup Then ASA_Data.ForceCfgSave = True
    End Sub
    Friend Shared Sub PopCurrOptionsFileName()
        ' Replaces the fsVersion-based name that CheckConfigsStatus builds with a single fixed
        ' value.
        ASA_Data.currOptionsFile = g.av(1018847732)
    End Sub
    Private Shared Sub CheckConfigsStatus(ByVal reloadOptionsFile As Boolean)
        Dim saveFSVersion As String = ASA_Data.fsVersion
        ' This is set before the existence check, so a default config created next records this
        ' fsVersion-based options file name on its last line.
        ASA_Data.currOptionsFile = ASA_Data.fsVersion & g.av(1018835121)
        If Not (File.Exists(ASA_Data.ASAAppData & g.av(1018826338))) Then CreateDefaultConfigFile()
        ASA_Data.fsVersion = g.av(1018828011)
        ASA_Data.fsVersion = saveFSVersion
        ' With reloadOptionsFile True, the in-memory name reverts to the fixed value, while a
        ' config file just created keeps the fsVersion-based one.
        If reloadOptionsFile = True Then PopCurrOptionsFileName()
    End Sub
    ''' <summary>
    ''' Writes five lines: two fixed ones, then fsVersion, the startup-choice flag and
    ''' currOptionsFile, each after its own prefix. The flag is a Boolean, so it is written as True
    ''' or False. OpenMode.Output replaces any existing file.
    ''' </summary>
    Public Shared Sub CreateDefaultConfigFile()
        Try
            ' FreeFile hands out the next unused legacy file number, so this handle cannot collide
            ' with another one that is open.
            Dim intFile As Integer = FreeFile()
            FileOpen(intFile, ASA_Data.ASAAppData & g.av(1018826338), OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
            PrintLine(intFile, g.av(1018849170))
            PrintLine(intFile, g.av(1018849264))
            PrintLine(intFile, g.av(1018849224) & ASA_Data.fsVersion)
            PrintLine(intFile, g.av(1018849247) & ASA_Data.chooseFSVersionatStartup)
            PrintLine(intFile, g.av(1018849087) & ASA_Data.currOptionsFile)
            FileClose(intFile)
        Catch ex As Exception
        End Try
    End Sub
    Friend Shared Sub PopFSPaths()

        ' Only the branch for this fsVersion value reads or writes the registry. The other branch
        ' resolves the FS9 paths and stores nothing.
        If ASA_Data.fsVersion = g.av(1018828011) Then
            ' The registry probes below fill these three flags. skInstall_Status True means the
            ' user must pick in the FSXOrP3D dialog.
            Dim FSX_MSCE_Installed As Boolean = False
            Dim P3D_Installed As Boolean = False
            Dim skInstall_Status As Boolean = False
            Try
                Dim myKey As RegistryKey
                Dim FSXInst As String = Nothing
                ' Either of two HKLM keys that carries this value name counts as
                ' FSX_MSCE_Installed. The HKCU key below decides P3D_Installed.
                myKey = Registry.LocalMachine.OpenSubKey(g.av(1018837861), False)
                If Not myKey Is Nothing Then
                    FSXInst = myKey.GetValue(g.av(1018837670), Nothing)
                End If
                If Not myKey Is Nothing Then myKey.Close()
                If Not FSXInst Is Nothing Then
                    FSX_MSCE_Installed = True
                End If

                FSXInst = Nothing
                myKey = Registry.LocalMachine.OpenSubKey(g.av(1018837737), False)
                If Not myKey Is Nothing Then
                    FSXInst = myKey.GetValue(g.av(1018837670), Nothing)
                End If
                If Not FSXInst Is Nothing Then
                    FSX_MSCE_Installed = True
                End If

                FSXInst = Nothing
                myKey = Registry.CurrentUser.OpenSubKey(g.av(1018837686), False)
                If Not myKey Is Nothing Then
                    FSXInst = myKey.GetValue(g.av(1018837663), Nothing)
                End If
                If Not myKey Is Nothing Then myKey.Close()
                If Not FSXInst Is Nothing Then
                    P3D_Installed = True
                End If
            Catch ex As Exception
                ' A registry error during detection leaves the choice to the user rather than
                ' deciding from partial results.
                skInstall_Status = True
            End Try
            Try
                Dim myKey As RegistryKey
                myKey = Registry.CurrentUser.OpenSubKey(g.av(1018826438), False)
                ' The value is read with a default of 0, so a missing value means False. When the
                ' key itself is missing, the Close on Nothing throws into the empty Catch and the
                ' flag keeps its prior value.
                If Not myKey Is Nothing Then ASA_Data.ShowSimSelectionAtStartup = myKey.GetValue(g.av(1018848849), 0)
                myKey.Close()
            Catch ex As Exception
            End Try
            If ASA_Data.ShowSimSelectionAtStartup = True Then
                skInstall_Status = True
            Else
                Try
                    Dim myKey As RegistryKey
                    ' This is the key written at the end of this branch, so p is the install path
                    ' saved on an earlier run.
                    myKey = Registry.CurrentUser.OpenSubKey(g.av(1018835503), False)
                    Dim p As String = Nothing
                    If Not myKey Is Nothing Then p = myKey.GetValue(g.av(1018847691), Nothing)
                    If Not p Is Nothing Then
                        ' A saved path containing this marker selects 1 and any other saved path
                        ' selects 0; neither case asks the user. For example, a saved path that
                        ' includes the marker gives SimSelection = 1 with no dialog.
                        If p.Contains(g.av(1018847704)) Then
                            skInstall_Status = False
                            ASA_Data.SimSelection = 1
                        Else
                            skInstall_Status = False
                            ASA_Data.SimSelection = 0
                        End If
                    ElseIf FSX_MSCE_Installed And P3D_Installed Then
                        skInstall_Status = True
                    Else
                        If FSX_MSCE_Installed Then ASA_Data.SimSelection = 0
                        If P3D_Installed Then ASA_Data.SimSelection = 1
                    End If
                    ' If the key is missing, p is Nothing and the branch above has already run.
                    ' Close then throws, and the Catch repeats the same decision, so the result
                    ' does not change.
                    myKey.Close()
                Catch ex As Exception
                    ' This is the same fallback as the no-saved-path case above.
                    If FSX_MSCE_Installed And P3D_Installed Then
                        skInstall_Status = True
                    Else
                        If FSX_MSCE_Installed Then ASA_Data.SimSelection = 0
                        If P3D_Installed Then ASA_Data.SimSelection = 1
                    End If
                End Try
            End If
            If skInstall_Status Then
                ' The dialog is shown modally, so the path lookups below wait until the user
                ' closes it.
                Dim sc2 As FSXOrP3D = New FSXOrP3D
                sc2.ShowDialog()
                sc2.Close()
                sc2.Dispose()
            End If
            ASA_Data.FSXPath = ASA_FilesClass.GetFSPath(True)
            LogMessage(ASA_Data.ASAAppData, g.av(1018847527) & ASA_Data.FSXPath, g.av(1018827939), True, True)
            ASA_Data.FSXAppDataPath = ASA_FilesClass.GetFSPrivateDataPath(True)
            LogMessage(ASA_Data.ASAAppData, g.av(1018847491) & ASA_Data.FSXAppDataPath, g.av(1018827939), True, True)
            ASA_Data.FSXMyDocsPath = ASA_FilesClass.GetFSMyDocumentsPath(True, False)
            LogMessage(ASA_Data.ASAAppData, g.av(1018847588) & ASA_Data.FSXMyDocsPath, g.av(1018827939), True, True)
            ' Two different snapshot suffixes are used, depending on whether the install path
            ' already ends with the g.av(1018824917) value.
            If Not ASA_Data.FSXPath.EndsWith(g.av(1018824917)) Then
                ASA_Data.ASASnapshotPath = ASA_Data.FSXPath & g.av(1018847560)
            Else
                ASA_Data.ASASnapshotPath = ASA_Data.FSXPath & g.av(1018847583)
            End If
            Dim ppkey As RegistryKey
            ' CreateSubKey opens the key or creates it. The path saved here is what the next run
            ' reads back at the saved-path check.
            ppkey = Registry.CurrentUser.CreateSubKey(g.av(1018835503))
            ppkey.SetValue(g.av(1018847691), ASA_Data.FSXPath, RegistryValueKind.String)
            ppkey.SetValue(g.av(1018847407), ASA_Data.FSXAppDataPath, RegistryValueKind.String)
            ppkey.Close()
        Else
            ' This FS9 branch does the same lookups, logging and snapshot-path rule, but makes no
            ' selection and writes nothing to the registry.
            ASA_Data.FS9Path = ASA_FilesClass.GetFSPath(True)
            LogMessage(ASA_Data.ASAAppData, g.av(1018847365) & ASA_Data.FS9Path, g.av(1018827939), True, True)
            ASA_Data.FS9AppDataPath = ASA_FilesClass.GetFSPrivateDataPath(True)
            LogMessage(ASA_Data.ASAAppData, g.av(1018847389) & ASA_Data.FS9AppDataPath, g.av(1018827939), True, True)
            ASA_Data.FS9MyDocsPath = ASA_FilesClass.GetFSMyDocumentsPath(True, False)
            LogMessage(ASA_Data.ASAAppData, g.av(1018847426) & ASA_Data.FS9MyDocsPath, g.av(1018827939), True, True)
            If Not ASA_Data.FS9Path.EndsWith(g.av(1018824917)) Then
                ASA_Data.ASASnapshotPath = ASA_Data.FS9Path & g.av(1018847560)
            Else
                ASA_Data.ASASnapshotPath = ASA_Data.FS9Path & g.av(1018847583)
            End If
        End If
    End Sub
    Public Shared Sub LoadASAPathInfo()
        ' Every path here starts from the current user's ApplicationData folder.
        ASA_Data.HiFiAppData = GetFolderPath(SpecialFolder.ApplicationData) & g.av(1018847266)
        ' With its closing separator: most callers append file names directly ("CurrentWind.png").
        ASA_Data.ASAAppPath = Application.StartupPath & IO.Path.DirectorySeparatorChar
        ' The config, data and capture file paths in this class are all built by appending to
        ' ASAAppData, so they depend on this line having run.
        ASA_Data.ASAAppData = GetFolderPath(SpecialFolder.ApplicationData) & g.av(1018847278)
        ASA_Data.ASAWxFilesPath = ASA_Data.ASAAppData & g.av(1018847235)
        ' The folder is created before the deletes and log calls, which both need it.
        If Directory.Exists(ASA_Data.ASAAppData) = False Then Directory.CreateDirectory(ASA_Data.ASAAppData)
        ' Six leftover files are removed at each call, each only if it is present.
        If File.Exists(ASA_Data.ASAAppData & g.av(1018847251)) Then Kill(ASA_Data.ASAAppData & g.av(1018847251))
        If File.Exists(ASA_Data.ASAAppData & g.av(1018847333)) Then Kill(ASA_Data.ASAAppData & g.av(1018847333))
        If File.Exists(ASA_Data.ASAAppData & g.av(1018847356)) Then Kill(ASA_Data.ASAAppData & g.av(1018847356))
        If File.Exists(ASA_Data.ASAAppData & g.av(1018847320)) Then Kill(ASA_Data.ASAAppData & g.av(1018847320))
        If File.Exists(ASA_Data.ASAAppData & g.av(1018848189)) Then Kill(ASA_Data.ASAAppData & g.av(1018848189))
        If File.Exists(ASA_Data.ASAAppData & g.av(1018848149)) Then Kill(ASA_Data.ASAAppData & g.av(1018848149))
        LogMessage(ASA_Data.ASAAppData, g.av(1018848237), g.av(1018827939), False, True)
        LogMessage(ASA_Data.ASAAppData, g.av(1018848209) & ASA_Data.ASAAppData, g.av(1018827939), False, True)
        LogMessage(ASA_Data.ASAAppData, g.av(1018848050), g.av(1018827939), False, True)
        LogMessage(ASA_Data.ASAAppData, g.av(1018848024) & ASA_Data.ASAAppPath, g.av(1018827939), False, True)
    End Sub
    ''' <summary>
    ''' Returns True for paths judged non-local. A path holding the first marker qualifies only if
    ''' it begins with it; otherwise, a path holding the second marker is judged by the type of its
    ''' drive.
    ''' </summary>
    Public Shared Function CheckIsNonLocal(ByVal path As String) As Boolean
        Dim rString As Boolean = False

        If InStr(path, g.av(1018848067)) > 0 Then
            ' Mid(path, 1, 2) takes the first two characters, so a marker that appears only later
            ' in the path gives False.
            rString = IIf(Mid(path, 1, 2) = g.av(1018848067), True, False)
        Else
            Try
                If InStr(path, g.av(1018848074)) > 0 Then
                    Dim fso As Scripting.FileSystemObject
                    Dim drv As Scripting.Drive

                    fso = New Scripting.FileSystemObject

                    drv = Nothing
                    ' GetDriveName extracts the drive part of the path and GetDrive looks it up.
                    ' An unknown or unavailable drive throws, and the Catch returns False.
                    drv = fso.GetDrive(fso.GetDriveName(path))

                    ' Only the Remote drive type counts as non-local; every other type returns
                    ' False.
                    If drv.DriveType = Scripting.DriveTypeConst.Remote Then
                        rString = True
                        Exit Try
                    Else
                        rString = False
                        Exit Try
                    End If
                Else
                    ' A path with neither marker is treated as local.
                    rString = False
                End If
            Catch exc As Exception
                rString = False
            End Try
        End If
        Return rString
    End Function
    Public Shared Sub CheckDatFiles()
        ' Holds the last step started, so the log shows where a failure happened. Both -2 and -1
        ' are overwritten before any call that can throw.
        Dim datFileErrMsgSection As Integer = -2
        Dim copyFiles As Boolean = False
        ' The five checks short-circuit: the first missing file sets copyFiles and skips the rest.
        ' The last file name includes fsVersion, so a change of version can start a rebuild.
        If File.Exists(ASA_Data.ASAAppData & g.av(1018828401)) = False Then copyFiles = True
        If copyFiles = False Then
            If File.Exists(ASA_Data.ASAAppData & g.av(1018827079)) = False Then copyFiles = True
        End If
        If copyFiles = False Then
            If File.Exists(ASA_Data.ASAAppData & g.av(1018827722)) = False Then copyFiles = True
        End If
        If copyFiles = False Then
            If File.Exists(ASA_Data.ASAAppData & g.av(1018827286)) = False Then copyFiles = True
        End If
        If copyFiles = False Then
            If File.Exists(ASA_Data.ASAAppData & g.av(1018823829) & ASA_Data.fsVersion & g.av(1018829664)) = False Then copyFiles = True
        End If
        Try
            ' When a file is missing, the stock data files are backed up and read again; otherwise
            ' the edit files are read.
            If copyFiles = True Then
                datFileErrMsgSection = -1
                datFileErrMsgSection = 0
                Call ASA_DataFilesWorker.BackupAirportsDatFile()                ' step 0
                datFileErrMsgSection = 1
                Call ASA_DataFilesWorker.BackupDownloadStationsFile()           ' step 1
                datFileErrMsgSection = 2
                Call ASA_DataFilesWorker.BackupVORStationsFile()                ' step 2
                datFileErrMsgSection = 3
                Call ASA_DataFilesWorker.BackupNDBStationsFile()                ' step 3
                datFileErrMsgSection = 4
                Call ASA_DataFilesWorker.BackupwxmappingFile()                  ' step 4
                datFileErrMsgSection = 5
                Call ASA_DataFilesWorker.ReadAirportsFile()                     ' step 5
                datFileErrMsgSection = 6
                Call ASA_DataFilesWorker.ReadDownloadStationsFile()             ' step 6
                datFileErrMsgSection = 7
                Call ASA_DataFilesWorker.ReadVORStationsFile()                  ' step 7
                datFileErrMsgSection = 8
                Call ASA_DataFilesWorker.ReadNDBStationsFile()                  ' step 8
                datFileErrMsgSection = 9
                Call ASA_DataFilesWorker.ReadwxmappingFile()                    ' step 9
                datFileErrMsgSection = 10
            Else
                datFileErrMsgSection = 11
                Call ASA_DataFilesWorker.ReadAirportsEditFile()                     ' step 11
                datFileErrMsgSection = 12
                Call ASA_DataFilesWorker.ReadDownloadStationsEditFile()             ' step 12
                datFileErrMsgSection = 13
                Call ASA_DataFilesWorker.ReadVORStationsEditFile()                  ' step 13
                datFileErrMsgSection = 14
                Call ASA_DataFilesWorker.ReadNDBStationsEditFile()                  ' step 14
                datFileErrMsgSection = 15
                Call ASA_DataFilesWorker.ReadwxmappingEditFile()                    ' step 15
            End If

            ' This runs after either branch. A failure here is logged with section 10 after the
            ' copy branch or 15 after the edit branch, whereas a failure inside
            ' ReadVORStationsFile logs 7.
            Call ASA_DataFilesWorker.VerifyWxMapping()
        Catch ex As Exception
            ' The error is logged and not rethrown, so the caller carries on with whatever loaded
            ' before the failing step.
            LogMessage(ASA_Data.ASAAppData, g.av(1018848082) & ex.Message & g.av(1018829872) & datFileErrMsgSection.ToString, g.av(1018827939), True, True)
        End Try
    End Sub
    Public Shared Sub CheckCaptureFiles()
        Try
            ' Each capture file is checked and created on its own. The file list name includes
            ' fsVersion, so each version gets its own list.
            If File.Exists(ASA_Data.ASAAppData & g.av(1018847934) & ASA_Data.fsVersion & g.av(1018834281)) = False Then
                ASA_Graphics_Capture.CreateNewFileList()
            End If
            If File.Exists(ASA_Data.ASAAppData & g.av(1018844223)) = False Then
                ASA_Graphics_Capture.CreateNewWxInfList()
            End If
            If File.Exists(ASA_Data.ASAAppData & g.av(1018833078)) = False Then
                ASA_Graphics_Capture.CreateCaptureConfig()
            End If
        Catch ex As Exception
            ' An exception ends the remaining checks, and any files already created stay in place.
            LogMessage(ASA_Data.ASAAppData, g.av(1018847894) & ex.Message, g.av(1018827939), False, True)
        End Try
    End Sub
End Class

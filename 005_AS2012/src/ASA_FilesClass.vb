' Finds the folders that the simulator chosen by ASA_Data.SimSelection uses: its install folder,
' its documents folder and its application-data folder. It also loads and backs up a binary
' station file. Each path lookup tries, in order, a value the user saved under one fixed HKCU key,
' then the standard registry entries or Environment special folders, and finally
' BrowseForNewFolder. BrowseForNewFolder can ask the user for a folder and writes the choice back
' under that same key, so the next lookup finds it. A candidate folder counts only if a marker
' file is present: _cfg.xml for the install folder, and StationExtras.xml or StationType.inf for
' the data folder. The paths returned end in a backslash. GetFSStationMappingFile and
' BackupFSStationDatabases depend on GetFSPath and GetFSPrivateDataPath to know where to read and
' write.
Imports System.IO
Imports System.Environment
Imports PeldaTo
Imports WorldData
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Threading

Public Class ASA_FilesClass


    ''' <summary>
    ''' Chooses which folder BrowseForNewFolder looks up, which hint it shows, and which registry
    ''' value name it reads and writes.
    ''' </summary>
    Public Enum foldertype
        FSXFolder
        P3DFolder
        FSXAppDataFolder
        P3DAppDataFolder
        FSXMyDocsFolder
        P3DMyDocsFolder
        FS9Folder
        FS9AppDataFolder
        FS9MyDocsFolder
    End Enum

    ''' <summary>
    ''' Returns either a folder path string ending in a backslash or Nothing. A saved value is
    ''' returned at once only for the app-data kinds listed in the first check, and only when one of
    ''' the two marker files exists there. With browse False, the method never shows UI and returns
    ''' Nothing whenever that early return does not happen. With browse True, it shows an
    ''' instruction box and then a folder browser, and saves an accepted choice to the registry.
    ''' </summary>
    Public Shared Function BrowseForNewFolder(ByVal ftype As foldertype, ByVal autoscaleSize As Single, Optional ByVal browse As Boolean = False) As Object
     
        Dim message2 As String = Nothing
        Dim fsType As String = Nothing
        Dim regpath As String = Nothing
        Dim regkey As String = Nothing
        Dim rk As Microsoft.Win32.RegistryKey = Nothing
        Dim devMachine As Boolean = False

        ' devMachine is True only when the OS major version is exactly 6. It changes nothing but
        ' the hint text in message2, which is shown in the browser description.
        If Environment.OSVersion.Version.Major = 6 Then devMachine = True Else devMachine = False

        ' Every branch uses the same registry path and differs only in value name. These value
        ' names are the same ones that GetFSPath, GetFSMyDocumentsPath and GetFSPrivateDataPath
        ' read, so a folder saved here is what those lookups find next time.
        Select Case ftype
            Case foldertype.FSXAppDataFolder
                fsType = "FSX"
                If devMachine Then
                    message2 = "AppData\Roaming\Microsoft"
                Else
                    message2 = "AppData\Roaming\Microsoft\FSX"
                End If

                regpath = "Software\Microsoft\Microsoft Games\Flight Simulator\AutoSave\Playback\Flight Simulator Files"
                regkey = "SAFSXAD"


            Case foldertype.P3DAppDataFolder
                fsType = "Prepar3D"
                If devMachine Then
                    message2 = "AppData\Roaming\Lockheed Martin\Prepar3D v3"
                Else
                    message2 = "AppData\Roaming\Lockheed Martin\Prepar3D v3"
                End If

                regpath = "Software\Microsoft\Microsoft Games\Flight Simulator\AutoSave\Playback\Flight Simulator Files"
                regkey = "SAPPDATA"


            Case foldertype.FSXFolder
                fsType = "FSX"
                If devMachine Then
                    message2 = "Program File x86(32Bit) or Program Files\Microsoft Games\Flight Simulator X"
                Else
                    message2 = "Program Files\Microsoft Games\Flight Simulator X"
                End If

                regpath = "Software\Microsoft\Microsoft Games\Flight Simulator\AutoSave\Playback\Flight Simulator Files"
                regkey = "SAFSX"

            Case foldertype.P3DFolder
                fsType = "Prepar3D"
                If devMachine Then
                    message2 = "Program File x86(32Bit) or \Program Files\Lockheed Martin\Prepar3D v3"
                Else
                    message2 = "Program Files\Lockheed Martin\Prepar3D v3"
                End If

                regpath = "Software\Microsoft\Microsoft Games\Flight Simulator\AutoSave\Playback\Flight Simulator Files"
                regkey = "SAPX"

            Case foldertype.FSXMyDocsFolder
                fsType = "FSX"
                If devMachine Then
                    message2 = "My Documents\My Games\FSX"
                Else
                    message2 = "My Documents\My Games"
                End If

                regpath = "Software\Microsoft\Microsoft Games\Flight Simulator\AutoSave\Playback\Flight Simulator Files"
                regkey = "MyDocs"

            Case foldertype.P3DMyDocsFolder
                fsType = "Prepar3D"
                If devMachine Then
                    message2 = "My Documents\My Games\Prepar3D v3"
                Else
                    message2 = "My Documents\My Games"
                End If

                regpath = "Software\Microsoft\Microsoft Games\Flight Simulator\AutoSave\Playback\Flight Simulator Files"
                regkey = "MyDocsP3D"


        End Select

        Dim regvalue As String = Nothing
        ' If the key is missing, OpenSubKey returns Nothing and the GetValue call throws. The
        ' Catch swallows that, leaving regvalue Nothing, so the marker check below is skipped.
        Try
            rk = Registry.CurrentUser.OpenSubKey(regpath)
            regvalue = rk.GetValue(regkey)
        Catch ex As Exception
            'no key found
        End Try

        'check that the users forced path actually has files in it
        ' 20080202 - changed Alpha_Index.mif to StationType.inf
        If regvalue IsNot Nothing AndAlso regvalue <> String.Empty AndAlso (ftype = foldertype.FS9AppDataFolder Or ftype = foldertype.FSXAppDataFolder) Then

            ' The marker name is appended straight to the stored text. Values saved by this method
            ' already end in a backslash, so the result names a file inside that folder.
            Dim checkfile As String = regvalue & "StationExtras.xml"
            Dim checkfile2 As String = regvalue & "StationType.inf"

            ' Dir returns the matched file name, or an empty string when nothing matches. Finding
            ' either marker file is enough to accept the folder.
            If Dir(checkfile, FileAttribute.Normal) <> String.Empty Or Dir(checkfile2, FileAttribute.Normal) <> String.Empty Then

                If Not regvalue.EndsWith("\") Then regvalue += "\"


                Return regvalue

            End If

        End If

        ' Everything from here on is user interaction. With browse False, control jumps to the
        ' final Return Nothing.
        If browse = True Then

            ' The instruction box is modal: ShowDialog blocks until the user presses OK, and only
            ' then is the box closed and disposed before the folder browser opens.
            Dim msgbox As New HiFi_Util_Msg(autoscaleSize)
            With msgbox
                .StartPosition = FormStartPosition.CenterScreen
                If ftype = foldertype.FSXAppDataFolder Then
                    .Message = "If you see a FOLDER BROWSER - THAT's GOOD!" + vbCrLf + vbCrLf +
                               "If no FOLDER BROWSER appears," + vbCrLf +
                               "1) Create a directory in your hard drive for your " + fsType + vbCrLf +
                               "2) Make sure your Tellania GPS data files area included there" + vbCrLf +
                               "3) You will be able to create the BROWSE TO - AUTO TRACKER DIRECTORY" + vbCrLf +
                               "4) BROWSE TO your newly created empty auto tracker directory" + vbCrLf +
                               "5) Then BROWSE TO your simulator AppData Directory"
                Else
                    .Message = "If you see a FOLDER BROWSER - THAT's GOOD!" + vbCrLf + _
                               "If no FOLDER BROWSER appears," + vbCrLf +
                               "1) Create a directory in your hard drive for your " + fsType + vbCrLf +
                               "2) BROWSE TO your simulator directory"
                End If

                .Title = fsType + " Path Could not be found"
                .ButtonStyle = HiFi_Util_Msg.eButtonStyle.btnOKOnly
                .MessageIcon = HiFi_Util_Msg.eMessageIcon.ibmMsgImportant
                .ShowDialog()
                .Close()
                .Dispose()
            End With

            ' With the new-folder button hidden, the user can only pick a folder that already
            ' exists.
            Dim fbd As New FolderBrowserDialog
            fbd.ShowNewFolderButton = False

            With fbd
                .Description = "BROWSE TO YOUR " + fsType + " '" + message2 + "' DIRECTORY" + vbCrLf + vbCrLf +
                               "If you see a FOLDER BROWSER - THAT's GOOD!!!"
            End With

            If fbd.ShowDialog = Windows.Forms.DialogResult.OK Then

                If fbd.SelectedPath IsNot Nothing Then

                    ' The trailing backslash is added before the marker check and before saving.
                    ' Stored values therefore always end in a backslash, which the concatenations
                    ' in the lookup properties rely on.
                    Dim s As String = fbd.SelectedPath
                    If Not s.EndsWith("\") Then s += "\"

                    'check that the users forced path actually has files in it
                    ' 20080202 - changed Alpha_Index.mif to StationType.inf
                    If ftype = foldertype.FS9AppDataFolder Or ftype = foldertype.FSXAppDataFolder Or ftype = foldertype.P3DAppDataFolder Then

                        Dim checkfile As String = s & "StationExtras.xml"
                        Dim checkfile2 As String = s & "StationType.inf"

                        If Dir(checkfile, FileAttribute.Normal) <> String.Empty Or Dir(checkfile2, FileAttribute.Normal) <> String.Empty Then
                            ' OpenSubKey with True opens the key writable. It does not create the
                            ' key, so the key must already exist. The value name is the regkey
                            ' picked in the Select above.
                            Dim adrk As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Microsoft Games\Flight Simulator\AutoSave\Playback\Flight Simulator Files", True)
                            adrk.SetValue(regkey, s, RegistryValueKind.String)

                            Return s
                        Else

                            ' After this message the If blocks end without a Return, so control
                            ' reaches the final Return Nothing.
                            Dim msgbox2 As New HiFi_Util_Msg(autoscaleSize)
                            With msgbox2
                                .StartPosition = FormStartPosition.CenterScreen
                                .Message = "The selected path either does not exist," + vbCrLf +
                                           "or it doesn't contain any Station data."

                                .Title = fsType + " Path Could not be found"
                                .ButtonStyle = HiFi_Util_Msg.eButtonStyle.btnOKOnly
                                .MessageIcon = HiFi_Util_Msg.eMessageIcon.ibmMsgImportant
                                .ShowDialog()
                                .Close()
                                .Dispose()
                            End With

                        End If

                    Else
                        ' Install and documents folders are saved without any content check.
                        ' GetFSPath later accepts a saved install folder only if it contains
                        ' _cfg.xml.
                        Dim arrk As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Microsoft Games\Flight Simulator\AutoSave\Playback\Flight Simulator Files", True)
                        arrk.SetValue(regkey, s, RegistryValueKind.String)
                        Return s
                    End If


                Else

                    ' Reached when the browser reports OK but SelectedPath is Nothing.
                    Dim msgbox2 As New HiFi_Util_Msg(autoscaleSize)
                    With msgbox2
                        .StartPosition = FormStartPosition.CenterScreen
                        .Message = "Path is not found."
                        .Title = fsType + " Path Could not be found"
                        .ButtonStyle = HiFi_Util_Msg.eButtonStyle.btnOKOnly
                        .MessageIcon = HiFi_Util_Msg.eMessageIcon.ibmMsgImportant
                        .ShowDialog()
                        .Close()
                        .Dispose()
                    End With

                    Return Nothing
                End If

            Else

                ' Reached when the user cancels or closes the folder browser.
                Dim msgbox2 As New HiFi_Util_Msg(autoscaleSize)
                With msgbox2
                    .StartPosition = FormStartPosition.CenterScreen
                    .Message = "Path is not found."
                    .Title = fsType + " Path Could not be found"
                    .ButtonStyle = HiFi_Util_Msg.eButtonStyle.btnOKOnly
                    .MessageIcon = HiFi_Util_Msg.eMessageIcon.ibmMsgImportant
                    .ShowDialog()
                    .Close()
                    .Dispose()
                End With

                Return Nothing

            End If

        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Looks in this order: the saved HKCU value (SAFSX or SAPX), then SetupPath from the
    ''' simulator's own key, then the same entry under Wow6432Node. Any candidate is accepted only
    ''' if it holds _cfg.xml. If none does, or anything throws, the property falls back to
    ''' BrowseForNewFolder, whose Object result is converted to String, with Nothing staying
    ''' Nothing.
    ''' </summary>
    Public Shared ReadOnly Property GetFSPath(Optional ByVal browse As Boolean = False) As String
        Get

            Try

                Dim rKey As Microsoft.Win32.RegistryKey

                'first, look in the registry for a manually set sim path
                Dim fpath As String = Nothing
                Try


                    Dim regpath2 As String = Nothing
                    Dim regkey2 As String = Nothing

                    regpath2 = "Software\Microsoft\Microsoft Games\Flight Simulator\AutoSave\Playback\Flight Simulator Files"

                    ' Only selections 0 and 1 map to a saved value name.
                    Select Case ASA_Data.SimSelection
                        Case 0
                            regkey2 = "SAFSX"
                        Case 1
                            regkey2 = "SAPX"
                    End Select


                    Dim rk As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey(regpath2)
                    ' If the value is absent, GetValue returns Nothing, and the EndsWith call on
                    ' the next line throws. The inner Catch then moves on to the registry install
                    ' entries.
                    fpath = rk.GetValue(regkey2)

                    If Not fpath.EndsWith("\") Then fpath += "\"

                    'if the directory doesn't have _cfg.xml file in it, then it's invalid and so is the fsxpath
                    If Dir(fpath & "_cfg.xml", FileAttribute.Normal) <> String.Empty Then

                        Return fpath

                    End If

                Catch ex As Exception


                    fpath = Nothing

                End Try

                ' "InvalidPath" is both the start value and the default passed to GetValue. One
                ' comparison therefore covers a missing value, and the Catch covers a missing key.
                Dim simpath As String = "InvalidPath"


                Try
                    Select Case AS2012.ASA_Data.SimSelection

                        Case 0

                            ' Selection 0 reads HKLM, but selection 1 reads HKCU in this first
                            ' attempt. The fallback below uses HKLM for both.
                            rKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Microsoft Games\FSX\FSX", False)
                            simpath = rKey.GetValue("SetupPath", "InvalidPath")

                        Case 1

                            rKey = Registry.CurrentUser.OpenSubKey("Software\Lockheed Martin\Prepar3D v3", False)
                            simpath = rKey.GetValue("SetupPath", "InvalidPath")


                    End Select

                Catch ex As Exception

                    simpath = "InvalidPath"

                End Try

                If simpath = "InvalidPath" Or simpath Is Nothing Then

                    ' The second attempt reads the Wow6432Node branch of HKLM, where entries of
                    ' 32-bit programs are kept on 64-bit Windows.
                    Try

                        Select Case AS2012.ASA_Data.SimSelection

                            Case 0

                                rKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\Microsoft\Microsoft Games\FSX\FSX", False)
                                simpath = rKey.GetValue("SetupPath", "InvalidPath")

                            Case 1

                                rKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\Lockheed Martin\Prepar3D v3", False)
                                simpath = rKey.GetValue("SetupPath", "InvalidPath")


                        End Select

                    Catch ex As Exception

                        simpath = "InvalidPath"

                    End Try

                    'If it is still invalid, then browse for the folder
                    If simpath = "InvalidPath" Or simpath Is Nothing Then

                        ' Only selections 0 and 1 reach the browser here. Any other selection
                        ' leaves simpath as "InvalidPath" and continues to the checks below.
                        Select Case AS2012.ASA_Data.SimSelection

                            Case 0

                                Return BrowseForNewFolder(ASA_FilesClass.foldertype.FSXFolder, ASA_Data.autoScaleSize, browse)


                            Case 1

                                Return BrowseForNewFolder(ASA_FilesClass.foldertype.P3DFolder, ASA_Data.autoScaleSize, browse)

                        End Select

                    End If

                End If

                'make sure the path returned always has a '\' at the end
                If Not simpath.EndsWith("\") Then simpath += "\"

                'if the directory doesn't have the _cfg.xml file in it, then it's invalid and so is the fsxpath
                If Dir(simpath & "_cfg.xml", FileAttribute.Normal) = String.Empty Then

                    ' A setup path that exists in the registry but whose folder has no _cfg.xml is
                    ' treated the same as a missing one.
                    Select Case AS2012.ASA_Data.SimSelection

                        Case 0

                            Return BrowseForNewFolder(ASA_FilesClass.foldertype.FSXFolder, ASA_Data.autoScaleSize, browse)


                        Case 1

                            Return BrowseForNewFolder(ASA_FilesClass.foldertype.P3DFolder, ASA_Data.autoScaleSize, browse)


                    End Select

                End If

                Return simpath


            Catch ex As Exception

                ' Any unexpected exception in the lookup ends in the same browse fallback.
                ' Selections other than 0 and 1 give Nothing.
                Select Case AS2012.ASA_Data.SimSelection

                    Case 0

                        Return BrowseForNewFolder(ASA_FilesClass.foldertype.FSXFolder, ASA_Data.autoScaleSize, browse)


                    Case 1

                        Return BrowseForNewFolder(ASA_FilesClass.foldertype.P3DFolder, ASA_Data.autoScaleSize, browse)


                    Case Else
                        Return Nothing

                End Select


            End Try

            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' lastplanpath switches the value name from the documents folder (MyDocs, MyDocsP3D) to SLPFSX
    ''' or SLPP3D. A saved value is returned without checking that the folder exists. If no value is
    ''' saved, EndsWith on Nothing throws, and the Catch moves on to the default documents folder.
    ''' </summary>
    Public Shared ReadOnly Property GetFSMyDocumentsPath(Optional ByVal browse As Boolean = False, Optional ByVal lastplanpath As Boolean = False) As String
        Get

            Dim regpath As String = Nothing
            Dim regkey As String = Nothing

            regpath = "Software\Microsoft\Microsoft Games\Flight Simulator\AutoSave\Playback\Flight Simulator Files"

            Select Case ASA_Data.SimSelection

                Case 0

                    If lastplanpath Then regkey = "SLPFSX" Else regkey = "MyDocs"

                Case 1

                    If lastplanpath Then regkey = "SLPP3D" Else regkey = "MyDocsP3D"

            End Select

            Dim rk As Microsoft.Win32.RegistryKey

            Dim regvalue As String = Nothing

            Try
                rk = Registry.CurrentUser.OpenSubKey(regpath)
                regvalue = rk.GetValue(regkey)

                If Not regvalue.EndsWith("\") Then regvalue += "\"

                Return regvalue

            Catch ex As Exception

                regvalue = Nothing

            End Try


            ' If that fails, check the standard windows system environment to get the "my docments\fsx  path
            Dim tpath As String

            Try

                ' SpecialFolder.Personal is the user's Documents folder. The simulator-specific
                ' subfolder is appended below.
                tpath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)

            Catch ex As Exception

                Return Nothing

            End Try

            'make sure the path returned always has a '\' at the end
            If Not tpath.EndsWith("\") Then tpath += "\"

            'check for the default 
            If ASA_Data.SimSelection = 0 Then

                tpath += "My Games\FSX\"

            Else

                tpath += "My Games\Prepar3D v3\"

            End If


            ' Dir on a path ending in a backslash looks inside that folder. tpath is returned only
            ' when Dir finds an entry there; otherwise the result is Nothing, not an empty string.
            If Dir(tpath, FileAttribute.Normal) <> String.Empty Then

                Return tpath

            Else

                Return Nothing

            End If

        End Get
    End Property

    ''' <summary>
    ''' Tries the saved HKCU value (SAFSXAD or SAPPDATA) first. If that folder lacks
    ''' StationExtras.xml, the property first tries to seed it with NavData\Custom.xml copied from
    ''' ASA_Data.FSXPath. The saved folder is accepted if either marker file is then present.
    ''' Otherwise it checks the default folder under the roaming application data folder, then falls
    ''' back to BrowseForNewFolder. Failure yields String.Empty rather than Nothing.
    ''' </summary>
    Public Shared ReadOnly Property GetFSPrivateDataPath(Optional ByVal browse As Boolean = False) As String
        Get

            Dim regvalue As String = Nothing
            Dim AppDataPath As String

            Try

                Dim regpath As String = Nothing
                Dim regkey As String = Nothing

                Dim rk As Microsoft.Win32.RegistryKey

                regpath = "Software\Microsoft\Microsoft Games\Flight Simulator\AutoSave\Playback\Flight Simulator Files"

                Select Case ASA_Data.SimSelection

                    Case 0

                        regkey = "SAFSXAD"

                    Case 1

                        regkey = "SAPPDATA"

                End Select


                rk = Registry.CurrentUser.OpenSubKey(regpath)

                ' A missing value leaves regvalue Nothing, so EndsWith throws and the outer Catch
                ' sends control to the default-folder check.
                regvalue = rk.GetValue(regkey)

                If Not regvalue.EndsWith("\") Then regvalue += "\"


                Try
                    'copy the stationdatabase file if we now have an app data folder now part 2
                    If Dir(regvalue & "StationExtras.xml", FileAttribute.Normal) = String.Empty Then
                        ' The copy source comes from ASA_Data.FSXPath, not from GetFSPath. Any
                        ' copy failure is ignored, and the marker check below decides.
                        Dim dbfile As String = ASA_Data.FSXPath & "NavData\Custom.xml"
                        Dim appdatadbfile As String = regvalue & "StationExtras.xml"
                        FileCopy(dbfile, appdatadbfile)
                    End If

                Catch ex As Exception

                    'ignore error here
                End Try

                ' 20080202 - changed Alpha_Index.mif to StationType.inf
                If Dir(regvalue & "StationExtras.xml", FileAttribute.Normal) <> String.Empty Or
                   Dir(regvalue & "StationType.inf", FileAttribute.Normal) <> String.Empty Then

                    Return regvalue

                Else
                    'don't exit here - see what we get with the appdata path

                End If


            Catch ex As Exception
                'no key found
                regvalue = Nothing

            End Try


            ' If that fails, check the standard windows system environment to get the Application Data path
            Try

                ' SpecialFolder.ApplicationData is the roaming application data folder.
                AppDataPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)

            Catch ex As Exception

                Select Case ASA_Data.SimSelection

                    Case 0

                        Return BrowseForNewFolder(ASA_FilesClass.foldertype.FSXAppDataFolder, ASA_Data.autoScaleSize, browse)


                    Case 1

                        Return BrowseForNewFolder(ASA_FilesClass.foldertype.P3DAppDataFolder, ASA_Data.autoScaleSize, browse)

                    Case Else
                        Return Nothing

                End Select

            End Try

            'make sure the path returned always has a '\' at the end
            If Not AppDataPath.EndsWith("\") Then AppDataPath += "\"

            'check for the default 
            If ASA_Data.SimSelection = 1 Then

                AppDataPath += "Lockheed Martin\Prepar3D v3\"

            Else

                AppDataPath += "Microsoft\FSX\"

            End If

            ' 20080202 - changed Alpha_Index.mif to StationType.inf
            If Dir(AppDataPath & "StationExtras.xml", FileAttribute.Normal) = String.Empty And Dir(AppDataPath & "StationType.inf", FileAttribute.Normal) = String.Empty Then

                ' With browse False, BrowseForNewFolder only re-examines the saved value. It
                ' returns that value if it holds a marker file, and Nothing otherwise, which the
                ' next check turns into String.Empty.
                Select Case ASA_Data.SimSelection

                    Case 0

                        AppDataPath = BrowseForNewFolder(ASA_FilesClass.foldertype.FSXAppDataFolder, ASA_Data.autoScaleSize, browse)


                    Case 1

                        AppDataPath = BrowseForNewFolder(ASA_FilesClass.foldertype.P3DAppDataFolder, ASA_Data.autoScaleSize, browse)


                End Select


            End If

            ' Callers get String.Empty instead of Nothing, so string concatenation on the result
            ' never meets a null value.
            If AppDataPath Is Nothing Then Return String.Empty

            If Not AppDataPath.EndsWith("\") Then AppDataPath += "\"

            Return AppDataPath

        End Get
    End Property

    ''' <summary>
    ''' Reads StationExtras.xml from the folder GetFSPath returns. AppDataPath is used only as the
    ''' log target. Each record is 4 ID bytes, three 4-byte Singles (latitude, longitude,
    ''' elevation), one length byte and that many name bytes; a name of 5 bytes gives a 22-byte
    ''' record. Accepted records are appended to Station.IndexedStationData buckets. The method sets
    ''' Station.LastUpdate and may populate airport data.
    ''' </summary>
    Public Shared Sub GetFSStationMappingFile(ByVal AppDataPath As String, Optional ByVal altpath As String = Nothing)

        Try

            Dim FSXPath As String = GetFSPath(False)

            ' Logging does not stop the method. With a bad path, opening the FileStream throws,
            ' and the outer Catch logs the message.
            If FSXPath Is Nothing Or FSXPath = "InvalidPath" Then HiFi_Logging.LogMessage(AppDataPath, "Couldn't locate " & FSXPath & ". Verify your installation path and if necessary re-run EZ-Dock Setup.", "Failure", False, True)

            Dim fn As String = FSXPath & "StationExtras.xml"

            Dim hFile As Integer = FreeFile()

            Dim fs As New FileStream(fn, FileMode.Open, FileAccess.Read, FileShare.Read)
            fs.Seek(0, SeekOrigin.Begin)

            ' The encoding affects only character and string reads. This loop uses ReadByte and
            ' ReadSingle, so the encoding plays no part, and names are built from raw bytes with
            ' Chr.
            Dim binreader As New BinaryReader(fs, System.Text.Encoding.UTF32)

            Dim ubits(3) As Byte
            Dim lat As Single = 0, lon As Single = 0, Elevation As Single = 0
            Dim stationname As String = Nothing

            Dim lLinesRead As Int64 = 0
            Dim j As Integer = 0

            While (binreader.BaseStream.Position < binreader.BaseStream.Length)
                ' Progress is 20 plus the percentage of 18000 accepted records, capped at 60. For
                ' example, 3600 records gives 20 + 20 = 40, and 9000 records gives 70, which is
                ' capped to 60.
                Dim prog As Integer = CInt(CInt(CInt(20) + Int((lLinesRead / 18000) * 100)))
                If prog > 60 Then prog = 60

                ' j counts from 0 to 21, so progress is published and the thread sleeps 1 ms once
                ' every 22 loop passes. This keeps updates cheap while letting other threads
                ' observe Init_Progress.
                If j > 20 Then
                    ASA_Data.Init_Progress = prog
                    j = 0
                    System.Threading.Thread.Sleep(1)
                Else
                    j += 1
                End If


                stationname = Nothing

                ' A truncated final record throws EndOfStreamException. The error is logged and
                ' the loop is left, but records already stored remain, and the reader and stream
                ' are still closed below.
                Try
                    ubits(0) = binreader.ReadByte
                    ubits(1) = binreader.ReadByte
                    ubits(2) = binreader.ReadByte
                    ubits(3) = binreader.ReadByte

                    lat = binreader.ReadSingle
                    lon = binreader.ReadSingle
                    Elevation = binreader.ReadSingle

                    Dim strlen As Byte = binreader.ReadByte

                    For ii As Integer = 1 To strlen
                        stationname &= Chr(binreader.ReadByte)
                    Next

                Catch ex As Exception

                    HiFi_Logging.LogMessage(AppDataPath, "Invalid station extras file format in FS version " & ASA_Data.fsVersion & ".  Report this on the Yahoo User Group.", "Failure", False, True)
                    Exit While

                End Try

                ' Longitudes above 179 are moved into the negative range, so 270 becomes -90.
                If lon > 179 Then lon -= 360

                Dim s As New Station.StationStruct
                With s
                    .Name = stationname
                    ' The four ID bytes become characters. A trailing zero byte marks a
                    ' 3-character ID, so the bytes 'A', 'B', 'C', 0 give "ABC".
                    .ICAOID = Chr(ubits(0)) & Chr(ubits(1)) & Chr(ubits(2)) & Chr(ubits(3))
                    If .ICAOID.EndsWith(Chr(0)) Then .ICAOID = .ICAOID.Substring(0, 3)

                    ' The record needs an ID of at least 3 characters and a position other than
                    ' exactly (0, 0).
                    If .ICAOID.Length > 2 And Not (lat = 0 And lon = 0) Then
                        .Latitude = lat
                        .Longitude = lon
                        ' Int rounds toward negative infinity before CInt, so 12.9 becomes 12 and
                        ' -0.5 becomes -1.
                        .ElevationM = CInt(Int(Elevation))
                        .City = String.Empty
                        .StateorProvice = String.Empty
                        .Country = String.Empty

                        If .Name = Nothing Then .Name = String.Empty

                        ' Only records that pass the checks are counted. This counter feeds both
                        ' the progress value and the final log line.
                        lLinesRead += 1

                        .StationType = Station.StationTypes.Airport

                        'sorting appears flaky on vari-length strings and non-int numbers
                        'save each lat/lon into a known table by it's starting char, then it's not so bad
                        'at the search it takes and extra step to find the first letter
                        If .ICAOID.Length >= 3 Then

                            ' Records are grouped into buckets by GetIndexBasedonICAOID, so a
                            ' search scans one bucket instead of the whole table.
                            Dim index As Integer = Station.GetIndexBasedonICAOID(.ICAOID)

                            ' A bucket starts with no array. ReDim creates it with one slot, and
                            ' later records grow it by one slot with ReDim Preserve, keeping
                            ' earlier entries.
                            If Station.IndexedStationData(index).StationData Is Nothing Then
                                ReDim Station.IndexedStationData(index).StationData(0)
                            Else
                                ReDim Preserve Station.IndexedStationData(index).StationData(UBound(Station.IndexedStationData(index).StationData) + 1)
                            End If


                            ' Index is set before s is stored, so the stored record carries its
                            ' own slot number within the bucket.
                            .Index = UBound(Station.IndexedStationData(index).StationData)
                            Station.IndexedStationData(index).StationData(UBound(Station.IndexedStationData(index).StationData)) = s

                        End If

                    End If
                End With
            End While

            binreader.Close()
            fs.Close()
            fs.Dispose()

            'update the time so we know we've already loaded the data
            Station.LastUpdate = Now

            HiFi_Logging.LogMessage(AppDataPath, "Number of Single Channel FS5-FS9 Stations loaded: " & lLinesRead.ToString & vbCrLf, "Success", True, True)

            ' Populate_Airport_Data runs only while IndexedAirportData(104) holds no data. Once
            ' that slot is filled, later calls skip it.
            If Station.IndexedAirportData(104).StationData Is Nothing Then Station.Populate_Airport_Data()

            HiFi_Logging.LogMessage(AppDataPath, "Successfully loaded FS Stations data" & vbCrLf, "Success", True, True)

        Catch ex As Exception

            HiFi_Logging.LogMessage(AppDataPath, "Failed to load .mif file " & ex.Message, "Failure", True, True)

        End Try

    End Sub

    ''' <summary>
    ''' Copies StationExtras.xml from the data folder into a HiFiBackups subfolder of the install
    ''' folder, creating that subfolder if needed. Both lookups pass False, so no dialog can appear.
    ''' If the source file is missing, the method logs and returns before the final success message.
    ''' Errors are caught and logged.
    ''' </summary>
    Public Shared Sub BackupFSStationDatabases(ByVal AppDataPath As String, Optional ByVal grf As String = Nothing)

        Try


            Dim FSXPath As String = GetFSPath(False)
            Dim FSXdataPath As String = GetFSPrivateDataPath(False)


            Dim mydatapath As String = FSXdataPath & "StationExtras.xml"

            If Dir(mydatapath, FileAttribute.Normal) <> String.Empty Then

                HiFi_Logging.LogMessage(AppDataPath, "Backing up FSX Stations data to user path as 'AppDataStationExtras.xml'", "Success", True, True)

                'make a backups directory
                If Not Dir(FSXPath & "HiFiBackups\", FileAttribute.Directory) <> String.Empty Then

                    ' Dir with FileAttribute.Directory returns the folder's name when it exists,
                    ' so MkDir runs only for a missing folder.
                    MkDir(FSXPath & "HiFiBackups\")

                End If

                FileCopy(mydatapath, FSXPath & "HiFiBackups\AppDataStationExtras.xml")


            Else

                HiFi_Logging.LogMessage(AppDataPath, "Could not find FS-" & AS2012.ASA_Data.fsVersion & " StationExtras.xml file at " & FSXdataPath, "Success", True, True)
                Return

            End If

            HiFi_Logging.LogMessage(AppDataPath, "Backed up the FSX Stations datbase file.", "Success", True, True)

        Catch ex As Exception

            HiFi_Logging.LogMessage(AppDataPath, "Backup of FSX Stations data error " & ex.Message, "Success", True, True)

        End Try

    End Sub

    ''' <summary>
    ''' The process check decides only whether a log line is written. The restart message box is
    ''' shown whether or not the simulator is running. Any exception shows a different connection
    ''' message instead.
    ''' </summary>
    Private Sub CheckFSXRestart(ByVal AppPath As String)

        Try

            Dim runwarning As Boolean = False

            ' IIf evaluates both arguments, so both process-name lookups run and the selection
            ' only decides which array is kept. CType then turns IIf's Object result back into a
            ' Process array.
            Dim procs As Process() = CType(IIf(ASA_Data.SimSelection = 0, Process.GetProcessesByName("fsx"), Process.GetProcessesByName("Prepar3D")), Process())

            ' The loop stops at the first process it sees, so runwarning is True exactly when the
            ' array is non-empty.
            For Each test As Process In procs

                runwarning = True

                Exit For

            Next

            If runwarning Then HiFi_Logging.LogMessage(AppPath, "Flight Simulator is running warning user.", "Success", True, True)


            MsgBox("If you have just installed HiFi EZ-Dock, we strong recommend you fully exit the simulator." + vbCrLf +
                                " Then restart it.  This is necessary to save the airplane setting into the .", MsgBoxStyle.Exclamation, ASA_Data.fsVersion + " Has to be restarted first")

        Catch ex As Exception

            HiFi_Logging.LogMessage(AppPath, "Failed to load .mif file ", "Failure", True, True)

            MsgBox("The Tellania software does not appear to be connected to the simulator. " +
                   "Please verify that it is installed, then restart both programs", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, ASA_Data.fsVersion + "Holiday Connection Time")


        End Try

    End Sub


End Class

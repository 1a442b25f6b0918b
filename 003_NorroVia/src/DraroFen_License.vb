Imports System.Net
Imports Microsoft.Win32
Imports PeldaTo

''' <summary>
''' Keeps the licence state for the application in shared fields, so every method works on one key
''' and one data folder. Verify is the entry point: it stores the data folder and product name that
''' the other methods read, then checks the stored key or prompts for one. Perform_Online_Activation
''' builds its file path from AppDataFolder. If Verify has not run first, that field is Nothing and
''' the path is just the resource text.
''' </summary>
Public Class DraroFen_License

    ''' <summary>
    ''' Single shared checker used for every Verify_License and Generate_MachineCode call in this
    ''' class.
    ''' </summary>
    Public Shared LicenseCheck As New DraroFen_LicenseCheck
    ''' <summary>
    ''' Current licence key. Nothing means no key has been accepted yet. Verify fills it from the
    ''' registry, the prompt loops reset it to Nothing after each rejected entry, and
    ''' Perform_Online_Activation places it in the activation URL.
    ''' </summary>
    Public Shared Licensekey As String = Nothing

#Region " Internet Activation "
    ''' <summary>
    ''' Assigned only in Verify. It is the prefix for the activation record file and is passed to
    ''' every log call.
    ''' </summary>
    Private Shared AppDataFolder As String = Nothing
    ''' <summary>
    ''' Assigned only in Verify, where it is lower-cased and matched against the product labels to
    ''' choose the product id.
    ''' </summary>
    Private Shared Product As String = Nothing

    ''' <summary>
    ''' Contacts the activation server with the current key and this machine's code, then acts on a
    ''' numeric reply. Only reply 711 writes the activation record and returns True. Replies 717 and
    ''' 727 show an error, and 727 also prompts for a new key. Any other reply or any exception
    ''' shows a generic failure and returns False. A progress form stays open during the request,
    ''' and the UI thread sleeps about two seconds twice.
    ''' </summary>
    Public Shared Function Perform_Online_Activation(ByVal AutoScale As Single, ByVal ASAAppData As String) As Boolean

        Dim frmUserMsg As New DraroFen_Util_Msg(AutoScale)
        frmUserMsg.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        frmUserMsg.Message = My.Resources.Res089
        frmUserMsg.Title = My.Resources.Res090
        frmUserMsg.ButtonStyle = DraroFen_Util_Msg.eButtonStyle.None
        frmUserMsg.MessageIcon = DraroFen_Util_Msg.eMessageIcon.Information
        ' The form is shown modelessly and Update forces it to paint now. Sleep blocks the message
        ' loop, so without Update the text would not appear before the pause.
        frmUserMsg.Show()
        frmUserMsg.Update()
        System.Threading.Thread.Sleep(2000)
        frmUserMsg.Message = My.Resources.Res091
        frmUserMsg.Update()

        ' Attempt to perform internet online activation
        Dim DraroFenActServer As String = My.Resources.Res092
        ' The URL is plain concatenation: resource prefix, key, another resource part, then the
        ' machine code. A Nothing key adds an empty segment rather than throwing.
        Dim OnlineActivationURL As String = DraroFenActServer & My.Resources.Res093 & Licensekey & My.Resources.Res096 & LicenseCheck.Generate_MachineCode(ASAAppData)

        Try
            Dim myWebclient As New WebClient
            Dim WebString As String = myWebclient.DownloadString(OnlineActivationURL)
            ' The first 12 characters of the reply are skipped and Val reads the number that
            ' follows. A reply shorter than 12 characters throws, which the Catch below treats as
            ' failure. If no digits follow, Val gives 0, which falls to Case Else.
            Dim OnlineActivationCode As Integer = Val(WebString.Substring(12))
            frmUserMsg.Message = My.Resources.Res100
            frmUserMsg.Update()
            System.Threading.Thread.Sleep(2000)
            frmUserMsg.Close()

            Select Case OnlineActivationCode

                Case 711

                    ' Writes the machine code, computed again rather than reused from the URL, as
                    ' the only line of the activation record file. OpenMode.Output creates the
                    ' file or overwrites it.
                    Dim FilePath As String = AppDataFolder & My.Resources.Res095
                    Dim FileNum As Integer = FreeFile()
                        FileOpen(FileNum, FilePath, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
                        PrintLine(FileNum, LicenseCheck.Generate_MachineCode(ASAAppData))
                    FileClose(FileNum)

                    Dim frmSuccess As New DraroFen_Util_Msg(AutoScale)
                    frmSuccess.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                    frmSuccess.Message = My.Resources.Res097
                    frmSuccess.Title = My.Resources.Res098
                    frmSuccess.ButtonStyle = DraroFen_Util_Msg.eButtonStyle.OK
                    frmSuccess.MessageIcon = DraroFen_Util_Msg.eMessageIcon.Information
                    frmSuccess.TopMost = True
                    frmSuccess.ShowDialog()
                    frmSuccess.Close()

                    Return True

                ' Rejected activation: shows an error and returns False. Licensekey is left
                ' unchanged.
                Case 717

                    Dim frmFail As New DraroFen_Util_Msg(AutoScale)
                    frmFail.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                    frmFail.Message = My.Resources.Res105
                    frmFail.Title = My.Resources.Res104
                    frmFail.ButtonStyle = DraroFen_Util_Msg.eButtonStyle.OK
                    frmFail.MessageIcon = DraroFen_Util_Msg.eMessageIcon.Error
                    frmFail.TopMost = True
                    frmFail.ShowDialog()
                    frmFail.Close()

                    Return False

                ' Shows an error, then asks the user for a new key. Even when a new key is
                ' accepted and stored, this case returns False, so the caller does not see
                ' activation as complete.
                Case 727

                    Dim frmFail As New DraroFen_Util_Msg(AutoScale)
                    frmFail.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                    frmFail.Message = My.Resources.Res102
                    frmFail.Title = My.Resources.Res104
                    frmFail.ButtonStyle = DraroFen_Util_Msg.eButtonStyle.OK
                    frmFail.MessageIcon = DraroFen_Util_Msg.eMessageIcon.Error
                    frmFail.TopMost = True
                    frmFail.ShowDialog()
                    frmFail.Close()

                    ' Prompt for license key and attempt to activate the product online
                    Dim NewLicenseEntry As New LicenseEntry
                    Dim KeyIsInvalid As Boolean = False

                    ' Cleared so the loop below runs at least once.
                    Licensekey = Nothing
                    ' And evaluates both sides. The loop ends when a key has been stored or the
                    ' entry form reports Cancel. The check uses the fixed AS2012 product id, not
                    ' the Product field.
                    While Licensekey Is Nothing And NewLicenseEntry.Cancel = False
                        NewLicenseEntry.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                        NewLicenseEntry.BringToFront()
                        NewLicenseEntry.Focus()
                        NewLicenseEntry.ShowDialog()
                        ' Verification also runs on the pass where the user cancelled. The Cancel
                        ' flag is only tested when the loop condition is checked again.
                        Licensekey = NewLicenseEntry.ThisKey
                        If LicenseCheck.Verify_License(Licensekey, DraroFen_LicenseCheck.Product_Name.AS2012) Then
                            ' Write_Past_Key returns True when the key was stored, so KeyIsInvalid
                            ' is True on success and leads to the confirmation message.
                            KeyIsInvalid = Write_Past_Key(Licensekey)
                            If KeyIsInvalid Then
                                Dim frmSuccess As New DraroFen_Util_Msg(AutoScale)
                                frmSuccess.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                                frmSuccess.Message = My.Resources.Res101
                                frmSuccess.Title = My.Resources.Res090
                                frmSuccess.ButtonStyle = DraroFen_Util_Msg.eButtonStyle.OK
                                frmSuccess.MessageIcon = DraroFen_Util_Msg.eMessageIcon.Information
                                frmSuccess.TopMost = True
                                frmSuccess.ShowDialog()
                                frmSuccess.Close()
                                frmSuccess.Dispose()
                            Else
                                ' The registry write failed. Clearing the key keeps the loop
                                ' going, and the label text is shown the next time the same entry
                                ' form is displayed.
                                Licensekey = Nothing
                                System.Media.SystemSounds.Exclamation.Play()
                                NewLicenseEntry.Label1.Text = My.Resources.Res106
                            End If
                        Else
                            ' The key failed verification. The same retry pattern applies: clear
                            ' the key, beep, and set the label for the next display.
                            Licensekey = Nothing
                            System.Media.SystemSounds.Exclamation.Play()
                            NewLicenseEntry.Label1.Text = My.Resources.Res188
                        End If
                    End While
                    ' Reached after a key is stored or the user cancels. The entry form is
                    ' disposed only here.
                    NewLicenseEntry.Close()
                    NewLicenseEntry.Dispose()

                    Return False

                ' Covers every other reply code, including the 0 that Val returns for a reply with
                ' no digits.
                Case Else

                    Dim frmFail As New DraroFen_Util_Msg(AutoScale)
                    frmFail.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                    frmFail.Message = My.Resources.Res187
                    frmFail.Title = My.Resources.Res040
                    frmFail.ButtonStyle = DraroFen_Util_Msg.eButtonStyle.OK
                    frmFail.MessageIcon = DraroFen_Util_Msg.eMessageIcon.Error
                    frmFail.TopMost = True
                    frmFail.ShowDialog()
                    frmFail.Close()

                    Return False

            End Select

        Catch ex As Exception
            ' Reached from a failed download, a reply that is too short, a file error or a dialog
            ' error. The progress form is closed first so it does not stay on screen behind the
            ' error dialog.
            frmUserMsg.Close()
            DraroFen_Logging.LogMessage(AppDataFolder, My.Resources.Res022 & ex.Message, "Attempting_to_perform_online_activation_results_in_a_critical_error", True, True)

            Dim frmFail As New DraroFen_Util_Msg(AutoScale)
            frmFail.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            frmFail.Message = My.Resources.Res187
            frmFail.Title = My.Resources.Res040
            frmFail.ButtonStyle = DraroFen_Util_Msg.eButtonStyle.OK
            frmFail.MessageIcon = DraroFen_Util_Msg.eMessageIcon.Error
            frmFail.ShowDialog()
            frmFail.Close()

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Has no declared return type, so it returns Object. Every path that finishes returns False:
    ''' either the exception path after logging, or the normal path after showing an information
    ''' message and logging.
    ''' </summary>
    Public Shared Function Check_Online_Activation(ByVal autoscale As Single)

        Try

            ' Dir returns an empty string when the activation record file does not exist. That
            ' case does nothing, and both cases go on to the same message.
            If Dir(AppDataFolder & My.Resources.Res095) = vbNullString Then
                ' No record of recording online activation, check for past keys
            Else
                Dim FileNum As Integer = FreeFile()
                FileOpen(FileNum, AppDataFolder & My.Resources.Res095, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            End If

            Dim frmSuccess As New DraroFen_Util_Msg(autoscale)
            frmSuccess.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            frmSuccess.Message = My.Resources.Res120
            frmSuccess.Title = My.Resources.Res121
            frmSuccess.ButtonStyle = DraroFen_Util_Msg.eButtonStyle.OK
            frmSuccess.MessageIcon = DraroFen_Util_Msg.eMessageIcon.Information
            frmSuccess.ShowDialog()
            frmSuccess.Close()

        Catch ex As Exception
            ' Any exception skips the message, is logged, and yields False.
            DraroFen_Logging.LogMessage(AppDataFolder, My.Resources.Res189 & ex.Message, "Execution_Error", False, True)
            Return False
        End Try
        ' No record of recording online activation, check for past keys
        DraroFen_Logging.LogMessage(AppDataFolder, My.Resources.Res103, "Execution_Error", False, True)
        Return False

        End Function

#End Region
#Region " QWiK Code "

    ''' <summary>
    ''' Confirms the product is licensed, returning True only for an accepted stored key or a newly
    ''' entered key that was verified and written. A stored key that fails makes it return False at
    ''' once when ForceExit is False. Otherwise it shows an error and falls into the key prompt. New
    ''' keys whose third character is S or 3 must also pass a check of an earlier product key before
    ''' they are stored. Cancelling any prompt, or any exception, returns False.
    ''' </summary>
    Public Shared Function Verify(ByVal appDataPath As String, ByVal productName As String, ByVal autoscale As Single, Optional ByVal ForceExit As Boolean = True) As Boolean

        Try

            ' First try to load application data path and product name

            DraroFen_License.AppDataFolder = appDataPath
            ' These two fields must be set before Read_Past_Key, because its error logging uses
            ' AppDataFolder.
            DraroFen_License.Product = productName

            ' Nothing when the registry subkey or its value is missing, which sends control
            ' straight to the prompt.
            Licensekey = Read_Past_Key()

            ' Perform a simple verification
            Dim Results As Boolean = False

            ' Verify product is valid and available
            Dim PrdName As Integer
            ' Throws if productName is Nothing, which the outer Catch handles. A name matching no
            ' case leaves PrdName at 0, its default value.
            Select Case Product.ToLower
                Case "aircraft systems analyzer"
                    PrdName = DraroFen_LicenseCheck.Product_Name.ASA
                Case "aircraft systems analyzer one"
                    PrdName = DraroFen_LicenseCheck.Product_Name.ASO
                Case "aircraft systems analyzer two"
                    PrdName = DraroFen_LicenseCheck.Product_Name.AST
                Case "aircraft systems analyzer test drive"
                    PrdName = DraroFen_LicenseCheck.Product_Name.ASTD
                Case "aircraft systems analyzer xp"
                    PrdName = DraroFen_LicenseCheck.Product_Name.ASX
                Case "aircraft systems analyzer sound set"
                    PrdName = DraroFen_LicenseCheck.Product_Name.ASE
                Case "aircraft systems analyzer Flight Sim X Edition"
                    PrdName = DraroFen_LicenseCheck.Product_Name.FSXE
            End Select

            ' If there is a license try to verify
            If Licensekey IsNot Nothing Then
                ' A stored key that no longer verifies is discarded, so the prompt below starts
                ' empty.
                If LicenseCheck.Verify_License(Licensekey, PrdName) = False Then
                    ' Verification Failure - Failed to validate license key
                    Licensekey = Nothing

                    ' When ForceExit is True, the error is shown and execution continues past the
                    ' If to the GetLicense prompt, because Licensekey is now Nothing.
                    If ForceExit = False Then
                        Return False
                    Else
                        System.Media.SystemSounds.Exclamation.Play()
                        Dim LicUserMsg As New DraroFen_Util_Msg(autoscale)
                        LicUserMsg.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                        LicUserMsg.Message = My.Resources.Res064
                        LicUserMsg.Title = My.Resources.Res181
                        LicUserMsg.ButtonStyle = DraroFen_Util_Msg.eButtonStyle.OK
                        LicUserMsg.MessageIcon = DraroFen_Util_Msg.eMessageIcon.Error
                        LicUserMsg.ShowDialog()
                        LicUserMsg.Close()
                        LicUserMsg.Dispose()
                    End If
                Else
                    ' A valid stored key returns at once, without writing the registry again or
                    ' showing any dialog.
                    Return True
                End If
            Else
                ' Jumps to the label on the next statement, so it has the same effect as falling
                ' through.
                GoTo GetLicense
            End If

            ' Try to force the user to enter a license key
GetLicense: If Licensekey Is Nothing Then
                ' Prompt loop. It repeats until a key verifies and is stored, or until the user
                ' cancels.
                Dim NewLicenseEntry As New LicenseEntry
                While Licensekey Is Nothing And NewLicenseEntry.Cancel = False
                    NewLicenseEntry.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                    NewLicenseEntry.BringToFront()
                    NewLicenseEntry.Focus()
                    ' TopMost and a taskbar entry keep the prompt visible even when the
                    ' application has no main window yet.
                    NewLicenseEntry.TopMost = True
                    NewLicenseEntry.ShowInTaskbar = True
                    NewLicenseEntry.ShowDialog()
                    Licensekey = NewLicenseEntry.ThisKey

                    ' Checked against PrdName, so the key must belong to the product chosen from
                    ' productName.
                    If LicenseCheck.Verify_License(Licensekey, PrdName) = True Then
                        Dim RunOffline As Boolean = False
                        ' Reads the third character, upper-cased. For example, a key beginning
                        ' "ABS" gives "S" and one beginning "AB3" gives "3". A verified key
                        ' shorter than three characters would throw into the outer Catch.
                        Dim ZZ2 As Char = Licensekey.Substring(2, 1).ToUpper
                        If ZZ2 = "S" Or ZZ2 = "3" Then
                            RunOffline = True
                        End If
                        ' Keys marked S or 3 must prove ownership of an earlier product before
                        ' they are stored. Other keys skip straight to Write_Past_Key.
                        If RunOffline = True Then
                            Dim frmFS9Offline As New DraroFen_Util_Msg(autoscale)
                            With frmFS9Offline
                                .StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                                .Message = My.Resources.Res065
                                .Title = My.Resources.Res066
                                .ButtonStyle = DraroFen_Util_Msg.eButtonStyle.OK
                                .MessageIcon = DraroFen_Util_Msg.eMessageIcon.Information
                                .ShowDialog()
                                .Close()
                                .Dispose()
                            End With
                            Dim searchregistry As Boolean = True
                            ' Holds the ComboBox1 index that is preselected in the PastEntry
                            ' dialog: 0, 2, 3 or 4, depending on which source supplied a value. It
                            ' is declared outside the loop, so a value set on one pass carries
                            ' into later passes.
                            Dim iWhere As Integer = 0 ' indicate where the registry entry was found
                            ' Each pass searches the sources again, shows the PastEntry dialog and
                            ' validates the entry. The loop ends only on a valid entry or a
                            ' cancel, and cancel returns False from Verify.
                            While searchregistry
                                ' Reset on every pass so the search starts fresh.
                                Dim keyvalue As String = Nothing
                                If ZZ2 = "S" And False Then

                                    ' Flight Simulator X Registry Entries

                                    ' Try the native Flight Simulator X registry entry
                                    Try
                                        Dim FS9key As RegistryKey = Nothing
                                        FS9key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Microsoft Games\Flight Simulator\10.0", False)
                                        If FS9key IsNot Nothing Then
                                            ' get the FS9key value
                                            keyvalue = FS9key.GetValue("PRODUCT_KEY")
                                        Else
                                            keyvalue = Nothing
                                        End If
                                        ' last key found?
                                        If keyvalue <> Nothing Then
                                            iWhere = 0
                                        End If
                                    Catch ex As Exception
                                        keyvalue = Nothing
                                    End Try

                                    ' Next try the 32 bit Flight Simulator X registry entry
                                    If keyvalue Is Nothing Then
                                        Try
                                            Dim FS9key As RegistryKey = Nothing
                                            FS9key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Wow6432Node\Microsoft\Microsoft Games\Flight Simulator\10.0", False)
                                            If FS9key IsNot Nothing Then
                                                ' get the FS9key value
                                                keyvalue = FS9key.GetValue("PRODUCT_KEY")
                                            Else
                                                keyvalue = Nothing
                                            End If
                                            ' last key found?
                                            If keyvalue <> Nothing Then
                                                iWhere = 0
                                            End If
                                        Catch ex As Exception
                                            keyvalue = Nothing
                                        End Try
                                    End If
                                Else


                                    ' The sources are tried in order, and each later one only
                                    ' while keyvalue is still Nothing. First comes the
                                    ' current-user 10.0 product key, then the same key under
                                    ' Wow6432Node, then the 9.0 key, then the first line of a
                                    ' config file, then a registry check of another vendor's
                                    ' install.
                                    Try
                                        Dim FS9key As RegistryKey = Nothing
                                        FS9key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Microsoft Games\Flight Simulator\10.0", False)
                                        If FS9key IsNot Nothing Then
                                            ' get the FS9key value
                                            keyvalue = FS9key.GetValue("PRODUCT_KEY")
                                        Else
                                            keyvalue = Nothing
                                        End If
                                        ' last key found?
                                        If keyvalue <> Nothing Then
                                            ' The <> Nothing test treats an empty string as
                                            ' Nothing, so an empty registry value does not change
                                            ' iWhere.
                                            iWhere = 0
                                        End If
                                    Catch ex As Exception
                                        keyvalue = Nothing
                                    End Try

                                    ' Fallback to the 32-bit registry view of the same entry when
                                    ' the native path gave no value.
                                    If keyvalue Is Nothing Then
                                        Try
                                            Dim FS9key As RegistryKey = Nothing
                                            FS9key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Wow6432Node\Microsoft\Microsoft Games\Flight Simulator\10.0", False)
                                            If FS9key IsNot Nothing Then
                                                ' get the FS9key value
                                                keyvalue = FS9key.GetValue("PRODUCT_KEY")
                                            Else
                                                keyvalue = Nothing
                                            End If
                                            ' last key found?
                                            If keyvalue <> Nothing Then
                                                iWhere = 0
                                            End If
                                        Catch ex As Exception
                                            keyvalue = Nothing
                                        End Try
                                    End If

                                    ' Last registry fallback. A value found here preselects index
                                    ' 3.
                                    If keyvalue Is Nothing Then
                                        ' Flight Simulator FS2004 registry entries
                                        Try
                                            Dim FS2004key As RegistryKey = Nothing
                                            FS2004key = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Microsoft Games\Flight Simulator\9.0", False)
                                            If FS2004key IsNot Nothing Then
                                                ' get the FS2004key value
                                                keyvalue = FS2004key.GetValue("PRODUCT_KEY")
                                            Else
                                                keyvalue = Nothing
                                            End If
                                            ' last key found?
                                            If keyvalue <> Nothing Then
                                                iWhere = 3
                                            End If
                                        Catch ex As Exception
                                            keyvalue = Nothing
                                        End Try
                                    End If

                                    ' try looking for air.cfg file
                                    If keyvalue Is Nothing Then
                                        Try
                                            Dim UserProfileDirectory As String
                                            Dim AirCfgFilePath As String
                                            Dim iFileNum As Integer
                                            Dim sLineIn As String
                                            ' The path goes one level above the roaming
                                            ' application data folder and into a sibling folder.
                                            ' The trailing backslash is added first so that the
                                            ' "..\" segment joins correctly.
                                            UserProfileDirectory = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
                                            If Not UserProfileDirectory.EndsWith("\") Then
                                                UserProfileDirectory = UserProfileDirectory & "\"
                                            End If
                                            UserProfileDirectory = UserProfileDirectory & "..\Microsoft\Flight Simulator"
                                            AirCfgFilePath = UserProfileDirectory & "\air.cfg"
                                            If System.IO.File.Exists(AirCfgFilePath) Then
                                                ' open the air.cfg file and read the first line
                                                iFileNum = FreeFile()
                                                FileOpen(iFileNum, AirCfgFilePath, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                                                ' perform input function
                                                sLineIn = LineInput(iFileNum)
                                                ' Only the first line is read. An empty file makes
                                                ' LineInput throw, and the Catch leaves keyvalue as
                                                ' Nothing.
                                                FileClose(iFileNum) ' close the import file
                                                If sLineIn IsNot Nothing Then
                                                    keyvalue = sLineIn
                                                End If
                                                ' last key found?
                                                If keyvalue <> Nothing Then
                                                    iWhere = 2
                                                End If
                                            End If
                                        Catch ex As Exception
                                            keyvalue = Nothing
                                        End Try
                                    End If

                                    If keyvalue Is Nothing Then
                                        ' Check Lockheed-Martin's Prepar3D installation
                                        Try
                                            Dim LMP3DKey As Microsoft.Win32.RegistryKey
                                            LMP3DKey = Nothing
                                            ' Only the presence of this registry key is checked.
                                            ' The prefill text comes from a resource, not from the
                                            ' registry. Current user is checked first, and a hit
                                            ' jumps to ShowPastEntry, skipping the local-machine
                                            ' check.
                                            LMP3DKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Lockheed Martin\Prepar3D", False)
                                            If LMP3DKey IsNot Nothing Then
                                                keyvalue = My.Resources.Res191
                                                If keyvalue = vbNullString Then
                                                    ' An empty resource leaves the Try with keyvalue
                                                    ' empty. Control still reaches ShowPastEntry, where
                                                    ' the <> Nothing test treats it as no value.
                                                    Exit Try
                                                End If
                                                ' last key found?
                                                iWhere = 4
                                                GoTo ShowPastEntry
                                            End If
                                            ' Checked only when the current-user key is absent.
                                            LMP3DKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Lockheed Martin\Prepar3D", False)
                                            If LMP3DKey IsNot Nothing Then
                                                keyvalue = My.Resources.Res191
                                                ' last key found?
                                                If keyvalue <> vbNullString Then
                                                    iWhere = 4
                                                End If
                                            End If
                                        Catch ex As Exception
                                            keyvalue = Nothing
                                        End Try
                                    End If

                                End If

ShowPastEntry:
                                ' A new PastEntry dialog is created each pass and prefilled with
                                ' the found value, if there is one. When nothing was found, the
                                ' box is left empty and index 0 is preselected.
                                Dim PastKey As New PastEntry
                                If keyvalue <> Nothing Then
                                    PastKey.GetNameBox().Text = keyvalue
                                End If

                                PastKey.ComboBox1.SelectedIndex = iWhere
                                PastKey.ShowDialog()
                                ' Cancelling here leaves Verify with False.
                                If PastKey.canceled Then
                                    PastKey.Close()
                                    PastKey.Dispose()
                                    Return False
                                End If
                                ' Validation rules. Index 0 is accepted only for an S key whose
                                ' entry verifies as ASE, so a 3 key with index 0 is always
                                ' rejected. Any other index tries ASX, the bundle and FSXE in
                                ' turn. It then accepts a resource-matched text, or text longer
                                ' than four characters that is numeric, such as "12345", but only
                                ' when SelectedValue equals the Res190 resource.
                                Dim ValidKey As Boolean = False
                                If PastKey.GetNameBox().Text IsNot Nothing Then
                                    If ZZ2 = "S" And PastKey.ComboBox1.SelectedIndex = 0 Then
                                        If LicenseCheck.Verify_License(PastKey.GetNameBox().Text, DraroFen_LicenseCheck.Product_Name.ASE) = True Then
                                            ValidKey = True
                                        End If
                                    ElseIf PastKey.ComboBox1.SelectedIndex <> 0 Then
                                        If Not ValidKey Then
                                            If LicenseCheck.Verify_License(PastKey.GetNameBox().Text, DraroFen_LicenseCheck.Product_Name.ASX) = True Then
                                                ValidKey = True
                                            End If
                                        End If
                                        ' try ASX-FSXE bundle product
                                        If Not ValidKey Then
                                            If LicenseCheck.Verify_License(PastKey.GetNameBox().Text, DraroFen_LicenseCheck.Product_Name.ASXFSXEBundle) = True Then
                                                ValidKey = True
                                            End If
                                        End If
                                        ' try FSXE
                                        If Not ValidKey Then
                                            If LicenseCheck.Verify_License(PastKey.GetNameBox().Text, DraroFen_LicenseCheck.Product_Name.FSXE) = True Then
                                                ValidKey = True
                                            End If
                                        End If
                                        ' finally, try ASTD or a sneaky 2.5 alpha
                                        If Not ValidKey Then
                                            ' SelectedValue, not SelectedIndex, gates these last
                                            ' checks, so they depend on how ComboBox1 is bound.
                                            If PastKey.ComboBox1.SelectedValue = My.Resources.Res190 Then
                                                If PastKey.GetNameBox().Text.ToUpper = My.Resources.Res191 Then
                                                    ValidKey = True
                                                End If
                                                Try
                                                    ' check for sneaky 2.5 alpha
                                                    If PastKey.GetNameBox().Text.Length > 4 And IsNumeric(PastKey.GetNameBox().Text) Then
                                                        ValidKey = True
                                                    End If
                                                Catch ex As Exception
                                                    ValidKey = False
                                                End Try
                                            End If
                                        End If
                                    End If
                                End If
                                ' The dialog is disposed before the result message, so its fields
                                ' must be read before this point.
                                PastKey.Close()
                                PastKey.Dispose()
                                ' A valid entry ends the search loop. An invalid one shows a
                                ' message and starts another pass with a fresh search.
                                If ValidKey Then
                                    Dim frmFS9Valid As New DraroFen_Util_Msg(autoscale)
                                    With frmFS9Valid
                                        .StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                                        .Message = My.Resources.Res067
                                        .Title = My.Resources.Res068
                                        .ButtonStyle = DraroFen_Util_Msg.eButtonStyle.OK
                                        .MessageIcon = DraroFen_Util_Msg.eMessageIcon.Information
                                        .ShowDialog()
                                        .Close()
                                        .Dispose()
                                    End With
                                    searchregistry = False
                                Else
                                    Dim frmFS9Valid As New DraroFen_Util_Msg(autoscale)
                                    With frmFS9Valid
                                        .StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                                        .Message = My.Resources.Res069
                                        .Title = My.Resources.Res070
                                        .ButtonStyle = DraroFen_Util_Msg.eButtonStyle.OK
                                        .MessageIcon = DraroFen_Util_Msg.eMessageIcon.Information
                                        .ShowDialog()
                                        .Close()
                                        .Dispose()
                                    End With
                                End If
                            End While
                        End If

                        ' Every accepted new key reaches this line, whether or not it needed the
                        ' earlier-product check.
                        Results = Write_Past_Key(Licensekey)

                        ' A failed write returns False at once. The label text is set, but the
                        ' entry form is never shown again.
                        If Results = False Then
                            Licensekey = Nothing
                            System.Media.SystemSounds.Exclamation.Play()
                            NewLicenseEntry.Label1.Text = My.Resources.Res106
                            Return False
                        End If
                        Results = False
                        ' User Message
                        Dim UserMsg As New DraroFen_Util_Msg(autoscale)
                        With UserMsg
                            .StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                            .Message = My.Resources.Res107
                            .Title = My.Resources.Res090
                            .ButtonStyle = DraroFen_Util_Msg.eButtonStyle.OK
                            .MessageIcon = DraroFen_Util_Msg.eMessageIcon.Information
                            .ShowDialog()
                            .Close()
                            .Dispose()
                        End With
                        ' Success: the key is verified, stored, and Licensekey holds it.
                        Return True
                    Else
                        ' Rejected key. Clearing it keeps the prompt loop going, and the label
                        ' message appears on the next ShowDialog.
                        Licensekey = Nothing
                        System.Media.SystemSounds.Exclamation.Play()
                        NewLicenseEntry.Label1.Text = My.Resources.Res188
                    End If
                End While
                ' Reached only after the user cancels the entry form.
                NewLicenseEntry.Close()
                NewLicenseEntry.Dispose()
            End If

            ' Reached when no key was entered, that is, after a cancel.
            Return False

        Catch ex As Exception
            ' Covers errors from the product-name lookup, the key substring, the registry and the
            ' dialogs. After the message, both ForceExit branches return False.
            DraroFen_Logging.LogMessage(AppDataFolder, ex.Message, "Execution_Error", False, True)
            ' User Message
            Dim UserMsg As New DraroFen_Util_Msg(autoscale)
            UserMsg.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            UserMsg.Message = My.Resources.Res008
            UserMsg.Title = My.Resources.Res057
            UserMsg.ButtonStyle = DraroFen_Util_Msg.eButtonStyle.OK
            UserMsg.MessageIcon = DraroFen_Util_Msg.eMessageIcon.Error
            UserMsg.ShowDialog()
            UserMsg.Close()
            UserMsg.Dispose()
            If ForceExit = False Then
                Return False
            Else
                Return False
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns the PRODUCT_KEY string under the current user's SysAnalyze subkey. It returns
    ''' Nothing when the subkey is missing, when the value is absent, or after a logged exception.
    ''' </summary>
    Private Shared Function Read_Past_Key() As String
        Try

            ' Open the registry key
            Dim myKey As RegistryKey = Nothing
            myKey = Registry.CurrentUser.OpenSubKey("Software\TopCatSimWorks\QK4\SysAnalyze", False)
            If myKey IsNot Nothing Then
                ' Read a string value from the registry
                Return myKey.GetValue("PRODUCT_KEY")
            Else
                Return Nothing
            End If

        Catch ex As Exception
            DraroFen_Logging.LogMessage(AppDataFolder, ex.Message, "Execution_Error", False, True)

            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Stores the key as a string value under the same subkey that Read_Past_Key reads. OpenSubKey
    ''' does not create a missing subkey, so in that case the method logs the failure and returns
    ''' False.
    ''' </summary>
    Private Shared Function Write_Past_Key(ByVal ProductKey As String) As Boolean
        Try

            ' Open the registry key
            Dim myKey As RegistryKey = Nothing
            myKey = Registry.CurrentUser.OpenSubKey("Software\TopCatSimWorks\QK4\SysAnalyze", True)
            If myKey IsNot Nothing Then
                ' Write the product key to the registry key
                myKey.SetValue("PRODUCT_KEY", ProductKey, RegistryValueKind.String)
                Return True
            Else
                DraroFen_Logging.LogMessage(AppDataFolder, "Failed to get a handle on the registry key.", "Execution_Error", False, True)
                Return False
            End If

        Catch ex As Exception
            ' Assigning to the function name sets the return value, so the method returns False
            ' after logging.
            Write_Past_Key = False
            DraroFen_Logging.LogMessage(AppDataFolder, ex.Message, "Execution_Error", False, True)
        End Try
    End Function
#End Region
End Class

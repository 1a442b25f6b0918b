' Copies named collections of simulator configuration files between the FSX or FS9 folder and
' subfolders of ASASnapshotPath. A per-version list file in the Database_FS folder, which
' CreateNewFileList must have written first, names the files. Capture and install each run their
' copy loop on a BackgroundWorker behind a progress window. Meanwhile a 500 ms form timer polls
' the shared mCaptureComplete flag, which the worker's completion handler sets, and then finishes
' on the UI thread with ini writes and messages. A non-Nothing mSilentCategory makes capture run
' synchronously without dialogs. Clipboard screenshots, deleting collections and default config
' files are handled here too.
Imports System.ComponentModel
Imports System.IO
Imports PeldaTo
Imports PeldaTo.HiFi_Logging
Imports PeldaTo.HiFi_INIFile
Imports PeldaTo.HiFi_String_Methods
Imports AS2012.ASA_Data

''' <summary>
''' All members are Shared, so the class holds one capture or install state at a time. A second run
''' started before the first finishes overwrites mSource, mProgress and the completion flags.
''' </summary>
Public Class ASA_Graphics_Capture

#Region "Variables"

    ''' <summary>
    ''' Assigning a new BackgroundWorker to this WithEvents field makes VB detach the Handles
    ''' methods from the old worker and attach them to the new one. Each InstallCapture run
    ''' therefore gets the DoWork, ProgressChanged and RunWorkerCompleted handlers below.
    ''' </summary>
    Public Shared WithEvents InstallThread As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so InstallTimerCode can show dialogs and
    ''' touch controls. It only polls for completion and never drives the copy itself.
    ''' </summary>
    Public Shared WithEvents InstallTimer As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Recreated on each interactive capture; the WithEvents rewiring attaches the
    ''' CaptureCurrentFSFiles handlers to each new worker.
    ''' </summary>
    Public Shared WithEvents CaptureThread As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Polls every 500 ms while an interactive capture runs. It is not started in silent mode,
    ''' where CaptureTimerCode, being Public and handling the silent case itself, is reached without
    ''' it.
    ''' </summary>
    Public Shared WithEvents CaptureTimer As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Completion flag shared by capture and install. The RunWorkerCompleted handlers copy
    ''' mWorkerComplete into it, the tick handlers act once it is True, and then they set it back to
    ''' False so later ticks do nothing.
    ''' </summary>
    Shared mCaptureComplete As Boolean = False
    ''' <summary>
    ''' Written on the worker thread at the end of the copy loop (True) or in its catch (False). It
    ''' is read only in the completion handlers, which run after DoWork has returned.
    ''' </summary>
    Shared mWorkerComplete As Boolean = False
    ''' <summary>
    ''' Full path of the list file that the copy loops read, set by CaptureCurrentFSFiles or
    ''' InstallCapture before the worker starts.
    ''' </summary>
    Shared mSource As String = Nothing
    Shared mCapturePath As String = Nothing
    ''' <summary>
    ''' Collection folder that install copies from and names in its progress and success messages;
    ''' capture uses mCaptureName instead.
    ''' </summary>
    Shared mInstallName As String = Nothing
    ''' <summary>
    ''' Collection folder that capture copies into. Once the copy is done, CaptureTimerCode writes
    ''' mycapture.ini into it and selects it in the tree.
    ''' </summary>
    Shared mCaptureName As String = Nothing
    ''' <summary>
    ''' One progress window at a time. It is created before the worker starts, updated by
    ''' ProgressChanged on the UI thread, and closed and disposed in the completion handler.
    ''' </summary>
    Shared mProgress As HiFi_Util_Msg
    ''' <summary>
    ''' When not Nothing, capture runs silently: no timer, no progress window and no name or weather
    ''' dialog. This value then becomes the WxInfluence written to mycapture.ini.
    ''' </summary>
    Public Shared mSilentCategory As String = Nothing
    ''' <summary>
    ''' Collection name that GetCaptureName uses in silent mode instead of asking the user.
    ''' </summary>
    Public Shared mSilentName As String = Nothing

#End Region


#Region "Create Screenshot"

    '
    ' Screenshot from Clipboard
    '
    Public Shared Sub GetScreenshot(ByVal captureName As String)
        ' Reads the clipboard image, stretches it onto a new 600 by 400 bitmap and saves that as
        ' captureName.jpg in ASASnapshotPath, replacing any earlier file of that name. When the
        ' clipboard holds no image, GetImage returns Nothing and nothing is written. Errors are
        ' logged rather than thrown, so a caller can only tell whether the file was saved by
        ' looking for it.
        Dim g As Graphics = Nothing
        Dim srcImage As Image = Nothing
        Dim pic As PictureBox
        Dim clipImage As Image = Nothing

        Dim smallImage As Image = Nothing

        Try

            ' we are using a picture box instead of a image on the form
            pic = New PictureBox

            srcImage = Nothing
            smallImage = Nothing

            ' We don’t need to instantiate the image. Just assign it to it's proper image control.
            clipImage = Clipboard.GetImage()
            ' The PictureBox only holds the images between steps; it is never placed on a form.
            pic.Image = clipImage

            If pic.Image IsNot Nothing Then

                ' we will make another image This new image is the same size as the big items placeholder
                srcImage = New Bitmap(pic.Image)

                ' lets make a new bitmap image
                smallImage = New Bitmap(600, 400)
                g = Graphics.FromImage(smallImage)

                ' we want to write the big image to our small bitmap
                g.DrawImage(srcImage, 0, 0, smallImage.Width + 1, smallImage.Height + 1)

                pic.Image = Nothing
                ' assign the small image to the small item place holder
                pic.Image = smallImage

                ' cleanup
                If File.Exists(ASASnapshotPath & "\" & captureName & ".jpg") Then Kill(ASASnapshotPath & "\" & captureName & ".jpg")

                ' The saved file is the resized 600 by 400 image, encoded as JPEG whatever format
                ' the clipboard image had.
                pic.Image.Save(ASASnapshotPath & "\" & captureName & ".jpg", System.Drawing.Imaging.ImageFormat.Jpeg)


                pic.Dispose()
                pic = Nothing

                g.Dispose()
                g = Nothing

                srcImage.Dispose()
                srcImage = Nothing
                smallImage.Dispose()
                smallImage = Nothing

            End If                                          ' screenshot  not nothing


        Catch ex As Exception
            LogMessage(ASAAppData, "Form_AirportDiagram/GetScreenshot: " & ex.Message)
        Finally
            ' The finally block disposes whatever is still referenced, so a failure before the
            ' cleanup above still releases the graphics object and the bitmaps.
            If g IsNot Nothing Then g.Dispose()
            If srcImage IsNot Nothing Then srcImage.Dispose()
            If smallImage IsNot Nothing Then smallImage.Dispose()
            If clipImage IsNot Nothing Then clipImage.Dispose()
        End Try

    End Sub


#End Region

#Region "Capture Screenshots"

    '
    ' Capture FS files to disk
    '
    Public Shared Sub CaptureCurrentFSFiles()

        ' Starts a capture. It checks that the list file for the current fsVersion exists, gets
        ' and prepares the collection name, and then either starts the background copy with a
        ' progress window or, in silent mode, copies synchronously on the calling thread. When the
        ' list file is missing or no name is chosen, the timer is stopped and nothing is copied.
        Dim SrcFileDir As String = Nothing
        Dim SrcFileName As String = Nothing
        Dim CaptureName As String = Nothing

        ' Cleared first so that a True left by an earlier run cannot make the next timer tick
        ' finish this capture before its copy has run.
        mCaptureComplete = False

        CaptureTimer.Interval = 500
        ' The timer starts before the name dialog, so it already ticks while the user types. Its
        ' handler takes no action until mCaptureComplete turns True.
        If mSilentCategory Is Nothing Then CaptureTimer.Start()

        SrcFileDir = ASAAppData & "\Database_FS"
        ' For fsVersion "FSX" this is ASAAppData\Database_FS\Database_FSFSX.dat, the same file
        ' that FileDirectorySaveFileList writes for that version.
        SrcFileName = SrcFileDir & "\Database_FS" & fsVersion & ".dat"

        If Not System.IO.Directory.Exists(SrcFileDir) Then
            ' The folder is created even when the list file is absent. A StreamWriter does not
            ' create folders, so FileDirectorySaveFileList depends on the folder already existing.
            System.IO.Directory.CreateDirectory(SrcFileDir)
        End If


        If File.Exists(SrcFileName) Then

            Try

                mCapturePath = SrcFileDir
                mSource = SrcFileName
                ' GetCaptureName may show dialogs and creates the collection's subfolders. It
                ' returns Nothing when the user cancels, declines to overwrite, or the folders
                ' cannot be made.
                CaptureName = GetCaptureName()
                mCaptureName = CaptureName

                ' VB compares a string to Nothing as if to an empty string, so a zero-length name
                ' also counts as no name.
                If CaptureName <> Nothing Then
                    If mSilentCategory Is Nothing Then
                        mProgress = New HiFi_Util_Msg(autoScaleSize)
                        mProgress.Title = "Capturing the existing ASA Files"
                        mProgress.MessageIcon = HiFi_Util_Msg.eMessageIcon.eNone
                        mProgress.ProgressStyle = True
                        mProgress.CancelRequired = False

                        mProgress.Show()
                        mProgress.BringToFront()
                        mProgress.Refresh()

                        mProgress.updateProgress(1, "Capturing " & fsVersion & " ASA Config Files ...")
                        mProgress.Refresh()

                        ' A new worker is made for each run; assigning it to the WithEvents field
                        ' is what connects the DoWork, ProgressChanged and RunWorkerCompleted
                        ' handlers.
                        CaptureThread = New BackgroundWorker()
                        CaptureThread.WorkerReportsProgress = True
                        CaptureThread.RunWorkerAsync()
                    Else
                        ' In silent mode the copy runs here on the calling thread and returns only
                        ' after every listed file has been tried. mCaptureComplete is not set on
                        ' this path.
                        CaptureCurrentFSFiles_CodeProc()
                    End If
                Else
                    ' Without a name the capture is abandoned, and stopping the timer here keeps
                    ' it from polling indefinitely.
                    CaptureTimer.Stop()
                End If

            Catch ex As Exception
                LogMessage(ASAAppData, "Form_AirportDiagram/CaptureCurrentFSFiles: " & ex.Message)
            End Try

        Else
            ' A missing list file also ends the run, before any dialog is shown.
            CaptureTimer.Stop()
        End If

    End Sub

    ''' <summary>
    ''' Copies each file named in the list from the simulator folder into
    ''' ASASnapshotPath\mCaptureName, keeping the entry's relative path. File.Copy creates no
    ''' folders, so an entry whose subfolder is missing fails and is only logged. Missing source
    ''' files are logged and skipped, and the loop always moves on to the next entry.
    ''' </summary>
    Public Shared Sub CaptureCurrentFSFiles_CodeProc()

        Dim i As Integer
        Dim total As Integer
        Dim destination As String = Nothing
        Dim source As String = Nothing
        Dim capture() As String
        Dim percent As Single

        Try

            ' get capture settings data
            capture = LoadFileData(mSource)

            If capture IsNot Nothing Then
                ' LoadFileData returns Nothing for a missing or empty list file. In that case no
                ' copy runs and mWorkerComplete keeps the value it had before.
                total = capture.Length()

                ' file names
                For i = 0 To total - 1
                    ' The destination keeps the entry's relative path under the collection folder.
                    ' With collection Winter, the entry Conditions\_Base.txt goes to
                    ' ASASnapshotPath\Winter\Conditions\_Base.txt.
                    destination = ASASnapshotPath & "\" & mCaptureName & "\" & capture(i)

                    Select Case fsVersion
                        Case "FSX"
                            ' The shared FSXPath gets a trailing backslash in place, so the
                            ' concatenation below forms a proper path and every later reader of
                            ' FSXPath sees the changed value.
                            If Not FSXPath.EndsWith("\") Then FSXPath = FSXPath + "\"
                            source = FSXPath & capture(i)

                        Case "FS9"
                            If Not FS9Path.EndsWith("\") Then FS9Path = FS9Path + "\"
                            source = FS9Path & capture(i)

                    End Select


                    Try

                        ' if the source exists then lets back it up
                        If System.IO.File.Exists(source) Then

                            ' copy file from FS directory to ASADatabase directory
                            System.IO.File.Copy(source, destination, True)

                        Else
                            ' if the file was not there - let the user know
                            LogMessage(ASAAppData, "Capture file not found: " & source)
                        End If

                        ' status bar
                        percent = (100 / total) * i
                        ' Percent comes from the index of the entry just tried. With 200 entries,
                        ' index 50 gives 100 / 200 * 50 = 25; the value 100 itself is sent only
                        ' after the loop.
                        If percent >= 100 Then percent = 99
                        ' Silent mode has no worker and no progress window, so progress is only
                        ' reported in interactive mode.
                        If mSilentCategory Is Nothing Then CaptureThread.ReportProgress(percent)


                    Catch ex As Exception
                        LogMessage(ASAAppData, "Form_AirportDiagram/CaptureCurrentFSFiles: " & ex.Message)
                    End Try
                Next

                ' Per-entry failures are caught inside the loop, so they do not stop the run from
                ' being marked successful here.
                If mSilentCategory Is Nothing Then CaptureThread.ReportProgress(100)
                mWorkerComplete = True

            End If                              ' capture overload error


        Catch ex As Exception
            ' Any error outside the per-entry handler marks the run failed. The completion handler
            ' then stops CaptureTimer instead of letting it finish the capture.
            CaptureThread.ReportProgress(100)
            LogMessage(ASAAppData, "Form_AirportDiagram/CaptureCurrentFSFiles: " & ex.Message)
            mWorkerComplete = False
        End Try

    End Sub

    ' CAPTURE the Current FS Files
    Public Shared Sub CaptureCurrentFSFiles_ThreadProc(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles CaptureThread.DoWork

        ' Runs on a thread-pool thread through BackgroundWorker. The same routine is called
        ' directly, without a worker, in silent mode.
        CaptureCurrentFSFiles_CodeProc()

    End Sub

    ' CAPTURE the Current FS Files
    Public Shared Sub CaptureCurrentFSFiles_ThreadProc_Progress(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles CaptureThread.ProgressChanged
        ' unpack the current progress value
        mProgress.updateProgress(e.ProgressPercentage, "Capturing " & fsVersion & " ASA Config Files ...")
        ' BackgroundWorker raises ProgressChanged on the thread that started it, here the UI
        ' thread that showed the window, so the window can be updated directly.
        mProgress.Refresh()
    End Sub

    ' CAPTURE the Current FS Files
    Public Shared Sub CaptureCurrentFSFiles_ThreadProc_Done(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles CaptureThread.RunWorkerCompleted
        ' Runs after DoWork returns. The progress window is closed, and the result is handed to
        ' mCaptureComplete so the next CaptureTimer tick can finish the capture. On failure the
        ' timer is stopped, so the completion part of CaptureTimerCode never runs.
        mProgress.updateProgress(100, "Capture Completed !")
        mProgress.Refresh()

        If mProgress.IsDisposed = False Then
            mProgress.Close()
            mProgress.Dispose()

        End If
        mCaptureComplete = mWorkerComplete
        If mCaptureComplete = False Then CaptureTimer.Stop()
    End Sub


    ' Capture name
    Public Shared Sub CaptureTimerCode()
        ' Finishes a capture on the UI thread. It picks the weather influence (from the dialog,
        ' the silent category or the Sunny default), writes the collection's mycapture.ini,
        ' reports success, and refreshes the graphics tree with the new collection selected.
        ' Interactively it acts on the first tick after mCaptureComplete turns True; in silent
        ' mode it acts on every call.
        Dim message As String
        Dim captionTitle As String
        Dim myMsg As HiFi_Util_Msg

        ' error routine
        myMsg = New HiFi_Util_Msg(autoScaleSize)

        ' The silent test lets the body run in silent mode, where no worker ever sets the
        ' completion flag.
        If mCaptureComplete = True Or mSilentCategory IsNot Nothing Then

            ' ShowDialog keeps pumping messages. Without stopping the timer first, further ticks
            ' could re-enter this code while the dialogs below are open.
            If mSilentCategory Is Nothing Then CaptureTimer.Stop()

            If mCaptureComplete = True Or mSilentCategory IsNot Nothing Then

                Dim weatherInfluence As String
                Dim myCaptureSetting() As String
                Dim path As String
                Dim iniUpToDate As Boolean = True


                If mSilentCategory Is Nothing Then weatherInfluence = SetWeatherInfluence(mCaptureName) Else weatherInfluence = mSilentCategory
                ' A cancelled dialog gives Nothing, and VB's string comparison treats an empty
                ' selection the same way. Both fall back to Sunny, the first name
                ' CreateNewWxInfList writes.
                If weatherInfluence = Nothing Then weatherInfluence = "Sunny"

                '
                ' write to snapshot directory myCapture ini file
                '
                ReDim myCaptureSetting(2)
                ' The file goes into the collection folder beside the captured files. It holds one
                ' ini section with the weather influence and a configUpToDate flag that this code
                ' always writes as True.
                path = ASASnapshotPath & "\" & mCaptureName & "\mycapture.ini"
                myCaptureSetting(0) = "[MyConfig]"
                myCaptureSetting(1) = "WxInfluence=" & weatherInfluence
                myCaptureSetting(2) = "configUpToDate=" & CStr(iniUpToDate)

                ' save updated modified ini file data to disk file
                WriteIni(path, myCaptureSetting)

                If mSilentCategory Is Nothing Then

                    message = "Screenshot collection " & CStr(mCaptureName) & " was successfully created !"
                    myMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.eInformation

                    captionTitle = "ASA Screenshot Captureds"
                    myMsg.Title = captionTitle
                    myMsg.Message = message

                    myMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.eOKOnly
                    myMsg.ShowDialog()

                Else
                    myMsg.Dispose()
                End If

                ' Resetting the flag makes later ticks skip this block. LoadTreeview and
                ' SelectNodeByCaptureName then show the new collection through ASA_Data.mGraphics.
                mCaptureComplete = False
                ASA_Data.mGraphics.LoadTreeview()
                ASA_Data.mGraphics.SelectNodeByCaptureName(mCaptureName)

            Else                                    ' something wrong with AppData
                LogMessage(ASAAppData, "Form_AirportDiag/CaptureTimerCode: Can't install captures..")
            End If                              ' capture detection

        End If

        myMsg.Dispose()

    End Sub


    ''' <summary>
    ''' Tick handler overload that only forwards to the parameterless CaptureTimerCode, which is
    ''' Public and can also be called directly.
    ''' </summary>
    Private Shared Sub CaptureTimerCode(ByVal sender As Object, ByVal e As System.EventArgs) Handles CaptureTimer.Tick

        CaptureTimerCode()

    End Sub

#End Region


#Region "Install the Capture Files"

    '
    ' Install the Current FS Files
    '
    Public Shared Sub InstallCapture(Optional ByVal captureName As String = Nothing)
        ' let try and install the constant and Flight Sim version specific files

        Try
            ' Starts restoring a collection by pointing mSource at the list file for the current
            ' fsVersion. When a name is given, the copy runs on a worker behind a progress window;
            ' with no name, the timer is stopped again and nothing is copied. There is no silent
            ' path here, and the timer always starts.
            mCaptureComplete = False

            InstallTimer.Interval = 500
            InstallTimer.Start()

            mInstallName = captureName
            mCapturePath = ASAAppData & "\Database_FS"

            ' get path name to source directory
            ' now add flight simulator specific filename
            Select Case fsVersion
                Case "FSX"
                    ' The install reads the list the capture wrote: Database_FSFSX.dat or
                    ' Database_FSFS9.dat in the Database_FS folder (FileDirectorySaveFileList).
                    mSource = mCapturePath & "\Database_FSFSX.dat"

                Case "FS9"
                    mSource = mCapturePath & "\Database_FSFS9.dat"
            End Select

            ' As in capture, VB treats an empty captureName the same as Nothing.
            If captureName <> Nothing Then

                mProgress = New HiFi_Util_Msg(autoScaleSize)
                mProgress.Title = "Installing the Base ASA Config Files"
                mProgress.MessageIcon = HiFi_Util_Msg.eMessageIcon.eNone
                mProgress.ProgressStyle = True
                mProgress.CancelRequired = False

                mProgress.Show()
                mProgress.BringToFront()
                mProgress.Refresh()

                mProgress.updateProgress(1, "Installing Base Configuration Files ...")
                mProgress.Refresh()

                InstallThread = New BackgroundWorker()
                InstallThread.WorkerReportsProgress = True
                InstallThread.RunWorkerAsync()

            Else
                InstallTimer.Stop()
            End If


        Catch ex As Exception
            LogMessage(ASAAppData, "Misc/InstallCapture: " & ex.Message)
        End Try


    End Sub

    ' INSTALL the Current FS Files
    Public Shared Sub InstallCapture_ThreadProc(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles InstallThread.DoWork

        ' Copies each listed file from ASASnapshotPath\mInstallName back to the simulator folder,
        ' overwriting what is there. Entries with no file in the collection are skipped without a
        ' message, but every entry, copied or not, gets an event-log.txt line. The run is marked
        ' successful even when the list file loads as Nothing.
        Dim i As Integer
        Dim DestFileName As String = Nothing
        Dim SrcCaptureFile As String = Nothing

        Dim total As Integer
        Dim capture() As String
        Dim percent As Single

        Try
            ' get configuartions from mysnapshots database file load into capture variable
            capture = LoadFileData(mSource)

            ' Do we have data with which to work?
            If capture IsNot Nothing Then

                total = capture.Length()

                ' file names
                For i = 0 To total - 1
                    ' The source mirrors the capture destination. With collection Winter, the
                    ' entry Conditions\_Base.txt is read from
                    ' ASASnapshotPath\Winter\Conditions\_Base.txt.
                    SrcCaptureFile = ASASnapshotPath & "\" & mInstallName & "\" & capture(i)

                    Select Case fsVersion
                        Case "FSX"
                            ' FSXPath or FS9Path gets its trailing backslash here too, changing
                            ' the shared value.
                            If Not (FSXPath.EndsWith("\")) Then FSXPath = FSXPath + "\"
                            DestFileName = FSXPath & capture(i)

                        Case "FS9"
                            If Not (FS9Path.EndsWith("\")) Then FS9Path = FS9Path + "\"
                            DestFileName = FS9Path & capture(i)

                    End Select


                    Try
                        ' The destination folder must already exist, since File.Copy creates none.
                        ' A missing folder is caught below and logged for that entry only.
                        If System.IO.File.Exists(SrcCaptureFile) Then
                            System.IO.File.Copy(SrcCaptureFile, DestFileName, True)
                        End If


                        ' log the installed file
                        LogMessage(ASAAppData, "Misc/InstallCapture: Installing capture " & CStr(mInstallName) & " to " & DestFileName, "event-log.txt", False)

                        ' status bar
                        percent = (100 / total) * i
                        If percent >= 100 Then percent = 99
                        InstallThread.ReportProgress(percent)

                    Catch ex As Exception
                        LogMessage(ASAAppData, "Misc/InstallCapture: " & ex.Message)
                    End Try
                Next
            End If

            ' Reached whether or not the list loaded, so an empty or missing list still ends as a
            ' completed install.
            InstallThread.ReportProgress(100)
            mWorkerComplete = True

        Catch ex As Exception
            InstallThread.ReportProgress(100)
            LogMessage(ASAAppData, "Misc/InstallCapture: " & ex.Message)
            mWorkerComplete = False
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread; the message names the collection being installed.
    ''' </summary>
    Public Shared Sub InstallCapture_ThreadProc_Progress(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles InstallThread.ProgressChanged
        ' unpack the current progress value
        mProgress.updateProgress(e.ProgressPercentage, "Installing Configuration Files for Capture Name " & CStr(mInstallName) & " ...")
        mProgress.Refresh()

    End Sub

    ''
    '' in FSX - remove the reference to the fsx.cfg to the texture.haze_layer file for all weather textures
    ''
    Public Shared Sub RestoreFSXDisableHazeLayerTexture()

        ''
        '' restoring the fsx.cfg file to original state is done before we start a sim via the interface
        ''

    End Sub


    ''
    '' IN FSX Remove the reference to the haze layer texture file to disableall weather textures
    ''
    Public Shared Sub BackupFSXDisableHazeLayerTexture()

        ''
        '' restoring the fsx.cfg file to original state is done before we start a sim via the interface
        ''

    End Sub


    ''
    '' IN FSX Remove the reference to the haze layer texture file to disableall weather textures
    ''
    Public Shared Sub InstallFSXDisableHazeLayerTexture()
        ' Overwrites fsx.cfg in the FSX folder with the copy kept under
        ' ASAAppPath\DB\DefaultConfigFiles. It runs from the install completion handler after the
        ' copy loop, so it replaces the fsx.cfg that the list's \fsx.cfg entry may just have
        ' installed. A failed copy is only logged.
        Dim fsxCFGFile As String
        Dim srcDefaultFile As String

        ''
        '' restoring the fsx.cfg file to original state is done before we start a sim via the interface
        ''

        fsxCFGFile = ASA_Data.FSXPath & "\fsx.cfg"
        srcDefaultFile = ASA_Data.ASAAppPath & "\DB\DefaultConfigFiles\fsx.cfg"

        Try
            System.IO.File.Copy(srcDefaultFile, fsxCFGFile, True)

        Catch ex As Exception
            LogMessage(ASAAppData, "Misc/InstallFSXDisableHazeLayerTexture: " & ex.Message)
        End Try

    End Sub

    ' INSTALL the Current FS Files
    Public Shared Sub InstallCapture_ThreadProc_Done(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles InstallThread.RunWorkerCompleted

        ' The fsx.cfg replacement runs even when the copy loop failed, since it does not check
        ' mWorkerComplete.
        Select Case fsVersion
            Case "FSX"
                InstallFSXDisableHazeLayerTexture()
        End Select

        mProgress.updateProgress(100, "Capture Completed !")
        mProgress.Refresh()

        If mProgress.IsDisposed = False Then
            mProgress.Close()
            mProgress.Dispose()
        End If

        ' As with capture, success lets the next InstallTimer tick show the message and update
        ' MyConfig.ini, while failure stops the timer so that never happens.
        mCaptureComplete = mWorkerComplete
        If mCaptureComplete = False Then InstallTimer.Stop()

    End Sub

    ''' <summary>
    ''' Finishes an install on the UI thread once mCaptureComplete is True. It reports success,
    ''' records the installed collection in MyConfig.ini, updates the active-snapshot label and may
    ''' offer the texture install. On other ticks it only creates and disposes a message object.
    ''' </summary>
    Private Shared Sub InstallTimerCode(ByVal sender As Object, ByVal e As System.EventArgs) Handles InstallTimer.Tick

        Dim message As String = Nothing
        Dim captionTitle As String = Nothing
        Dim myMsg As HiFi_Util_Msg

        ' error routine
        myMsg = New HiFi_Util_Msg(autoScaleSize)

        If mCaptureComplete = True Then

            ' Stopped before the modal dialogs, so ticks arriving while ShowDialog pumps messages
            ' cannot rerun this block.
            InstallTimer.Stop()

            If mCaptureComplete = True Then

                message = "Screenshot collection " & CStr(mInstallName) & " was successfully installed !"
                myMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.eInformation

                captionTitle = "Application Installation"
                myMsg.Title = captionTitle
                myMsg.Message = message

                myMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.eOKOnly
                myMsg.ShowDialog()

                mCaptureComplete = False

                '
                ' modify config files for install
                '

                If File.Exists(ASA_Data.ASAAppData & "\MyConfig.ini") Then
                    Dim myConfiguration(2) As String
                    Dim oldSnapshot As String = Nothing
                    Dim oldFS9FSX_CFG As String = Nothing

                    ' get the original base scenery files out of config file
                    oldSnapshot = ReadIni(ASA_Data.ASAAppData & "\MyConfig.ini", "MyConfig", "OriginalSnapshot", False, Nothing, Nothing)
                    oldFS9FSX_CFG = ReadIni(ASA_Data.ASAAppData & "\MyConfig.ini", "MyConfig", "OriginalFS9FSX_CFG", False, Nothing, Nothing)

                    myConfiguration(0) = "[MyConfig]"

                    ' The three lines passed to WriteIni depend on fsVersion. For FSX,
                    ' ActiveSnapshot gets the installed name and OriginalFS9FSX_CFG gets the value
                    ' read from OriginalSnapshot. For FS9, ActiveSnapshot gets the value read from
                    ' OriginalFS9FSX_CFG and OriginalFS9FSX_CFG gets the installed name. Any other
                    ' fsVersion leaves entries 1 and 2 as Nothing.
                    Select Case ASA_Data.fsVersion
                        Case "FSX"
                            myConfiguration(1) = "ActiveSnapshot=" & CStr(mInstallName)
                            myConfiguration(2) = "OriginalFS9FSX_CFG=" & oldSnapshot

                        Case "FS9"
                            myConfiguration(1) = "ActiveSnapshot=" & oldFS9FSX_CFG
                            myConfiguration(2) = "OriginalFS9FSX_CFG=" & CStr(mInstallName)
                    End Select


                    WriteIni(ASA_Data.ASAAppData & "\MyConfig.ini", myConfiguration)

                    ' set the label control to the proper value
                    If ASA_Data.mGraphics IsNot Nothing Then ASA_Data.mGraphics.GetLabelControl_lblActiveSnapshotName().Text = CStr(mInstallName)

                    ' check for ASA 2010 GePro installtion
                    If bInstallGePro = True Then
                        If ASA_Data.mReports IsNot Nothing Then
                            ' free old message box from memory
                            If myMsg IsNot Nothing Then myMsg.Dispose()

                            myMsg = New HiFi_Util_Msg(autoScaleSize)
                            message = "Did you wish to install the latest GEPRO Texture files to your system ?"
                            myMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.eStop
                            captionTitle = "GEPRO Texture Installation"
                            myMsg.Title = captionTitle
                            myMsg.Message = message

                            myMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.eOKCancel
                            myMsg.ShowDialog()

                            If myMsg.ButtonDialogResult = HiFi_Util_Msg.eResult.eOK Then
                                ASA_WxInfluenced.InstallGEPROTextures(1)
                            End If

                        End If

                        ' setting the global variable to nothing so we don't have to do this again on a re-install
                        bInstallGePro = False

                    End If
                End If                              ' ini file alive check

            Else                                    ' something wrong with AppData
                LogMessage(ASAAppData, "Misc/CaptureTimerCode: Can't install capture files")
            End If                                  ' capture detection

        End If

        myMsg.Dispose()

    End Sub

#End Region


#Region "Delete "

    ''' <summary>
    ''' Asks for confirmation and, when ButtonDialogResult is eOK, deletes capturePath with all its
    ''' contents. It returns True in that case even if the folder did not exist, and False for any
    ''' other answer. If the delete throws, for example because a file in the folder is open, it
    ''' logs the error and returns False.
    ''' </summary>
    Public Shared Function DeleteCapture(ByVal captureName As String, ByVal capturePath As String) As Boolean
        Dim result As String = Nothing
        Dim myMsg As HiFi_Util_Msg

        myMsg = New HiFi_Util_Msg(autoScaleSize)

        Try
            myMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.eYesNoCancel
            myMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.eQuestion
            myMsg.Title = "Delete Screenshot Collection"
            myMsg.Message = "Do you want to Delete " & captureName & " snapshot ?"
            myMsg.TextboxRequired = False

            myMsg.ShowDialog()

            If myMsg.ButtonDialogResult = HiFi_Util_Msg.eResult.eOK Then

                If Directory.Exists(capturePath) Then
                    Directory.Delete(capturePath, True)
                End If

                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            LogMessage(ASAAppData, "Misc/DeleteCapture: " & ex.Message)
            Return False
        End Try

    End Function

#End Region


#Region "Input Captured Configuration Variables"

    ''' <summary>
    ''' Shows a combo of weather influence names from GetWxInfList and returns the selected item
    ''' when the user presses OK, otherwise Nothing. CaptureTimerCode turns a Nothing result into
    ''' Sunny. If the list file is missing, PopulateCombo receives Nothing.
    ''' </summary>
    Public Shared Function SetWeatherInfluence(ByVal captureName As String) As String
        Dim result() As String
        Dim listData As String = Nothing
        Dim myMsg As HiFi_Util_Msg

        myMsg = New HiFi_Util_Msg(autoScaleSize)

        Try

            myMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.eOKCancel
            myMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.eInformation
            myMsg.Title = "Set Realworld Weather Influence for Screenshot " & captureName
            myMsg.Message = "Do you want to assign a Realworld Weather Influence for this Screenshot ?"

            myMsg.TextboxRequired = False

            myMsg.ComboRequired = True

            result = GetWxInfList()
            myMsg.PopulateCombo(result)

            myMsg.ShowDialog()

            ' SelectedItem is read only after OK, and before the dialog object is disposed.
            If myMsg.ButtonDialogResult = HiFi_Util_Msg.eResult.eOK Then listData = myMsg.SelectedItem
            myMsg.Dispose()
            myMsg = Nothing

        Catch ex As Exception
            LogMessage(ASAAppData, "Misc/CaptureWxInfluence: " & ex.Message)
            listData = Nothing
        End Try

        Return listData

    End Function

    ''' <summary>
    ''' Gets the collection name from the user or from mSilentName and prepares its folder. The name
    ''' is checked against existing subfolders of ASASnapshotPath regardless of case: a new name
    ''' gets a fresh folder set, while an existing one needs the user's confirmation to overwrite.
    ''' The result is Nothing when no name is given, folder creation fails, overwriting is declined,
    ''' or an error occurs.
    ''' </summary>
    Private Shared Function GetCaptureName() As String
        Dim fileName As String = Nothing
        Dim nameEx As Boolean

        Try
            nameEx = False

            If mSilentCategory Is Nothing Then fileName = GraphicsGetCaptureName() Else fileName = mSilentName


            ' check early if a collection with the same name exists
            If fileName IsNot Nothing Then

                Dim myDir As DirectoryInfo

                ' create the directory if need be
                If Not (Directory.Exists(ASASnapshotPath)) Then
                    ' The snapshot root is created on first use, so the subfolder scan below
                    ' always has a folder to read.
                    System.IO.Directory.CreateDirectory(ASASnapshotPath)
                End If

                ' declare path info
                myDir = New DirectoryInfo(ASASnapshotPath)

                Dim subDir As DirectoryInfo
                For Each subDir In myDir.GetDirectories()
                    ' ToUpper on both sides makes the match case-insensitive, so typing winter
                    ' finds an existing WINTER folder.
                    If subDir.Name.ToUpper = fileName.ToUpper Then
                        nameEx = True
                        Exit For

                    End If
                Next

                If nameEx = False Then

                    If CreateNewCollectionSubDirectories(fileName) <> True Then fileName = Nothing

                Else

                    ' Overwriting keeps the existing folder as it is: the capture copies over
                    ' files with the same names and leaves any others in place. The confirmation
                    ' dialog is shown in silent mode too.
                    If SureToOverWriteExistingCaptureName(fileName) <> True Then fileName = Nothing

                End If                              'name not in exist  yet

            End If                                  '  screen shot name

            ' return the capture name
            Return fileName


        Catch ex As Exception
            LogMessage(ASAAppData, "Form_Report/CaptureName: " & ex.Message)

            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Asks for a name in a text box and keeps only the characters that IsAlphaNumeric accepts,
    ''' plus space, underscore and hyphen, then trims both ends. If IsAlphaNumeric accepts letters
    ''' and digits, Spring/Test: 2 becomes SpringTest 2. Cancel returns Nothing. If no character is
    ''' kept, modName stays Nothing, the Trim call throws, and the catch returns Nothing.
    ''' </summary>
    Private Shared Function GraphicsGetCaptureName() As String
        Dim fileName As String = Nothing
        Dim myMsg As HiFi_Util_Msg

        myMsg = New HiFi_Util_Msg(autoScaleSize)

        Try

            myMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.eOKCancel
            myMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.eInformation
            myMsg.Title = "Screenshot Collection File Name"
            myMsg.Message = "Please add your new Screenshot Collection file name"
            myMsg.TextboxRequired = True
            myMsg.ShowDialog()

            If myMsg.ButtonDialogResult = HiFi_Util_Msg.eResult.eOK Then
                fileName = myMsg.NewName
                If fileName <> Nothing Then

                    Dim s As String
                    Dim modName As String = Nothing
                    Dim i As Integer

                    ' check for error user ok'd a no name
                    For i = 1 To fileName.Length
                        ' Mid$ is 1-based, so i runs from 1 to the length to visit each character
                        ' once.
                        s = Mid$(fileName, i, 1)

                        If (IsAlphaNumeric(s) = True) Or (s = " ") Or (s = "_") Or (s = "-") Then modName = modName & s

                    Next               ' all chars in file name
                    fileName = modName.Trim()


                End If
            End If

            myMsg.Dispose()
            myMsg = Nothing

        Catch ex As Exception
            LogMessage(ASAAppData, "Misc/GraphicsCaptureName: " & ex.Message)

            fileName = Nothing
        End Try

        Return fileName
    End Function

    ''' <summary>
    ''' Creates the collection folder and its nine fixed subfolders. CreateDirectory succeeds when a
    ''' folder already exists, so existing folders are left in place. Any failure makes
    ''' GetCaptureName return Nothing.
    ''' </summary>
    Private Shared Function CreateNewCollectionSubDirectories(ByVal explorationFileName As String) As Boolean

        Try
            ' create the root directory
            System.IO.Directory.CreateDirectory(ASASnapshotPath & "\" & explorationFileName)

            ' Capture copies list entries such as Texture\Snow01.bmp into these subfolders, and
            ' File.Copy needs each folder to exist beforehand.
            System.IO.Directory.CreateDirectory(ASASnapshotPath & "\" & explorationFileName & "\AA2012")
            System.IO.Directory.CreateDirectory(ASASnapshotPath & "\" & explorationFileName & "\Config_FGx")
            System.IO.Directory.CreateDirectory(ASASnapshotPath & "\" & explorationFileName & "\Conditions")
            System.IO.Directory.CreateDirectory(ASASnapshotPath & "\" & explorationFileName & "\Earth_Nav_Data")
            System.IO.Directory.CreateDirectory(ASASnapshotPath & "\" & explorationFileName & "\GPS_Points")
            System.IO.Directory.CreateDirectory(ASASnapshotPath & "\" & explorationFileName & "\Rwy_Probes")
            System.IO.Directory.CreateDirectory(ASASnapshotPath & "\" & explorationFileName & "\Sim_Config")
            System.IO.Directory.CreateDirectory(ASASnapshotPath & "\" & explorationFileName & "\Texture")
            System.IO.Directory.CreateDirectory(ASASnapshotPath & "\" & explorationFileName & "\Earth_WX_Data")

            Return True

        Catch ex As Exception
            LogMessage(ASAAppData, "Misc/CreateNewExplorationSubDirectories: " & ex.Message)

            Return False

        End Try
    End Function


    ''' <summary>
    ''' Returns True only when the user picks OK. Any other button, or an error, makes
    ''' GetCaptureName drop the name.
    ''' </summary>
    Private Shared Function SureToOverWriteExistingCaptureName(ByVal explorationFileName As String) As Boolean
        Dim result As Boolean = False
        Dim myMsg As HiFi_Util_Msg

        myMsg = New HiFi_Util_Msg(autoScaleSize)

        Try

            myMsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.eYesNoCancel
            myMsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.eStop
            myMsg.Title = "Screenshot File Exists. Delete "
            myMsg.Message = explorationFileName & " exists for " & fsVersion & ". Are you sure you want delete it before an update and capture all by taking a new screenshot ?"

            myMsg.TextboxRequired = False

            myMsg.ShowDialog()

            If myMsg.ButtonDialogResult = HiFi_Util_Msg.eResult.eOK Then result = True
            myMsg.Dispose()
            myMsg = Nothing

            Return result

        Catch ex As Exception
            LogMessage(ASAAppData, "Form_Report/SureToOverWriteExistingExplorationName: " & ex.Message)
            Return False
        End Try


    End Function


#End Region

#Region "Configuration file data "

    ' Load File Data function
    Private Shared Function LoadFileData(ByVal filePath As String) As String()
        ' Reads a text file into an array with one element per line, growing the array by one for
        ' each line. It returns Nothing when the file does not exist, when it has no lines, or,
        ' after logging, when reading fails.
        Dim i As Integer = Nothing
        Dim myData() As String = Nothing

        Try
            If System.IO.File.Exists(filePath) Then
                Dim objReader As New System.IO.StreamReader(filePath)

                Do While objReader.EndOfStream = False
                    ' get all file contents
                    Dim Str As String = objReader.ReadLine()

                    ' check for end of file marker
                    If Str Is Nothing Then
                        ' close everything and reset the program status boolean flags
                        objReader.Close()
                        objReader.Dispose()
                        objReader = Nothing
                    End If


                    ' ReDim Preserve keeps the earlier lines while adding a slot, so after three
                    ' lines myData holds indexes 0 to 2 and i is 3.
                    ReDim Preserve myData(i)
                    myData(i) = Str
                    i = i + 1

                Loop

                If objReader IsNot Nothing Then objReader.Close()
            End If

            Return myData

        Catch ex As Exception
            LogMessage(ASAAppData, "Misc/LoadFileData: " & ex.Message)
            Return Nothing
        End Try

    End Function


    ' get the weather influence list
    Public Shared Function GetWxInfList() As String()
        ' Returns the lines of myWxInflList.txt in ASAAppData, one weather influence name each, or
        ' Nothing if the file is missing or empty. CreateNewWxInfList writes the default version
        ' of this file.
        Dim filePath As String = Nothing
        Dim listData As String() = Nothing

        Try
            filePath = ASAAppData & "\myWxInflList.txt"
            listData = LoadFileData(filePath)
            Return listData

        Catch ex As Exception
            LogMessage(ASAAppData, "Misc/ReadDefaultConfigFileData: " & ex.Message)
            listData = Nothing
            Return listData
        End Try

    End Function

#End Region

#Region "Create myConfig.ini"

    '
    ' create new MyConfig.ini file
    '
    Public Shared Sub CreateCaptureConfig()
        ' Writes a fresh MyConfig.ini with OriginalSnapshot and OriginalFS9FSX_CFG keys that have
        ' no values. InstallTimerCode only updates MyConfig.ini after an install if this file
        ' exists.
        Dim contents(2) As String

        contents(0) = "[MyConfig]"
        contents(1) = "OriginalSnapshot="
        contents(2) = "OriginalFS9FSX_CFG="
        WriteIni(ASAAppData & "\MyConfig.ini", contents)

    End Sub

    ''' <summary>
    ''' Creates or overwrites myWxInflList.txt with seven default weather influence names, one per
    ''' line. GetWxInfList and the weather dialog read them back in this order. Sunny comes first
    ''' and is also the value CaptureTimerCode uses when no influence is chosen.
    ''' </summary>
    Public Shared Sub CreateNewWxInfList()

        Try

            Dim objWriter As New System.IO.StreamWriter(ASAAppData & "\myWxInflList.txt")

            objWriter.WriteLine("Sunny") 'default
            objWriter.WriteLine("Active PACNWLsight")
            objWriter.WriteLine("Active PACNWMsight")
            objWriter.WriteLine("Winter Blows Cold")
            objWriter.WriteLine("Rainy Season")
            objWriter.WriteLine("Active ALSKAsight")
            objWriter.WriteLine("Calm Hurricane with eyes")


            If (Not objWriter Is Nothing) Then
                objWriter.Flush()
                objWriter.Close()
                objWriter.Dispose()
                objWriter = Nothing
            End If


        Catch ex As Exception
            LogMessage(ASAAppData, "Misc/CreateNewWxInfList: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the list of files to capture and install for the current fsVersion, with each section
    ''' method appending to the same array, then writes it as the Database_FS list file. The order
    ''' of the calls is the order in which capture and install copy the files and report progress.
    ''' For an fsVersion other than FSX or FS9, no section runs and files stays Nothing.
    ''' </summary>
    Public Shared Sub CreateNewFileList()
        Dim files() As String = Nothing

        Select Case fsVersion
            Case "FSX"

                ' Root Directory
                FileDirectoryFSX_Root(files)
                FileDirectoryFSX_ConfigFGX(files)
                FileDirectoryFSX_Conditions(files)
                FileDirectoryFSX_TexturePaint(files)
                FileDirectoryFSX_EarthNavData(files)
                FileDirectoryFSX_TextureWxFormats(files)
                FileDirectoryFSX_EarthWxData(files)
                FileDirectoryFSX_GpsPoints(files)

            Case "FS9"
                ' Root Directory
                FileDirectoryFS9_Root(files)
                FileDirectoryFS9_ConfigFGX(files)
                FileDirectoryFS9_Conditions(files)
                FileDirectoryFS9_TexturePaint(files)
                FileDirectoryFS9_EarthNavData(files)
                FileDirectoryFS9_TextureWxFormats(files)
                FileDirectoryFS9_EarthWxData(files)
                FileDirectoryFS9_GpsPoints(files)

        End Select

        ' The String() array is accepted as an Object() parameter through array covariance.
        FileDirectorySaveFileList(files)

    End Sub

    ''' <summary>
    ''' Writes each entry on its own line to ASAAppData\Database_FS\Database_FS plus fsVersion plus
    ''' .dat, replacing the earlier list; LoadFileData later reads it back line by line. The
    ''' StreamWriter does not create the Database_FS folder, so writing fails and is logged if that
    ''' folder does not exist yet.
    ''' </summary>
    Private Shared Sub FileDirectorySaveFileList(ByVal fileData As Object())
        Dim count As Integer

        Try


            Dim objWriter As New System.IO.StreamWriter(ASAAppData & "\Database_FS\Database_FS" & fsVersion & ".dat")


            If fileData IsNot Nothing Then
                ' Indexes run from 0 to Length - 1, so the file gets one line per array element,
                ' in array order.
                For count = 0 To (fileData.Length() - 1)
                    objWriter.WriteLine(fileData(count))
                Next

                If (Not objWriter Is Nothing) Then
                    objWriter.Flush()
                    objWriter.Close()
                    objWriter.Dispose()
                    objWriter = Nothing
                End If
            End If


        Catch ex As Exception
            LogMessage(ASAAppData, "Misc/FileDirectorySaveFileList: For Database_FS" & fsVersion & ".dat, " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Appends 15 entries for files in the root of the FSX folder. Every section method follows the
    ''' same rule: count starts at the current length, so new entries go after the existing ones,
    ''' and each ReDim Preserve adds exactly one slot. Starting from Nothing, this method fills
    ''' indexes 0 to 14 and leaves files.Length at 15.
    ''' </summary>
    Private Shared Sub FileDirectoryFSX_Root(ByRef files As String())
        Dim count As Integer

        If files IsNot Nothing Then
            ' Length, not the last index, is the first free index: an array with 15 entries gets
            ' its next entry at index 15.
            count = files.Length()
        Else
            count = 0
        End If

        ' ROOT FSX Directory
        ReDim Preserve files(count)
        files(count) = "C_Manip.dll"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "EXIT.BMP"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "exit_GPS2012.BMP"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "EXIT.SCR"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "EXIT_Jeppesen.BMP"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "EXIT_NACO.BMP"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "fsGPS2012.cfg"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "FSWxProbe.Plan"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "myobjlist.dat"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "myObjlist2.dat"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "myWxProbes.wx"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "myWxProbeUserDeets.txt"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""

    End Sub

    ''' <summary>
    ''' Appends 16 entries for the FS9 root using the same append-at-length pattern. Starting from
    ''' Nothing, they occupy indexes 0 to 15.
    ''' </summary>
    Private Shared Sub FileDirectoryFS9_Root(ByRef files As String())
        Dim count As Integer

        If files IsNot Nothing Then
            count = files.Length()
        Else
            count = 0
        End If

        ReDim Preserve files(count)
        files(count) = "C_Manip.dll"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "EXIT.BMP"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "exit_GPS2012.BMP"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""

    End Sub

    ''' <summary>
    ''' Appends the three Config_FGx entries; after the 15 FSX root entries they take indexes 15 to
    ''' 17.
    ''' </summary>
    Private Shared Sub FileDirectoryFSX_ConfigFGX(ByRef files As String())

        Dim count As Integer

        If files IsNot Nothing Then
            count = files.Length()
        Else
            count = 0
        End If

        ReDim Preserve files(count)
        files(count) = "Config_FGx\001_1K_Gravel_truck.fgx"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Config_FGx\clouds2.fgx"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Config_FGx\clouds2mod.fgx"

    End Sub

    ''' <summary>
    ''' Appends the same three Config_FGx entries as the FSX list; after the 16 FS9 root entries
    ''' they take indexes 16 to 18.
    ''' </summary>
    Private Shared Sub FileDirectoryFS9_ConfigFGX(ByRef files As String())

        Dim count As Integer

        If files IsNot Nothing Then
            count = files.Length()
        Else
            count = 0
        End If

        ReDim Preserve files(count)
        files(count) = "Config_FGx\001_1K_Gravel_truck.fgx"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Config_FGx\clouds2.fgx"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Config_FGx\clouds2mod.fgx"

    End Sub

    ''' <summary>
    ''' Appends 17 Conditions entries. The sixteenth, \fsx.cfg, begins with a backslash instead of a
    ''' folder name. Joined to the simulator or collection path, it names fsx.cfg in that folder
    ''' itself rather than in Conditions.
    ''' </summary>
    Private Shared Sub FileDirectoryFSX_Conditions(ByRef files As String())

        Dim count As Integer

        If files IsNot Nothing Then
            count = files.Length()
        Else
            count = 0
        End If

        ReDim Preserve files(count)
        files(count) = "Conditions\_Base.txt"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Conditions\My_Location.txt"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Conditions\My_PrevLocation.txt"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Conditions\Winter_Snow.txt"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Conditions\_Default.txt"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Conditions\RandomInclDefaultALL.txt"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "\fsx.cfg"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""

    End Sub

    ''' <summary>
    ''' Appends 64 entries: the same six Conditions files as the FSX list, with \fsx.cfg again as
    ''' the sixteenth entry.
    ''' </summary>
    Private Shared Sub FileDirectoryFS9_Conditions(ByRef files As String())

        Dim count As Integer

        If files IsNot Nothing Then
            count = files.Length()
        Else
            count = 0
        End If

        ReDim Preserve files(count)
        files(count) = "Conditions\_Base.txt"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Conditions\My_Location.txt"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Conditions\My_PrevLocation.txt"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Conditions\Winter_Snow.txt"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Conditions\_Default.txt"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Conditions\RandomInclDefaultALL.txt"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "\fsx.cfg"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""

    End Sub

    ''' <summary>
    ''' Appends ten entries, ending with one that has no folder prefix and therefore maps to the
    ''' root of both the simulator and collection folders.
    ''' </summary>
    Private Shared Sub FileDirectoryFSX_TexturePaint(ByRef files As String())

        Dim count As Integer

        If files IsNot Nothing Then
            count = files.Length()
        Else
            count = 0
        End If

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Paint.NET"

    End Sub

    ''' <summary>
    ''' Appends a single entry, the same root-level name that ends the FSX list from the method
    ''' above.
    ''' </summary>
    Private Shared Sub FileDirectoryFS9_TexturePaint(ByRef files As String())

        Dim count As Integer

        If files IsNot Nothing Then
            count = files.Length()
        Else
            count = 0
        End If

        ReDim Preserve files(count)
        files(count) = "Paint.NET"

    End Sub

    ''' <summary>
    ''' Appends 22 Earth_Nav_Data entries: three fixed files, IFR_w1.dat to IFR_w15.dat, then four
    ''' more. After the first three, count is incremented before each ReDim, so each new slot sits
    ''' one past the previous last index.
    ''' </summary>
    Private Shared Sub FileDirectoryFSX_EarthNavData(ByRef files As String())

        Dim count As Integer
        Dim count2 As Integer

        If files IsNot Nothing Then
            count = files.Length()
        Else
            count = 0
        End If

        ReDim Preserve files(count)
        files(count) = "Earth_Nav_Data\CADAM.inf"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Earth_Nav_Data\COMMIFR.dat"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Earth_Nav_Data\COMMVFR.dat"

        For count2 = 1 To 15
            count = count + 1
            ReDim Preserve files(count)
            ' count2 is not zero-padded here, so the names run IFR_w1.dat, IFR_w2.dat and so on up
            ' to IFR_w15.dat.
            files(count) = "Earth_Nav_Data\IFR_w" & count2 & ".dat"
        Next

        count = count + 1
        ReDim Preserve files(count)
        files(count) = "Earth_Nav_Data\myAirway.dat"

        count = count + 1
        ReDim Preserve files(count)
        files(count) = "Earth_Nav_Data\AA2012.scn"

        count = count + 1
        ReDim Preserve files(count)
        files(count) = "Earth_Nav_Data\my_MSFS_terrain"

        count = count + 1
        ReDim Preserve files(count)
        files(count) = "Earth_Nav_Data\User_GeDel_Probe.dat"

    End Sub

    ''' <summary>
    ''' Appends seven Earth_Nav_Data entries; the FS9 list has no IFR_w files and no
    ''' User_GeDel_Probe.dat.
    ''' </summary>
    Private Shared Sub FileDirectoryFS9_EarthNavData(ByRef files As String())

        Dim count As Integer

        If files IsNot Nothing Then
            count = files.Length()
        Else
            count = 0
        End If

        ReDim Preserve files(count)
        files(count) = "Earth_Nav_Data\CADAM.inf"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = ""
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Earth_Nav_Data\COMMIFR.dat"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Earth_Nav_Data\COMMVFR.dat"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Earth_Nav_Data\myAirway.dat"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Earth_Nav_Data\AA2012.scn"
        count = count + 1

        ReDim Preserve files(count)
        files(count) = "Earth_Nav_Data\my_MSFS_terrain"

    End Sub

    ''' <summary>
    ''' Appends 21 texture entries: haze_layer01.bmp to haze_layer09.bmp, one further entry,
    ''' Snow01.bmp to Snow06.bmp, Snow_2.bmp and four cloud and overcast files. The "0" prefix
    ''' yields two-digit numbers only because count2 never exceeds 9 in either loop.
    ''' </summary>
    Private Shared Sub FileDirectoryFSX_TextureWxFormats(ByRef files As String())

        Dim count As Integer
        Dim count2 As Integer

        If files IsNot Nothing Then
            count = files.Length()
        Else
            count = 0
        End If

        ' The array is kept one slot ahead of the last filled entry. Each loop pass fills the
        ' current slot and then grows the array, and the final assignment fills the last slot
        ' without growing it.
        ' The simulator's folder is Texture, as the theme install names it too (the case counts
        ' where names are case-sensitive).
        ReDim Preserve files(count)
        For count2 = 1 To 9
            files(count) = "Texture\haze_layer0" & count2 & ".bmp"
            count = count + 1
            ReDim Preserve files(count)
        Next

        files(count) = ""
        count = count + 1
        ReDim Preserve files(count)

        For count2 = 1 To 6
            files(count) = "Texture\Snow0" & count2 & ".bmp"
            count = count + 1
            ReDim Preserve files(count)
        Next

        files(count) = "Texture\Snow_2.bmp"
        count = count + 1
        ReDim Preserve files(count)

        files(count) = "Texture\Overcast Thin Wx_Real_World.bmp"
        count = count + 1
        ReDim Preserve files(count)

        files(count) = "Texture\Overcast Thin Wx_Real_World.dds"
        count = count + 1
        ReDim Preserve files(count)

        files(count) = "Texture\Altocumulus Cloud.bmp"
        count = count + 1
        ReDim Preserve files(count)

        files(count) = "Texture\Altostratus Cloud.bmp"

    End Sub


    ''' <summary>
    ''' Builds the same 21 texture entries as the FSX method, in the same order and with the same
    ''' one-slot-ahead growth.
    ''' </summary>
    Private Shared Sub FileDirectoryFS9_TextureWxFormats(ByRef files As String())

        Dim count As Integer
        Dim count2 As Integer

        If files IsNot Nothing Then
            count = files.Length()
        Else
            count = 0
        End If

        ' The simulator's folder is Texture, as the theme install names it too (the case counts
        ' where names are case-sensitive).
        ReDim Preserve files(count)
        For count2 = 1 To 9
            files(count) = "Texture\haze_layer0" & count2 & ".bmp"
            count = count + 1
            ReDim Preserve files(count)
        Next

        files(count) = ""
        count = count + 1
        ReDim Preserve files(count)

        For count2 = 1 To 6
            files(count) = "Texture\Snow0" & count2 & ".bmp"
            count = count + 1
            ReDim Preserve files(count)
        Next

        files(count) = "Texture\Snow_2.bmp"
        count = count + 1
        ReDim Preserve files(count)

        files(count) = "Texture\Overcast Thin Wx_Real_World.bmp"
        count = count + 1
        ReDim Preserve files(count)

        files(count) = "Texture\Overcast Thin Wx_Real_World.dds"
        count = count + 1
        ReDim Preserve files(count)

        files(count) = "Texture\Altocumulus Cloud.bmp"
        count = count + 1
        ReDim Preserve files(count)

        files(count) = "Texture\Altostratus Cloud.bmp"

    End Sub

    ''' <summary>
    ''' Appends 110 Earth_WX_Data entries: myWx_00.dat to myWx_09.dat, then ten loops that each add
    ''' ten entries whose names end in the loop digit 0 to 9 followed by .dat.
    ''' </summary>
    Private Shared Sub FileDirectoryFSX_EarthWxData(ByRef files As String())

        Dim count As Integer
        Dim count2 As Integer

        If files IsNot Nothing Then
            count = files.Length()
        Else
            count = 0
        End If

        ReDim Preserve files(count)
        ' count2 has not been assigned yet, and an Integer local starts at 0, so this first name
        ' is Earth_WX_Data\myWx_00.dat. The loop then adds myWx_01 to myWx_09.
        files(count) = "Earth_WX_Data\myWx_0" & count2 & ".dat"

        For count2 = 1 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "Earth_WX_Data\myWx_0" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

    End Sub

    ''' <summary>
    ''' Starts the same way as the FSX method, with myWx_00.dat to myWx_09.dat, then adds thirteen
    ''' loops of ten entries, 140 entries in all.
    ''' </summary>
    Private Shared Sub FileDirectoryFS9_EarthWxData(ByRef files As String())

        Dim count As Integer
        Dim count2 As Integer

        If files IsNot Nothing Then
            count = files.Length()
        Else
            count = 0
        End If

        ReDim Preserve files(count)
        ' count2 is still 0 here, giving myWx_00.dat.
        files(count) = "Earth_WX_Data\myWx_0" & count2 & ".dat"

        For count2 = 1 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "Earth_WX_Data\myWx_0" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 0 To 9
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

    End Sub

    ''' <summary>
    ''' Appends GPS_Points entries in this order: the unnumbered probe file, four entries built from
    ''' the numbers 1 to 4, and probe files 01 to 36. Then come four groups of five seven-entry
    ''' loops, the first three groups each followed by one single entry, and finally twelve single
    ''' entries.
    ''' </summary>
    Private Shared Sub FileDirectoryFSX_GpsPoints(ByRef files As String())

        Dim count As Integer
        Dim count2 As Integer

        If files IsNot Nothing Then
            count = files.Length()
        Else
            count = 0
        End If

        ReDim Preserve files(count)
        files(count) = "GPS_Points\User_GPSxxImport_Probe.dat"

        For count2 = 1 To 4
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ""
        Next

        For count2 = 1 To 36
            ' Numbers below 10 get a leading zero so every name carries two digits: 7 gives
            ' User_GPSxxImport_Probe07.dat, while 12 gives User_GPSxxImport_Probe12.dat.
            If count2 < 10 Then
                count = count + 1
                ReDim Preserve files(count)
                files(count) = "GPS_Points\User_GPSxxImport_Probe0" & count2 & ".dat"
            Else
                count = count + 1
                ReDim Preserve files(count)
                files(count) = "GPS_Points\User_GPSxxImport_Probe" & count2 & ".dat"
            End If
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        For count2 = 1 To 7
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "" & count2 & ".dat"
        Next

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

    End Sub

    ''' <summary>
    ''' Appends the unnumbered probe file, Probe01 to Probe11, then Probe13 to Probe60, followed by
    ''' eleven single entries. The second loop starts at 13, so no entry named Probe12 is produced.
    ''' </summary>
    Private Shared Sub FileDirectoryFS9_GpsPoints(ByRef files As String())

        Dim count As Integer
        Dim count2 As Integer

        If files IsNot Nothing Then
            count = files.Length()
        Else
            count = 0
        End If

        ReDim Preserve files(count)
        files(count) = "GPS_Points\User_GPSxxImport_Probe.dat"

        For count2 = 1 To 11
            If count2 < 10 Then
                count = count + 1
                ReDim Preserve files(count)
                files(count) = "GPS_Points\User_GPSxxImport_Probe0" & count2 & ".dat"
            Else
                count = count + 1
                ReDim Preserve files(count)
                files(count) = "GPS_Points\User_GPSxxImport_Probe" & count2 & ".dat"
            End If
        Next

        ' Every value in this loop is 13 or more, so it needs no leading-zero branch.
        For count2 = 13 To 60
            count = count + 1
            ReDim Preserve files(count)
            files(count) = "GPS_Points\User_GPSxxImport_Probe" & count2 & ".dat"
        Next

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

        count = count + 1
        ReDim Preserve files(count)
        files(count) = ""

    End Sub


#End Region
End Class

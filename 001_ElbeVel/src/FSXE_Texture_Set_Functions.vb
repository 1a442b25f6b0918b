' Manages texture sets saved as data.xml files under the app-data sets folder, and installs a
' chosen set into the simulator folders on a BackgroundWorker. CreateNewSetXml writes each set as
' a Texture_Set element holding ten category elements of Folder records. PopCurrSetDetails reads
' that same layout back, either into the FSXE_Texture_Set_Props fields through getProps or, while
' bInstallSet is True, into the shared sLocationArray/sDestinationArray copy queue through
' GetFileDetails, InstallFile and CopyFile. CopyTexturesToFSX queues the files and starts
' InstallThread, whose DoWork handler first builds the cloud, cirrus, water and runway textures
' that CopyFile keeps out of the queue and then copies the queue. Meanwhile the ProgressChanged
' handler draws screenshot previews into the shared tMsgBox dialog, and the completion handler
' hands tResult to FSXE_Data_Class.fResult. Generate_Color_Variant separately derives a recoloured
' variant folder from an existing one through Process_Color.
Imports System.Xml

<Reflection.Obfuscation(Feature:="renaming", ApplyToMembers:=True)> _
Public Class FSXE_Texture_Set_Functions

#Region "Declares"
    ''' <summary>
    ''' Source paths queued by CopyFile, where index k pairs with sDestinationArray(k). Both arrays
    ''' grow together by one slot per queued file, are set to Nothing by CopyTexturesToFSX before
    ''' each install, and are read by the DoWork handler's copy loop.
    ''' </summary>
    Private Shared sLocationArray As String()
    ''' <summary>
    ''' Target path for the same index in sLocationArray, already joined to the simulator subfolder
    ''' that CopyFile chose from the Folder's destination keyword.
    ''' </summary>
    Private Shared sDestinationArray As String()
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses on the three handlers below attach to whatever
    ''' worker is stored here. CopyTexturesToFSX stores a fresh worker for each install, and the
    ''' worker code reports progress through this field rather than through its sender argument.
    ''' </summary>
    Public Shared WithEvents InstallThread As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Chooses what PopCurrSetDetails does with each Folder record: True queues its files for
    ''' copying, False loads its variant name and folder into FSXE_Texture_Set_Props. It is set True
    ''' just before queuing and back to False when the worker finishes.
    ''' </summary>
    Private Shared bInstallSet As Boolean = False
    ''' <summary>
    ''' Outcome of the last install as text, "True" on success or an error message otherwise; the
    ''' completion handler copies it to FSXE_Data_Class.fResult.
    ''' </summary>
    Private Shared tResult As String = Nothing
    ''' <summary>
    ''' Progress dialog of the running install, created in CopyTexturesToFSX and closed and disposed
    ''' by the completion handler. UpdateMsgImage, AddSmallFrame and ShowShotDuringInstall all read
    ''' it, so they can only run after an install has started.
    ''' </summary>
    Private Shared tMsgBox As FSXE_Msg = Nothing
    ''' <summary>
    ''' Name of the step the worker is on, written on the worker thread and read by the
    ''' ProgressChanged handler to pick a preview; during the copy loop it holds the full source
    ''' path of the file being copied.
    ''' </summary>
    Public Shared ssCurTexture As String = Nothing
    ''' <summary>
    ''' Current framed preview bitmap shown in tMsgBox.pic_Icon; it is replaced on each preview and
    ''' disposed by the completion handler.
    ''' </summary>
    Public Shared ssimage As Bitmap = Nothing
    ''' <summary>
    ''' Counts progress events whose step has no preview of its own. It is reset to zero when the
    ''' worker starts, so the milestone previews at 20, 50, 100 and 150 come back on every install.
    ''' </summary>
    Public Shared othersscount As Integer = 0
#End Region

    ''' <summary>
    ''' Writes data.xml for a set under FSXEAppData\sets\&lt;name&gt;. With newSet True the folder
    ''' is created first, since the XML writer cannot open a file in a missing folder; with False
    ''' only the XML is rewritten, replacing its contents with the current FSXE_Texture_Set_Props
    ''' values.
    ''' </summary>
    Public Shared Sub CreateNewSet(ByVal tsName As String, ByVal newSet As Boolean)
        If newSet = True Then
            CreateNewSetFolder(tsName)
            CreateNewSetXml(tsName)
        Else
            CreateNewSetXml(tsName)
        End If
    End Sub

    ''' <summary>
    ''' Removes a set's data.xml and then its folder, using the trimmed name in every path.
    ''' Directory.Delete is called without the recursive flag, so a folder that still holds other
    ''' files raises an IOException, which is caught and logged and leaves the folder in place. A
    ''' folder that does not exist leads to no action.
    ''' </summary>
    Public Shared Sub DeleteSet(ByVal tsName As String)
        Try
            If IO.Directory.Exists(FSXE_Data_Class.FSXEAppData & "\sets\" & tsName.Trim) Then
                'Delete the files
                If IO.File.Exists(FSXE_Data_Class.FSXEAppData & "\sets\" & tsName.Trim & "\data.xml") Then Kill(FSXE_Data_Class.FSXEAppData & "\sets\" & tsName.Trim & "\data.xml")
                'Delete the directory
                IO.Directory.Delete(FSXE_Data_Class.FSXEAppData & "\sets\" & tsName.Trim)
            End If
        Catch ex As Exception
            FSXE_Error_Logging.LogError(ex.Message, "Delete Set Error!")
        End Try
    End Sub

    ''' <summary>
    ''' Draws the first file in sspath into a preview sized 234.4 by 132.8 times autoScaleSize, lays
    ''' the dialog out around it, frames it and updates the progress text. With autoScaleSize 1.25
    ''' the preview is 293 by 166 pixels. The loop exits after one file, so other files in the
    ''' folder are not shown, and an empty folder changes nothing, not even the text. A missing
    ''' folder makes GetFiles throw, which ShowShotDuringInstall catches.
    ''' </summary>
    Public Shared Sub UpdateMsgImage(ByVal sspath As String, e As System.ComponentModel.ProgressChangedEventArgs, name As String)
        Dim dirInfo As New IO.DirectoryInfo(sspath)
        Dim g As Graphics
        Dim sbmp As Bitmap
        Dim nProgress As Integer
        For Each sfile As IO.FileInfo In dirInfo.GetFiles
            ' The loaded image serves only as the drawing source and is disposed once the preview
            ' has been drawn from it.
            sbmp = New Bitmap(FSImaging.FilePath.Local(sfile.FullName))
            ' CInt rounds to the nearest integer, with halves going to the even value, so the
            ' preview size follows the display scale.
            ssimage = New Bitmap(CInt(234.4 * FSXE_Data_Class.autoScaleSize), CInt(132.8 * FSXE_Data_Class.autoScaleSize))
            g = Graphics.FromImage(ssimage)
            ' DrawImage with a target width and height stretches the whole source into the
            ' preview, so every screenshot is forced to the fixed preview shape whatever its own
            ' aspect ratio.
            g.DrawImage(sbmp, 0, 0, ssimage.Width, ssimage.Height)
            g.Dispose()
            g = Nothing
            ' The icon box must take the preview's size before AddSmallFrame runs, because that
            ' method sizes its frame bands from pic_Icon.Height rather than from the bitmap.
            tMsgBox.pic_Icon.Size = ssimage.Size
            ' Dialog width is the icon plus the message label plus 10 pixels, and its height
            ' stacks header, icon and progress bar plus 60 scaled pixels of spacing; for example,
            ' at scale 1 a 30-pixel header, 133-pixel icon and 20-pixel bar give 243.
            tMsgBox.Size = New Size(tMsgBox.pic_Icon.Width + tMsgBox.lbl_Message.Width + 10, CInt(tMsgBox.lbl_Header.Height + tMsgBox.pic_Icon.Height + tMsgBox.pg_bar.Height + 60 * FSXE_Data_Class.autoScaleSize))
            ' The label sits 15 scaled pixels right of the icon, with its top 30 scaled pixels
            ' above the icon's vertical middle; the Double coordinates are narrowed to Integer
            ' implicitly.
            tMsgBox.lbl_Message.Location = New Point(tMsgBox.pic_Icon.Location.X + tMsgBox.pic_Icon.Width + 15 * FSXE_Data_Class.autoScaleSize, tMsgBox.pic_Icon.Location.Y + tMsgBox.pic_Icon.Height / 2 - 30 * FSXE_Data_Class.autoScaleSize)
            ' The frame colour has alpha 100 of 255, and SetPixel stores that value as it is, so
            ' the bands are partly transparent instead of being blended into the picture.
            ssimage = AddSmallFrame(ssimage, Color.FromArgb(100, 30, 70, 120))

            tMsgBox.pic_Icon.Image = ssimage
            ' Update repaints the picture box at once, without waiting for the message loop to get
            ' to it.
            tMsgBox.pic_Icon.Update()
            sbmp.Dispose()
            sbmp = Nothing
            nProgress = 1
            ' Progress defaults to 1 when no event args are passed in.
            If Not e Is Nothing Then nProgress = e.ProgressPercentage
            ' The two texts differ only in the verb, which FSXE_Engine.AutoGenerateInProgress
            ' selects.
            If FSXE_Engine.AutoGenerateInProgress = True Then
                tMsgBox.updateProgress(nProgress, "Building Theme: " & FSXE_Data_Class.CurrSelName & vbCrLf & "Building " & name & "...")
            Else
                tMsgBox.updateProgress(nProgress, "Installing Theme: " & FSXE_Data_Class.CurrSelName & vbCrLf & "Building " & name & "...")
            End If
            Exit For

        Next

    End Sub

    ''' <summary>
    ''' Chooses a preview for the worker's current step. Each of the six named steps shows the small
    ''' screenshot of its own variant on every progress event. Any other event adds one to
    ''' othersscount, shows a fixed preview only on the 20th, 50th, 100th and 150th such event, and
    ''' otherwise just refreshes the text; for example, the 50th other event shows the runway bump
    ''' screenshot. Every exception is caught here, so a preview failure does not propagate out of
    ''' the progress handler.
    ''' </summary>
    Public Shared Sub ShowShotDuringInstall(ByVal currTexture As String, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        Try
            ' The case labels must match, character for character, the strings the DoWork handler
            ' puts into ssCurTexture, including the file name used for the cumulus step.
            Select Case currTexture
                Case "Cumulus01.bmp"
                    UpdateMsgImage(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\screenshots\small", e, "3D Clouds")
                Case "Cirrus"
                    UpdateMsgImage(FSXE_Texture_Set_Props.mCirrusPath & FSXE_Texture_Set_Props.mCirrus & "\screenshots\small", e, "Cirrus Clouds")
                Case "colorInlandBlue"
                    UpdateMsgImage(FSXE_Texture_Set_Props.mWaterColorInlandBluePath & FSXE_Texture_Set_Props.mWaterColorInlandBlue & "\screenshots\small", e, "Inland Blue Water")
                Case "colorInlandBrown"
                    UpdateMsgImage(FSXE_Texture_Set_Props.mWaterColorInlandBrownPath & FSXE_Texture_Set_Props.mWaterColorInlandBrown & "\screenshots\small", e, "Inland Brown Water")
                Case "colorOcean"
                    UpdateMsgImage(FSXE_Texture_Set_Props.mWaterColorOceanPath & FSXE_Texture_Set_Props.mWaterColorOcean & "\screenshots\small", e, "Ocean Water")
                Case "colorTropical"
                    UpdateMsgImage(FSXE_Texture_Set_Props.mWaterColorTropicalPath & FSXE_Texture_Set_Props.mWaterColorTropical & "\screenshots\small", e, "Tropical Water")
                Case Else
                    othersscount += 1
                    ' Each milestone is reached once per install, since the counter only grows
                    ' until the next worker start resets it.
                    Select Case othersscount
                        Case 20
                            UpdateMsgImage(FSXE_Texture_Set_Props.mSunPath & FSXE_Texture_Set_Props.mSun & "\screenshots\small", e, "Other Textures")
                        Case 50
                            UpdateMsgImage(FSXE_Texture_Set_Props.mRwyBumpPath & FSXE_Texture_Set_Props.mRwyBump & "\screenshots\small", e, "Other Textures")
                        Case 100
                            UpdateMsgImage(FSXE_Texture_Set_Props.mRwyConcreteFeaturesPath & FSXE_Texture_Set_Props.mRwyConcreteFeatures & "\screenshots\small", e, "Other Textures")
                        Case 150
                            UpdateMsgImage(FSXE_Texture_Set_Props.mSkyDuskPath & FSXE_Texture_Set_Props.mSkyDusk & "\screenshots\small", e, "Other Textures")
                        Case Else
                            If FSXE_Engine.AutoGenerateInProgress = True Then
                                ' This path reads e.ProgressPercentage directly, so it needs real
                                ' event args; a Nothing here ends in the empty Catch.
                                tMsgBox.updateProgress(e.ProgressPercentage, "Building Theme: " & FSXE_Data_Class.CurrSelName & vbCrLf & "Building Other Textures...")
                            Else
                                tMsgBox.updateProgress(e.ProgressPercentage, "Installing Theme: " & FSXE_Data_Class.CurrSelName & vbCrLf & "Building Other Textures...")
                            End If
                    End Select

            End Select

            ' The dialog is shown here on every progress event, because CopyTexturesToFSX sets it
            ' up without showing it; the worker's first progress report is what makes it appear.
            tMsgBox.Show()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Returns a copy of inbitmap with solid bands of BorderColor across its top and bottom rows,
    ''' leaving the input unchanged. The band height is 9 percent of the dialog icon's height plus
    ''' one, narrowed to Integer. For example, an icon height of 166 gives 15.94, which rounds to
    ''' 16, so rows 0 to 16 and rows 149 to 165 are painted, 17 rows each. The band depends on
    ''' tMsgBox rather than on inbitmap, so the two heights must match, as UpdateMsgImage arranges.
    ''' </summary>
    Public Shared Function AddSmallFrame(ByVal inbitmap As Bitmap, ByVal BorderColor As Color) As Bitmap
        ' A new bitmap created by size alone uses the 32-bit ARGB format, so SetPixel can keep the
        ' alpha of the border colour.
        Dim outBitmap As Bitmap = New Bitmap(inbitmap.Width, inbitmap.Height)
        Dim g As Graphics = Graphics.FromImage(outBitmap)
        g.DrawImage(inbitmap, 0, 0, inbitmap.Width, inbitmap.Height)
        g.Dispose()
        g = Nothing

        Dim smalframeht As Integer = tMsgBox.pic_Icon.Height * 0.09 + 1
        For y As Integer = 0 To smalframeht
            For x As Integer = 0 To inbitmap.Width - 1
                outBitmap.SetPixel(x, y, BorderColor)
            Next
        Next

        For y As Integer = inbitmap.Height - smalframeht - 1 To inbitmap.Height - 1
            For x As Integer = 0 To inbitmap.Width - 1
                outBitmap.SetPixel(x, y, BorderColor)
            Next
        Next

        For x As Integer = 0 To inbitmap.Height - 1
        Next
        Return outBitmap
    End Function

    ''' <summary>
    ''' Runs the whole install on the worker thread in a fixed order: first the built textures, each
    ''' behind its own FSXE_Install_Props flag and its own Try; then the queued plain copies; then
    ''' the parking jetway textures. Because the build steps catch their own errors, a failed build
    ''' is only logged and the install can still end with "True". Only errors in the copy phase
    ''' reach the Catch here and become the result text.
    ''' </summary>
    Public Shared Sub CopyTexturesToFSX_ThreadProc(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles InstallThread.DoWork
        ' Reset per install so the milestone previews count from zero again.
        othersscount = 0
        Threading.Thread.CurrentThread.Priority = Threading.ThreadPriority.Highest
        ' The theme log is deleted first so it holds only this install's messages.
        If IO.File.Exists(FSXE_Data_Class.FSXEAppData & "\InstallThemeLog.txt") Then Kill(FSXE_Data_Class.FSXEAppData & "\InstallThemeLog.txt")
        FSXE_Logging.LogMessage("Installing Texture Theme " & FSXE_Data_Class.CurrSelName, "InstallThemeLog.txt")
        ' ssCurTexture is set before each step, so a progress event raised during that step
        ' selects the matching preview.
        ssCurTexture = "Cumulus01.bmp"
        ' Progress 1 before any step: the progress handler shows the cumulus screenshot on the UI
        ' thread, where a missing screenshot folder or unreadable image is passed over.
        InstallThread.ReportProgress(1)
        ' The steps report into these ranges: cumulus 1 to 5, cirrus 6 to 20 and then 30, inland
        ' blue 21 to 25, inland brown 25 to 27, ocean 27 to 35, tropical 35 to 66, and the copy
        ' loop 70 to 99.
        If FSXE_Install_Props.InstallClouds3D = True Then
            CreateCumulus_01_From_Tiles(InstallThread)
        End If
        ssCurTexture = "Cirrus"
        If FSXE_Install_Props.InstallCirrus = True Then CreateCirrusFrom32ARGB(InstallThread)
        ssCurTexture = "colorInlandBlue"
        If FSXE_Install_Props.InstallWaterColorInlandBlue = True Then CreateWaterColorFrom24RGB("colorInlandBlue", InstallThread)
        ssCurTexture = "colorInlandBrown"
        If FSXE_Install_Props.InstallWaterColorInlandBrown = True Then CreateWaterColorFrom24RGB("colorInlandBrown", InstallThread)
        ssCurTexture = "colorOcean"
        If FSXE_Install_Props.InstallWaterColorOcean = True Then CreateWaterColorFrom24RGB("colorOcean", InstallThread)
        ssCurTexture = "colorTropical"
        If FSXE_Install_Props.InstallWaterColorTropical = True Then CreateWaterColorFrom24RGB("colorTropical", InstallThread)
        ssCurTexture = "wave"
        ' The waves, runway feature and winter runway steps report no progress of their own, so
        ' during them the dialog shows the last event raised by an earlier step.
        If FSXE_Install_Props.InstallWaterWaves = True Then CreateWavesFrom32DDS()
        ssCurTexture = "RwyConcreteFeatures"
        ' CreateRwyFeatures and CreateWinterRunways take "Concrete" for the runway11 files; any
        ' other string selects the runway12 files.
        If FSXE_Install_Props.InstallConcreteRwyFeatures = True Then CreateRwyFeatures("Concrete")
        ssCurTexture = "RwyAsphaltFeatures"
        If FSXE_Install_Props.InstallAsphaltRwyFeatures = True Then CreateRwyFeatures("Asphalt")
        ssCurTexture = "RwyConcreteHw"
        If FSXE_Install_Props.InstallConcreteRwyHw = True Then CreateWinterRunways("Concrete")
        ssCurTexture = "RwyAsphaltHw"
        If FSXE_Install_Props.InstallAsphaltRwyHw = True Then CreateWinterRunways("Asphalt")

        ' nFiles stays 0 when nothing was queued; the loop below is then skipped, so the division
        ' by nFiles only happens when at least one file is queued.
        Dim nFiles As Integer
        If Not sLocationArray Is Nothing Then nFiles = sLocationArray.Length

        Dim installResult As String
        Try
            If Not sLocationArray Is Nothing Then
                For x As Integer = 0 To sLocationArray.Length - 1

                    ssCurTexture = sLocationArray(x)
                    ' With DisableGFX off, a source that exists with "gfx" appended is passed to
                    ' CryptFileProcess in that form, and otherwise the plain path is passed. The
                    ' copy that follows reads the plain path, and afterwards the plain source is
                    ' deleted.
                    If FSXE_Data_Class.DisableGFX = False Then
                        If IO.File.Exists(sLocationArray(x) & "gfx") Then
                            FSImaging.Crypt.CryptFileProcess(sLocationArray(x) & "gfx")
                        Else
                            FSImaging.Crypt.CryptFileProcess(sLocationArray(x))
                        End If
                    End If
                    ' Copy overwrites an existing destination. A missing source or destination
                    ' folder throws, which ends both this loop and the parking step and lands in
                    ' the Catch, with ssCurTexture naming the file that failed.
                    IO.File.Copy(sLocationArray(x), sDestinationArray(x), True)

                    If FSXE_Data_Class.DisableGFX = False Then Kill(sLocationArray(x))
                    ' Progress spreads the queue over 70 to 99. With 60 files the first gives 70,
                    ' the 31st gives 85 and the last gives 99.5, which converts to 100 and is then
                    ' held at 99, so that 100 is reported only at the finish.
                    Dim nProgress As Integer = (70 + (30 / nFiles) * x)
                    If nProgress >= 100 Then nProgress = 99
                    InstallThread.ReportProgress(nProgress)
                    FSXE_Logging.LogMessage("Installing Texture", "InstallThemeLog.txt")
                    FSXE_Logging.LogMessage("From " & sLocationArray(x), "InstallThemeLog.txt")
                    FSXE_Logging.LogMessage("To " & sDestinationArray(x), "InstallThemeLog.txt")
                Next
            End If
            ' Parking textures come from the airport_parking_space variant folder and go to
            ' Scenery\Global\Texture, a folder that none of CopyFile's destination keywords map
            ' to, so they are copied here outside the queue.
            If FSXE_Install_Props.InstallParking = True Then
                ssCurTexture = "Parking"
                Dim fileloc As String = FSXE_Data_Class.AppPath & "\Data\Airports\airport_parking_space\" & FSXE_Texture_Set_Props.mParking & "\"
                Dim fileDest As String = FSXE_Data_Class.FSXPath & "Scenery\Global\Texture\"
                ' Each of the two jetway files goes through the same prepare, copy and delete
                ' sequence as a queued file.
                Dim Filename As String = "AIR_Jetway2.dds"
                If FSXE_Data_Class.DisableGFX = False Then
                    If IO.File.Exists(fileloc & Filename & "gfx") Then
                        FSImaging.Crypt.CryptFileProcess(fileloc & Filename & "gfx")
                    Else
                        FSImaging.Crypt.CryptFileProcess(fileloc & Filename)
                    End If
                End If
                IO.File.Copy(fileloc & Filename, fileDest & Filename, True)
                FSXE_Logging.LogMessage("Installing Texture", "InstallThemeLog.txt")
                FSXE_Logging.LogMessage("From " & fileloc & Filename, "InstallThemeLog.txt")
                FSXE_Logging.LogMessage("To " & fileDest & Filename, "InstallThemeLog.txt")
                If FSXE_Data_Class.DisableGFX = False Then Kill(fileloc & Filename)
                Filename = "AIR_Jetway2_lm.dds"
                If FSXE_Data_Class.DisableGFX = False Then
                    If IO.File.Exists(fileloc & Filename & "gfx") Then
                        FSImaging.Crypt.CryptFileProcess(fileloc & Filename & "gfx")
                    Else
                        FSImaging.Crypt.CryptFileProcess(fileloc & Filename)
                    End If
                End If
                IO.File.Copy(fileloc & Filename, fileDest & Filename, True)
                If FSXE_Data_Class.DisableGFX = False Then Kill(fileloc & Filename)
                FSXE_Logging.LogMessage("Installing Texture", "InstallThemeLog.txt")
                FSXE_Logging.LogMessage("From " & fileloc & Filename, "InstallThemeLog.txt")
                FSXE_Logging.LogMessage("To " & fileDest & Filename, "InstallThemeLog.txt")
            End If
            ' Reporting 100 before returning gives the progress handler a last event; after that,
            ' the completion handler sets the text to Complete.
            InstallThread.ReportProgress(100)
            FSXE_Logging.LogMessage("Theme " & FSXE_Data_Class.CurrSelName & " installed successfully", "InstallThemeLog.txt")
            installResult = "True"
        Catch ex As Exception
            InstallThread.ReportProgress(100)
            installResult = ex.Message & vbCrLf & "Please view the error log from the options screen"
            FSXE_Logging.LogMessage("Install Failed at " & ssCurTexture, "InstallThemeLog.txt")
            FSXE_Logging.LogMessage(installResult, "error_log.txt")
            tResult = installResult
        End Try
        ' Both fields are set after either outcome of the Try, so the completion handler sees this
        ' run's result. bInstallSet returns to False so that a later PopCurrSetDetails loads
        ' properties again.
        bInstallSet = False
        tResult = installResult
    End Sub
    ''' <summary>
    ''' Raised for each ReportProgress call; it redraws the preview for ssCurTexture and keeps the
    ''' dialog in front. ssCurTexture is read when the event is delivered, so the preview follows
    ''' whatever step is current at that moment.
    ''' </summary>
    Public Shared Sub CopyTexturesToFSX_ThreadProc_Progress(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles InstallThread.ProgressChanged
        ShowShotDuringInstall(ssCurTexture, e)
        tMsgBox.BringToFront()
        tMsgBox.Refresh()
    End Sub
    ''' <summary>
    ''' Closes the dialog, publishes the result and clears InstallUnderway so another install can
    ''' start. The close and dispose are skipped when the dialog is already disposed, while
    ''' updateProgress and Refresh run before that check.
    ''' </summary>
    Public Shared Sub CopyTexturesToFSX_ThreadProc_Done(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles InstallThread.RunWorkerCompleted
        tMsgBox.updateProgress(99, "Complete!")
        tMsgBox.Refresh()
        If tMsgBox.IsDisposed = False Then
            tMsgBox.Close()
            tMsgBox.Dispose()
        End If
        ' fResult receives the string "True" on success, or the error message text on failure.
        ' A worker that threw outside its Try set neither tResult nor bInstallSet.
        If Not e.Error Is Nothing Then
            tResult = e.Error.Message
            bInstallSet = False
        End If
        FSXE_Data_Class.fResult = tResult
        ' Clearing this flag is what lets CopyTexturesToFSX accept the next install request.
        FSXE_Engine.InstallUnderway = False
        ' ssimage stays Nothing when no step drew a preview.
        If Not ssimage Is Nothing Then ssimage.Dispose()
        ssimage = Nothing
    End Sub
    ''' <summary>
    ''' Entry point for an install, called on the UI thread. It refuses to start while
    ''' FSXE_Engine.InstallUnderway is set; otherwise it prepares a fresh dialog, empties the copy
    ''' queue, queues the current set's files and starts a new worker. The set named by
    ''' FSXE_Data_Class.CurrSelName must already be loaded into FSXE_Texture_Set_Props by a
    ''' PopCurrSetDetails call made while bInstallSet was False, because the build steps read those
    ''' properties and this method only queues files.
    ''' </summary>
    Public Shared Sub CopyTexturesToFSX()

        ' The flag is set just before the worker starts and cleared by the completion handler, so
        ' a second request during an install gets a modal notice and returns without touching any
        ' shared state.
        If FSXE_Engine.InstallUnderway = True Then
            Dim MsgBox As New FSXE_Msg
            MsgBox.Title = "Already Installing!"
            MsgBox.Message = "There is already an install process underway.  Please try again after the first process completes."
            MsgBox.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
            MsgBox.MessageIcon = FSXE_Msg.eMessageIcon.msgExclamation
            MsgBox.ShowDialog()
            MsgBox.Dispose()
            MsgBox = Nothing
            Return
        End If
        ' A new dialog is made for each install; the previous one was disposed by the completion
        ' handler.
        tMsgBox = New FSXE_Msg

        ' Setting the arrays to Nothing makes the first CopyFile call allocate them again, so
        ' files queued for an earlier install are not copied a second time.
        If Not sLocationArray Is Nothing Then
            ReDim sLocationArray(0)
            sLocationArray = Nothing
        End If
        If Not sDestinationArray Is Nothing Then
            ReDim sDestinationArray(0)
            sDestinationArray = Nothing
        End If

        ' This must be True before PopCurrSetDetails runs, so that the call queues files through
        ' GetFileDetails instead of reloading properties.
        bInstallSet = True

        PopCurrSetDetails()
        FSXE_Data_Class.MsgBoxActive = True
        tMsgBox.ShowInTaskbar = True
        If FSXE_Engine.AutoGenerateInProgress = True Then
            tMsgBox.Title = "Building Theme"
        Else
            tMsgBox.Title = "Installing Theme"
        End If
        If FSXE_Engine.AutoGenerateInProgress = True Then
            tMsgBox.updateProgress(1, "Building Theme: " & FSXE_Data_Class.CurrSelName & vbCrLf & "Building images...")
        Else
            tMsgBox.updateProgress(1, "Installing Theme: " & FSXE_Data_Class.CurrSelName & vbCrLf & "Building images...")
        End If

        tMsgBox.MessageIcon = FSXE_Msg.eMessageIcon.msgProgress
        tMsgBox.ProgressStyle = True
        tMsgBox.CancelRequired = False
        ' Storing a new worker in the WithEvents field attaches the DoWork, ProgressChanged and
        ' RunWorkerCompleted handlers to it and detaches them from the old one.
        InstallThread = New System.ComponentModel.BackgroundWorker
        ' Without this setting, every ReportProgress call in the worker would throw
        ' InvalidOperationException.
        InstallThread.WorkerReportsProgress = True
        FSXE_Engine.InstallUnderway = True
        ' RunWorkerAsync returns at once, and the rest of the install happens in the handlers;
        ' ProgressChanged and RunWorkerCompleted are raised on the synchronization context
        ' captured by this call.
        InstallThread.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Queues the files of each Folder record in one category whose Name passes InstallFile. The
    ''' source folder is AppPath\Data\&lt;directory&gt;\, then &lt;sub_directory&gt;\ when that is
    ''' non-empty, then &lt;variant&gt;\; for example, parking with variant Grey gives
    ''' AppPath\Data\Airports\airport_parking_space\Grey\. Each file name under the record's Files
    ''' element is passed to CopyFile along with that folder and the destination keyword.
    ''' </summary>
    Private Shared Sub GetFileDetails(ByVal catNode As XmlNode, ByVal catName As String)

        Dim sub_catNode As XmlNode
        Dim filecount As Integer
        Dim subFolder As String
        Dim Folder As String
        Dim Filename As String
        Dim Filesnode As XmlNode

        Dim kl As Integer = catNode.ChildNodes.Count
        For i = 0 To kl - 1
            sub_catNode = catNode.ChildNodes(i)
            If InstallFile(sub_catNode("Name").InnerText) = True Then
                subFolder = FSXE_Data_Class.AppPath & "\Data\" & sub_catNode("directory").InnerText & "\"
                If sub_catNode("sub_directory").InnerText.Length > 0 Then
                    subFolder = subFolder & sub_catNode("sub_directory").InnerText & "\" & sub_catNode("variant").InnerText & "\"
                Else
                    subFolder = subFolder & sub_catNode("variant").InnerText & "\"
                End If
                Folder = sub_catNode("destination").InnerText
                ' Files is taken by position: CreateNewSetXml writes Name, directory,
                ' sub_directory, variant and destination first, so Files is child index 5.
                ' Reordering the elements in the writer would break this lookup.
                Filesnode = sub_catNode.ChildNodes(5)
                filecount = Filesnode.ChildNodes.Count
                ' Both branches queue every listed file. A Files element with no children gives
                ' Nothing at index 0, and the resulting NullReferenceException stops
                ' PopCurrSetDetails at this category.
                If filecount > 1 Then
                    For k As Integer = 0 To filecount - 1
                        Filename = Filesnode.ChildNodes(k).InnerText
                        CopyFile(Filename, subFolder, Folder)
                    Next
                Else
                    Filename = Filesnode.ChildNodes(0).InnerText
                    CopyFile(Filename, subFolder, Folder)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Maps a Folder record's Name to the matching FSXE_Install_Props flag. Names without a case,
    ''' such as stratus, wispy and cumulus from the Solid_Clouds category, return False, so those
    ''' records are never queued; their textures are produced by CreateCumulus_01_From_Tiles
    ''' instead.
    ''' </summary>
    Private Shared Function InstallFile(ByVal nodeName As String) As Boolean
        Dim result As Boolean = False
        Select Case nodeName
            Case "parking"
                result = FSXE_Install_Props.InstallParking
            Case "aptsign"
                result = FSXE_Install_Props.InstallAirportSigns
            Case "rwyConcreteFeatures"
                result = FSXE_Install_Props.InstallConcreteRwyFeatures
            Case "rwyAsphaltFeatures"
                result = FSXE_Install_Props.InstallAsphaltRwyFeatures
            Case "runway12"
                result = FSXE_Install_Props.InstallAsphaltRwy
            Case "runway12_hw"
                result = FSXE_Install_Props.InstallAsphaltRwyHw
            Case "runway_bump"
                result = FSXE_Install_Props.InstallRwyBump
            Case "runway11"
                result = FSXE_Install_Props.InstallConcreteRwy
            Case "runway11_hw"
                result = FSXE_Install_Props.InstallConcreteRwyHw
            Case "runway_marks"
                result = FSXE_Install_Props.InstallRwyMarkings
            Case "taxi_asphalt"
                result = FSXE_Install_Props.InstallAsphaltTwy
            Case "taxi_concrete"
                result = FSXE_Install_Props.InstallConcreteTwy
            Case "taxiway_marks"
                result = FSXE_Install_Props.InstallTwyMarkings
            Case "halo"
                result = FSXE_Install_Props.InstallHalo
            Case "fx_2"
                result = FSXE_Install_Props.InstallStrobe
            Case "spotlight"
                result = FSXE_Install_Props.InstallSpot
            Case "precip_cockpit"
                result = FSXE_Install_Props.InstallCockpitPrecip
            Case "precip_external"
                result = FSXE_Install_Props.InstallExternalPrecip
            Case "thunderstorm"
                result = FSXE_Install_Props.InstallThunderstorm
            Case "cirrus"
                result = FSXE_Install_Props.InstallCirrus
            Case "Road"
                result = FSXE_Install_Props.InstallRoads
            Case "Road_Hw"
                result = FSXE_Install_Props.InstallRoadsHw
            Case "Railroad"
                result = FSXE_Install_Props.InstallRail
            Case "Sun"
                result = FSXE_Install_Props.InstallSun
            Case "Moon"
                result = FSXE_Install_Props.InstallMoon
            Case "Lightning"
                result = FSXE_Install_Props.InstallLightning
            Case "Flare"
                result = FSXE_Install_Props.InstallFlare
            Case "sky_Dawn"
                result = FSXE_Install_Props.InstallSkyDawn
            Case "sky_Day"
                result = FSXE_Install_Props.InstallSkyDay
            Case "sky_Dusk"
                result = FSXE_Install_Props.InstallSkyDusk
            Case "sky_Night"
                result = FSXE_Install_Props.InstallSkyNight
            Case "wave"
                result = FSXE_Install_Props.InstallWaterWaves
            Case "colorInlandBlue"
                result = FSXE_Install_Props.InstallWaterColorInlandBlue
            Case "colorInlandBrown"
                result = FSXE_Install_Props.InstallWaterColorInlandBrown
            Case "colorOcean"
                result = FSXE_Install_Props.InstallWaterColorOcean
            Case "colorTropical"
                result = FSXE_Install_Props.InstallWaterColorTropical
        End Select
        Return result
    End Function
    ''' <summary>
    ''' Appends one source/destination pair to the queue unless the file is produced by a dedicated
    ''' build step. The destination keyword picks a simulator subfolder, and unknown keywords fall
    ''' back to Scenery\World\Texture. Files named texture.bmp or texture_alpha.bmp are skipped, as
    ''' is anything under the cirrus, water colour, water wave or runway11/runway12 folders.
    ''' </summary>
    Private Shared Sub CopyFile(ByVal name As String, ByVal location As String, ByVal destination As String)
        Dim installLocation As String
        Select Case destination
            Case "scenery_world_texture"
                installLocation = FSXE_Data_Class.FSXPath & "Scenery\World\Texture\"
            Case "texture"
                installLocation = FSXE_Data_Class.FSXPath & "Texture\"
            Case "effects"
                installLocation = FSXE_Data_Class.FSXPath & "Effects\"
            Case "effects_texture"
                installLocation = FSXE_Data_Class.FSXPath & "Effects\texture\"
            Case "sound_precip"
                installLocation = FSXE_Data_Class.FSXPath & "Sound\precip\"
            Case "sound_thunder"
                installLocation = FSXE_Data_Class.FSXPath & "Sound\thunder\"
            Case Else
                installLocation = FSXE_Data_Class.FSXPath & "Scenery\World\Texture\"
        End Select
        Dim bSkipCopy As Boolean = False
        ' texture.bmp and texture_alpha.bmp are the solid cloud source names listed by WriteSolid.
        If name = "texture.bmp" Or name = "texture_alpha.bmp" Then bSkipCopy = True
        If location.ToUpper.Contains("DATA\CLOUDS\CIRRUS") Or location.Contains("Data\Clouds\cirrus") Then bSkipCopy = True
        If location.ToUpper.Contains("DATA\WATER\COLOR") Then bSkipCopy = True
        If location.ToUpper.Contains("DATA\WATER\WAVE") Then bSkipCopy = True
        ' These are substring tests on the upper-cased path, so Data\Airports\runway11_hw\ and
        ' runway12_hw\ are skipped too. That leaves the winter files to CreateWinterRunways and
        ' the runway11/runway12 feature files to CreateRwyFeatures, while the runway_detail
        ' folders match no test and are queued.
        If location.ToUpper.Contains("DATA\AIRPORTS\RUNWAY11") Or location.ToUpper.Contains("DATA\AIRPORTS\RUNWAY12") Then bSkipCopy = True

        If bSkipCopy = False Then
            Dim nFiles As Integer
            ' Growing by one slot with ReDim Preserve keeps the two arrays the same length, and
            ' the new pair lands at the last index; for example, with 3 files queued, Length is 3,
            ' both arrays become 0 to 3 and the pair is written at index 3.
            If sLocationArray Is Nothing Then
                nFiles = 0
                ReDim sLocationArray(nFiles)
                ReDim sDestinationArray(nFiles)
            Else
                nFiles = sLocationArray.Length
                ReDim Preserve sLocationArray(nFiles)
                ReDim Preserve sDestinationArray(nFiles)
            End If
            sLocationArray(nFiles) = location & name
            sDestinationArray(nFiles) = installLocation & name
        End If

    End Sub

    ''' <summary>
    ''' Writes a recoloured copy of one file of a variant. The output kind comes from the path: DXT1
    ''' by default; 32-bit BMP for anything under Data\Clouds, Data\Sky or Data\Water, or ending
    ''' .jpg; nothing at all for .db and .flag files. Later tests win, so Data\Water\x\custom.flag
    ''' gives None. 32-bit files are shifted by H, S and V and saved as BMP, except names containing
    ''' _ALPHA, which keep their pixels. DXT1 files are shifted and then converted by the external
    ''' tool through fixed temp files.
    ''' </summary>
    Private Shared Sub Process_Color(ByVal thisfile As String, ByVal H As Double, ByVal S As Double, ByVal V As Double, ByVal destfile As String)
        Dim DXT_type As String = "DXT1"
        ' The tests below look for "\"; a FileInfo path under Mono comes with "/".
        thisfile = thisfile.Replace(IO.Path.DirectorySeparatorChar, "\"c)

        If thisfile.ToUpper.Contains("\DATA\CLOUDS") Then DXT_type = "32"
        If thisfile.ToUpper.Contains("\DATA\SKY") Then DXT_type = "32"
        If thisfile.ToUpper.Contains("\DATA\WATER") Then DXT_type = "32"
        If thisfile.ToUpper.EndsWith(".JPG") Then DXT_type = "32"
        ' A .db or .flag name overrides every earlier choice.
        If thisfile.ToUpper.EndsWith(".DB") Or thisfile.ToUpper.EndsWith(".FLAG") Then DXT_type = "None"

        If FSXE_Data_Class.DisableGFX = False Then
            ' Screenshot files and None files skip CryptFileProcess; the returned path replaces
            ' thisfile and is the path read below.
            If DXT_type <> "None" And thisfile.ToLower.Contains("screenshot") = False Then thisfile = FSImaging.Crypt.CryptFileProcess(thisfile)
            ' When the returned path has no gfx suffix but destfile has one, destfile loses its
            ' last three characters so the output is written under the plain name; for example,
            ' ...\new\sky_0.bmpgfx becomes ...\new\sky_0.bmp.
            If destfile.EndsWith("gfx") And thisfile.EndsWith("gfx") = False Then
                destfile = destfile.Substring(0, destfile.Length - 3)
            End If
        End If

        Select Case DXT_type
            ' Nothing is written for None files, so .db and .flag files are not carried into the
            ' new variant.
            Case "None"

            Case "32"
                Dim bmp As Bitmap = FSImaging.Input.ImageTool_Read_DXT1_or_32(thisfile, FSXE_Data_Class.AppPath & "\Data\Sky\Night\ImageTool.exe")
                If thisfile.ToUpper.Contains("_ALPHA") = False Then bmp = FSImaging.Manipulate.Color_Image_By_HSV(bmp, H, S, V)
                bmp.Save(FSImaging.FilePath.Local(destfile), Imaging.ImageFormat.Bmp)
                bmp.Dispose()
                bmp = Nothing
            Case "DXT5"
                Dim DXT As FSImaging.Manipulate.RGBAndAlpha = FSImaging.Input.ImageTool_Read_DXT5(thisfile, FSXE_Data_Class.AppPath & "\Data\Sky\Night\ImageTool.exe")
                DXT.RGBImage = FSImaging.Manipulate.Color_Image_By_HSV(DXT.RGBImage, H, S, V)
                FSImaging.Output.Output_ImageTool_DXT5(DXT, destfile, FSXE_Data_Class.AppPath & "\Data\Sky\Night\ImageTool.exe", FSImaging.DXT.DXT_Format.DXT5)
            Case Else
                Dim bmp As Bitmap = FSImaging.Input.ImageTool_Read_DXT1_or_32(thisfile, FSXE_Data_Class.AppPath & "\Data\Sky\Night\ImageTool.exe")
                bmp = FSImaging.Manipulate.Color_Image_By_HSV(bmp, H, S, V)
                ' These fixed temp file names under the user's application-data folder are shared
                ' with the wave, runway and water colour steps, so none of those may run at the
                ' same time as this one; any leftover from an earlier run is deleted first.
                Dim convImage As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\DraroFen\AS2012\temp_conv.bmp"
                If IO.File.Exists(convImage) Then IO.File.Delete(convImage)
                bmp.Save(FSImaging.FilePath.Local(convImage), Imaging.ImageFormat.Bmp)
                bmp.Dispose()
                bmp = Nothing

                Dim Outputfile As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\DraroFen\AS2012\temp_out.bmp"
                If IO.File.Exists(Outputfile) Then IO.File.Delete(Outputfile)
                ' The tool reads convImage and is told to write Outputfile, with DXT_type inserted
                ' after the dash as the format switch.
                Dim args As String = "-o """ & Outputfile & """ -" & DXT_type & " -batch -mip -e bmp -nobeep -nowarning -nogui """ & convImage & """"
                Dim exeProcess As New Process()
                exeProcess.StartInfo.FileName = FSImaging.FilePath.Local(FSXE_Data_Class.AppPath & "\Data\Sky\Night\ImageTool.exe")
                exeProcess.StartInfo.Arguments = args
                If Environment.OSVersion.Version.Major >= 6 Then exeProcess.StartInfo.Verb = "runas"
                exeProcess.StartInfo.UseShellExecute = False
                exeProcess.StartInfo.CreateNoWindow = True
                exeProcess.Start()
                ' WaitForExit blocks until the tool exits. The loop after it checks up to 100
                ' times at 100 ms, about 10 seconds, for the output file, and then carries on
                ' whether the file has appeared or not.
                exeProcess.WaitForExit()
                exeProcess.Dispose()
                exeProcess = Nothing
                Dim n As Integer
                Dim nFiles As Integer = 100
                While n < nFiles And IO.File.Exists(Outputfile) = False
                    System.Threading.Thread.Sleep(100)
                    n += 1
                End While
                ' The temp input is removed, the destination is replaced only if output exists,
                ' and the temp output is removed, so the next conversion starts with no temp files
                ' left.
                If IO.File.Exists(convImage) Then IO.File.Delete(convImage)
                If IO.File.Exists(destfile) Then IO.File.Delete(destfile)
                If IO.File.Exists(Outputfile) Then IO.File.Copy(Outputfile, destfile)
                If IO.File.Exists(Outputfile) Then IO.File.Delete(Outputfile)
        End Select
        ' With DisableGFX off, each non-None, non-screenshot output is passed to CryptFileProcess,
        ' and then both the plain destination and the plain source are deleted.
        If FSXE_Data_Class.DisableGFX = False And DXT_type <> "None" And thisfile.ToLower.Contains("screenshot") = False Then
            FSImaging.Crypt.CryptFileProcess(destfile)
            Kill(destfile)
            Kill(thisfile)
        End If
    End Sub
    ''' <summary>
    ''' Creates variant newVariantName beside baseVariant under baseVariantPath by passing every
    ''' file through Process_Color with the given H, S and L. It visits the files in the base
    ''' folder's subfolders and in their subfolders, two levels deep, and then the base folder's own
    ''' files, mirroring folder names; deeper levels are not visited. It ends by writing custom.flag
    ''' in the new folder. When thisthread is given, progress rises by one per subfolder file,
    ''' capped at 99, and then restarts as the share of top-level files done.
    ''' </summary>
    Public Shared Sub Generate_Color_Variant(ByVal baseVariant As String, ByVal baseVariantPath As String, ByVal H As Double, ByVal S As Double, ByVal L As Double, ByVal newVariantName As String, Optional ByVal thisthread As ComponentModel.BackgroundWorker = Nothing)
        Dim progress As Integer = 0
        If thisthread IsNot Nothing Then thisthread.ReportProgress(progress)
        Dim sourceFolder As String = baseVariantPath & baseVariant

        Dim nextFolder As String = baseVariantPath & newVariantName
        If Not IO.Directory.Exists(nextFolder) Then IO.Directory.CreateDirectory(nextFolder)
        Dim SourceDirinfo As IO.DirectoryInfo = New IO.DirectoryInfo(sourceFolder)
        Dim Dirs As IO.DirectoryInfo() = SourceDirinfo.GetDirectories
        If Not Dirs Is Nothing Then
            For Each Dir As IO.DirectoryInfo In Dirs
                If Not IO.Directory.Exists(nextFolder & "\" & Dir.Name) Then IO.Directory.CreateDirectory(nextFolder & "\" & Dir.Name)
                Dim D_Files As IO.FileInfo() = Dir.GetFiles
                If Not D_Files Is Nothing Then
                    For Each sFile As IO.FileInfo In D_Files
                        Dim destFile As String = nextFolder & "\" & Dir.Name & "\" & sFile.Name
                        progress += 1
                        If progress > 99 Then progress = 99
                        If thisthread IsNot Nothing Then thisthread.ReportProgress(progress)
                        Process_Color(sFile.FullName, H, S, L, destFile)
                    Next
                End If
                Dim D_Dirs As IO.DirectoryInfo() = Dir.GetDirectories
                If Not D_Dirs Is Nothing Then
                    For Each D_subdir As IO.DirectoryInfo In D_Dirs
                        If Not IO.Directory.Exists(nextFolder & "\" & Dir.Name & "\" & D_subdir.Name) Then IO.Directory.CreateDirectory(nextFolder & "\" & Dir.Name & "\" & D_subdir.Name)
                        Dim D_subFiles As IO.FileInfo() = D_subdir.GetFiles
                        If Not D_subFiles Is Nothing Then
                            For Each sFile As IO.FileInfo In D_subFiles
                                Dim destFile As String = nextFolder & "\" & Dir.Name & "\" & D_subdir.Name & "\" & sFile.Name
                                progress += 1
                                If progress > 99 Then progress = 99
                                If thisthread IsNot Nothing Then thisthread.ReportProgress(progress)
                                Process_Color(sFile.FullName, H, S, L, destFile)
                            Next
                        End If
                    Next
                End If
            Next
        End If
        Dim Files As IO.FileInfo() = SourceDirinfo.GetFiles

        If Not Files Is Nothing Then
            Dim n As Integer = 0
            Dim nTotal As Integer = Files.Length
            For Each sFile As IO.FileInfo In Files
                n += 1
                Dim destFile As String = nextFolder & "\" & sFile.Name
                ' The Double result is narrowed to Integer with rounding; for example, 3 top-level
                ' files give 33, 67 and 100, and the last is held at 99.
                progress = n / nTotal * 100
                If progress > 99 Then progress = 99
                If thisthread IsNot Nothing Then thisthread.ReportProgress(progress)
                Process_Color(sFile.FullName, H, S, L, destFile)
            Next
        End If
        'Now add the custom flag file
        Dim outfile As String = nextFolder & "\custom.flag"
        ' FreeFile returns an unused file number for the VB file functions, and Output mode
        ' creates or overwrites custom.flag.
        Dim filenum As Integer = FreeFile()
        FileOpen(filenum, outfile, OpenMode.Output, OpenAccess.Write)
        PrintLine(filenum, "This is a custom generated set.  Do not modify or delete this file!")
        FileClose(filenum)
    End Sub

    ''' <summary>
    ''' Builds the 15 cirrus textures of the selected cirrus variant from pairs of colour and _alpha
    ''' bitmaps, scales each pair to a square and writes it in the 32-bit format straight into the
    ''' simulator Texture folder. It then copies cirrus_overcast03.bmp unchanged from
    ''' AppPath\Images. Any exception logs its message and ends this step: textures already written
    ''' stay, later ones are skipped, and the install goes on.
    ''' </summary>
    Private Shared Sub CreateCirrusFrom32ARGB(ByVal bg As System.ComponentModel.BackgroundWorker)
        FSXE_Logging.LogMessage("Creating Cirrus Imagery", "InstallThemeLog.txt")
        Try

            Dim CirrusLocation As String = FSXE_Texture_Set_Props.mCirrusPath & FSXE_Texture_Set_Props.mCirrus
            Dim cirruslist As New List(Of String)
            cirruslist.Add("\cirrus_few.bmp")
            cirruslist.Add("\cirrus_few01.bmp")
            cirruslist.Add("\cirrus_few02.bmp")
            cirruslist.Add("\cirrus_few03.bmp")
            cirruslist.Add("\cirrus_scattered.bmp")
            cirruslist.Add("\cirrus_scattered01.bmp")
            cirruslist.Add("\cirrus_scattered02.bmp")
            cirruslist.Add("\cirrus_scattered03.bmp")
            cirruslist.Add("\cirrus_broken.bmp")
            cirruslist.Add("\cirrus_broken01.bmp")
            cirruslist.Add("\cirrus_broken02.bmp")
            cirruslist.Add("\cirrus_broken03.bmp")
            cirruslist.Add("\cirrus_overcast.bmp")
            cirruslist.Add("\cirrus_overcast01.bmp")
            cirruslist.Add("\cirrus_overcast02.bmp")

            FSXE_Logging.LogMessage("Building and Sizing", "InstallThemeLog.txt")

            ' The size is capped at 2048 and is lowered to the width of any narrower source, and
            ' the lowered size carries over to the remaining files. For example, a cirrusSize of
            ' 4096 becomes 2048, and a 1024-wide first image makes this and every later texture
            ' 1024 by 1024.
            Dim nCirrusSize As Integer = FSXE_Data_Class.cirrusSize
            If nCirrusSize > 2048 Then nCirrusSize = 2048
            Dim sResult As String = ""

            Dim cirrus As FSImaging.Manipulate.RGBAndAlpha = Nothing
            Dim cirrusImage As Bitmap = Nothing
            Dim imageAlpha As Bitmap = Nothing
            Dim currFile As String, currPath As String
            Dim alphaFile As String, alphaPath As String
            Dim g As Graphics
            For x As Integer = 0 To cirruslist.Count - 1
                ' GetProgress(5, 20, x + 1, 15) steps by exactly one per file, from 6 for the
                ' first to 20 for the last.
                bg.ReportProgress(GetProgress(5, 20, x + 1, cirruslist.Count))
                currFile = cirruslist(x)
                currPath = CirrusLocation & currFile
                If FSXE_Data_Class.DisableGFX = False Then
                    If IO.File.Exists(currPath & "gfx") Then
                        FSImaging.Crypt.CryptFileProcess(currPath & "gfx")
                    Else
                        FSImaging.Crypt.CryptFileProcess(currPath)
                    End If
                End If
                cirrusImage = New Bitmap(FSImaging.FilePath.Local(CirrusLocation & cirruslist(x)))
                If cirrusImage.Width < nCirrusSize Then nCirrusSize = cirrusImage.Width
                ' Both targets are 24-bit RGB bitmaps of the square size, so the mask travels as a
                ' separate image rather than as a per-pixel alpha channel.
                cirrus.RGBImage = New Bitmap(nCirrusSize, nCirrusSize, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
                cirrus.AlphaImage = New Bitmap(nCirrusSize, nCirrusSize, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
                g = Graphics.FromImage(cirrus.RGBImage)
                ' NearestNeighbor resampling copies pixels without blending while the image is
                ' scaled to the square.
                g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
                g.DrawImage(cirrusImage, 0, 0, nCirrusSize, nCirrusSize)
                g.Dispose()
                g = Nothing

                ' The mask name is made by dropping the four-character .bmp extension, so
                ' \cirrus_few.bmp becomes \cirrus_few_alpha.bmp.
                alphaFile = currFile.Substring(0, currFile.Length - 4) & "_alpha.bmp"
                alphaPath = CirrusLocation & alphaFile
                If FSXE_Data_Class.DisableGFX = False Then
                    If IO.File.Exists(alphaPath & "gfx") Then
                        FSImaging.Crypt.CryptFileProcess(alphaPath & "gfx")
                    Else
                        FSImaging.Crypt.CryptFileProcess(alphaPath)
                    End If
                End If
                imageAlpha = New Bitmap(FSImaging.FilePath.Local(CirrusLocation & alphaFile))
                g = Graphics.FromImage(cirrus.AlphaImage)
                g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
                g.DrawImage(imageAlpha, 0, 0, nCirrusSize, nCirrusSize)
                g.Dispose()
                g = Nothing

                If cirrus.RGBImage IsNot Nothing And cirrus.AlphaImage IsNot Nothing Then


                    FSXE_Logging.LogMessage("Installing 32bit, " & nCirrusSize & " x " & nCirrusSize & ", " & cirruslist(x), "InstallThemeLog.txt")
                    ' Output goes to FSXPath & "Texture" & the list entry, which starts with a
                    ' backslash, giving ...\Texture\cirrus_few.bmp.
                    sResult = FSImaging.Output.Output_32BitBMP_FS_Format(cirrus, FSXE_Data_Class.FSXPath & "Texture" & cirruslist(x))
                Else
                    FSXE_Logging.LogMessage("RGB and Alpha Bitmaps are empty - Cirrus not properly not created", "InstallThemeLog.txt")
                End If
                cirrusImage.Dispose()
                cirrusImage = Nothing
                imageAlpha.Dispose()
                imageAlpha = Nothing
                ' The plain source and mask are deleted only when DisableGFX is off.
                If FSXE_Data_Class.DisableGFX = False Then
                    If IO.File.Exists(currPath) Then Kill(currPath)
                    If IO.File.Exists(alphaPath) Then Kill(alphaPath)
                End If
            Next
            bg.ReportProgress(30)
            cirrus.RGBImage.Dispose()
            cirrus.AlphaImage.Dispose()
            cirrus.RGBImage = Nothing
            cirrus.AlphaImage = Nothing
            ' cirrus_overcast03.bmp is not in the list above; a fixed image from the application
            ' folder is copied over any existing file of that name.
            Dim DestFilename As String = FSXE_Data_Class.FSXPath & "Texture\cirrus_overcast03.bmp"
            Dim SourceFilename As String = FSXE_Data_Class.AppPath & "\Images\cirrus_overcast03.bmp"
            FSXE_Logging.LogMessage("Installing Cirrus_Overcast03 Transparent Texture", "InstallThemeLog.txt")
            IO.File.Copy(SourceFilename, DestFilename, True)
            If sResult = "Completed Successfully" Then FSXE_Logging.LogMessage("Cirrus Creation Success:", "InstallThemeLog.txt")

        Catch ex As Exception
            FSXE_Logging.LogMessage("Cirrus Creation Failed: " & ex.Message, "InstallThemeLog.txt")
            FSXE_Logging.LogMessage("Cirrus Creation Failed: " & ex.Message, "error_log.txt")
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Installs the five ocean height field layers of the selected wave variant. Each layer is
    ''' read, resized to wavesSize and converted by the external tool into the simulator Texture
    ''' folder. wavesOutput 0 asks the tool for a 32-bit DDS, and any other value asks for DXT1;
    ''' apart from that switch the branches differ only in how they delete temp files and guard the
    ''' final copy. An exception logs its message and ends this step without stopping the install.
    ''' </summary>
    Private Shared Sub CreateWavesFrom32DDS()
        'This should already be a 32 bit DDS, we just have to reduce the resolution

        Try
            Dim outPut As String
            FSXE_Logging.LogMessage("Creating Water Waves Imagery", "InstallThemeLog.txt")

            If FSXE_Data_Class.wavesOutput = 0 Then 'do 32bit
                Dim waveLocation As String = FSXE_Texture_Set_Props.mWaterWavePath & FSXE_Texture_Set_Props.mWaterWave
                Dim waveDestination As String = FSXE_Data_Class.FSXPath & "Texture"
                Dim wavesList As New List(Of String)
                wavesList.Add("\OceanHeight20FieldLayer.dds")
                wavesList.Add("\OceanHeight20FieldLayer1.dds")
                wavesList.Add("\OceanHeight20FieldLayer2.dds")
                wavesList.Add("\OceanHeight20FieldLayer3.dds")
                wavesList.Add("\OceanHeight20FieldLayer4.dds")

                Dim nProgress As Integer = 50
                For Each wvFile As String In wavesList
                    nProgress += 2
                    Dim sourceFile As String = waveLocation & wvFile
                    If FSXE_Data_Class.DisableGFX = False Then
                        If IO.File.Exists(sourceFile & "gfx") Then
                            FSImaging.Crypt.CryptFileProcess(sourceFile & "gfx")
                        Else
                            FSImaging.Crypt.CryptFileProcess(sourceFile)
                        End If
                    End If
                    Dim destFile As String = waveDestination & wvFile
                    'Convert this to a 32 bit dds
                    Dim waveImage As Bitmap = FSImaging.Input.ImageTool_Read_DXT1_or_32(sourceFile, FSXE_Data_Class.AppPath & "\Data\Sky\Night\ImageTool.exe")
                    waveImage = FSImaging.Manipulate.Resize_Image(waveImage, FSXE_Data_Class.wavesSize, FSXE_Data_Class.wavesSize)
                    Dim convImage As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\DraroFen\AS2012\temp_conv.bmp"
                    If IO.File.Exists(convImage) Then IO.File.Delete(convImage)
                    waveImage.Save(FSImaging.FilePath.Local(convImage), Imaging.ImageFormat.Bmp)
                    waveImage.Dispose()
                    waveImage = Nothing

                    Dim Outputfile As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\DraroFen\AS2012\temp_out.dds"
                    If IO.File.Exists(Outputfile) Then Kill(Outputfile)
                    Dim args As String = "-o """ & Outputfile & """ -32 -lm -dds -batch -mip -e dds -nobeep -nowarning -nogui """ & convImage & """"
                    Dim exeImageProcess As New Process()
                    exeImageProcess.StartInfo.FileName = FSImaging.FilePath.Local(FSXE_Data_Class.AppPath & "\Data\Sky\Night\ImageTool.exe")
                    exeImageProcess.StartInfo.Arguments = args
                    If Environment.OSVersion.Version.Major >= 6 Then exeImageProcess.StartInfo.Verb = "runas"
                    exeImageProcess.StartInfo.UseShellExecute = False
                    exeImageProcess.StartInfo.CreateNoWindow = True
                    exeImageProcess.Start()

                    exeImageProcess.WaitForExit()
                    exeImageProcess.Dispose()
                    exeImageProcess = Nothing

                    Dim n As Integer
                    Dim nFiles As Integer = 100
                    ' After WaitForExit, the loop checks up to 100 times at 100 ms for the output
                    ' DDS.
                    While n < nFiles And IO.File.Exists(Outputfile) = False
                        System.Threading.Thread.Sleep(100)
                        n += 1
                    End While
                    If IO.File.Exists(convImage) Then Kill(convImage)
                    If IO.File.Exists(destFile) Then Kill(destFile)
                    ' A missing tool output makes this copy throw, and the Catch then ends the
                    ' step with the later layers not installed.
                    IO.File.Copy(Outputfile, destFile)
                    If IO.File.Exists(Outputfile) Then Kill(Outputfile)
                    ' The plain source layer is deleted only when DisableGFX is off.
                    If FSXE_Data_Class.DisableGFX = False Then Kill(sourceFile)
                    FSXE_Logging.LogMessage("Installed 32bit DDS: " & FSXE_Data_Class.wavesSize.ToString & " x " & FSXE_Data_Class.wavesSize.ToString & ", " & destFile, "InstallThemeLog.txt")
                Next
            Else
                outPut = FSXE_Data_Class.FSXPath & "Texture"
                Dim waveLocation As String = FSXE_Texture_Set_Props.mWaterWavePath & FSXE_Texture_Set_Props.mWaterWave
                Dim wavesList As New List(Of String)
                wavesList.Add("\OceanHeight20FieldLayer.dds")
                wavesList.Add("\OceanHeight20FieldLayer1.dds")
                wavesList.Add("\OceanHeight20FieldLayer2.dds")
                wavesList.Add("\OceanHeight20FieldLayer3.dds")
                wavesList.Add("\OceanHeight20FieldLayer4.dds")

                Dim nProgress As Integer = 50
                For Each wvFile As String In wavesList
                    nProgress += 2
                    Dim sourceFile As String = waveLocation & wvFile
                    Dim destFile As String = outPut & wvFile
                    If FSXE_Data_Class.DisableGFX = False Then
                        If IO.File.Exists(sourceFile & "gfx") Then
                            FSImaging.Crypt.CryptFileProcess(sourceFile & "gfx")
                        Else
                            FSImaging.Crypt.CryptFileProcess(sourceFile)
                        End If
                    End If

                    Dim waveImage As Bitmap = FSImaging.Input.ImageTool_Read_DXT1_or_32(sourceFile, FSXE_Data_Class.AppPath & "\Data\Sky\Night\ImageTool.exe")
                    waveImage = FSImaging.Manipulate.Resize_Image(waveImage, FSXE_Data_Class.wavesSize, FSXE_Data_Class.wavesSize)
                    Dim convImage As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\DraroFen\AS2012\temp_conv.bmp"
                    If IO.File.Exists(convImage) Then IO.File.Delete(convImage)
                    waveImage.Save(FSImaging.FilePath.Local(convImage), Imaging.ImageFormat.Bmp)
                    waveImage.Dispose()
                    waveImage = Nothing

                    Dim Outputfile As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\DraroFen\AS2012\temp_out.dds"
                    If IO.File.Exists(Outputfile) Then IO.File.Delete(Outputfile)
                    Dim args As String = "-o """ & Outputfile & """ -DXT1 -dds -batch -mip -e dds -nobeep -nowarning -nogui """ & convImage & """"
                    Dim exeImageProcess As New Process()
                    exeImageProcess.StartInfo.FileName = FSImaging.FilePath.Local(FSXE_Data_Class.AppPath & "\Data\Sky\Night\ImageTool.exe")
                    exeImageProcess.StartInfo.Arguments = args
                    If Environment.OSVersion.Version.Major >= 6 Then exeImageProcess.StartInfo.Verb = "runas"
                    exeImageProcess.StartInfo.UseShellExecute = False
                    exeImageProcess.StartInfo.CreateNoWindow = True
                    exeImageProcess.Start()

                    exeImageProcess.WaitForExit()
                    exeImageProcess.Dispose()
                    exeImageProcess = Nothing

                    Dim n As Integer
                    Dim nFiles As Integer = 100

                    While n < nFiles And IO.File.Exists(Outputfile) = False
                        System.Threading.Thread.Sleep(100)
                        n += 1
                    End While
                    If IO.File.Exists(convImage) Then Kill(convImage)
                    If IO.File.Exists(destFile) Then Kill(destFile)
                    ' Here the copy runs only if the output exists, and the loop moves on to the
                    ' next layer either way.
                    If IO.File.Exists(Outputfile) Then IO.File.Copy(Outputfile, destFile)
                    If IO.File.Exists(Outputfile) Then Kill(Outputfile)
                    If FSXE_Data_Class.DisableGFX = False Then
                        If IO.File.Exists(sourceFile) Then Kill(sourceFile)
                    End If

                    FSXE_Logging.LogMessage("Installed DXT1: " & FSXE_Data_Class.wavesSize.ToString & " x " & FSXE_Data_Class.wavesSize.ToString & ", " & destFile, "InstallThemeLog.txt")
                Next
            End If
        Catch ex As Exception
            FSXE_Logging.LogMessage("Waves Creation Failed: " & ex.Message, "InstallThemeLog.txt")
            FSXE_Logging.LogMessage("Waves Creation Failed: " & ex.Message, "error_log.txt")
        End Try
    End Sub
    ''' <summary>
    ''' Installs the runway feature DDS for one surface: runway11.dds for "Concrete" and
    ''' runway12.dds for any other rtype. A runwayOutput of 0 copies the source file as it is; any
    ''' other value converts it to DXT1 with the external tool, straight from the source and without
    ''' resizing. The logged size is fixed text and is not read from the file. Errors are logged and
    ''' end only this step.
    ''' </summary>
    Private Shared Sub CreateRwyFeatures(ByVal rtype As String)
        Try

            Dim sourceFile As String
            Dim destFile As String
            Dim outPut As String
            If FSXE_Data_Class.runwayOutput = 0 Then
                If rtype = "Concrete" Then
                    FSXE_Logging.LogMessage("Creating Concrete Runway Features Imagery", "InstallThemeLog.txt")
                    sourceFile = FSXE_Texture_Set_Props.mRwyConcreteFeaturesPath & FSXE_Texture_Set_Props.mRwyConcreteFeatures
                Else
                    FSXE_Logging.LogMessage("Creating Asphalt Runway Features Imagery", "InstallThemeLog.txt")
                    sourceFile = FSXE_Texture_Set_Props.mRwyAsphaltFeaturesPath & FSXE_Texture_Set_Props.mRwyAsphaltFeatures
                End If
                destFile = FSXE_Data_Class.FSXPath & "Texture"
                Dim runwayList As New List(Of String)
                If rtype = "Concrete" Then
                    runwayList.Add("\runway11.dds")
                Else
                    runwayList.Add("\runway12.dds")
                End If
                For Each rtwyFile As String In runwayList

                    Dim currFile As String = sourceFile & rtwyFile
                    If FSXE_Data_Class.DisableGFX = False Then
                        If IO.File.Exists(currFile & "gfx") Then
                            FSImaging.Crypt.CryptFileProcess(currFile & "gfx")
                        Else
                            FSImaging.Crypt.CryptFileProcess(currFile)
                        End If
                    End If

                    Dim outFile As String = destFile & rtwyFile
                    If IO.File.Exists(outFile) Then Kill(outFile)
                    IO.File.Copy(currFile, outFile)
                    If FSXE_Data_Class.DisableGFX = False Then Kill(currFile)
                    FSXE_Logging.LogMessage("Installed 32bit DDS: 1024 x 1024, " & outFile, "InstallThemeLog.txt")
                Next
            Else
                outPut = FSXE_Data_Class.FSXPath & "Texture"
                If rtype = "Concrete" Then
                    FSXE_Logging.LogMessage("Creating Concrete Runway Features Imagery", "InstallThemeLog.txt")
                    sourceFile = FSXE_Texture_Set_Props.mRwyConcreteFeaturesPath & FSXE_Texture_Set_Props.mRwyConcreteFeatures
                Else
                    FSXE_Logging.LogMessage("Creating Asphalt Runway Features Imagery", "InstallThemeLog.txt")
                    sourceFile = FSXE_Texture_Set_Props.mRwyAsphaltFeaturesPath & FSXE_Texture_Set_Props.mRwyAsphaltFeatures
                End If
                Dim runwayList As New List(Of String)
                If rtype = "Concrete" Then
                    runwayList.Add("\runway11.dds")
                Else
                    runwayList.Add("\runway12.dds")
                End If

                For Each rtwyFile As String In runwayList
                    Dim currFile As String = sourceFile & rtwyFile

                    If FSXE_Data_Class.DisableGFX = False Then
                        If IO.File.Exists(currFile & "gfx") Then
                            FSImaging.Crypt.CryptFileProcess(currFile & "gfx")
                        Else
                            FSImaging.Crypt.CryptFileProcess(currFile)
                        End If
                    End If

                    Dim destfile1 As String = outPut & rtwyFile
                    Dim Outputfile As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\DraroFen\AS2012\temp_out.dds"
                    If IO.File.Exists(Outputfile) Then IO.File.Delete(Outputfile)
                    ' Unlike the wave and water steps, the tool reads currFile directly, so no
                    ' temp input file is written.
                    Dim args As String = "-o """ & Outputfile & """ -DXT1 -dds -batch -mip -e dds -nobeep -nowarning -nogui """ & currFile & """"
                    Dim exeImageProcess As New Process()
                    exeImageProcess.StartInfo.FileName = FSImaging.FilePath.Local(FSXE_Data_Class.AppPath & "\Data\Sky\Night\ImageTool.exe")
                    exeImageProcess.StartInfo.Arguments = args
                    If Environment.OSVersion.Version.Major >= 6 Then exeImageProcess.StartInfo.Verb = "runas"
                    exeImageProcess.StartInfo.UseShellExecute = False
                    exeImageProcess.StartInfo.CreateNoWindow = True
                    exeImageProcess.Start()

                    exeImageProcess.WaitForExit()
                    exeImageProcess.Dispose()
                    exeImageProcess = Nothing

                    Dim n As Integer
                    Dim nFiles As Integer = 100
                    While n < nFiles And IO.File.Exists(Outputfile) = False
                        System.Threading.Thread.Sleep(100)
                        n += 1
                    End While
                    If IO.File.Exists(destfile1) Then Kill(destfile1)
                    If IO.File.Exists(Outputfile) Then IO.File.Copy(Outputfile, destfile1)
                    If IO.File.Exists(Outputfile) Then Kill(Outputfile)
                    If FSXE_Data_Class.DisableGFX = False Then
                        If IO.File.Exists(currFile) Then Kill(currFile)
                    End If
                    FSXE_Logging.LogMessage("Installed DXT1: 1024 x 1024, " & destfile1, "InstallThemeLog.txt")
                Next
            End If
        Catch ex As Exception
            FSXE_Logging.LogMessage("Runway Features Creation Failed: " & ex.Message, "InstallThemeLog.txt")
            FSXE_Logging.LogMessage("Runway Features Creation Failed: " & ex.Message, "error_log.txt")
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same flow as CreateRwyFeatures for the winter files runway11_hw.dds and
    ''' runway12_hw.dds, taken from the mRwyConcreteHw or mRwyAsphaltHw variant folder and chosen
    ''' the same way by rtype and runwayOutput.
    ''' </summary>
    Private Shared Sub CreateWinterRunways(ByVal rtype As String)
        Try

            Dim sourceFile As String
            Dim destFile As String
            Dim outPut As String
            If FSXE_Data_Class.runwayOutput = 0 Then
                If rtype = "Concrete" Then
                    FSXE_Logging.LogMessage("Creating Concrete Winter Runway Imagery", "InstallThemeLog.txt")
                    sourceFile = FSXE_Texture_Set_Props.mRwyConcreteHwPath & FSXE_Texture_Set_Props.mRwyConcreteHw
                Else
                    FSXE_Logging.LogMessage("Creating Asphalt Winter Runway Imagery", "InstallThemeLog.txt")
                    sourceFile = FSXE_Texture_Set_Props.mRwyAsphaltHwPath & FSXE_Texture_Set_Props.mRwyAsphaltHw
                End If
                destFile = FSXE_Data_Class.FSXPath & "Texture"
                Dim runwayList As New List(Of String)
                If rtype = "Concrete" Then
                    runwayList.Add("\runway11_hw.dds")
                Else
                    runwayList.Add("\runway12_hw.dds")
                End If
                For Each rtwyFile As String In runwayList

                    Dim currFile As String = sourceFile & rtwyFile
                    If FSXE_Data_Class.DisableGFX = False Then
                        If IO.File.Exists(currFile & "gfx") Then
                            FSImaging.Crypt.CryptFileProcess(currFile & "gfx")
                        Else
                            FSImaging.Crypt.CryptFileProcess(currFile)
                        End If
                    End If


                    Dim outFile As String = destFile & rtwyFile
                    If IO.File.Exists(outFile) Then Kill(outFile)
                    IO.File.Copy(currFile, outFile)
                    If FSXE_Data_Class.DisableGFX = False Then Kill(currFile)
                    FSXE_Logging.LogMessage("Installed 32bit DDS: 1024 x 1024, " & outFile, "InstallThemeLog.txt")
                Next
            Else
                outPut = FSXE_Data_Class.FSXPath & "Texture"
                If rtype = "Concrete" Then
                    FSXE_Logging.LogMessage("Creating Concrete Winter Runway Imagery", "InstallThemeLog.txt")
                    sourceFile = FSXE_Texture_Set_Props.mRwyConcreteHwPath & FSXE_Texture_Set_Props.mRwyConcreteHw
                Else
                    FSXE_Logging.LogMessage("Creating Asphalt Winter Runway Imagery", "InstallThemeLog.txt")
                    sourceFile = FSXE_Texture_Set_Props.mRwyAsphaltHwPath & FSXE_Texture_Set_Props.mRwyAsphaltHw
                End If
                Dim runwayList As New List(Of String)
                If rtype = "Concrete" Then
                    runwayList.Add("\runway11_hw.dds")
                Else
                    runwayList.Add("\runway12_hw.dds")
                End If

                For Each rtwyFile As String In runwayList
                    Dim currFile As String = sourceFile & rtwyFile

                    If FSXE_Data_Class.DisableGFX = False Then
                        If IO.File.Exists(currFile & "gfx") Then
                            FSImaging.Crypt.CryptFileProcess(currFile & "gfx")
                        Else
                            FSImaging.Crypt.CryptFileProcess(currFile)
                        End If
                    End If
                    Dim destfile1 As String = outPut & rtwyFile
                    Dim Outputfile As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\DraroFen\AS2012\temp_out.dds"
                    If IO.File.Exists(Outputfile) Then IO.File.Delete(Outputfile)
                    Dim args As String = "-o """ & Outputfile & """ -DXT1 -dds -batch -mip -e dds -nobeep -nowarning -nogui """ & currFile & """"
                    Dim exeImageProcess As New Process()
                    exeImageProcess.StartInfo.FileName = FSImaging.FilePath.Local(FSXE_Data_Class.AppPath & "\Data\Sky\Night\ImageTool.exe")
                    exeImageProcess.StartInfo.Arguments = args
                    If Environment.OSVersion.Version.Major >= 6 Then exeImageProcess.StartInfo.Verb = "runas"
                    exeImageProcess.StartInfo.UseShellExecute = False
                    exeImageProcess.StartInfo.CreateNoWindow = True
                    exeImageProcess.Start()

                    exeImageProcess.WaitForExit()
                    exeImageProcess.Dispose()
                    exeImageProcess = Nothing

                    Dim n As Integer
                    Dim nFiles As Integer = 100
                    While n < nFiles And IO.File.Exists(Outputfile) = False
                        System.Threading.Thread.Sleep(100)
                        n += 1
                    End While
                    If IO.File.Exists(destfile1) Then Kill(destfile1)
                    If IO.File.Exists(Outputfile) Then IO.File.Copy(Outputfile, destfile1)
                    If IO.File.Exists(Outputfile) Then Kill(Outputfile)
                    If FSXE_Data_Class.DisableGFX = False Then
                        If IO.File.Exists(currFile) Then Kill(currFile)
                    End If
                    FSXE_Logging.LogMessage("Installed DXT1: 1024 x 1024, " & destfile1, "InstallThemeLog.txt")
                Next
            End If
        Catch ex As Exception
            FSXE_Logging.LogMessage("Winter Runway Creation Failed: " & ex.Message, "InstallThemeLog.txt")
            FSXE_Logging.LogMessage("Winter Runway Creation Failed: " & ex.Message, "error_log.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Converts one water colour source to a DXT1 file at destfile. The source is read, resized to
    ''' watercolorSize, saved as the temp BMP and converted by the external tool, and the result is
    ''' copied over destfile if the tool produced output within about 10 seconds. The caller
    ''' prepares and deletes the source file; this routine deletes only its temp files and the old
    ''' destfile.
    ''' </summary>
    Private Shared Sub part_d1(ByVal sourcefile As String, ByVal destfile As String)
        Dim bmp As Bitmap = FSImaging.Input.ImageTool_Read_DXT1_or_32(sourcefile, FSXE_Data_Class.AppPath & "\Data\Sky\Night\ImageTool.exe")
        bmp = FSImaging.Manipulate.Resize_Image(bmp, FSXE_Data_Class.watercolorSize, FSXE_Data_Class.watercolorSize)
        Dim convImage As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\DraroFen\AS2012\temp_conv.bmp"
        If IO.File.Exists(convImage) Then IO.File.Delete(convImage)
        bmp.Save(FSImaging.FilePath.Local(convImage), Imaging.ImageFormat.Bmp)
        bmp.Dispose()
        bmp = Nothing

        Dim Outputfile As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\DraroFen\AS2012\temp_out.bmp"
        If IO.File.Exists(Outputfile) Then IO.File.Delete(Outputfile)
        Dim args As String = "-o """ & Outputfile & """ -DXT1 -batch -mip -e bmp -nobeep -nowarning -nogui """ & convImage & """"
        Dim tProcess As New Process()
        tProcess.StartInfo.FileName = FSImaging.FilePath.Local(FSXE_Data_Class.AppPath & "\Data\Sky\Night\ImageTool.exe")
        tProcess.StartInfo.Arguments = args
        If Environment.OSVersion.Version.Major >= 6 Then tProcess.StartInfo.Verb = "runas"
        tProcess.StartInfo.UseShellExecute = False
        tProcess.StartInfo.CreateNoWindow = True
        tProcess.Start()

        tProcess.WaitForExit()
        tProcess.Dispose()
        tProcess = Nothing

        Dim n As Integer
        Dim nFiles As Integer = 100
        While n < nFiles And IO.File.Exists(Outputfile) = False
            System.Threading.Thread.Sleep(100)
            n += 1
        End While
        If IO.File.Exists(convImage) Then IO.File.Delete(convImage)
        If IO.File.Exists(destfile) Then IO.File.Delete(destfile)
        FSXE_Logging.LogMessage("Installing DXT1, " & FSXE_Data_Class.watercolorSize.ToString & " x " & FSXE_Data_Class.watercolorSize.ToString & ", " & destfile, "InstallThemeLog.txt")
        If IO.File.Exists(Outputfile) Then IO.File.Copy(Outputfile, destfile)
        If IO.File.Exists(Outputfile) Then IO.File.Delete(Outputfile)
    End Sub

    ''' <summary>
    ''' Maps step current of totalincrements linearly onto the range min to max and clamps the
    ''' result. For example, GetProgress(20, 25, 3, 6) gives 20 + 5/6 × 3 = 22.5. Callers pass it
    ''' straight to ReportProgress, which takes an Integer, so 22.5 is rounded there to 22.
    ''' </summary>
    Private Shared Function GetProgress(ByVal min As Integer, ByVal max As Integer, ByVal current As Integer, ByVal totalincrements As Integer) As Single
        Dim interval As Single = (max - min) / totalincrements
        Dim nResult As Single = min + interval * current
        If nResult > max Then nResult = max
        If nResult < min Then nResult = min
        Return nResult
    End Function

    ''' <summary>
    ''' Installs one water colour group, chosen by type, into Scenery\World\Texture. Each numbered
    ''' texture is taken from the selected variant folder when it exists there, plain or with gfx
    ''' appended, and otherwise from a fallback folder, and is then converted by part_d1. Inland
    ''' blue covers 301 to 306, inland brown 307 to 312, ocean 313 to 336, and tropical 337 to 360
    ''' with up to seven files each. An unknown type only logs success, and an exception logs and
    ''' ends the step.
    ''' </summary>
    Private Shared Sub CreateWaterColorFrom24RGB(ByVal type As String, ByVal InstallThread As System.ComponentModel.BackgroundWorker)
        FSXE_Logging.LogMessage("Creating Water Color Imagery", "InstallThemeLog.txt")

        Try
            Dim sourcefile As String = Nothing
            Dim destFile As String = Nothing
            Select Case type
                Case "colorInlandBlue"
                    Dim basePath As String = FSXE_Data_Class.AppPath & "\Data\Water\colorInlandBlue\" & FSXE_Texture_Set_Props.mWaterColorInlandBlue
                    Dim defaultPath As String = basePath & "\colorInlandBlue\Default\" & FSXE_Texture_Set_Props.mWaterColorInlandBlue
                    For i As Integer = 1 To 6
                        ' Numbers 1 to 9 are padded with "30", so i = 4 gives \304b2su1.bmp; the
                        ' loops from 10 upward use "3" instead, as in \310b2su1.bmp.
                        Dim tName As String = "\30" & i.ToString & "b2su1.bmp"
                        ' The existence test accepts either form, so a variant that ships only the
                        ' gfx form still counts as present.
                        If IO.File.Exists(basePath & tName) Or IO.File.Exists(basePath & tName & "gfx") Then
                            sourcefile = basePath & tName
                        Else
                            sourcefile = defaultPath & tName
                        End If
                        If FSXE_Data_Class.DisableGFX = False Then
                            If IO.File.Exists(sourcefile & "gfx") Then
                                FSImaging.Crypt.CryptFileProcess(sourcefile & "gfx")
                            Else
                                FSImaging.Crypt.CryptFileProcess(sourcefile)
                            End If
                        End If
                        destFile = FSXE_Data_Class.FSXPath & "Scenery\World\Texture" & tName
                        part_d1(sourcefile, destFile)
                        If FSXE_Data_Class.DisableGFX = False Then Kill(sourcefile)
                        ' Progress runs from 20 to 25 over the six files: 21, 22, 22, 23, 24 and
                        ' 25 after rounding.
                        InstallThread.ReportProgress(GetProgress(20, 25, i, 6))
                    Next
                Case "colorInlandBrown"
                    Dim basePath As String = FSXE_Data_Class.AppPath & "\Data\Water\colorInlandBrown\" & FSXE_Texture_Set_Props.mWaterColorInlandBrown
                    Dim defaultPath As String = basePath & "\colorInlandBrown\Default\" & FSXE_Texture_Set_Props.mWaterColorInlandBrown
                    For i As Integer = 7 To 9
                        Dim tName As String = "\30" & i.ToString & "b2su1.bmp"
                        If IO.File.Exists(basePath & tName) Or IO.File.Exists(basePath & tName & "gfx") Then
                            sourcefile = basePath & tName
                        Else
                            sourcefile = defaultPath & tName
                        End If
                        If FSXE_Data_Class.DisableGFX = False Then
                            If IO.File.Exists(sourcefile & "gfx") Then
                                FSImaging.Crypt.CryptFileProcess(sourcefile & "gfx")
                            Else
                                FSImaging.Crypt.CryptFileProcess(sourcefile)
                            End If
                        End If
                        destFile = FSXE_Data_Class.FSXPath & "Scenery\World\Texture" & tName
                        part_d1(sourcefile, destFile)
                        If FSXE_Data_Class.DisableGFX = False Then Kill(sourcefile)
                        ' Inland brown spreads 25 to 27 over its two loops of three files; i - 6
                        ' and i - 9 restart the count at 1 in each loop.
                        InstallThread.ReportProgress(GetProgress(25, 26, i - 6, 3))
                    Next
                    For i As Integer = 10 To 12
                        Dim tName As String = "\3" & i.ToString & "b2su1.bmp"
                        If IO.File.Exists(basePath & tName) Or IO.File.Exists(basePath & tName & "gfx") Then
                            sourcefile = basePath & tName
                        Else
                            sourcefile = defaultPath & tName
                        End If
                        If FSXE_Data_Class.DisableGFX = False Then
                            If IO.File.Exists(sourcefile & "gfx") Then
                                FSImaging.Crypt.CryptFileProcess(sourcefile & "gfx")
                            Else
                                FSImaging.Crypt.CryptFileProcess(sourcefile)
                            End If
                        End If
                        destFile = FSXE_Data_Class.FSXPath & "Scenery\World\Texture" & tName
                        part_d1(sourcefile, destFile)
                        If FSXE_Data_Class.DisableGFX = False Then Kill(sourcefile)
                        InstallThread.ReportProgress(GetProgress(26, 27, i - 9, 3))
                    Next
                Case "colorOcean"
                    Dim basePath As String = FSXE_Data_Class.AppPath & "\Data\Water\colorOcean\" & FSXE_Texture_Set_Props.mWaterColorOcean
                    ' Ocean and tropical fall back to the Default folder beside the variants.
                    Dim defaultPath As String = FSXE_Data_Class.AppPath & "\Data\Water\colorOcean\Default"
                    For i As Integer = 13 To 36
                        Dim tName As String = "\3" & i.ToString & "b2su1.bmp"
                        If IO.File.Exists(basePath & tName) Or IO.File.Exists(basePath & tName & "gfx") Then
                            sourcefile = basePath & tName
                        Else
                            sourcefile = defaultPath & tName
                        End If
                        If FSXE_Data_Class.DisableGFX = False Then
                            If IO.File.Exists(sourcefile & "gfx") Then
                                FSImaging.Crypt.CryptFileProcess(sourcefile & "gfx")
                            Else
                                FSImaging.Crypt.CryptFileProcess(sourcefile)
                            End If
                        End If
                        destFile = FSXE_Data_Class.FSXPath & "Scenery\World\Texture" & tName
                        part_d1(sourcefile, destFile)
                        If FSXE_Data_Class.DisableGFX = False Then Kill(sourcefile)
                        ' The loop makes 24 passes against a stated total of 23, so the 23rd pass
                        ' reaches 35 and the last computes 35.35, which the clamp holds at 35.
                        InstallThread.ReportProgress(GetProgress(27, 35, i - 12, 23))
                    Next
                Case "colorTropical"
                    Dim basePath As String = FSXE_Data_Class.AppPath & "\Data\Water\colorTropical\" & FSXE_Texture_Set_Props.mWaterColorTropical
                    Dim defaultPath As String = FSXE_Data_Class.AppPath & "\Data\Water\colorTropical\Default"
                    Dim nProgress As Integer = 1
                    For i As Integer = 37 To 60
                        For j As Integer = 1 To 7
                            Dim bIsNotStretched As Boolean = False
                            ' Tiles 42, 48, 54 and 60 have a single su1 file, and the other tiles
                            ' have seven, su1 to su7, which makes 20 × 7 + 4 = 144 files.
                            If (i = 42) Or (i = 48) Or (i = 54) Or (i = 60) Then bIsNotStretched = True
                            If bIsNotStretched = True And j > 1 Then
                                ' Continue For here continues the inner j loop, skipping su2 to
                                ' su7 for the single-file tiles.
                                Continue For
                            End If
                            Dim tName As String = "\3" & i.ToString & "b2su" & j.ToString & ".bmp"

                            If IO.File.Exists(basePath & tName) Or IO.File.Exists(basePath & tName & "gfx") Then
                                sourcefile = basePath & tName
                            Else
                                sourcefile = defaultPath & tName
                            End If
                            If FSXE_Data_Class.DisableGFX = False Then
                                If IO.File.Exists(sourcefile & "gfx") Then
                                    FSImaging.Crypt.CryptFileProcess(sourcefile & "gfx")
                                Else
                                    FSImaging.Crypt.CryptFileProcess(sourcefile)
                                End If
                            End If
                            destFile = FSXE_Data_Class.FSXPath & "Scenery\World\Texture" & tName
                            part_d1(sourcefile, destFile)
                            If FSXE_Data_Class.DisableGFX = False Then Kill(sourcefile)
                            ' nProgress counts files done against a stated total of 162; with 144
                            ' files the last report is 35 + 144 × 35 / 162 ≈ 66.1, so this group
                            ' ends at about 66.
                            InstallThread.ReportProgress(GetProgress(35, 70, nProgress, 162))
                            nProgress += 1
                        Next
                    Next
            End Select

            FSXE_Logging.LogMessage("Water Color Creation Success: " & type, "InstallThemeLog.txt")
        Catch ex As Exception
            FSXE_Logging.LogMessage("Water Color Creation Failed: " & ex.Message, "InstallThemeLog.txt")
            FSXE_Logging.LogMessage("Water Color Creation Failed: " & ex.Message, "error_log.txt")
        End Try


    End Sub

    ''' <summary>
    ''' Builds the cumulus01.bmp cloud texture from 16 colour tiles and 16 mask tiles taken from the
    ''' stratus, cumulus and wispy variant folders, then writes it in the format chosen by
    ''' cloudOutput and UseImageTool. Success is judged by the literal text "Completed Successfully"
    ''' returned by the FSImaging writer, and any other text is logged as a failure without
    ''' throwing. Exceptions are logged and end the step.
    ''' </summary>
    Private Shared Sub CreateCumulus_01_From_Tiles(ByVal bg As System.ComponentModel.BackgroundWorker)
        FSXE_Logging.LogMessage("Creating Cumulus01.bmp from Tiles", "InstallThemeLog.txt")
        Try

            Dim CloudTiles As New List(Of String)
            CloudTiles.Add(FSXE_Texture_Set_Props.mStratusPath & FSXE_Texture_Set_Props.mStratus & "\texture1.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mStratusPath & FSXE_Texture_Set_Props.mStratus & "\texture2.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mStratusPath & FSXE_Texture_Set_Props.mStratus & "\texture3.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\texture1.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mWispyPath & FSXE_Texture_Set_Props.mWispy & "\texture1.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mWispyPath & FSXE_Texture_Set_Props.mWispy & "\texture2.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mWispyPath & FSXE_Texture_Set_Props.mWispy & "\texture3.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mWispyPath & FSXE_Texture_Set_Props.mWispy & "\texture4.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mWispyPath & FSXE_Texture_Set_Props.mWispy & "\texture5.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mWispyPath & FSXE_Texture_Set_Props.mWispy & "\texture6.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\texture2.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\texture3.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\texture4.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\texture5.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\texture6.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\texture7.bmp")

            ' The mask list repeats the colour list's sources in the same order, so entry k and
            ' entry k + 16 come from the same folder and the same tile number.
            CloudTiles.Add(FSXE_Texture_Set_Props.mStratusPath & FSXE_Texture_Set_Props.mStratus & "\texture_alpha1.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mStratusPath & FSXE_Texture_Set_Props.mStratus & "\texture_alpha2.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mStratusPath & FSXE_Texture_Set_Props.mStratus & "\texture_alpha3.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\texture_alpha1.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mWispyPath & FSXE_Texture_Set_Props.mWispy & "\texture_alpha1.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mWispyPath & FSXE_Texture_Set_Props.mWispy & "\texture_alpha2.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mWispyPath & FSXE_Texture_Set_Props.mWispy & "\texture_alpha3.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mWispyPath & FSXE_Texture_Set_Props.mWispy & "\texture_alpha4.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mWispyPath & FSXE_Texture_Set_Props.mWispy & "\texture_alpha5.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mWispyPath & FSXE_Texture_Set_Props.mWispy & "\texture_alpha6.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\texture_alpha2.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\texture_alpha3.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\texture_alpha4.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\texture_alpha5.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\texture_alpha6.bmp")
            CloudTiles.Add(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\texture_alpha7.bmp")

            FSXE_Logging.LogMessage("Building and Sizing Cumulus01.bmp", "InstallThemeLog.txt")

            bg.ReportProgress(1)
            ' All 32 tiles are prepared before building, because Build_Cumulus01_From_Tiles
            ' receives the plain paths.
            If FSXE_Data_Class.DisableGFX = False Then
                For Each sFile As String In CloudTiles
                    If IO.File.Exists(sFile & "gfx") Then
                        FSImaging.Crypt.CryptFileProcess(sFile & "gfx")
                    Else
                        FSImaging.Crypt.CryptFileProcess(sFile)
                    End If
                Next
            End If

            Dim cumulus01 As FSImaging.Manipulate.RGBAndAlpha = FSImaging.Manipulate.Build_Cumulus01_From_Tiles(CloudTiles, FSXE_Data_Class.cloudSize)
            bg.ReportProgress(3)

            If cumulus01.RGBImage IsNot Nothing And cumulus01.AlphaImage IsNot Nothing Then

                Dim Output As String = ""
                ' A cloudOutput of 0 writes 32-bit; otherwise UseImageTool picks between the
                ' external tool and FSImaging's own DXT5 encoder. The file keeps the .bmp name in
                ' every case.
                If FSXE_Data_Class.cloudOutput = 0 Then
                    FSXE_Logging.LogMessage("Installing 32bit, " & FSXE_Data_Class.cloudSize & " x " & FSXE_Data_Class.cloudSize & ", Cumulus01.bmp", "InstallThemeLog.txt")
                    Output = FSImaging.Output.Output_32BitBMP_FS_Format(cumulus01, FSXE_Data_Class.FSXPath & "Texture\cumulus01.bmp")
                Else
                    If FSXE_Data_Class.UseImageTool = True Then
                        FSXE_Logging.LogMessage("Installing DXT5, " & FSXE_Data_Class.cloudSize & " x " & FSXE_Data_Class.cloudSize & ", Cumulus01.bmp", "InstallThemeLog.txt")
                        Output = FSImaging.Output.Output_ImageTool_DXT5(cumulus01, FSXE_Data_Class.FSXPath & "Texture\cumulus01.bmp", FSXE_Data_Class.AppPath & "\Data\Sky\Night\ImageTool.exe", FSImaging.DXT.DXT_Format.DXT5)
                    Else
                        FSXE_Logging.LogMessage("Installing DXT5-INT, " & FSXE_Data_Class.cloudSize & " x " & FSXE_Data_Class.cloudSize & ", Cumulus01.bmp", "InstallThemeLog.txt")
                        Output = FSImaging.Output.Output_DXT_Format(cumulus01, FSXE_Data_Class.FSXPath & "Texture\cumulus01.bmp", FSImaging.DXT.DXT_Format.DXT5)
                    End If
                End If
                If Output <> "Completed Successfully" Then
                    FSXE_Logging.LogMessage("Cumulus01.bmp Creation Failed: " & Output, "error_log.txt")
                    FSXE_Logging.LogMessage("Cumulus01.bmp Creation Failed: " & Output, "InstallThemeLog.txt")
                Else
                    FSXE_Logging.LogMessage("Cumulus01.bmp Creation Success:", "InstallThemeLog.txt")
                End If

                cumulus01.RGBImage.Dispose()
                cumulus01.AlphaImage.Dispose()
                cumulus01.RGBImage = Nothing
                cumulus01.AlphaImage = Nothing
                ' The plain tiles are deleted only inside this branch, and only with DisableGFX
                ' off.
                If FSXE_Data_Class.DisableGFX = False Then
                    For Each sFile As String In CloudTiles
                        If IO.File.Exists(sFile) Then Kill(sFile)
                    Next
                End If
                bg.ReportProgress(5)
            Else
                FSXE_Logging.LogMessage("RGB and Alpha Bitmaps are empty - Cumulus01.bmp not created", "InstallThemeLog.txt")
            End If
        Catch ex As Exception
            FSXE_Logging.LogMessage("Cumulus01.bmp Creation Failed: " & ex.Message, "InstallThemeLog.txt")
            FSXE_Logging.LogMessage("Cumulus01.bmp Creation Failed: " & ex.Message, "error_log.txt")
            Return
        End Try

    End Sub
    ''' <summary>
    ''' Builds cumulus01.bmp from one texture.bmp and texture_alpha.bmp pair per cloud kind instead
    ''' of from tiles, resizes both combined images to cloudSize and writes 32-bit or internal DXT5
    ''' according to cloudOutput. Progress goes out as 4, 5 and 7. The sources are loaded with
    ''' Bitmap.FromFile, which keeps each file open until its bitmap is disposed.
    ''' </summary>
    Private Shared Sub CreateCumulus_01(ByVal bg As System.ComponentModel.BackgroundWorker)

        Try
            Dim Cumulus01 As New FSImaging.Manipulate.RGBAndAlpha

            FSXE_Logging.LogMessage("Creating Cumulus01.bmp", "InstallThemeLog.txt")
            Dim CumulusImg As Bitmap = Bitmap.FromFile(FSImaging.FilePath.Local(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\texture.bmp"))
            Dim CumulusAlpha As Bitmap = Bitmap.FromFile(FSImaging.FilePath.Local(FSXE_Texture_Set_Props.mCumulusPath & FSXE_Texture_Set_Props.mCumulus & "\texture_alpha.bmp"))
            Dim StratusImg As Bitmap = Bitmap.FromFile(FSImaging.FilePath.Local(FSXE_Texture_Set_Props.mStratusPath & FSXE_Texture_Set_Props.mStratus & "\texture.bmp"))
            Dim StratusAlpha As Bitmap = Bitmap.FromFile(FSImaging.FilePath.Local(FSXE_Texture_Set_Props.mStratusPath & FSXE_Texture_Set_Props.mStratus & "\texture_alpha.bmp"))
            Dim WispyImg As Bitmap = Bitmap.FromFile(FSImaging.FilePath.Local(FSXE_Texture_Set_Props.mWispyPath & FSXE_Texture_Set_Props.mWispy & "\texture.bmp"))
            Dim WispyAlpha As Bitmap = Bitmap.FromFile(FSImaging.FilePath.Local(FSXE_Texture_Set_Props.mWispyPath & FSXE_Texture_Set_Props.mWispy & "\texture_alpha.bmp"))
            FSXE_Logging.LogMessage("Building Cumulus01.bmp", "InstallThemeLog.txt")
            ' Build_Cumulus01 combines the three colour and mask pairs into one colour image and
            ' one mask image, which are resized to cloudSize next.
            Cumulus01 = FSImaging.Manipulate.Build_Cumulus01(CumulusImg, CumulusAlpha, StratusImg, StratusAlpha, WispyImg, WispyAlpha)
            bg.ReportProgress(4)
            FSXE_Logging.LogMessage("Resizing Cumulus01.bmp", "InstallThemeLog.txt")
            Cumulus01.RGBImage = FSImaging.Manipulate.Resize_Image(Cumulus01.RGBImage, FSXE_Data_Class.cloudSize, FSXE_Data_Class.cloudSize)
            Cumulus01.AlphaImage = FSImaging.Manipulate.Resize_Image(Cumulus01.AlphaImage, FSXE_Data_Class.cloudSize, FSXE_Data_Class.cloudSize)
            bg.ReportProgress(5)
            If Cumulus01.RGBImage IsNot Nothing And Cumulus01.AlphaImage IsNot Nothing Then

                Dim Output As String
                If FSXE_Data_Class.cloudOutput = 0 Then
                    FSXE_Logging.LogMessage("Installing 32bit, " & FSXE_Data_Class.cloudSize & " x " & FSXE_Data_Class.cloudSize & ", Cumulus01.bmp", "InstallThemeLog.txt")
                    Output = FSImaging.Output.Output_32BitBMP_FS_Format(Cumulus01, FSXE_Data_Class.FSXPath & "Texture\cumulus01.bmp")
                Else
                    FSXE_Logging.LogMessage("Installing DXT5, " & FSXE_Data_Class.cloudSize & " x " & FSXE_Data_Class.cloudSize & ", Cumulus01.bmp", "InstallThemeLog.txt")
                    Output = FSImaging.Output.Output_DXT_Format(Cumulus01, FSXE_Data_Class.FSXPath & "Texture\cumulus01.bmp", FSImaging.DXT.DXT_Format.DXT5)
                End If

                If Output <> "Completed Successfully" Then
                    FSXE_Logging.LogMessage("Cumulus01.bmp Creation Failed: " & Output, "error_log.txt")
                    FSXE_Logging.LogMessage("Cumulus01.bmp Creation Failed: " & Output, "InstallThemeLog.txt")
                Else
                    FSXE_Logging.LogMessage("Cumulus01.bmp Creation Success:", "InstallThemeLog.txt")
                End If

                CumulusImg.Dispose()
                StratusImg.Dispose()
                WispyImg.Dispose()
                CumulusAlpha.Dispose()
                StratusAlpha.Dispose()
                WispyAlpha.Dispose()
                CumulusImg = Nothing
                StratusImg = Nothing
                WispyImg = Nothing
                CumulusAlpha = Nothing
                StratusAlpha = Nothing
                WispyAlpha = Nothing
                Cumulus01.RGBImage.Dispose()
                Cumulus01.RGBImage = Nothing
                Cumulus01.AlphaImage.Dispose()
                Cumulus01.AlphaImage = Nothing

                bg.ReportProgress(7)
            Else
                FSXE_Logging.LogMessage("RGB and Alpha Bitmaps are empty - Cumulus01.bmp not created", "InstallThemeLog.txt")
            End If
        Catch ex As Exception
            FSXE_Logging.LogMessage("Cumulus01.bmp Creation Failed: " & ex.Message, "InstallThemeLog.txt")
            FSXE_Logging.LogMessage("Cumulus01.bmp Creation Failed: " & ex.Message, "error_log.txt")
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Runs each file of the selected day sky variant, except names ending .db, through
    ''' FSImaging.sky_Colorize.processSkyTexture, and saves the result as BMP under FSXEAppData\Temp
    ''' with the same file name, creating Temp when needed. A failure logs and stops at that file.
    ''' </summary>
    Public Shared Sub SaveSkyTetxures()

        Try
            Dim tName As String
            Dim gfiles() As String = IO.Directory.GetFiles(FSXE_Texture_Set_Props.mSkyDayPath & FSXE_Texture_Set_Props.mSkyDay)
            For Each sfile As String In gfiles
                ' Right(sfile, 3) takes the last three characters, so thumbs.db matches ".db" and
                ' is skipped.
                If Right(sfile, 3) <> ".db" Then
                    Dim i As Bitmap = Bitmap.FromFile(FSImaging.FilePath.Local(sfile))
                    Dim p As Bitmap = FSImaging.sky_Colorize.processSkyTexture(i)
                    ' The saved name is the text after the last backslash in the full path.
                    Dim splitarray() As String = sfile.Split("\"c)
                    If Not splitarray Is Nothing Then
                        tName = splitarray(splitarray.Length - 1)
                        If Not IO.Directory.Exists(FSXE_Data_Class.FSXEAppData & "\Temp") Then IO.Directory.CreateDirectory(FSXE_Data_Class.FSXEAppData & "\Temp")
                        ' Save overwrites a file of the same name left from an earlier run.
                        p.Save(FSImaging.FilePath.Local(FSXE_Data_Class.FSXEAppData & "\Temp\" & tName), Imaging.ImageFormat.Bmp)
                    End If
                End If
            Next
        Catch ex As Exception
            FSXE_Error_Logging.LogError(ex.Message, "Get Texture Screenshots Error!")
        End Try

    End Sub

    ''' <summary>
    ''' Creates FSXEAppData\sets\&lt;tsName&gt;. CreateDirectory also creates missing parent folders
    ''' and does nothing when the folder already exists; errors are logged, not thrown.
    ''' </summary>
    Public Shared Sub CreateNewSetFolder(ByVal tsName As String)
        Dim tFolder As String
        Try
            tFolder = FSXE_Data_Class.FSXEAppData & "\sets\" & tsName
            IO.Directory.CreateDirectory(tFolder)
        Catch ex As Exception
            FSXE_Error_Logging.LogError(ex.Message, "Create New Set Folder Error!")
        End Try

    End Sub

    ''' <summary>
    ''' Lists variant folder names with "Default" always first and present exactly once. When value
    ''' equals textureCategory the category folder itself is listed, otherwise its value subfolder.
    ''' For example, subfolders Grey, Default and Blue give Default followed by Grey and Blue in the
    ''' order GetDirectories returns them. On error, the names gathered so far are returned, at
    ''' least Default.
    ''' </summary>
    Public Shared Function getDirNames(ByVal value As String, ByVal textureCategory As String) As String()
        Dim directories As String() = Nothing
        Dim DirInfo As IO.DirectoryInfo
        Dim i As Integer
        ReDim directories(0)
        directories(0) = "Default"
        Try
            If value = textureCategory Then
                DirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\" & textureCategory)
            Else
                DirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\" & textureCategory & "\" & value)
            End If

            For Each dir As IO.DirectoryInfo In DirInfo.GetDirectories

                ' A folder named Default is skipped here because that name is already first in the
                ' result.
                If dir.Name.Trim <> "Default" Then
                    i += 1
                    ReDim Preserve directories(i)
                    directories(i) = dir.Name.Trim
                End If
            Next
        Catch ex As Exception
            FSXE_Error_Logging.LogError(ex.Message, "Get Directory Names Error!")
        End Try
        Return directories
    End Function

    ''' <summary>
    ''' Returns the first file under &lt;tsPath&gt;&lt;variantName&gt;\screenshots\small whose last
    ''' three characters are jpg, or the bundled NoScreenSmall.jpg when none is found or the folder
    ''' cannot be read. tsPath is joined with no separator, so it must already end with one, as the
    ''' paths built by getProps do.
    ''' </summary>
    Public Shared Function getThumbImage(ByVal tsPath As String, ByVal variantName As String) As Image
        Dim thumbImage As Image = Nothing
        Dim tFolder As String = tsPath & variantName & "\screenshots\small"
        Dim sPathFile As String
        Try
            For Each sfile As String In IO.Directory.GetFiles(tFolder)
                If Right(sfile, 3) = "jpg" Then
                    thumbImage = Bitmap.FromFile(FSImaging.FilePath.Local(sfile))
                    Exit For
                End If
            Next
        Catch ex As Exception
            FSXE_Error_Logging.LogError(ex.Message, "Get Thumbnail Image Error!")
        End Try
        If thumbImage Is Nothing Then
            sPathFile = FSXE_Data_Class.AppPath & "\Data\NoScreenSmall.jpg"
            thumbImage = Image.FromFile(FSImaging.FilePath.Local(sPathFile))
        End If
        Return thumbImage
    End Function

    ''' <summary>
    ''' Loads every file except .db names from screenshots\large into an array grown one slot at a
    ''' time; if an error stops the loop, the images loaded so far are returned. An empty or
    ''' unreadable folder yields a one-element array holding NoScreenLarge.jpg, so callers get at
    ''' least one image unless that file itself fails to load.
    ''' </summary>
    Public Shared Function GetTextureScreenShots(ByVal variantName As String, ByVal tsPath As String) As Image()
        Dim nShots As Integer
        Dim shots As Image() = Nothing
        Dim tTexture As String = tsPath & variantName & "\screenshots\large"
        Try
            For Each sfile As String In IO.Directory.GetFiles(tTexture)
                If Right(sfile, 3) <> ".db" Then
                    ReDim Preserve shots(nShots)
                    shots(nShots) = Bitmap.FromFile(FSImaging.FilePath.Local(sfile))
                    nShots += 1
                End If
            Next
        Catch ex As Exception
            FSXE_Error_Logging.LogError(ex.Message, "Get Texture Screenshots Error!")
        End Try
        If shots Is Nothing Then
            ReDim shots(0)
            shots(0) = Image.FromFile(FSImaging.FilePath.Local(FSXE_Data_Class.AppPath & "\Data\NoScreenLarge.jpg"))
        End If
        Return shots
    End Function
    ''' <summary>
    ''' Returns a one-element array holding the path
    ''' &lt;tsPath&gt;&lt;variantName&gt;\preview\preview.wav; whether that file exists is not
    ''' checked.
    ''' </summary>
    Public Shared Function GetSoundFileNames(ByVal variantName As String, ByVal tsPath As String) As String()
        Dim nVariants As String() = Nothing
        Dim nVariantPath As String
        nVariantPath = tsPath & variantName
        ReDim nVariants(0)
        nVariants(0) = nVariantPath & "\preview\preview.wav"

        If nVariants Is Nothing Then
            ReDim nVariants(0)
            nVariants(0) = "No Preview Available"

        End If
        Return nVariants
    End Function
    ''' <summary>
    ''' Loads data.xml of the set named by FSXE_Data_Class.CurrSelName and passes each category
    ''' element under Texture_Set to GetFileDetails when bInstallSet is True, and to getProps
    ''' otherwise. Any failure, including a missing file, is logged and ends the walk, leaving the
    ''' earlier categories already processed.
    ''' </summary>
    Public Shared Sub PopCurrSetDetails()
        Dim xDoc As New XmlDocument
        Dim xNode As XmlNode
        Dim fileName As String = FSXE_Data_Class.FSXEAppData & "\sets\" & FSXE_Data_Class.CurrSelName
        Try

            ' With no resolver set, Load does not fetch external DTDs or entities referenced by
            ' the file.
            xDoc.XmlResolver = Nothing
            xDoc.Load(fileName & "\data.xml")

            ' ChildNodes(2) assumes the order CreateNewSetXml writes: the XML declaration, then
            ' the comment, then the Texture_Set element. A file whose top level differs, for
            ' example one without the comment, points this at the wrong node.
            Dim secondLayer As XmlNode = xDoc.ChildNodes(2)
            Dim total As Integer = secondLayer.ChildNodes.Count
            For loopcount As Integer = 0 To total - 1
                xNode = secondLayer.ChildNodes(loopcount)
                If bInstallSet = True Then
                    GetFileDetails(xNode, xNode.LocalName)
                Else
                    getProps(xNode, xNode.LocalName)
                End If
            Next
        Catch ex As Exception
            FSXE_Error_Logging.LogError(ex.Message, "Pop Current Set Details Error!")
        End Try
    End Sub
    ''' <summary>
    ''' Reads each Folder record of one category into FSXE_Texture_Set_Props through the matching
    ''' pop routine. The stored path is AppPath\Data\&lt;directory&gt;\, plus &lt;sub_directory&gt;\
    ''' when that is non-empty, with a trailing backslash and no variant. The install code appends
    ''' the variant itself, as in mCirrusPath &amp; mCirrus &amp; "\cirrus_few.bmp". Category names
    ''' without a case are skipped.
    ''' </summary>
    Private Shared Sub getProps(ByVal catNode As XmlNode, ByVal catName As String)
        Dim xNode As XmlNode
        Dim tLocation As String
        Dim tName As String
        Dim tVariant As String
        Dim kl As Integer = catNode.ChildNodes.Count
        For i = 0 To kl - 1
            xNode = catNode.ChildNodes(i)
            tName = xNode("Name").InnerText
            tLocation = FSXE_Data_Class.AppPath & "\Data\" & xNode("directory").InnerText & "\"
            If xNode("sub_directory").InnerText.Length > 0 Then
                tLocation += xNode("sub_directory").InnerText & "\"
            End If
            tVariant = xNode("variant").InnerText
            Select Case catName
                Case "Airports"
                    popAirportProperties(tName, tLocation, tVariant)
                Case "Lights"
                    popLightsProperties(tName, tLocation, tVariant)
                Case "Sounds"
                    popSoundsProperties(tName, tLocation, tVariant)
                Case "Cirrus_Clouds"
                    popCirrusProperties(tName, tLocation, tVariant)
                Case "Solid_Clouds"
                    popSolidProperties(tName, tLocation, tVariant)
                Case "Roads_And_Rail"
                    popRoadsAndRailProperties(tName, tLocation, tVariant)
                Case "Sun_And_Moon"
                    popSunAndMoonProperties(tName, tLocation, tVariant)
                Case "Lightning_And_Flare"
                    popLightningAndFlareProperties(tName, tLocation, tVariant)
                Case "Sky"
                    popSkyProperties(tName, tLocation, tVariant)
                Case "Water"
                    popWaterProperties(tName, tLocation, tVariant)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Stores the variant and folder for one airport record; names not listed are ignored. runway11
    ''' and runway12 set the concrete and asphalt runway properties, while rwyConcreteFeatures and
    ''' rwyAsphaltFeatures set the feature properties read by CreateRwyFeatures, and the _hw names
    ''' feed CreateWinterRunways.
    ''' </summary>
    Private Shared Sub popAirportProperties(ByVal propName As String, ByVal location As String, ByVal variants As String)
        Select Case propName
            Case "parking"
                FSXE_Texture_Set_Props.mParking = variants
                FSXE_Texture_Set_Props.mParkingPath = location
            Case "aptsign"
                FSXE_Texture_Set_Props.mAptsign = variants
                FSXE_Texture_Set_Props.mAptsignPath = location
            Case "rwyConcreteFeatures"
                FSXE_Texture_Set_Props.mRwyConcreteFeatures = variants
                FSXE_Texture_Set_Props.mRwyConcreteFeaturesPath = location
            Case "rwyAsphaltFeatures"
                FSXE_Texture_Set_Props.mRwyAsphaltFeatures = variants
                FSXE_Texture_Set_Props.mRwyAsphaltFeaturesPath = location
            Case "runway12"
                FSXE_Texture_Set_Props.mRwyAsphalt = variants
                FSXE_Texture_Set_Props.mRwyAsphaltPath = location
            Case "runway12_hw"
                FSXE_Texture_Set_Props.mRwyAsphaltHw = variants
                FSXE_Texture_Set_Props.mRwyAsphaltHwPath = location
            Case "runway_bump"
                FSXE_Texture_Set_Props.mRwyBump = variants
                FSXE_Texture_Set_Props.mRwyBumpPath = location
            Case "runway11"
                FSXE_Texture_Set_Props.mRwyConcrete = variants
                FSXE_Texture_Set_Props.mRwyConcretePath = location
            Case "runway11_hw"
                FSXE_Texture_Set_Props.mRwyConcreteHw = variants
                FSXE_Texture_Set_Props.mRwyConcreteHwPath = location
            Case "runway_marks"
                FSXE_Texture_Set_Props.mRwyMarks = variants
                FSXE_Texture_Set_Props.mRwyMarksPath = location
            Case "taxi_asphalt"
                FSXE_Texture_Set_Props.mTwyAsphalt = variants
                FSXE_Texture_Set_Props.mTwyAsphaltPath = location
            Case "taxi_concrete"
                FSXE_Texture_Set_Props.mTwyConcrete = variants
                FSXE_Texture_Set_Props.mTwyConcretePath = location
            Case "taxiway_marks"
                FSXE_Texture_Set_Props.mTwyMarks = variants
                FSXE_Texture_Set_Props.mTwyMarksPath = location
        End Select
    End Sub

    ''' <summary>
    ''' Maps fx_2 to the strobe properties and spotlight to the spot properties; any other name is
    ''' ignored.
    ''' </summary>
    Private Shared Sub popLightsProperties(ByVal propName As String, ByVal location As String, ByVal variants As String)
        Select Case propName
            Case "halo"
                FSXE_Texture_Set_Props.mHalo = variants
                FSXE_Texture_Set_Props.mHaloPath = location
            Case "fx_2"
                FSXE_Texture_Set_Props.mStrobe = variants
                FSXE_Texture_Set_Props.mStrobePath = location
            Case "spotlight"
                FSXE_Texture_Set_Props.mSpot = variants
                FSXE_Texture_Set_Props.mSpotPath = location
        End Select
    End Sub
    ''' <summary>
    ''' Each sound record keeps the variant and folder for one sound group; any other name is
    ''' ignored.
    ''' </summary>
    Private Shared Sub popSoundsProperties(ByVal propName As String, ByVal location As String, ByVal variants As String)
        Select Case propName
            Case "precip_cockpit"
                FSXE_Texture_Set_Props.mCockpitPrecip = variants
                FSXE_Texture_Set_Props.mCockpitPrecipPath = location
            Case "precip_external"
                FSXE_Texture_Set_Props.mExternalPrecip = variants
                FSXE_Texture_Set_Props.mExternalPrecipPath = location
            Case "thunderstorm"
                FSXE_Texture_Set_Props.mThunderstorm = variants
                FSXE_Texture_Set_Props.mThunderstormPath = location
        End Select
    End Sub
    ''' <summary>
    ''' Only the cirrus record is recognised; its folder and variant feed CreateCirrusFrom32ARGB and
    ''' the cirrus preview.
    ''' </summary>
    Private Shared Sub popCirrusProperties(ByVal propName As String, ByVal location As String, ByVal variants As String)
        Select Case propName
            Case "cirrus"
                FSXE_Texture_Set_Props.mCirrus = variants
                FSXE_Texture_Set_Props.mCirrusPath = location
        End Select
    End Sub
    ''' <summary>
    ''' The three solid cloud folders feed CreateCumulus_01_From_Tiles, which reads tiles from each
    ''' of them, and mCumulus also feeds the cumulus preview.
    ''' </summary>
    Private Shared Sub popSolidProperties(ByVal propName As String, ByVal location As String, ByVal variants As String)
        Select Case propName
            Case "stratus"
                FSXE_Texture_Set_Props.mStratus = variants
                FSXE_Texture_Set_Props.mStratusPath = location
            Case "wispy"
                FSXE_Texture_Set_Props.mWispy = variants
                FSXE_Texture_Set_Props.mWispyPath = location
            Case "cumulus"
                FSXE_Texture_Set_Props.mCumulus = variants
                FSXE_Texture_Set_Props.mCumulusPath = location
        End Select
    End Sub
    ''' <summary>
    ''' Stores the road, winter road and railroad variants and folders; any other name is ignored.
    ''' </summary>
    Private Shared Sub popRoadsAndRailProperties(ByVal propName As String, ByVal location As String, ByVal variants As String)
        Select Case propName
            Case "Road"
                FSXE_Texture_Set_Props.mRoads = variants
                FSXE_Texture_Set_Props.mRoadsPath = location
            Case "Road_Hw"
                FSXE_Texture_Set_Props.mRoadsHw = variants
                FSXE_Texture_Set_Props.mRoadsHwPath = location
            Case "Railroad"
                FSXE_Texture_Set_Props.mRail = variants
                FSXE_Texture_Set_Props.mRailPath = location
        End Select
    End Sub
    ''' <summary>
    ''' mSun also supplies the preview shown at the 20th milestone in ShowShotDuringInstall.
    ''' </summary>
    Private Shared Sub popSunAndMoonProperties(ByVal propName As String, ByVal location As String, ByVal variants As String)
        Select Case propName
            Case "Sun"
                FSXE_Texture_Set_Props.mSun = variants
                FSXE_Texture_Set_Props.mSunPath = location
            Case "Moon"
                FSXE_Texture_Set_Props.mMoon = variants
                FSXE_Texture_Set_Props.mMoonPath = location
        End Select
    End Sub
    ''' <summary>
    ''' The Lightning record appears twice in data.xml, once per destination, so this case runs
    ''' twice with the same values.
    ''' </summary>
    Private Shared Sub popLightningAndFlareProperties(ByVal propName As String, ByVal location As String, ByVal variants As String)
        Select Case propName
            Case "Lightning"
                FSXE_Texture_Set_Props.mLightning = variants
                FSXE_Texture_Set_Props.mLightningPath = location
            Case "Flare"
                FSXE_Texture_Set_Props.mFlare = variants
                FSXE_Texture_Set_Props.mFlarePath = location
        End Select
    End Sub
    ''' <summary>
    ''' mSkyDay is read by SaveSkyTetxures, and mSkyDusk supplies the preview at the 150th
    ''' milestone.
    ''' </summary>
    Private Shared Sub popSkyProperties(ByVal propName As String, ByVal location As String, ByVal variants As String)
        Select Case propName
            Case "sky_Dawn"
                FSXE_Texture_Set_Props.mSkyDawn = variants
                FSXE_Texture_Set_Props.mSkyDawnPath = location
            Case "sky_Day"
                FSXE_Texture_Set_Props.mSkyDay = variants
                FSXE_Texture_Set_Props.mSkyDayPath = location
            Case "sky_Dusk"
                FSXE_Texture_Set_Props.mSkyDusk = variants
                FSXE_Texture_Set_Props.mSkyDuskPath = location
            Case "sky_Night"
                FSXE_Texture_Set_Props.mSkyNight = variants
                FSXE_Texture_Set_Props.mSkyNightPath = location
        End Select
    End Sub
    ''' <summary>
    ''' The wave and four colour properties are read by the wave and water colour build steps and by
    ''' their previews.
    ''' </summary>
    Private Shared Sub popWaterProperties(ByVal propName As String, ByVal location As String, ByVal variants As String)
        Select Case propName
            Case "wave"
                FSXE_Texture_Set_Props.mWaterWave = variants
                FSXE_Texture_Set_Props.mWaterWavePath = location
            Case "colorInlandBlue"
                FSXE_Texture_Set_Props.mWaterColorInlandBlue = variants
                FSXE_Texture_Set_Props.mWaterColorInlandBluePath = location
            Case "colorInlandBrown"
                FSXE_Texture_Set_Props.mWaterColorInlandBrown = variants
                FSXE_Texture_Set_Props.mWaterColorInlandBrownPath = location
            Case "colorOcean"
                FSXE_Texture_Set_Props.mWaterColorOcean = variants
                FSXE_Texture_Set_Props.mWaterColorOceanPath = location
            Case "colorTropical"
                FSXE_Texture_Set_Props.mWaterColorTropical = variants
                FSXE_Texture_Set_Props.mWaterColorTropicalPath = location
        End Select
    End Sub

    ''' <summary>
    ''' Writes data.xml for tsName from the current FSXE_Texture_Set_Props values: a comment, then
    ''' Texture_Set holding the ten category elements in the order that PopCurrSetDetails and
    ''' GetFileDetails rely on. The set folder must exist, or the writer's constructor throws and
    ''' the error is logged. An existing file is overwritten. Passing Nothing as the encoding writes
    ''' UTF-8 and leaves the encoding attribute out of the declaration.
    ''' </summary>
    Public Shared Sub CreateNewSetXml(ByVal tsName As String)
        Dim writer As XmlTextWriter = Nothing
        Try
            writer = New XmlTextWriter(FSXE_Data_Class.FSXEAppData & "\sets\" & tsName & "\data.xml", Nothing)
            With writer
                .Indentation = 4
                .IndentChar = " "c
                .Formatting = Formatting.Indented

                .WriteStartDocument()
                .WriteComment("This Is The " & tsName & " Tetxure Set Data")
                .WriteStartElement("Texture_Set")

                .WriteStartElement("Airports")
                WriteAirports(writer)
                .WriteEndElement()

                .WriteStartElement("Lights")
                WriteLights(writer)
                .WriteEndElement()

                .WriteStartElement("Sounds")
                WriteSounds(writer)
                .WriteEndElement()

                .WriteStartElement("Cirrus_Clouds")
                WriteCirrus(writer)
                .WriteEndElement()

                .WriteStartElement("Solid_Clouds")
                WriteSolid(writer)
                .WriteEndElement()

                .WriteStartElement("Roads_And_Rail")
                WriteRoadsAndRail(writer)
                .WriteEndElement()

                .WriteStartElement("Sun_And_Moon")
                WriteSunAndMoon(writer)
                .WriteEndElement()

                .WriteStartElement("Lightning_And_Flare")
                WriteLightningAndFlare(writer)
                .WriteEndElement()

                .WriteStartElement("Sky")
                WriteSky(writer)
                .WriteEndElement()

                .WriteStartElement("Water")
                WriteWater(writer)
                .WriteEndElement()

                .WriteEndElement()
                .WriteEndDocument()
            End With
            writer.Flush()
        Catch ex As Exception
            FSXE_Error_Logging.LogError(ex.Message, "Create New Set Xml Error!")
        Finally
            ' Finally closes the file even when a write throws, so it is not left open, though the
            ' file may then be incomplete.
            If writer IsNot Nothing Then writer.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one Folder per airport texture group, each with the six children Name, directory,
    ''' sub_directory, variant, destination and Files in that order, which GetFileDetails depends
    ''' on. Name must match the cases in InstallFile and popAirportProperties, and destination must
    ''' match a CopyFile keyword.
    ''' </summary>
    Private Shared Sub WriteAirports(ByVal mywriter As XmlTextWriter)
        With mywriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "parking")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "airport_parking_space")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mParking)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "AirportParkingSpace.dds")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "aptsign")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "aptsign")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mAptsign)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "aptsign.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "rwyConcreteFeatures")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "runway11")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mRwyConcreteFeatures)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "runway11.dds")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "runway11")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "runway_detail")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mRwyConcrete)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "runway_detail.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "runway12")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "runway_detail02")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mRwyAsphalt)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "runway_detail02.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "rwyAsphaltFeatures")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "runway12")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mRwyAsphaltFeatures)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "runway12.dds")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "runway11_hw")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "runway11_hw")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mRwyConcreteHw)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "runway11_hw.dds")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "runway12_hw")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "runway12_hw")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mRwyAsphaltHw)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "runway12_hw.dds")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "runway_bump")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "runway_bump")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mRwyBump)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "runway_bump.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "runway_marks")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "runway_marks")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mRwyMarks)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "runway_marks.dds")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "taxi_asphalt")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "taxi_asphalt")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mTwyAsphalt)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            ' Taxiway folders list two files, so GetFileDetails takes its multi-file path for
            ' them.
            .WriteElementString("Name", "taxi_asphalt.dds")
            .WriteElementString("Name", "taxiway_detail02.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "taxi_concrete")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "taxi_concrete")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mTwyConcrete)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "taxi_concrete.dds")
            .WriteElementString("Name", "taxiway_detail.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "taxiway_marks")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "taxiway_marks")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mTwyMarks)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "taxiway_marks.dds")
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub
    ''' <summary>
    ''' The strobe record uses the effects_texture keyword, which sends fx_2.bmp to Effects\texture;
    ''' the other two go to Texture.
    ''' </summary>
    Private Shared Sub WriteLights(ByVal mywriter As XmlTextWriter)
        With mywriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "halo")
            .WriteElementString("directory", "Lights")
            .WriteElementString("sub_directory", "halo")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mHalo)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "halo.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "fx_2")
            .WriteElementString("directory", "Lights")
            .WriteElementString("sub_directory", "strobe")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mStrobe)
            .WriteElementString("destination", "effects_texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "fx_2.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "spotlight")
            .WriteElementString("directory", "Lights")
            .WriteElementString("sub_directory", "spot")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mSpot)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "spotlight.bmp")
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub
    ''' <summary>
    ''' Sound records use the sound_precip and sound_thunder keywords, which CopyFile maps to
    ''' Sound\precip and Sound\thunder. The thunderstorm list holds 45 names: three prefixes, each
    ''' with five numbers times a, b and c.
    ''' </summary>
    Private Shared Sub WriteSounds(ByVal mywriter As XmlTextWriter)
        With mywriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "precip_cockpit")
            .WriteElementString("directory", "Sounds")
            .WriteElementString("sub_directory", "precip_cockpit")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mCockpitPrecip)
            .WriteElementString("destination", "sound_precip")
            .WriteStartElement("Files")
            .WriteElementString("Name", "c1prec1.wav")
            .WriteElementString("Name", "c1prec2.wav")
            .WriteElementString("Name", "c1prec3.wav")
            .WriteElementString("Name", "c1prec4.wav")
            .WriteElementString("Name", "c2prec1.wav")
            .WriteElementString("Name", "c2prec2.wav")
            .WriteElementString("Name", "c2prec3.wav")
            .WriteElementString("Name", "c2prec4.wav")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "precip_external")
            .WriteElementString("directory", "Sounds")
            .WriteElementString("sub_directory", "precip_external")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mExternalPrecip)
            .WriteElementString("destination", "sound_precip")
            .WriteStartElement("Files")
            .WriteElementString("Name", "xpreca1.wav")
            .WriteElementString("Name", "xpreca2.wav")
            .WriteElementString("Name", "xpreca3.wav")
            .WriteElementString("Name", "xpreca4.wav")
            .WriteElementString("Name", "xprecg1.wav")
            .WriteElementString("Name", "xprecg2.wav")
            .WriteElementString("Name", "xprecg3.wav")
            .WriteElementString("Name", "xprecg4.wav")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "thunderstorm")
            .WriteElementString("directory", "Sounds")
            .WriteElementString("sub_directory", "thunderstorm")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mThunderstorm)
            .WriteElementString("destination", "sound_thunder")
            .WriteStartElement("Files")
            .WriteElementString("Name", "c1thun1a.wav")
            .WriteElementString("Name", "c1thun1b.wav")
            .WriteElementString("Name", "c1thun1c.wav")
            .WriteElementString("Name", "c1thun2a.wav")
            .WriteElementString("Name", "c1thun2b.wav")
            .WriteElementString("Name", "c1thun2c.wav")
            .WriteElementString("Name", "c1thun3a.wav")
            .WriteElementString("Name", "c1thun3b.wav")
            .WriteElementString("Name", "c1thun3c.wav")
            .WriteElementString("Name", "c1thun4a.wav")
            .WriteElementString("Name", "c1thun4b.wav")
            .WriteElementString("Name", "c1thun4c.wav")
            .WriteElementString("Name", "c1thun5a.wav")
            .WriteElementString("Name", "c1thun5b.wav")
            .WriteElementString("Name", "c1thun5c.wav")
            .WriteElementString("Name", "c2thun1a.wav")
            .WriteElementString("Name", "c2thun1b.wav")
            .WriteElementString("Name", "c2thun1c.wav")
            .WriteElementString("Name", "c2thun2a.wav")
            .WriteElementString("Name", "c2thun2b.wav")
            .WriteElementString("Name", "c2thun2c.wav")
            .WriteElementString("Name", "c2thun3a.wav")
            .WriteElementString("Name", "c2thun3b.wav")
            .WriteElementString("Name", "c2thun3c.wav")
            .WriteElementString("Name", "c2thun4a.wav")
            .WriteElementString("Name", "c2thun4b.wav")
            .WriteElementString("Name", "c2thun4c.wav")
            .WriteElementString("Name", "c2thun5a.wav")
            .WriteElementString("Name", "c2thun5b.wav")
            .WriteElementString("Name", "c2thun5c.wav")
            .WriteElementString("Name", "xthun1a.wav")
            .WriteElementString("Name", "xthun1b.wav")
            .WriteElementString("Name", "xthun1c.wav")
            .WriteElementString("Name", "xthun2a.wav")
            .WriteElementString("Name", "xthun2b.wav")
            .WriteElementString("Name", "xthun2c.wav")
            .WriteElementString("Name", "xthun3a.wav")
            .WriteElementString("Name", "xthun3b.wav")
            .WriteElementString("Name", "xthun3c.wav")
            .WriteElementString("Name", "xthun4a.wav")
            .WriteElementString("Name", "xthun4b.wav")
            .WriteElementString("Name", "xthun4c.wav")
            .WriteElementString("Name", "xthun5a.wav")
            .WriteElementString("Name", "xthun5b.wav")
            .WriteElementString("Name", "xthun5c.wav")
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub
    ''' <summary>
    ''' Lists 16 cirrus files, but CopyFile skips everything from the cirrus folder; the install
    ''' builds 15 of them and copies cirrus_overcast03.bmp from AppPath\Images.
    ''' </summary>
    Private Shared Sub WriteCirrus(ByVal myWriter As XmlTextWriter)
        With myWriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "cirrus")
            .WriteElementString("directory", "Clouds")
            .WriteElementString("sub_directory", "cirrus")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mCirrus)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "cirrus_few.bmp")
            .WriteElementString("Name", "cirrus_few01.bmp")
            .WriteElementString("Name", "cirrus_few02.bmp")
            .WriteElementString("Name", "cirrus_few03.bmp")
            .WriteElementString("Name", "cirrus_scattered.bmp")
            .WriteElementString("Name", "cirrus_scattered01.bmp")
            .WriteElementString("Name", "cirrus_scattered02.bmp")
            .WriteElementString("Name", "cirrus_scattered03.bmp")
            .WriteElementString("Name", "cirrus_broken.bmp")
            .WriteElementString("Name", "cirrus_broken01.bmp")
            .WriteElementString("Name", "cirrus_broken02.bmp")
            .WriteElementString("Name", "cirrus_broken03.bmp")
            .WriteElementString("Name", "cirrus_overcast.bmp")
            .WriteElementString("Name", "cirrus_overcast01.bmp")
            .WriteElementString("Name", "cirrus_overcast02.bmp")
            .WriteElementString("Name", "cirrus_overcast03.bmp")
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub
    ''' <summary>
    ''' All three records list texture.bmp and texture_alpha.bmp, which CopyFile skips by name, and
    ''' their Names have no case in InstallFile.
    ''' </summary>
    Private Shared Sub WriteSolid(ByVal myWriter As XmlTextWriter)
        With myWriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "stratus")
            .WriteElementString("directory", "Clouds")
            .WriteElementString("sub_directory", "stratus")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mStratus)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "texture.bmp")
            .WriteElementString("Name", "texture_alpha.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "wispy")
            .WriteElementString("directory", "Clouds")
            .WriteElementString("sub_directory", "wispy")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mWispy)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "texture.bmp")
            .WriteElementString("Name", "texture_alpha.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "cumulus")
            .WriteElementString("directory", "Clouds")
            .WriteElementString("sub_directory", "cumulus")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mCumulus)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "texture.bmp")
            .WriteElementString("Name", "texture_alpha.bmp")
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub
    ''' <summary>
    ''' These records go to Scenery\World\Texture through the scenery_world_texture keyword.
    ''' </summary>
    Private Shared Sub WriteRoadsAndRail(ByVal mywriter As XmlTextWriter)
        With mywriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "Road")
            .WriteElementString("directory", "Road_And_Rail")
            .WriteElementString("sub_directory", "Road")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mRoads)
            .WriteElementString("destination", "scenery_world_texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "hiway_1_lane_asphalt_su.bmp")
            .WriteElementString("Name", "hiway_1_lane_su.bmp")
            .WriteElementString("Name", "hiway_2_lane_asphalt_su.bmp")
            .WriteElementString("Name", "hiway_2_lane_su.bmp")
            .WriteElementString("Name", "hiway_4_lane_su.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "Road_Hw")
            .WriteElementString("directory", "Road_And_Rail")
            .WriteElementString("sub_directory", "Road_Hw")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mRoadsHw)
            .WriteElementString("destination", "scenery_world_texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "hiway_1_lane_hw.bmp")
            .WriteElementString("Name", "hiway_2_lane_asphalt_hw.bmp")
            .WriteElementString("Name", "hiway_2_lane_hw.bmp")
            .WriteElementString("Name", "hiway_4_lane_hw.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "Railroad")
            .WriteElementString("directory", "Road_And_Rail")
            .WriteElementString("sub_directory", "Railroad")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mRail)
            .WriteElementString("destination", "scenery_world_texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "railroadsu.bmp")
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub
    ''' <summary>
    ''' The moon record lists moon1 to moon15 plus three glow images, 18 files in all.
    ''' </summary>
    Private Shared Sub WriteSunAndMoon(ByVal mywriter As XmlTextWriter)
        With mywriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "Sun")
            .WriteElementString("directory", "Sun_And_Moon")
            .WriteElementString("sub_directory", "Sun")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mSun)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "sunglow.bmp")
            .WriteElementString("Name", "corona1.bmp")
            .WriteElementString("Name", "sun.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "Moon")
            .WriteElementString("directory", "Sun_And_Moon")
            .WriteElementString("sub_directory", "Moon")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mMoon)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "moon1.bmp")
            .WriteElementString("Name", "moon2.bmp")
            .WriteElementString("Name", "moon3.bmp")
            .WriteElementString("Name", "moon4.bmp")
            .WriteElementString("Name", "moon5.bmp")
            .WriteElementString("Name", "moon6.bmp")
            .WriteElementString("Name", "moon7.bmp")
            .WriteElementString("Name", "moon8.bmp")
            .WriteElementString("Name", "moon9.bmp")
            .WriteElementString("Name", "moon10.bmp")
            .WriteElementString("Name", "moon11.bmp")
            .WriteElementString("Name", "moon12.bmp")
            .WriteElementString("Name", "moon13.bmp")
            .WriteElementString("Name", "moon14.bmp")
            .WriteElementString("Name", "moon15.bmp")
            .WriteElementString("Name", "moonglow.bmp")
            .WriteElementString("Name", "moonglow_left.bmp")
            .WriteElementString("Name", "moonglow_right.bmp")
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub
    ''' <summary>
    ''' Two Folder records share the Name Lightning and differ only in destination: the .fx files go
    ''' to Effects and the bitmaps go to Effects\texture.
    ''' </summary>
    Private Shared Sub WriteLightningAndFlare(ByVal mywriter As XmlTextWriter)
        With mywriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "Lightning")
            .WriteElementString("directory", "Lightning_And_Flare")
            .WriteElementString("sub_directory", "Lightning")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mLightning)
            .WriteElementString("destination", "effects")
            .WriteStartElement("Files")
            For i As Integer = 1 To 10
                ' Numbers 1 to 9 get a leading zero, giving fx_cloudlightning01.fx to
                ' fx_cloudlightning09.fx and then fx_cloudlightning10.fx.
                If i < 10 Then
                    .WriteElementString("Name", "fx_cloudlightning0" & i & ".fx")
                Else
                    .WriteElementString("Name", "fx_cloudlightning" & i & ".fx")
                End If
            Next
            For i As Integer = 1 To 6
                .WriteElementString("Name", "fx_lightning0" & i & ".fx")
            Next
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "Lightning")
            .WriteElementString("directory", "Lightning_And_Flare")
            .WriteElementString("sub_directory", "Lightning")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mLightning)
            .WriteElementString("destination", "effects_texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "fx_flash.bmp")
            .WriteElementString("Name", "fx_lightning1.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "Flare")
            .WriteElementString("directory", "Lightning_And_Flare")
            .WriteElementString("sub_directory", "Flare")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mFlare)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "flare1.bmp")
            .WriteElementString("Name", "flare2.bmp")
            .WriteElementString("Name", "flare3.bmp")
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub
    ''' <summary>
    ''' Each sky record lists three ten-frame groups, numbered _0 to _9, for its part of the day.
    ''' </summary>
    Private Shared Sub WriteSky(ByVal myWriter As XmlTextWriter)
        With myWriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "sky_Dawn")
            .WriteElementString("directory", "Sky")
            .WriteElementString("sub_directory", "Dawn")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mSkyDawn)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "sky_dawn_0.bmp")
            .WriteElementString("Name", "sky_dawn_1.bmp")
            .WriteElementString("Name", "sky_dawn_2.bmp")
            .WriteElementString("Name", "sky_dawn_3.bmp")
            .WriteElementString("Name", "sky_dawn_4.bmp")
            .WriteElementString("Name", "sky_dawn_5.bmp")
            .WriteElementString("Name", "sky_dawn_6.bmp")
            .WriteElementString("Name", "sky_dawn_7.bmp")
            .WriteElementString("Name", "sky_dawn_8.bmp")
            .WriteElementString("Name", "sky_dawn_9.bmp")

            .WriteElementString("Name", "sky_postdawn1_0.bmp")
            .WriteElementString("Name", "sky_postdawn1_1.bmp")
            .WriteElementString("Name", "sky_postdawn1_2.bmp")
            .WriteElementString("Name", "sky_postdawn1_3.bmp")
            .WriteElementString("Name", "sky_postdawn1_4.bmp")
            .WriteElementString("Name", "sky_postdawn1_5.bmp")
            .WriteElementString("Name", "sky_postdawn1_6.bmp")
            .WriteElementString("Name", "sky_postdawn1_7.bmp")
            .WriteElementString("Name", "sky_postdawn1_8.bmp")
            .WriteElementString("Name", "sky_postdawn1_9.bmp")

            .WriteElementString("Name", "sky_predawn2_0.bmp")
            .WriteElementString("Name", "sky_predawn2_1.bmp")
            .WriteElementString("Name", "sky_predawn2_2.bmp")
            .WriteElementString("Name", "sky_predawn2_3.bmp")
            .WriteElementString("Name", "sky_predawn2_4.bmp")
            .WriteElementString("Name", "sky_predawn2_5.bmp")
            .WriteElementString("Name", "sky_predawn2_6.bmp")
            .WriteElementString("Name", "sky_predawn2_7.bmp")
            .WriteElementString("Name", "sky_predawn2_8.bmp")
            .WriteElementString("Name", "sky_predawn2_9.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "sky_Day")
            .WriteElementString("directory", "Sky")
            .WriteElementString("sub_directory", "Day")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mSkyDay)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "sky_afternoon_0.bmp")
            .WriteElementString("Name", "sky_afternoon_1.bmp")
            .WriteElementString("Name", "sky_afternoon_2.bmp")
            .WriteElementString("Name", "sky_afternoon_3.bmp")
            .WriteElementString("Name", "sky_afternoon_4.bmp")
            .WriteElementString("Name", "sky_afternoon_5.bmp")
            .WriteElementString("Name", "sky_afternoon_6.bmp")
            .WriteElementString("Name", "sky_afternoon_7.bmp")
            .WriteElementString("Name", "sky_afternoon_8.bmp")
            .WriteElementString("Name", "sky_afternoon_9.bmp")

            .WriteElementString("Name", "sky_morning_0.bmp")
            .WriteElementString("Name", "sky_morning_1.bmp")
            .WriteElementString("Name", "sky_morning_2.bmp")
            .WriteElementString("Name", "sky_morning_3.bmp")
            .WriteElementString("Name", "sky_morning_4.bmp")
            .WriteElementString("Name", "sky_morning_5.bmp")
            .WriteElementString("Name", "sky_morning_6.bmp")
            .WriteElementString("Name", "sky_morning_7.bmp")
            .WriteElementString("Name", "sky_morning_8.bmp")
            .WriteElementString("Name", "sky_morning_9.bmp")

            .WriteElementString("Name", "sky_noon_0.bmp")
            .WriteElementString("Name", "sky_noon_1.bmp")
            .WriteElementString("Name", "sky_noon_2.bmp")
            .WriteElementString("Name", "sky_noon_3.bmp")
            .WriteElementString("Name", "sky_noon_4.bmp")
            .WriteElementString("Name", "sky_noon_5.bmp")
            .WriteElementString("Name", "sky_noon_6.bmp")
            .WriteElementString("Name", "sky_noon_7.bmp")
            .WriteElementString("Name", "sky_noon_8.bmp")
            .WriteElementString("Name", "sky_noon_9.bmp")

            .WriteElementString("Name", "sky_presunset1_0.bmp")
            .WriteElementString("Name", "sky_presunset1_1.bmp")
            .WriteElementString("Name", "sky_presunset1_2.bmp")
            .WriteElementString("Name", "sky_presunset1_3.bmp")
            .WriteElementString("Name", "sky_presunset1_4.bmp")
            .WriteElementString("Name", "sky_presunset1_5.bmp")
            .WriteElementString("Name", "sky_presunset1_6.bmp")
            .WriteElementString("Name", "sky_presunset1_7.bmp")
            .WriteElementString("Name", "sky_presunset1_8.bmp")
            .WriteElementString("Name", "sky_presunset1_9.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "sky_Dusk")
            .WriteElementString("directory", "Sky")
            .WriteElementString("sub_directory", "Dusk")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mSkyDusk)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "sky_postsunset1_0.bmp")
            .WriteElementString("Name", "sky_postsunset1_1.bmp")
            .WriteElementString("Name", "sky_postsunset1_2.bmp")
            .WriteElementString("Name", "sky_postsunset1_3.bmp")
            .WriteElementString("Name", "sky_postsunset1_4.bmp")
            .WriteElementString("Name", "sky_postsunset1_5.bmp")
            .WriteElementString("Name", "sky_postsunset1_6.bmp")
            .WriteElementString("Name", "sky_postsunset1_7.bmp")
            .WriteElementString("Name", "sky_postsunset1_8.bmp")
            .WriteElementString("Name", "sky_postsunset1_9.bmp")

            .WriteElementString("Name", "sky_presunset2_0.bmp")
            .WriteElementString("Name", "sky_presunset2_1.bmp")
            .WriteElementString("Name", "sky_presunset2_2.bmp")
            .WriteElementString("Name", "sky_presunset2_3.bmp")
            .WriteElementString("Name", "sky_presunset2_4.bmp")
            .WriteElementString("Name", "sky_presunset2_5.bmp")
            .WriteElementString("Name", "sky_presunset2_6.bmp")
            .WriteElementString("Name", "sky_presunset2_7.bmp")
            .WriteElementString("Name", "sky_presunset2_8.bmp")
            .WriteElementString("Name", "sky_presunset2_9.bmp")

            .WriteElementString("Name", "sky_sunset_0.bmp")
            .WriteElementString("Name", "sky_sunset_1.bmp")
            .WriteElementString("Name", "sky_sunset_2.bmp")
            .WriteElementString("Name", "sky_sunset_3.bmp")
            .WriteElementString("Name", "sky_sunset_4.bmp")
            .WriteElementString("Name", "sky_sunset_5.bmp")
            .WriteElementString("Name", "sky_sunset_6.bmp")
            .WriteElementString("Name", "sky_sunset_7.bmp")
            .WriteElementString("Name", "sky_sunset_8.bmp")
            .WriteElementString("Name", "sky_sunset_9.bmp")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "sky_Night")
            .WriteElementString("directory", "Sky")
            .WriteElementString("sub_directory", "Night")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mSkyNight)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "sky_midnight_0.bmp")
            .WriteElementString("Name", "sky_midnight_1.bmp")
            .WriteElementString("Name", "sky_midnight_2.bmp")
            .WriteElementString("Name", "sky_midnight_3.bmp")
            .WriteElementString("Name", "sky_midnight_4.bmp")
            .WriteElementString("Name", "sky_midnight_5.bmp")
            .WriteElementString("Name", "sky_midnight_6.bmp")
            .WriteElementString("Name", "sky_midnight_7.bmp")
            .WriteElementString("Name", "sky_midnight_8.bmp")
            .WriteElementString("Name", "sky_midnight_9.bmp")

            .WriteElementString("Name", "sky_postsunset2_0.bmp")
            .WriteElementString("Name", "sky_postsunset2_1.bmp")
            .WriteElementString("Name", "sky_postsunset2_2.bmp")
            .WriteElementString("Name", "sky_postsunset2_3.bmp")
            .WriteElementString("Name", "sky_postsunset2_4.bmp")
            .WriteElementString("Name", "sky_postsunset2_5.bmp")
            .WriteElementString("Name", "sky_postsunset2_6.bmp")
            .WriteElementString("Name", "sky_postsunset2_7.bmp")
            .WriteElementString("Name", "sky_postsunset2_8.bmp")
            .WriteElementString("Name", "sky_postsunset2_9.bmp")

            .WriteElementString("Name", "sky_predawn1_0.bmp")
            .WriteElementString("Name", "sky_predawn1_1.bmp")
            .WriteElementString("Name", "sky_predawn1_2.bmp")
            .WriteElementString("Name", "sky_predawn1_3.bmp")
            .WriteElementString("Name", "sky_predawn1_4.bmp")
            .WriteElementString("Name", "sky_predawn1_5.bmp")
            .WriteElementString("Name", "sky_predawn1_6.bmp")
            .WriteElementString("Name", "sky_predawn1_7.bmp")
            .WriteElementString("Name", "sky_predawn1_8.bmp")
            .WriteElementString("Name", "sky_predawn1_9.bmp")
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub
    ''' <summary>
    ''' The four colour records list the same numbered tiles that CreateWaterColorFrom24RGB builds,
    ''' but CopyFile skips every file under Data\Water\color, so these lists describe the set
    ''' without driving the copy.
    ''' </summary>
    Private Shared Sub WriteWater(ByVal myWriter As XmlTextWriter)
        With myWriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "wave")
            .WriteElementString("directory", "Water")
            .WriteElementString("sub_directory", "wave")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mWaterWave)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            .WriteElementString("Name", "OceanHeight20FieldLayer.dds")
            .WriteElementString("Name", "OceanHeight20FieldLayer1.dds")
            .WriteElementString("Name", "OceanHeight20FieldLayer2.dds")
            .WriteElementString("Name", "OceanHeight20FieldLayer3.dds")
            .WriteElementString("Name", "OceanHeight20FieldLayer4.dds")
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "colorInlandBlue")
            .WriteElementString("directory", "Water")
            .WriteElementString("sub_directory", "colorInlandBlue")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mWaterColorInlandBlue)
            .WriteElementString("destination", "scenery_world_texture")
            .WriteStartElement("Files")
            For i As Integer = 1 To 6
                .WriteElementString("Name", "30" & i & "b2su1.bmp")
            Next
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "colorInlandBrown")
            .WriteElementString("directory", "Water")
            .WriteElementString("sub_directory", "colorInlandBrown")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mWaterColorInlandBrown)
            .WriteElementString("destination", "scenery_world_texture")
            .WriteStartElement("Files")
            ' Numbers 7 to 9 get "30" and 10 to 12 get "3", giving 307b2su1.bmp through
            ' 312b2su1.bmp.
            For i As Integer = 7 To 12
                If i < 10 Then
                    .WriteElementString("Name", "30" & i & "b2su1.bmp")
                Else
                    .WriteElementString("Name", "3" & i & "b2su1.bmp")
                End If
            Next
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "colorOcean")
            .WriteElementString("directory", "Water")
            .WriteElementString("sub_directory", "colorOcean")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mWaterColorOcean)
            .WriteElementString("destination", "scenery_world_texture")
            .WriteStartElement("Files")
            ' Ocean tiles are written in three runs, 331 to 336, 319 to 330 and 313 to 318, which
            ' cover 313 to 336 once each.
            For i As Integer = 31 To 36
                .WriteElementString("Name", "3" & i & "b2su1.bmp")
            Next
            For i As Integer = 19 To 30
                .WriteElementString("Name", "3" & i & "b2su1.bmp")
            Next
            For i As Integer = 13 To 18
                .WriteElementString("Name", "3" & i & "b2su1.bmp")
            Next
            .WriteEndElement()
            .WriteEndElement()

            .WriteStartElement("Folder")
            .WriteElementString("Name", "colorTropical")
            .WriteElementString("directory", "Water")
            .WriteElementString("sub_directory", "colorTropical")
            .WriteElementString("variant", FSXE_Texture_Set_Props.mWaterColorTropical)
            .WriteElementString("destination", "scenery_world_texture")
            .WriteStartElement("Files")
            ' In this run tile 360 gets one file and 355 to 359 get seven each, 36 names.
            For i As Integer = 55 To 60
                If i <> 60 Then
                    For j As Integer = 1 To 7
                        .WriteElementString("Name", "3" & i & "b2su" & j & ".bmp")
                    Next

                Else
                    .WriteElementString("Name", "3" & i & "b2su1.bmp")
                End If
            Next
            For i As Integer = 43 To 54
                ' In this run tiles 348 and 354 get a single su1 name and the other ten get seven
                ' names each, 72 names.
                If Not ((i = 42) Or (i = 48) Or (i = 54)) Then
                    For j As Integer = 1 To 7
                        .WriteElementString("Name", "3" & i & "b2su" & j & ".bmp")
                    Next
                Else
                    .WriteElementString("Name", "3" & i & "b2su1.bmp")
                End If
            Next
            For i As Integer = 37 To 42
                ' In this run only 342 is single, giving 36 names; the three runs together give
                ' 144, the same count the tropical install loop processes.
                If Not ((i = 42) Or (i = 48) Or (i = 54)) Then
                    For j As Integer = 1 To 7
                        .WriteElementString("Name", "3" & i & "b2su" & j & ".bmp")
                    Next
                Else
                    .WriteElementString("Name", "3" & i & "b2su1.bmp")
                End If
            Next
            .WriteEndElement()
            .WriteEndElement()

        End With
    End Sub

End Class

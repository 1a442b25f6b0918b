' Shows the simulator screenshot captures grouped by weather influence, previews them, and lets
' the user install, delete, regroup or re-shoot a capture. LoadGraphicsControl reads the installed
' capture from graphics.ini, rebuilds the tree through LoadTreeview, shows a preview and sets the
' button states. Selecting a capture node stores its name and directory in fields, and the button
' handlers then act on those fields. While code sets controls, noEvents is raised so the
' autoselect handler does not rewrite preview.ini. Handlers that regroup or delete a capture call
' LoadGraphicsControl and then SelectNodeByCaptureName to rebuild the tree and select a node
' again.
Imports System.IO
Imports System.Object
Imports System.Drawing

Public Class Graphics_Control
    Dim currentImage As Image
    ''' <summary>
    ''' Name of the capture being acted on. It is set from a tree node's text on selection, or
    ''' seeded from the installed capture when the control loads.
    ''' </summary>
    Dim selectedCapture As String = Nothing
    ''' <summary>
    ''' Full directory of the selected capture, taken from the node Tag. Only tv_capture_AfterSelect
    ''' sets it.
    ''' </summary>
    Dim selectedCaptureDir As String = Nothing
    ''' <summary>
    ''' While True, chk_autoselect_CheckedChanged returns at once, so checkbox changes made by code
    ''' write nothing to disk.
    ''' </summary>
    Dim noEvents As Boolean = False
    ''' <summary>
    ''' AutoSelect flag from the selected capture's preview.ini. Both the checkbox and the reassign
    ''' handler write it back.
    ''' </summary>
    Dim autoselectcapture As Boolean
    ''' <summary>
    ''' WeatherInfluence value read when a capture is selected. The checkbox handler writes it back
    ''' unchanged, so toggling AutoSelect keeps the group.
    ''' </summary>
    Dim sWeatherOveride As String
    ''' <summary>
    ''' Capture name read from graphics.ini. A capture with this name cannot be deleted.
    ''' </summary>
    Dim installedCapture As String
    Dim sApplicationForm As ExtendedIntegration

    ''''''''''''''''''''
    '   INITIALIZATION
    ''''''''''''''''''''
    Public Sub LoadGraphicsControl()
        Dim json As String = Nothing
        Dim installdir As String
        Dim captureImage As String = Nothing
        Dim sIniSection As String = Nothing

        'Suppress event hooks while you build the UI
        noEvents = True

        ' Despite its name, installdir holds the full path of graphics.ini in the app data folder.
        installdir = ASA_Data.ASAAppData & "\graphics.ini"
        Dim sIniKey As String = "Snapshot"
        ' The section follows the simulator version. For any other version sIniSection stays
        ' Nothing.
        Select Case ASA_Data.fsVersion
            Case fs2002
                sIniSection = "FS2002"
            Case fs2004
                sIniSection = "FS2004"
        End Select

        'Builds the graph of available captures from the Simulator
        LoadTreeview()

        'Initialize installed capture and set it in the UI
        'Re-seed the control with the current install value
        installedCapture = PeldaTo.HiFi_INIFile.ReadIni(installdir, sIniKey, sIniSection, False, Nothing, Nothing)
        ' If the key is missing, selectedCapture keeps whatever value it had before.
        If Not installedCapture Is Nothing Then
            ' For NONE, captureImage stays Nothing, so the preview path below is just
            ' "\preview.jpg" and LoadPreviewImage takes its fallback image unless that file
            ' exists.
            If Not installedCapture = NONE Then captureImage = ASA_Data.ASASnapshotPath & "\" & installedCapture
            'Store the current known capture 
            Me.selectedCapture = installedCapture
            'Set main form label for installed capture
            lbl_installed_capture.Text = installedCapture
        End If

        'Build preview of selected capture if possible
        LoadPreviewImage(captureImage & "\preview.jpg")

        SetDefaultDescription()

        ' A VB string compared with = Nothing is also true for "", so install and relink are enabled
        ' only when the selected capture is a non-empty name other than NONE. The selected capture
        ' here is the installed one, which cannot be deleted.
        If Not (Me.selectedCapture = NONE) And (Not Me.selectedCapture = Nothing) Then
            chk_autoselect.Visible = False
            btn_install_capture.Enabled = True
            btn_reassign_wxinf.Enabled = True
            btn_delete_capture.Enabled = False

        Else
            chk_autoselect.Visible = False
            btn_install_capture.Enabled = False
            btn_reassign_wxinf.Enabled = False
            btn_delete_capture.Enabled = False
        End If

        ' Screenshots are disabled whenever ASA_Data.bFSNonLocal is True.
        btn_screenshot.Enabled = Not (ASA_Data.bFSNonLocal)

        'Restore event hooks
        noEvents = False

    End Sub

    Private Sub SetDefaultDescription()
        Dim sBuffer As String
        sBuffer = "The ASA includes a set of simulator Screenshots for you to select from." & vbNewLine
        sBuffer = sBuffer + "These allow you to match the appearance of the ground to your actual flying conditions." & vbNewLine
        sBuffer = sBuffer + "NOTE:  Even with weather visibility definitions linked to existing graphic screenshots," & vbNewLine
        sBuffer = sBuffer + "There are also Real-World Weather options available to set true visibilities at your current location" & vbNewLine

        lbl_Description.Text = sBuffer
        lbl_Description.Refresh()
    End Sub

    ''''''''''''''''''''
    '   TREEVIEW
    ''''''''''''''''''''
    Public Sub LoadTreeview()
        ' Builds a three-level tree: a root for the simulator version, one node per weather
        ' influence group, and one leaf per capture directory whose preview.ini names that group.
        Dim objparentDir As System.IO.DirectoryInfo
        Dim objsubDir As System.IO.DirectoryInfo
        Dim objNode As System.Windows.Forms.TreeNode
        Dim objParentNode As System.Windows.Forms.TreeNode
        Dim objSubNode As System.Windows.Forms.TreeNode
        Dim i As Integer
        Dim j As Integer
        Dim nodetext As String
        Dim tWxInf() As String = Nothing

        'Retrieve a list of installed weather presets
        tWxInf = ASA_Graphics_Capture.GetWxInfList

        'Clear the Weather Influence graph 
        tv_capture.Nodes.Clear()

        'Build the header node
        objParentNode = tv_capture.Nodes.Add(ASA_Data.fsVersion, ASA_Data.fsVersion, 8, 8)

        'Build the weather influence grouping nodes and corresponding captures
        If Not tWxInf Is Nothing Then
            ' For each group, every subdirectory of the snapshot path is scanned again.
            For i = 0 To tWxInf.Length - 1
                Dim imageIndex As Integer

                'assign the node image
                Select Case tWxInf(i)
                    Case CAVUIFR
                        imageIndex = 1
                    Case HZ_2
                        imageIndex = 2
                    Case HZ_3
                        imageIndex = 3
                    Case HZ_4
                        imageIndex = 4
                    Case HZ_5
                        imageIndex = 5
                    Case HZ_6
                        imageIndex = 6
                    Case HZ_7
                        imageIndex = 7
                    Case Else
                        imageIndex = 1
                End Select

                'Build the Group Node
                j = 0
                ' The label starts as "name (0)" and is rewritten as matching captures are found.
                ' Empty groups therefore still show.
                objSubNode = objParentNode.Nodes.Add(tWxInf(i), tWxInf(i) & " (" & CStr(j) & ")", imageIndex, imageIndex)
                objSubNode.Tag = ASA_Data.fsVersion & "\" & tWxInf(i)

                'Scan through the Snapshot library for images supporting the Group
                If System.IO.Directory.Exists(ASA_Data.ASASnapshotPath) Then
                    objparentDir = New System.IO.DirectoryInfo(ASA_Data.ASASnapshotPath)

                    'subdirectories of the node directory
                    For Each objsubDir In objparentDir.GetDirectories()

                        'Wx inf in that directory
                        If System.IO.File.Exists(objsubDir.FullName & "\preview.ini") Then

                            ' A capture joins a group only when its WeatherInfluence value equals
                            ' the group name exactly. Directories with no preview.ini, or with an
                            ' unmatched value, get no node.
                            If PeldaTo.HiFi_INIFile.ReadIni(objsubDir.FullName & "\preview.ini", "Snapshot", "WeatherInfluence", False, Nothing, Nothing) = tWxInf(i) Then
                                j = j + 1
                                objNode = objSubNode.Nodes.Add(objsubDir.Name, objsubDir.Name, 0, 0)
                                objNode.Tag = objsubDir.FullName

                                ' The first match gives "HZ_3 (1) *" and a second gives "HZ_3
                                ' (2)", so the star remains only on groups with exactly one
                                ' capture.
                                If j < 2 Then
                                    nodetext = tWxInf(i) & " (" & CStr(j) & ") *"
                                Else
                                    nodetext = tWxInf(i) & " (" & CStr(j) & ")"
                                End If

                                objSubNode.Text = nodetext

                            End If
                        End If
                    Next

                End If

            Next

        End If

        tv_capture.ExpandAll()

    End Sub

    ''' <summary>
    ''' Searches only the third level (root, group, capture) and matches node text exactly,
    ''' including case. It selects the first match, which raises AfterSelect and so resets
    ''' selectedCapture and selectedCaptureDir.
    ''' </summary>
    Public Sub SelectNodeByCaptureName(Optional ByVal name As String = Nothing)
        If name = Nothing Then name = selectedCapture
        Dim bFound As Boolean = False
        ' In VB, Nothing and "" compare equal here, so an empty name, a missing name or NONE
        ' selects nothing.
        If name <> NONE And name <> Nothing Then
            Dim parentCnode As TreeNode
            Dim parentBnode As TreeNode
            Dim parentAnode As TreeNode

            For i As Integer = 0 To tv_capture.Nodes.Count - 1
                parentAnode = tv_capture.Nodes.Item(i)

                For j As Integer = 0 To parentAnode.Nodes.Count - 1
                    parentBnode = parentAnode.Nodes.Item(j)

                    For k As Integer = 0 To parentBnode.Nodes.Count - 1
                        parentCnode = parentBnode.Nodes.Item(k)

                        If parentCnode.Text = name Then
                            tv_capture.SelectedNode = parentBnode.Nodes.Item(k)
                            tv_capture.Focus()
                            bFound = True
                        End If
                        If bFound Then Exit Sub

                    Next
                Next
            Next
        End If
    End Sub

    ''''''''''''''''''''''
    'CAPTURES
    ''''''''''''''''''''''
    Private Sub LoadPreviewImage(ByVal imagepath As String)
        'Checks for and loads the preview image
        Try
            ' The file is drawn into a new bitmap the size of the picture box and then disposed.
            ' The displayed image therefore does not keep the file open.
            If System.IO.File.Exists(imagepath) Then

                Dim img As Image = New Bitmap(imagepath)

                ' Create the new bitmap and associated graphics object
                Dim bmp As New Bitmap(pic_screenshot.Width, pic_screenshot.Height)
                Dim g As Graphics = Graphics.FromImage(bmp)

                ' Nearest-neighbour sampling is used when the image is scaled to the box size.
                g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
                g.DrawImage(img, 0, 0, bmp.Width, bmp.Height)

                img.Dispose()
                img = Nothing
                g.Dispose()
                g = Nothing

                'save the resized image
                pic_screenshot.SizeMode = PictureBoxSizeMode.StretchImage
                ' The previous image is disposed before it is replaced, so repeated selections do
                ' not pile up bitmaps.
                If Not pic_screenshot.Image Is Nothing Then pic_screenshot.Image.Dispose()
                pic_screenshot.Image = bmp
            Else

                ' The contrib preview is the fallback when the requested image does not exist.
                If System.IO.File.Exists(ASA_Data.ASAAppData & "\contrib\preview.jpg") Then
                    pic_screenshot.SizeMode = PictureBoxSizeMode.StretchImage
                    Using fallback As Image = System.Drawing.Image.FromFile(ASA_Data.ASAAppData & "\contrib\preview.jpg")
                        ' The image is copied before the Using block ends, because the block
                        ' disposes the file-backed image and the copy must outlive it.
                        Dim fallbackCopy As Image = New Bitmap(fallback)
                        If Not pic_screenshot.Image Is Nothing Then pic_screenshot.Image.Dispose()
                        pic_screenshot.Image = fallbackCopy
                    End Using
                End If
            End If
            ' Any exception is swallowed, so the picture box can keep its previous image.
            pic_screenshot.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    'Event handler for install capture button
    Private Sub btn_install_capture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_install_capture.Click
        ' This test is also True for "", so an empty selection does nothing.
        If selectedCapture = Nothing Then Exit Sub
        Try
            ' current.bmp in the app data folder is deleted before each install.
            If System.IO.File.Exists(ASA_Data.ASAAppData & "\current.bmp") Then Kill(ASA_Data.ASAAppData & "\current.bmp")
            ASA_Graphics_Capture.InstallCapture(selectedCapture)
            ' These steps run only if InstallCapture does not throw. Otherwise the label keeps the
            ' old name.
            installedCapture = selectedCapture  'Update the known value
            lbl_installed_capture.Text = installedCapture
        Catch ex As Exception
        End Try
    End Sub

    'Event handler for capture running capture button
    Private Sub btn_capture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_capture.Click
        ASA_Graphics_Capture.CaptureCurrentFSFiles()
    End Sub

    'Event handler for screenshot button
    Private Sub btn_screenshot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_screenshot.Click
        If selectedCapture = Nothing Then Exit Sub
        Try
            ASA_Graphics_Capture.GetScreenshot(selectedCapture)
            ' The preview is reloaded from selectedCaptureDir, which only a tree selection sets.
            LoadPreviewImage(selectedCaptureDir & "\preview640.jpg")
            pic_screenshot.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tv_capture_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tv_capture.AfterSelect
        ' Level 0 is the version root and level 1 a group. Only level 2, a capture, enables the
        ' actions.
        If tv_capture.SelectedNode.Level = 2 Then
            Me.selectedCapture = tv_capture.SelectedNode.Text
            Me.selectedCaptureDir = CStr(tv_capture.SelectedNode.Tag)

            'Get preview
            LoadPreviewImage(selectedCaptureDir & "\preview640.jpg")
            ' The AutoSelect text from preview.ini is converted with CBool, for example "True"
            ' becomes True.
            autoselectcapture = CBool(PeldaTo.HiFi_INIFile.ReadIni(selectedCaptureDir & "\preview.ini", "Snapshot", "AutoSelect", False, Nothing, Nothing))
            sWeatherOveride = PeldaTo.HiFi_INIFile.ReadIni(selectedCaptureDir & "\preview.ini", "Snapshot", "WeatherInfluence", False, Nothing, Nothing)

            btn_install_capture.Enabled = True

            'The installed capture cannot be deleted
            If Not installedCapture Is Nothing Then
                ' This comparison ignores case, unlike the exact text match in
                ' SelectNodeByCaptureName.
                If selectedCapture.ToUpper = installedCapture.ToUpper Then
                    btn_delete_capture.Enabled = False
                Else
                    btn_delete_capture.Enabled = True
                End If
            Else
                btn_delete_capture.Enabled = True
            End If
            btn_reassign_wxinf.Enabled = True

            ' Without the flag, setting Checked would fire the handler and rewrite preview.ini
            ' with the value just read.
            noEvents = True
            chk_autoselect.Checked = autoselectcapture
            chk_autoselect.Visible = True
            noEvents = False
        Else
            chk_autoselect.Visible = False
            btn_install_capture.Enabled = False
            btn_delete_capture.Enabled = False
            btn_reassign_wxinf.Enabled = False
        End If
    End Sub

    'Event handler for reassign wxinf button          
    Private Sub btn_reassignwxinf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_reassign_wxinf.Click
        ' A result of Nothing or "" means no new group, and nothing is written.
        Dim WXReassigned As String = ASA_Graphics_Capture.SetWeatherInfluence(selectedCapture)
        'Write to the ini file, then refresh the UI 
        If (Not WXReassigned = Nothing) Then
            ' sArray(2) holds three entries. WriteIni is given the whole section, with both keys.
            Dim sArray(2) As String
            Dim myprefstring As String = selectedCaptureDir & "\preview.ini"
            sArray(0) = "[Snapshot]"
            sArray(1) = "WeatherInfluence=" & WXReassigned
            sArray(2) = "AutoSelect=" & autoselectcapture.ToString
            PeldaTo.HiFi_INIFile.WriteIni(myprefstring, sArray)
            ' The full rebuild moves the capture under its new group node. It also re-seeds
            ' selectedCapture from the installed capture, and selecting its node re-reads its
            ' directory and settings.
            LoadGraphicsControl()
            SelectNodeByCaptureName()
        End If
    End Sub

    'Event handler for setting the capture autoselect checkbox
    Private Sub chk_autoselect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_autoselect.CheckedChanged
        ' The flag is raised only while code sets the checkbox, as on load and on selection.
        If noEvents Then Exit Sub
        autoselectcapture = chk_autoselect.Checked

        'Write to the ini file
        Dim sArray(2) As String
        Dim myprefstring As String = selectedCaptureDir & "\preview.ini"
        sArray(0) = "[Snapshot]"
        ' WeatherInfluence is written back exactly as it was read when the capture was selected.
        sArray(1) = "WeatherInfluence=" & sWeatherOveride
        sArray(2) = "AutoSelect=" & autoselectcapture.ToString
        PeldaTo.HiFi_INIFile.WriteIni(myprefstring, sArray)
    End Sub

    Private Sub btn_Deletecapture_OnClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_delete_capture.Click
        ' NONE is never passed to DeleteCapture. The tree is rebuilt only when DeleteCapture
        ' returns True.
        If selectedCapture <> NONE Then
            Dim ret As Boolean = ASA_Graphics_Capture.DeleteCapture(selectedCapture, selectedCaptureDir)
            'Rebuild the interface if the delete was successful
            If ret = True Then LoadGraphicsControl() : SelectNodeByCaptureName()
        End If

    End Sub

    Private Sub btn_Extended_OnClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Extended.Click

        ' A new dialog is made on each click and shown modally. It is disposed once it closes.
        sApplicationForm = New ExtendedIntegration()

        sApplicationForm.ShowDialog()

        sApplicationForm.Dispose()

    End Sub


End Class

' Main window of a texture-theme manager for a simulator. A favourites combo lists saved themes.
' Navigation buttons switch the shared current view by name and index, and the install buttons
' copy the selected textures into the simulator. Most state lives in shared module-level variables
' (theme names, dirty and ignore-save flags, the current control), so the handlers here mostly set
' those and call engine routines. Before textures are installed, the simulator process must not be
' running and its configuration file's texture load limit must be at least the chosen cloud size.
' Switching or leaving a theme first saves pending edits unless saving is suppressed.
Imports System.IO
Imports System.Xml
Imports FSImaging

<System.Reflection.Obfuscation(Feature:="renaming", ApplyToMembers:=True)> _
Public Class frmMain

    Public Event frmMain_Closing()

    Dim mouse_offset As Point
    ''' <summary>
    ''' Set while popSetCombo clears and refills the combo, so the SelectedIndexChanged handler
    ''' ignores those changes instead of saving and reloading a theme.
    ''' </summary>
    Private bLoading As Boolean
    ''' <summary>
    ''' Rebuilt by setTooltips; any previous instance is disposed first so repeated calls do not
    ''' leave tooltips attached to the controls.
    ''' </summary>
    Dim TooltipMain As ToolTip

    ''' <summary>
    ''' Creates a fresh tooltip, keeps it inactive while every control's text is registered, then
    ''' activates it.
    ''' </summary>
    Private Sub setTooltips()
        If Not TooltipMain Is Nothing Then
            TooltipMain.Dispose()
        End If

        TooltipMain = New ToolTip
        With TooltipMain
            .AutoPopDelay = 10000
            .InitialDelay = 500
            .ReshowDelay = 500
            .ShowAlways = False
            ' Toggling ShowAlways off and on, here and again after activation, pushes the setting
            ' to the tooltip a second time.
            .ShowAlways = True
            .Active = False

            ' Set up the ToolTip text for the Object.
            .SetToolTip(Me.btn_install, "Click to install the currently selected theme")
            .SetToolTip(Me.btn_Randomize, "Click to randomize your texture selections")
            .SetToolTip(Me.btn_update, "Click to update the currently selected theme with your changes")
            .SetToolTip(Me.btn_delete, "Click to delete the currently selected theme")
            .SetToolTip(Me.btn_NewTheme, "Click to create a new theme from the current texture selections")
            .SetToolTip(Me.btn_Selector, "Click to return to the home screen")
            .SetToolTip(Me.btn_minimise, "Click to minimize Default")
            .SetToolTip(Me.btn_exit, "Click to close Default")
            .SetToolTip(Me.cbo_Favs, "Click to select a theme to view")
            .SetToolTip(Me.btn_Update_Wx_Influenced, "Click to update Wx Influences for currently selected variant")
            .SetToolTip(Me.btn_Options, "Click to edit your graphics settings")
            .SetToolTip(Me.btn_Install_WXInfluenced, "Click to select and install items based on current weather conditions")

            ' XP will not reshow, force it
            .Active = True
            .ShowAlways = False
            .ShowAlways = True
        End With
    End Sub

    Private Sub WriteDescription()

        Dim nowLabel As String

        nowLabel = "To select texture types click on the thumbnail images, then use the thumbnail buttons to navigate through the texture variations.  The selections you have made are recorded for you to either update the current theme or create a new theme."
    End Sub

    ''' <summary>
    ''' Fills the theme combo from the shared setNames array, one item per element in array order; a
    ''' Nothing array leaves the combo empty.
    ''' </summary>
    Friend Sub popSetCombo()
        Dim count As Integer

        cbo_Favs.Items.Clear()
        ' Raised before Clear has side effects on selection? No: raised here so that the Add calls
        ' below, and any selection change they cause, skip the change handler.
        bLoading = True
        If setNames IsNot Nothing Then
            For count = 0 To UBound(setNames)
                cbo_Favs.Items.Add(setNames(count))
            Next
        End If
        bLoading = False
    End Sub

    ''' <summary>
    ''' Wraps start-up in the shared bMainLoading flag so other code can tell that the form is still
    ''' initialising.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim revision As String
        Dim myAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim info = myAssembly.GetName()
        revision = info.Version.MinorRevision.ToString

        bMainLoading = True
        initFSXE()
        bMainLoading = False
    End Sub

    ''' <summary>
    ''' Order matters: the combo must be filled before SelectCurrentSet can find the current theme
    ''' in it, and the tooltips are set up once the controls exist.
    ''' </summary>
    Private Sub initFSXE()
        popSetCombo()
        SelectCurrentSet(CurrName)
        WriteDescription()
        setTooltips()
    End Sub

    ''' <summary>
    ''' Only the theme literally named "Default" disables updating; IIf returns Object, which is
    ''' converted to the Boolean Enabled value.
    ''' </summary>
    Private Sub EnableUpdateButton()
        btn_update.Enabled = IIf(CurrSelName = "Default", False, True)
    End Sub

    ''' <summary>
    ''' The argument is the same index the navigation handlers pass to HideControls, so the button
    ''' for the view now showing is disabled: 7 disables Options, 10 disables Edit, and the selector
    ''' button stays enabled in every case.
    ''' </summary>
    Public Sub EnableButtons(ByVal except As Integer)
        btn_Options.Enabled = IIf(except = 7, False, True)
        btn_Edit.Enabled = IIf(except = 10, False, True)
        btn_Selector.Enabled = True
    End Sub

    ''' <summary>
    ''' Selects the first combo item equal to tsName. If nothing matches, or the combo is empty, the
    ''' selection is left as it was. Because bLoading is already False here, a change of index runs
    ''' cbo_Favs_SelectedIndexChanged, which saves and loads theme details.
    ''' </summary>
    Friend Sub SelectCurrentSet(ByVal tsName As String)
        Dim count As Integer

        If cbo_Favs.Items.Count > 0 Then
            For count = 0 To cbo_Favs.Items.Count - 1
                If cbo_Favs.Items(count) = tsName Then
                    cbo_Favs.SelectedIndex = count
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the weather-influence values for one texture variation as read from WxVariants.xml;
    ''' the caller below expects at least six elements.
    ''' </summary>
    Public Function popWxInfluenceVals(ByVal category As String, ByVal texture As String, ByVal variation As String) As Integer()
        Dim tmpArray() As Integer

        tmpArray = FSXE_Wx_Influenced.popWxTextureArray(category, texture, variation, "WxVariants.xml")
        Return tmpArray
    End Function

    ''' <summary>
    ''' Pending edits are saved before closing unless saving is suppressed. The dirty flag is
    ''' cleared either way so nothing tries to save them again.
    ''' </summary>
    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_exit.Click
        If IsDirty Then
            If Not ignoreSave Then
                UpdateTheme(True, False)
            End If
            IsDirty = False
        End If


        ' Set before Close so the shutdown flag is already visible while the form's closing events
        ' run.
        FSXE_ShuttingDown = True

        Me.Close()
    End Sub

    Private Sub btn_minimise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_minimise.Click
        WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Each navigation handler follows the same order: record the view name in currControl, let the
    ''' engine populate that view, hide the other views by index, then update the button states with
    ''' the same index.
    ''' </summary>
    Private Sub btn_Selector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Selector.Click
        currControl = "Selector"
        FSXE_Engine.popControls(currControl)
        FSXE_Engine.HideControls(9)
        EnableButtons(9)
        ' The weather-influence update button is hidden on the selector screen.
        mainForm.btn_Update_Wx_Influenced.Visible = False
        FSXE_Engine.mSelector.Selector_Init()
    End Sub

    Private Sub btn_Home_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        currControl = "Main"
        FSXE_Engine.popControls(currControl)
        FSXE_Engine.HideControls(0)
        EnableButtons(0)
    End Sub

    Private Sub btn_Clouds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        currControl = "Clouds"
        FSXE_Engine.popControls(currControl)
        FSXE_Engine.HideControls(1)
        EnableButtons(1)
    End Sub

    Private Sub btn_Sky_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        currControl = "Sky"
        FSXE_Engine.popControls(currControl)
        FSXE_Engine.HideControls(2)
        EnableButtons(2)
    End Sub

    Private Sub btn_Water_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        currControl = "Water"
        FSXE_Engine.popControls(currControl)
        FSXE_Engine.HideControls(3)
        EnableButtons(3)
    End Sub

    Private Sub btn_Options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Options.Click
        currControl = "Options"
        FSXE_Engine.popControls(currControl)
        FSXE_Engine.HideControls(7)
        EnableButtons(7)
    End Sub

    Private Sub btn_Roads_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        currControl = "Highways"
        FSXE_Engine.popControls(currControl)
        FSXE_Engine.HideControls(4)
        EnableButtons(4)
    End Sub

    Private Sub btn_Airports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        currControl = "Airports"
        FSXE_Engine.popControls(currControl)
        FSXE_Engine.HideControls(5)
        EnableButtons(5)
    End Sub

    Private Sub btn_Sounds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        currControl = "Sounds"
        FSXE_Engine.popControls(currControl)
        FSXE_Engine.HideControls(6)
        EnableButtons(6)
    End Sub

    Private Sub btn_EditSky_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        currControl = "SkyEdit"
        FSXE_Engine.popControls(currControl)
        FSXE_Engine.HideControls(8)
        EnableButtons(8)
    End Sub

    Private Sub btn_NewTheme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_NewTheme.Click
        FSXE_Engine.CreateNewTheme()
    End Sub

    ''' <summary>
    ''' Saves the current selections into the selected theme and clears the dirty flag, so leaving
    ''' or switching themes will not save them again.
    ''' </summary>
    Private Sub btn_Update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_update.Click
        FSXE_Engine.UpdateTheme(False, False)
        IsDirty = False
    End Sub

    ''' <summary>
    ''' Returns False only when the user cancels the prompt about the texture load limit; otherwise
    ''' it returns True, including when the configuration file does not exist. The file path depends
    ''' on whether FSXPath contains "3D". Every line is read into a list, and any TEXTURE_MAX_LOAD
    ''' line whose value is below cloudSize is replaced. The file is rewritten only if something
    ''' changed.
    ''' </summary>
    Private Function Check_TEXTURE_MAX_LOAD() As Boolean
        Dim FName As String
        Dim FileReader As Integer
        Dim nowLine As String
        Dim nowVars As String
        Dim newLine As Generic.List(Of String)
        Dim ToAddLine As String
        Dim bNeedUpdate As Boolean
        Dim bCancel As Boolean
        Dim tmpNum As Integer
        Dim msgAlert As FSXE_Msg

        ' Here we check TEXTURE_MAX_LOAD, if 512 user may not be able to view resolutions, etc. above 512
        If FSXPath.Contains("3D") Then
            FName = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Lockheed Martin\Prepar3D\Prepar3D.CFG"
        Else
            FName = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Microsoft\FSX\fsx.CFG"
        End If

        newLine = New Generic.List(Of String)
        bNeedUpdate = False
        bCancel = False
        If IO.File.Exists(FName) Then
            ' read data
            FileReader = FreeFile()
            FileOpen(FileReader, FName, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

            While Not EOF(FileReader)
                nowLine = LineInput(FileReader)
                If nowLine.Contains("TEXTURE_MAX_LOAD") Then
                    ' InStr is 1-based, so its result used as a 0-based Substring start skips the
                    ' "=". For "TEXTURE_MAX_LOAD=1024", "=" is at 17 and Substring(17) gives
                    ' "1024". A line with no "=" gives InStr 0, so the whole line is kept and Val
                    ' reads it as 0.
                    nowVars = nowLine.Substring(InStr(nowLine, "="))
                    tmpNum = CInt(Val(nowVars))
                    ' For example, a value of 1024 with cloudSize 2048 prompts the user; 2048 or
                    ' more keeps the line unchanged.
                    If tmpNum < cloudSize Then
                        msgAlert = New FSXE_Msg
                        With msgAlert
                            .Title = "FSX/P3D Configuration Warning"
                            .MessageIcon = FSXE_Msg.eMessageIcon.msgInformation
                            .ButtonStyle = FSXE_Msg.eButtonStyle.OkCancel
                            .Message = "Your FSX/P3D configuration specifies a TEXTURE_MAX_LOAD value of " & _
                                        nowVars & ", but cloud resolution is set to " & cloudSize.ToString & _
                                        ".  Automatically update your cfg file to " & cloudSize.ToString & "?"
                            .ShowDialog()
                            If .ButtonDialogResult = FSXE_Msg.eResult.Cancel Then
                                bCancel = True
                            End If
                            .Dispose()
                            msgAlert = Nothing
                        End With
                        ' The replacement is queued even after a cancel, but a cancel returns
                        ' before anything is written. Each matching line gets its own prompt.
                        bNeedUpdate = True
                        newLine.Add("TEXTURE_MAX_LOAD=" & cloudSize.ToString)
                    Else
                        newLine.Add(nowLine)
                    End If
                Else
                    newLine.Add(nowLine)
                End If
            End While

            FileClose(FileReader)
        End If

        ' A cancel from any prompt aborts the whole check and leaves the file untouched.
        If bCancel Then
            msgAlert = New FSXE_Msg
            With msgAlert
                .Title = "Install Cancelled"
                .MessageIcon = FSXE_Msg.eMessageIcon.msgInformation
                .ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
                .Message = "Your graphics installation has been cancelled.  To install graphics without modifying your TEXTURE_MAX_LOAD setting, please choose a lower clouds resolution."
                .ShowDialog()
                .Dispose()
                msgAlert = Nothing
            End With
            Return False
        End If

        If bNeedUpdate Then
            If FSXPath.Contains("3D") Then
                ToAddLine = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Lockheed Martin\Prepar3D\Prepar3D_backup.CFG"
            Else
                ToAddLine = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\Microsoft\FSX\fsx_backup.CFG"
            End If
            ' Any earlier backup is removed first because File.Copy fails if the destination
            ' exists. The backup is taken before the original is overwritten from the edited list.
            If IO.File.Exists(ToAddLine) Then
                Kill(ToAddLine)
            End If
            IO.File.Copy(FName, ToAddLine)
            FileReader = FreeFile()
            ' Output mode truncates the file, so the list must hold every original line, changed
            ' or not.
            FileOpen(FileReader, FName, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
            For Each nowLine In newLine
                PrintLine(FileReader, nowLine)
            Next
            FileClose(FileReader)
            msgAlert = New FSXE_Msg
            With msgAlert
                .Title = "FSX/P3D Configuration Changed"
                .MessageIcon = FSXE_Msg.eMessageIcon.msgInformation
                .ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
                .Message = "Your TEXTURE_MAX_LOAD setting has been updated to " & cloudSize.ToString & ".  A backup of your original CFG file has been saved as *_backup.CFG."
                .BringToFront()
                .ShowDialog()
                .Dispose()
                msgAlert = Nothing
            End With
        End If
        Return True
    End Function

    ''' <summary>
    ''' Warns and skips the install if the simulator process is found, but still runs the
    ''' configuration check first. An exception while looking for the process is swallowed, leaving
    ''' runstate False.
    ''' </summary>
    Private Sub btn_install_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_install.Click

        Dim myMsg As FSXE_Msg
        Dim runstate As Boolean = False
        Dim ps As Process()
        Dim TestVar As Process

        myMsg = New FSXE_Msg
        myMsg.Icon = Me.Icon
        myMsg.ShowInTaskbar = True

        Try

            If FSXPath.Contains("3D") Then
                ps = Process.GetProcessesByName("Prepar3D")
            Else
                ps = Process.GetProcessesByName("fsx")
            End If

            ' Any returned process means the simulator is running; the loop only tests for a
            ' non-empty array.
            For Each TestVar In ps

                runstate = True 'is running
                Exit For
            Next

            If runstate = True Then
                MsgBoxActive = True
                myMsg.Message = "Installation of a Theme while simulator is running is not possible.  Please close simulator before attempting to install the selected theme."
                myMsg.Title = "Theme install not allowed!"
                myMsg.MessageIcon = FSXE_Msg.eMessageIcon.msgExclamation
                myMsg.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
                myMsg.ShowDialog()
                MsgBoxActive = False
            End If

        Catch ex As Exception

        End Try

        ' Runs before saving or copying, so a cancelled prompt leaves the theme and textures
        ' untouched.
        If Not Check_TEXTURE_MAX_LOAD() Then
            Exit Sub
        End If

        If runstate = False Then
            ' Dirty selections are saved before copying; the second UpdateTheme argument carries
            ' whether saving is being suppressed.
            If IsDirty Then
                If Not ignoreSave Then
                    UpdateTheme(True, False)
                Else
                    UpdateTheme(True, True)
                End If
                IsDirty = False
            End If

            ' The shared result is reset and the timer started before the copy begins; both
            ' install buttons stay disabled here and are not re-enabled in this handler.
            fResult = Nothing

            fTimer.Interval = 500
            fTimer.Start()

            btn_install.Enabled = False
            btn_Install_WXInfluenced.Enabled = False

            CopyTexturesToFSX()
        End If
    End Sub

    Private Sub btn_help_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try
            Dim revAppPath As String
            revAppPath = Replace(AppPath, "\", "/")

            Dim HelpPath As String = "file:///" & revAppPath & "/Documentation/index.html"
            System.Diagnostics.Process.Start(HelpPath)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btn_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete.Click
        Dim myMsg As New FSXE_Msg

        ' The theme named "Graphics Default" cannot be deleted; every other name goes to a Yes/No
        ' confirmation.
        If CurrSelName <> "Graphics Default" Then
            myMsg.Title = "Delete " & CurrSelName & "?"
            myMsg.Message = "Are you sure you wish to delete theme " + CurrSelName + "?  This cannot be undone "
            myMsg.ButtonStyle = FSXE_Msg.eButtonStyle.YesNo
            myMsg.MessageIcon = FSXE_Msg.eMessageIcon.msgQuestion
            myMsg.ShowDialog()

            ' The theme is deleted only when the dialog reports OK as its result.
            If myMsg.ButtonDialogResult = FSXE_Msg.eResult.OK Then
                DeleteSet(CurrSelName)
                myMsg.Message = "We have deleted theme " + CurrSelName
                myMsg.Title = "Theme Delete Complete"
                myMsg.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
                myMsg.MessageIcon = FSXE_Msg.eMessageIcon.msgInformation
                myMsg.ShowDialog()
                ' After deletion the view is repopulated and the names array rebuilt before
                ' popSetCombo, because the combo is filled from that array. The current theme is
                ' then reselected.
                FSXE_Engine.popControls(currControl)
                FSXE_Engine.PopSetNamesArray()
                popSetCombo()
                SelectCurrentSet(CurrName)
            End If
        Else
            myMsg.Title = "Permission Denied!"
            myMsg.Message = "You cannot delete the default theme from your Graphics Application"
            myMsg.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
            myMsg.MessageIcon = FSXE_Msg.eMessageIcon.msgExclamation
            myMsg.ShowDialog()
        End If
    End Sub

    Private Sub btn_Randomize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Randomize.Click
        Dim msgSortComplete As FSXE_Msg

        ' Randomises the shared selections, then repopulates the current view so its thumbnails
        ' reflect them. Nothing is installed until the user presses Install.
        FSXE_Randomize.RandomizeTextures()

        FSXE_Engine.popControls(currControl)
        msgSortComplete = New FSXE_Msg
        msgSortComplete.Title = "Selections Randomized"
        msgSortComplete.Message = "Your selections have been randomized!  Please press ""Install"" to install these textures."
        msgSortComplete.MessageIcon = FSXE_Msg.eMessageIcon.msgInformation
        msgSortComplete.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
        msgSortComplete.ShowDialog()
        msgSortComplete.Close()
        msgSortComplete = Nothing
    End Sub

    Private Sub btn_fsxLaunch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FSXE_Engine.LaunchFSX()
    End Sub

    ''' <summary>
    ''' Loads the stored influence values for the current weather texture into the dialog. Array
    ''' positions are 0 cloud cover, 1 visibility, 2 surface wind, 3 snow, 4 rain and 5 aloft wind.
    ''' </summary>
    Private Sub btn_Update_Wx_Influenced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Update_Wx_Influenced.Click
        Dim myPops As FSXE_Update_Wx_Influenced_Dialog
        Dim baseTitle As String
        Dim tmpArray() As Integer

        myPops = New FSXE_Update_Wx_Influenced_Dialog
        tmpArray = popWxInfluenceVals(WxTextureCat, WxTextureName, WxTextureVariation)
        myPops.CloudCover = tmpArray(0)
        myPops.Visibility = tmpArray(1)
        myPops.SurfaceWind = tmpArray(2)
        myPops.SnowIntensity = tmpArray(3)
        myPops.RainIntensity = tmpArray(4)
        myPops.AloftWind = tmpArray(5)

        baseTitle = "Wx Influences for Texture: " & WxTextureName & vbCrLf & " (" & WxTextureVariation & ")"
        myPops.Title = baseTitle
        myPops.ShowDialog()
        ' Only on OK are the values copied to the shared property object and the XML update
        ' called; a wait cursor is shown while it runs.
        If myPops.ButtonDialogResult = FSXE_Update_Wx_Influenced_Dialog.eResult.OK Then
            FSXE_Wx_influenced_Props.TextureCategory = WxTextureCat
            FSXE_Wx_influenced_Props.TextureType = WxTextureName
            FSXE_Wx_influenced_Props.TextureVariant = WxTextureVariation
            FSXE_Wx_influenced_Props.CloudCover = myPops.CloudCover
            FSXE_Wx_influenced_Props.Visibility = myPops.Visibility
            FSXE_Wx_influenced_Props.SurfaceWind = myPops.SurfaceWind
            FSXE_Wx_influenced_Props.AloftWind = myPops.AloftWind
            FSXE_Wx_influenced_Props.RainIntensity = myPops.RainIntensity
            FSXE_Wx_influenced_Props.SnowIntensity = myPops.SnowIntensity
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            FSXE_WxVariants.UpdateWxVariantsXml()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub btn_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Edit.Click
        currControl = "Edit"
        FSXE_Engine.popControls(currControl)
        FSXE_Engine.HideControls(10)
        EnableButtons(10)
    End Sub

    Private Sub btn_test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_test.Click
        ' Generates a recoloured copy of the current ocean water texture with fixed hue,
        ' saturation and light arguments, under the name "MyRecoloredTest".
        Dim srcFilePath As String = FSXE_Texture_Set_Props.mWaterColorOceanPath
        Dim srcFileName As String = FSXE_Texture_Set_Props.mWaterColorOcean
        Dim ChangeHue As Integer = 500
        Dim ChangeSaturation As Integer = 100
        Dim ChangeLight As Integer = 100
        FSXE_Texture_Set_Functions.Generate_Color_Variant(srcFileName, srcFilePath, ChangeHue, ChangeSaturation, ChangeLight, "MyRecoloredTest", Nothing)
    End Sub

    ''' <summary>
    ''' Weather-influenced install: if the simulator is not running, it runs the configuration check
    ''' and installs synchronously. Both install buttons are disabled during the call so they cannot
    ''' be pressed again until it returns.
    ''' </summary>
    Private Sub HiFiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Install_WXInfluenced.Click

        Dim myMsg As FSXE_Msg
        Dim runstate As Boolean = False
        Dim ps As Process()
        Dim TestVar As Process

        myMsg = New FSXE_Msg
        myMsg.Icon = Me.Icon
        myMsg.ShowInTaskbar = True

        Try
            If FSXPath.Contains("3D") Then
                ps = Process.GetProcessesByName("Prepar3D")
            Else
                ps = Process.GetProcessesByName("fsx")
            End If

            For Each TestVar In ps

                runstate = True 'is running
                Exit For
            Next

            If runstate = True Then

                myMsg.Message = "Installation of a Theme while simulator is running is not possible.  Please close simulator before attempting to install a Wx Influenced Theme."
                myMsg.Title = "Theme install not allowed!"
                myMsg.MessageIcon = FSXE_Msg.eMessageIcon.msgExclamation
                myMsg.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
                myMsg.ShowDialog()

            End If

        Catch ex As Exception

        End Try

        If runstate = False Then
            If Not Check_TEXTURE_MAX_LOAD() Then
                Exit Sub
            End If
            btn_install.Enabled = False
            btn_Install_WXInfluenced.Enabled = False

            FSXE_Engine.InstallASXWxInfluenced()

            btn_install.Enabled = True
            btn_Install_WXInfluenced.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Adds an extended window style bit when the window is created, but only at run time so the
    ''' designer shows the form normally.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            If Not Me.DesignMode Then
                cp.ExStyle = cp.ExStyle Or &H80
            End If
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Ignored while the combo is being refilled. Otherwise pending edits are saved unless saving
    ''' is suppressed, and the newly chosen name becomes CurrSelName.
    ''' </summary>
    Private Sub cbo_Favs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_Favs.SelectedIndexChanged

        If bLoading Then Exit Sub
        If Not ignoreSave Then
            If IsDirty Then
                UpdateTheme(True, False)
            End If
            IsDirty = False
        End If
        CurrSelName = cbo_Favs.Items(cbo_Favs.SelectedIndex)

        ' "Default" can be neither updated nor deleted. The theme named by CurrName can be updated
        ' but not deleted, and any other theme allows both.
        If CurrSelName = "Default" Then
            btn_delete.Enabled = False
            btn_update.Enabled = False
        Else
            If CurrSelName = CurrName Then
                btn_delete.Enabled = False
                btn_update.Enabled = True
            Else
                btn_delete.Enabled = True
                btn_update.Enabled = True
            End If
        End If

        ' Theme details are loaded before the current view and the selector are refreshed, so both
        ' show the newly selected theme.
        PopCurrSetDetails()
        popControls(currControl)
        mSelector.Selector_Init()

    End Sub


End Class

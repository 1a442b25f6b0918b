' Builds the options screen by copying shared settings into its controls. The constructor runs
' InitializeComponent first, because every later step touches designer-created controls. It then
' copies flags from FSXE_Data_Class and FSXE_Install_Props into check boxes and radio buttons,
' lists backup folders and existing log files in two combos, and shows the general tab. bLoading
' stays True for all of this and is cleared before the optional-button checks at the end.
' setTooltips is separate and can be called repeatedly; each call replaces the single shared
' ToolTip held in FSXE_Data_Class.
Partial Public Class options_control
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Starts True and stays True while the constructor fills the controls; it is set False only
    ''' after the tab and panel selection.
    ''' </summary>
    Private bLoading As Boolean = True

    'constructor
    Public Sub New()

        'declare now so timerInterval is initialized 
        Dim timerInterval As Decimal = FSXE_Data_Class.timerInterval

        'Set Initializations for Config file
        ' This call is required by the Windows Form Designer.

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'Resolves flickering controls when update occurs
        Call Me.SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, True)    'Eliminates flicker when drawing pictureboxes
        ' DoubleBuffer together with AllPaintingInWmPaint and UserPaint makes the control draw
        ' off-screen, and UpdateStyles applies the changed style bits at once.
        Call Me.SetStyle(System.Windows.Forms.ControlStyles.DoubleBuffer, True)
        Call Me.SetStyle(System.Windows.Forms.ControlStyles.UserPaint, True)
        Call Me.UpdateStyles()

        ' IIf returns Object, so the Boolean result is converted back on assignment; the box ends
        ' up matching the flag exactly.
        chk_ignoreSave.Checked = IIf(FSXE_Data_Class.ignoreSave, True, False)
        chk_LaunchFSXAfterThemeInstall.Checked = IIf(FSXE_Data_Class.bLaunchFSXAfterThemeInstall, True, False)
        ' The launch option is hidden whenever bFSXNonLocal is True.
        chk_LaunchFSXAfterThemeInstall.Visible = IIf(FSXE_Data_Class.bFSXNonLocal, False, True)

        'populate backups, logs, install and output option selections
        popBackupsCombo()
        ' These fill steps run after InitializeComponent because the combos and boxes must already
        ' exist.
        popLogsCombo()
        popInstallProps()
        popCloudOptions()

        ' Index 0 selects the general options tab: its own button is disabled and its panel is
        ' shown.
        EnableTabButtons(0)

        EnablePanels(0)

        bLoading = False

        ' Command() holds only the arguments after the program name. String.Contains is
        ' case-sensitive, so the switch must appear in exactly this upper-case form for the button
        ' to be shown.
        If Command().Contains("/CRYPTOPTION") Then
            btn_Crypt.Enabled = True
            btn_Crypt.Visible = True
        Else
            btn_Crypt.Enabled = False
            btn_Crypt.Visible = False
        End If

        ' The button stays disabled when the count is zero or below.
        btn_InstallWxInfluenced.Enabled = IIf(FSXE_Data_Class.installConfigTrueCount > 0, True, False)

    End Sub

    '----------------------------------------------------------------------- 
    'tooltips for various controls
    '----------------------------------------------------------------------- 
    Public Sub setTooltips()
        'clear tooltip reference if exists
        If FSXE_Data_Class.mTooltip IsNot Nothing Then
            ' Disposing the previous instance first means repeated calls leave only one live
            ' ToolTip holding these control associations.
            FSXE_Data_Class.mTooltip.Dispose()
        End If

        'instantiate tooltip 
        FSXE_Data_Class.mTooltip = New ToolTip()
        ' Delays are in milliseconds: a tip appears after half a second and stays up for ten
        ' seconds.
        FSXE_Data_Class.mTooltip.AutoPopDelay = 10000
        FSXE_Data_Class.mTooltip.InitialDelay = 500
        FSXE_Data_Class.mTooltip.ReshowDelay = 500
        FSXE_Data_Class.mTooltip.ShowAlways = False
        FSXE_Data_Class.mTooltip.ShowAlways = True
        ' Kept inactive while the texts are assigned, then switched on at the end.
        FSXE_Data_Class.mTooltip.Active = False

        FSXE_Data_Class.mTooltip.SetToolTip(Me.btn_optionsTab, "Click to select general options screen")
        FSXE_Data_Class.mTooltip.SetToolTip(Me.btn_AdvancedSaveTab, "Click to select Advanced Install options screen")

        FSXE_Data_Class.mTooltip.SetToolTip(Me.btn_restore_backup, "Click to restore the currently selected backup")

        FSXE_Data_Class.mTooltip.SetToolTip(Me.btn_create_backup, "Click to create a new, timestamped, backup")
        FSXE_Data_Class.mTooltip.SetToolTip(Me.btn_viewLog, "Click to view currently selected Graphics log")
        FSXE_Data_Class.mTooltip.SetToolTip(Me.btn_DeslectAll, "Click to deselect all textures")
        FSXE_Data_Class.mTooltip.SetToolTip(Me.btn_SelectAll, "Click to select all textures")

        FSXE_Data_Class.mTooltip.SetToolTip(Me.cbo_backup, "Click to select a backup to restore")
        FSXE_Data_Class.mTooltip.SetToolTip(Me.cbo_logs, "Click to select a Graphics log file to view")

        FSXE_Data_Class.mTooltip.SetToolTip(Me.btn_InstallWxInfluenced, "Click to install Wx Influenced texture variants.")
        FSXE_Data_Class.mTooltip.SetToolTip(Me.btn_ValidateFiles, "Click to run a validation check of Graphics texture libraries.")

        FSXE_Data_Class.mTooltip.SetToolTip(Me.chk_ignoreSave, "Click to inhibit save reminder messages.")
        FSXE_Data_Class.mTooltip.SetToolTip(Me.chk_LaunchFSXAfterThemeInstall, "Click to direct Graphics to start FSX after theme install.")

        ' Reactivated only after every control has its text.
        FSXE_Data_Class.mTooltip.Active = True
        FSXE_Data_Class.mTooltip.ShowAlways = False
        FSXE_Data_Class.mTooltip.ShowAlways = True

    End Sub

    ''' <summary>
    ''' Disables the button of the tab being shown and enables the other one. With index 1,
    ''' btn_optionsTab is enabled and btn_AdvancedSaveTab is disabled; any index other than 0 or 1
    ''' enables both.
    ''' </summary>
    Private Sub EnableTabButtons(ByVal index As Integer)

        btn_optionsTab.Enabled = IIf(index = 0, False, True)
        btn_AdvancedSaveTab.Enabled = IIf(index = 1, False, True)

    End Sub

    ''' <summary>
    ''' Shows only the panel matching the index; an index other than 0 or 1 hides both panels.
    ''' </summary>
    Private Sub EnablePanels(ByVal index As Integer)

        pnl_optionsTab.Visible = IIf(index = 0, True, False)
        pnl_AdvancedSaveTab.Visible = IIf(index = 1, True, False)

    End Sub

    '----------------------------------------------------------------------- 
    'populate backups combo 
    '----------------------------------------------------------------------- 
    Private Sub popBackupsCombo()
        ' If this backups folder does not exist, GetDirectories throws DirectoryNotFoundException,
        ' and the exception propagates out of the constructor.
        Dim di As New IO.DirectoryInfo(FSXE_Data_Class.FSXEBackupAppData & "\backups")
        Dim diar As IO.DirectoryInfo()
        Dim dri As IO.DirectoryInfo

        ' Clearing first keeps a repeated call from duplicating entries.
        cbo_backup.Items.Clear()

        ' Only immediate subfolders are listed, in the order the file system returns them; each
        ' name is trimmed before it is added.
        diar = di.GetDirectories()
        For Each dri In diar
            cbo_backup.Items.Add(dri.Name.Trim)
        Next

        ' With no backups the list stays empty and SelectedIndex remains -1.
        If cbo_backup.Items.Count > 0 Then
            cbo_backup.SelectedIndex = 0
        End If

    End Sub

    '----------------------------------------------------------------------- 
    'populate logs combo to show logfiles
    '----------------------------------------------------------------------- 
    Public Sub popLogsCombo()

        ' Public so the list can be rebuilt later; clearing first avoids duplicates.
        cbo_logs.Items.Clear()

        ' Each of the eight fixed names is added only if that file exists in FSXEAppData, always
        ' in this order. If only Graphics_Log.txt and RandomizeLog.txt exist, the list has two
        ' entries and Graphics_Log.txt is selected.
        If IO.File.Exists(FSXE_Data_Class.FSXEAppData & "\error_log.txt") Then
            cbo_logs.Items.Add("error_log.txt")
        End If

        If IO.File.Exists(FSXE_Data_Class.FSXEAppData & "\createBackupLog.txt") Then
            cbo_logs.Items.Add("createBackupLog.txt")
        End If

        If IO.File.Exists(FSXE_Data_Class.FSXEAppData & "\restoreBackupLog.txt") Then
            cbo_logs.Items.Add("restoreBackupLog.txt")
        End If

        If IO.File.Exists(FSXE_Data_Class.FSXEAppData & "\Graphics_Log.txt") Then
            cbo_logs.Items.Add("Graphics_Log.txt")
        End If

        If IO.File.Exists(FSXE_Data_Class.FSXEAppData & "\InstallThemeLog.txt") Then
            cbo_logs.Items.Add("InstallThemeLog.txt")
        End If

        If IO.File.Exists(FSXE_Data_Class.FSXEAppData & "\missingFileListLog.txt") Then
            cbo_logs.Items.Add("missingFileListLog.txt")
        End If

        If IO.File.Exists(FSXE_Data_Class.FSXEAppData & "\RandomizeLog.txt") Then
            cbo_logs.Items.Add("RandomizeLog.txt")
        End If

        If IO.File.Exists(FSXE_Data_Class.FSXEAppData & "\WxInfluencedLog.txt") Then
            cbo_logs.Items.Add("WxInfluencedLog.txt")
        End If

        If cbo_logs.Items.Count > 0 Then
            cbo_logs.SelectedIndex = 0
        End If

    End Sub

    '----------------------------------------------------------------------- 
    'setup advanced install options from FSXE_Install_Props 
    '----------------------------------------------------------------------- 
    Private Sub popInstallProps()
        'sky 
        chk_SkyDawn.Checked = FSXE_Install_Props.InstallSkyDawn
        ' Each install property is copied one-to-one onto its own check box; nothing is derived or
        ' combined.
        chk_SkyDay.Checked = FSXE_Install_Props.InstallSkyDay
        chk_SkyDusk.Checked = FSXE_Install_Props.InstallSkyDusk
        chk_SkyNight.Checked = FSXE_Install_Props.InstallSkyNight
        chk_Sun.Checked = FSXE_Install_Props.InstallSun
        chk_Moon.Checked = FSXE_Install_Props.InstallMoon
        chk_Lightning.Checked = FSXE_Install_Props.InstallLightning
        chk_Flare.Checked = FSXE_Install_Props.InstallFlare

        'clouds 
        chk_Cirrus.Checked = FSXE_Install_Props.InstallCirrus
        chk_Clouds3D.Checked = FSXE_Install_Props.InstallClouds3D

        'water 
        chk_Water_Waves.Checked = FSXE_Install_Props.InstallWaterWaves
        chk_Water_Color_Inland_blue.Checked = FSXE_Install_Props.InstallWaterColorInlandBlue
        chk_Water_Color_Inland_brown.Checked = FSXE_Install_Props.InstallWaterColorInlandBrown
        chk_Water_Color_Ocean.Checked = FSXE_Install_Props.InstallWaterColorOcean
        chk_Water_Color_Tropical.Checked = FSXE_Install_Props.InstallWaterColorTropical

        'land 
        chk_Parking.Checked = FSXE_Install_Props.InstallParking
        chk_Airport_Signs.Checked = FSXE_Install_Props.InstallAirportSigns

        chk_Taxiway_Markings.Checked = FSXE_Install_Props.InstallTwyMarkings
        chk_Concrete_Twy.Checked = FSXE_Install_Props.InstallConcreteTwy
        chk_Asphalt_Twy.Checked = FSXE_Install_Props.InstallAsphaltTwy

        chk_Rwy_Bump.Checked = FSXE_Install_Props.InstallRwyBump
        chk_Rwy_Markings.Checked = FSXE_Install_Props.InstallRwyMarkings
        chk_Asphalt_Rwy.Checked = FSXE_Install_Props.InstallAsphaltRwy
        chk_Asphalt_Features.Checked = FSXE_Install_Props.InstallAsphaltRwyFeatures
        chk_Concrete_Features.Checked = FSXE_Install_Props.InstallConcreteRwyFeatures
        chk_Asphalt_Rwy_HW.Checked = FSXE_Install_Props.InstallAsphaltRwyHw
        chk_Concrete_Rwy.Checked = FSXE_Install_Props.InstallConcreteRwy
        chk_Concrete_Rwy_HW.Checked = FSXE_Install_Props.InstallConcreteRwyHw

        chk_halo.Checked = FSXE_Install_Props.InstallHalo
        chk_strobe.Checked = FSXE_Install_Props.InstallStrobe
        chk_spot.Checked = FSXE_Install_Props.InstallSpot
        chk_cockpit_precip.Checked = FSXE_Install_Props.InstallCockpitPrecip
        chk_external_precip.Checked = FSXE_Install_Props.InstallExternalPrecip
        chk_thunderstorms.Checked = FSXE_Install_Props.InstallThunderstorm
        chk_Roads.Checked = FSXE_Install_Props.InstallRoads
        chk_Roads_Hw.Checked = FSXE_Install_Props.InstallRoadsHw
        chk_Rail.Checked = FSXE_Install_Props.InstallRail

    End Sub

    '----------------------------------------------------------------------- 
    'configure program options 
    '----------------------------------------------------------------------- 
    Private Sub popCloudOptions()
        ' Only exact matches check a button. A cloudSize such as 8192 matches no case and leaves
        ' the designer's default choice untouched.
        Select Case FSXE_Data_Class.cloudSize
            Case 4096
                option_4096.Checked = True
            Case 2048
                option_2048.Checked = True
            Case 1024
                option_1024.Checked = True
            Case 512
                option_512.Checked = True
        End Select

        ' 0 selects 32-bit output and 1 selects DXT5; any other value changes nothing.
        Select Case FSXE_Data_Class.cloudOutput
            Case 0
                option_32bit.Checked = True
            Case 1
                option_dxt5.Checked = True
        End Select

        ' Uses the same 0/1 coding as cloudOutput, applied to the wave output buttons.
        Select Case FSXE_Data_Class.wavesOutput
            Case 0
                option_32bitwaves.Checked = True
            Case 1
                option_DXTwaves.Checked = True
        End Select

        ' Cirrus offers only three sizes; 4096 is not among them and would select nothing.
        Select Case FSXE_Data_Class.cirrusSize
            Case 512
                option_512cirrus.Checked = True
            Case 1024
                option_1024cirrus.Checked = True
            Case 2048
                option_2048cirrus.Checked = True
        End Select

        ' Water colour sizes run from 256 to 1024, so 2048 would match no button.
        Select Case FSXE_Data_Class.watercolorSize
            Case 256
                option_256watercolor.Checked = True
            Case 512
                option_512watercolor.Checked = True
            Case 1024
                option_1024watercolor.Checked = True
        End Select

        ' Waves have only two sizes, 512 and 1024.
        Select Case FSXE_Data_Class.wavesSize
            Case 512
                option_512waterwaves.Checked = True
            Case 1024
                option_1024waterwaves.Checked = True
        End Select

        ' Uses the same 0 = 32-bit, 1 = DXT coding as the cloud and wave outputs.
        Select Case FSXE_Data_Class.runwayOutput
            Case 0
                option_32bitrunwayfeatures.Checked = True
            Case 1
                option_dxtrunwayfeatures.Checked = True
        End Select

    End Sub

End Class

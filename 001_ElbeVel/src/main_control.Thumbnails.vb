' Shows, for the currently installed texture set, a thumbnail and a file-name label for each sky,
' water, airport, road, rail, light and sound item, spread over five tab panels. LoadImages is the
' refresh path: it updates the set-name label, then each Load*Images routine passes a path field
' and a name field to getThumbImage and copies the name into the matching label. Those path and
' name fields are shared state, so LoadImages must run after they hold the set to display. Tabs
' are chosen by one index, 0 to 4, that EnableTabButtons and EnablePanels both read, so the two
' are always called as a pair.
Partial Public Class main_control
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Builds the designer controls, turns on double-buffered user painting to cut flicker on
    ''' redraw, and opens on the sky tab (index 0). bDebug is assigned before anything else because
    ''' it decides below whether the backup XML button is shown.
    ''' </summary>
    Sub New()
        bDebug = False

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        ' UpdateStyles applies the style bits set just above; without it they may not take effect
        ' until the control next recreates its handle.
        Me.UpdateStyles()
        bLoading = True

        ' Index 0 disables the sky tab button and shows only the sky panel, giving the control a
        ' defined starting tab.
        EnableTabButtons(0)
        EnablePanels(0)

        lbl_CurrSet.Text = "Current Installed Set: " & CurrName

        ' The backup XML button is shown only when bDebug is True, which keeps CreateXML reachable
        ' only in debug runs.
        If bDebug = False Then
            btn_create_backup_xml.Visible = False
        Else
            btn_create_backup_xml.Visible = True
        End If

        bLoading = False
    End Sub

    ''' <summary>
    ''' Rebuilds the tooltip from scratch on each call; the earlier instance is disposed first so
    ''' repeated LoadImages calls do not leave several ToolTip objects attached to the same buttons.
    ''' </summary>
    Private Sub setTooltips()

        'Set up The ToolTip 
        If Not (mTooltip Is Nothing) Then
            mTooltip.Dispose()
        End If

        mTooltip = New ToolTip()
        mTooltip.AutoPopDelay = 10000
        mTooltip.InitialDelay = 500
        mTooltip.ReshowDelay = 500
        mTooltip.ShowAlways = False
        mTooltip.ShowAlways = True
        ' Tooltips stay inactive while their texts are assigned and are switched on again once all
        ' five tab buttons have text.
        mTooltip.Active = False
        mTooltip.SetToolTip(btn_SkyTab, "Click to select Sky/Clouds/Sun textures")
        mTooltip.SetToolTip(btn_WaterTab, "Click to select Water textures")
        mTooltip.SetToolTip(btn_RoadsTab, "Click to select Airport textures")
        mTooltip.SetToolTip(btn_OtherTab, "Click to select Lights/Sound textures")
        mTooltip.SetToolTip(btn_RoadsandRailTab, "Click to select Roads and Rail textures")
        mTooltip.Active = True
        mTooltip.ShowAlways = False
        mTooltip.ShowAlways = True

    End Sub

    ''' <summary>
    ''' Refreshes every thumbnail and label from the current path and name fields; the category
    ''' loaders are independent of each other, and setTooltips runs last so the tooltips are rebuilt
    ''' on every refresh.
    ''' </summary>
    Public Sub LoadImages()

        lbl_CurrSet.Text = ""
        lbl_CurrSet.Text = "Current Installed Set: " & CurrName

        LoadAirportImages()
        LoadLightsImages()
        LoadCloudImages()
        LoadSkyImages()
        LoadSunImages()
        LoadLightningImages()
        LoadWaterImages()
        LoadRoadsImages()
        LoadSoundsImages()
        setTooltips()

    End Sub

    ''' <summary>
    ''' Fills the airport panel, which is index 2. Each getThumbImage call receives the folder path
    ''' field and the file name field for one item, and the label beside the picture shows that same
    ''' file name.
    ''' </summary>
    Private Sub LoadAirportImages()

        'rwy

        picRwyAsphalt.Image = getThumbImage(mRwyAsphaltPath, mRwyAsphalt)
        lbl_asphaltrwy.Text = mRwyAsphalt

        picRwyAsphaltFeatures.Image = getThumbImage(mRwyAsphaltFeaturesPath, mRwyAsphaltFeatures)
        lbl_asphaltrwyfeatures.Text = mRwyAsphaltFeatures

        'twy
        picTaxiAsphalt.Image = getThumbImage(mTwyAsphaltPath, mTwyAsphalt)
        lbl_asphalttwy.Text = mTwyAsphalt

        picRwyConcrete.Image = getThumbImage(mRwyConcretePath, mRwyConcrete)
        lbl_concreterwy.Text = mRwyConcrete

        picRwyConcreteFeatures.Image = getThumbImage(mRwyConcreteFeaturesPath, mRwyConcreteFeatures)
        lbl_concreterwyfeatures.Text = mRwyConcreteFeatures

        picTaxiConcrete.Image = getThumbImage(mTwyConcretePath, mTwyConcrete)
        lbl_concretetwy.Text = mTwyConcrete

        picRwyMarkings.Image = getThumbImage(mRwyMarksPath, mRwyMarks)
        lbl_rwymarkings.Text = mRwyMarks

        picRwyBump.Image = getThumbImage(mRwyBumpPath, mRwyBump)
        lbl_rwybump.Text = mRwyBump

        picAptSigns.Image = getThumbImage(mAptsignPath, mAptsign)
        lbl_aptsigns.Text = mAptsign

        picParking.Image = getThumbImage(mParkingPath, mParking)
        lbl_parking.Text = mParking

    End Sub

    Private Sub LoadCloudImages()

        picCirrus.Image = getThumbImage(mCirrusPath, mCirrus)
        lbl_cirrus.Text = mCirrus

        picCumulus.Image = getThumbImage(mCumulusPath, mCumulus)
        lbl_cumulus.Text = mCumulus

        picStratus.Image = getThumbImage(mStratusPath, mStratus)
        lbl_stratus.Text = mStratus

        picWispy.Image = getThumbImage(mWispyPath, mWispy)
        lbl_wispy.Text = mWispy

    End Sub

    Private Sub LoadSkyImages()

    End Sub

    Private Sub LoadSunImages()

        picSun.Image = getThumbImage(mSunPath, mSun)
        lbl_sun.Text = mSun

        picMoon.Image = getThumbImage(mMoonPath, mMoon)
        lbl_moon.Text = mMoon

    End Sub

    Private Sub LoadLightningImages()

        'Labels.
        picLightning.Image = getThumbImage(mLightningPath, mLightning)
        lbl_lightning.Text = mLightning

        picFlare.Image = getThumbImage(mFlarePath, mFlare)
        lbl_flare.Text = mFlare

    End Sub

    Private Sub LoadWaterImages()

        picWaves.Image = getThumbImage(mWaterWavePath, mWaterWave)
        lbl_Waves.Text = mWaterWave

        picInlandBlue.Image = getThumbImage(mWaterColorInlandBluePath, mWaterColorInlandBlue)
        lbl_InlandBlue.Text = mWaterColorInlandBlue

        picInlandBrown.Image = getThumbImage(mWaterColorInlandBrownPath, mWaterColorInlandBrown)
        lbl_InlandBrown.Text = mWaterColorInlandBrown

        picOceanLow.Image = getThumbImage(mWaterColorOceanPath, mWaterColorOcean)
        lbl_OceanLow.Text = mWaterColorOcean

    End Sub

    ''' <summary>
    ''' Fills the roads and rail controls, both of which sit on the panel at index 3.
    ''' </summary>
    Private Sub LoadRoadsImages()

        'Labels.
        picRoad.Image = getThumbImage(mRoadsPath, mRoads)
        lbl_roads.Text = mRoads

        picRoadHw.Image = getThumbImage(mRoadsHwPath, mRoadsHw)
        lbl_roadsHw.Text = mRoadsHw

        'rail tab
        picRail.Image = getThumbImage(mRailPath, mRail)
        lbl_rail.Text = mRail

    End Sub

    Private Sub LoadLightsImages()

        picHalo.Image = getThumbImage(mHaloPath, mHalo)
        lbl_halo.Text = mHalo

        picStrobe.Image = getThumbImage(mStrobePath, mStrobe)
        lbl_strobe.Text = mStrobe

        picSpotlight.Image = getThumbImage(mSpotPath, mSpot)
        lbl_spot.Text = mSpot

    End Sub

    Private Sub LoadSoundsImages()

        picCockpitPrecip.Image = getThumbImage(mCockpitPrecipPath, mCockpitPrecip)
        lbl_cockpitPrecip.Text = mCockpitPrecip

        picExternalPrecip.Image = getThumbImage(mExternalPrecipPath, mExternalPrecip)
        lbl_externalPrecip.Text = mExternalPrecip

        picThunderstorm.Image = getThumbImage(mThunderstormPath, mThunderstorm)
        lbl_thunderstorms.Text = mThunderstorm

    End Sub

    ''' <summary>
    ''' Disables only the button of the tab now shown, so it cannot be clicked again while the
    ''' others stay usable. For example, index 2 disables btn_RoadsTab and enables the other four;
    ''' an index outside 0 to 4 enables all five.
    ''' </summary>
    Private Sub EnableTabButtons(ByVal index As Integer)

        btn_SkyTab.Enabled = IIf(index = 0, False, True)
        btn_WaterTab.Enabled = IIf(index = 1, False, True)
        btn_RoadsTab.Enabled = IIf(index = 2, False, True)
        btn_RoadsandRailTab.Enabled = IIf(index = 3, False, True)
        btn_OtherTab.Enabled = IIf(index = 4, False, True)

    End Sub

    ''' <summary>
    ''' Makes exactly one panel visible for an index from 0 to 4, hiding the rest; an index outside
    ''' that range hides them all. Callers pass it the same index they give EnableTabButtons.
    ''' </summary>
    Private Sub EnablePanels(ByVal index As Integer)

        pnl_skyTab.Visible = IIf(index = 0, True, False)
        pnl_waterTab.Visible = IIf(index = 1, True, False)
        pnl_Airport.Visible = IIf(index = 2, True, False)
        pnl_RoadsandRail.Visible = IIf(index = 3, True, False)
        pnl_otherTab.Visible = IIf(index = 4, True, False)

    End Sub

    Private Sub btn_random_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'choose a new random set
        Dim myrand As New Random()
        Dim lowerbound As Integer = 0
        ' Random.Next excludes the upper bound, so with 3 favourites the draw gives 0, 1 or 2.
        Dim upperbound As Integer = mainForm.cbo_Favs.Items.Count
        Dim newIndex As Integer = myrand.Next(lowerbound, upperbound)
        ' Keep drawing until the index differs from the current selection, so the click moves to
        ' a different favourite set whenever more than one is listed.
        While newIndex = mainForm.cbo_Favs.SelectedIndex AndAlso upperbound > 1
            newIndex = myrand.Next(lowerbound, upperbound)
        End While
        mainForm.cbo_Favs.SelectedIndex = newIndex
        ' NewName takes the text of the favourite that is now selected, read back from the combo
        ' box after the change.
        NewName = CStr(mainForm.cbo_Favs.Items(mainForm.cbo_Favs.SelectedIndex))
    End Sub

    Private Sub btn_create_backup_xml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_create_backup_xml.Click
        CreateXML()
    End Sub

    Private Sub btn_SkyTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SkyTab.Click
        EnableTabButtons(0)
        EnablePanels(0)
    End Sub

    ''' <summary>
    ''' Although the button's name refers to roads, it opens index 2, the airport panel, which
    ''' matches its tooltip; roads and rail are reached through index 3.
    ''' </summary>
    Private Sub btn_RoadsTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RoadsTab.Click
        'Enable airport tab
        EnableTabButtons(2)
        EnablePanels(2)
    End Sub

    Private Sub btn_RoadsandRailTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RoadsandRailTab.Click
        'Enable road tab
        EnableTabButtons(3)
        EnablePanels(3)
    End Sub

    Private Sub btn_WaterTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_WaterTab.Click
        EnableTabButtons(1)
        EnablePanels(1)
    End Sub

    ''' <summary>
    ''' Index 4 shows the lights and sound panel and disables this button until another tab is
    ''' chosen.
    ''' </summary>
    Private Sub btn_OtherTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OtherTab.Click
        'Enable 'other' tab
        EnableTabButtons(4)
        EnablePanels(4)
    End Sub
End Class

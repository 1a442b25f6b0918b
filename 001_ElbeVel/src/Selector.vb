Imports System.Reflection

''' <summary>
''' The home screen. The left list names every texture of a theme; picking one shows its variants
''' as thumbnails, and clicking a thumbnail makes that variant the selection: it sets the
''' FSXE_Texture_Set_Props name and path (mX, mXPath), marks the theme dirty and records the
''' texture in WxTextureCat/Name/Variation for the weather-influence dialog.
''' </summary>
Public Class Selector

    ''' <summary>One texture of a theme: its list label, its WxVariants.xml section and key, its
    ''' folder under AppPath\Data and the FSXE_Texture_Set_Props property (without the m).</summary>
    Private Class Item
        ''' <summary>
        ''' Label is what the list shows through ToString. WxCat and WxName go to the weather
        ''' fields. DataCat and DataSub build Path. Prop names the pair of Shared properties
        ''' m&lt;Prop&gt; and m&lt;Prop&gt;Path on FSXE_Texture_Set_Props.
        ''' </summary>
        Public Label, WxCat, WxName, DataCat, DataSub, Prop As String
        Public Sub New(label As String, wxCat As String, wxName As String, dataCat As String, dataSub As String, prop As String)
            Me.Label = label : Me.WxCat = wxCat : Me.WxName = wxName : Me.DataCat = dataCat : Me.DataSub = dataSub : Me.Prop = prop
        End Sub
        ''' <summary>
        ''' Path always ends with a backslash, e.g. Clouds/cumulus gives
        ''' AppPath\Data\Clouds\cumulus\. SelectVariant compares the stored path with this exact
        ''' string, so any change to its form marks every texture as changed.
        ''' </summary>
        Public ReadOnly Property Path As String
            Get
                Return FSXE_Data_Class.AppPath & "\Data\" & DataCat & "\" & DataSub & "\"
            End Get
        End Property
        ''' <summary>
        ''' The ListBox calls ToString to get the text of each entry, so only the label appears in
        ''' the list.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Label
        End Function
    End Class

    ''' <summary>
    ''' List order follows this array, and Selector_Init highlights entry 0 (Clouds: Cumulus) first.
    ''' Every Prop here must have both m&lt;Prop&gt; and m&lt;Prop&gt;Path on
    ''' FSXE_Texture_Set_Props, or the reflection in GetProp and SetProp gets no property. WxName
    ''' and DataSub can differ: Asphalt Runway records runway12 but reads variants from
    ''' runway_detail02.
    ''' </summary>
    Private ReadOnly mItems As Item() = {
        New Item("Clouds: Cumulus", "Solid_Clouds", "cumulus", "Clouds", "cumulus", "Cumulus"),
        New Item("Clouds: Stratus", "Solid_Clouds", "stratus", "Clouds", "stratus", "Stratus"),
        New Item("Clouds: Wispy", "Solid_Clouds", "wispy", "Clouds", "wispy", "Wispy"),
        New Item("Clouds: Cirrus", "Cirrus_Clouds", "cirrus", "Clouds", "cirrus", "Cirrus"),
        New Item("Sky: Dawn", "Sky", "sky_dawn", "Sky", "Dawn", "SkyDawn"),
        New Item("Sky: Day", "Sky", "sky_day", "Sky", "Day", "SkyDay"),
        New Item("Sky: Dusk", "Sky", "sky_dusk", "Sky", "Dusk", "SkyDusk"),
        New Item("Sky: Night", "Sky", "sky_night", "Sky", "Night", "SkyNight"),
        New Item("Sun", "Sun_And_Moon", "Sun", "Sun_And_Moon", "Sun", "Sun"),
        New Item("Moon", "Sun_And_Moon", "Moon", "Sun_And_Moon", "Moon", "Moon"),
        New Item("Lightning", "Lightning_And_Flare", "Lightning", "Lightning_And_Flare", "Lightning", "Lightning"),
        New Item("Flare", "Lightning_And_Flare", "Flare", "Lightning_And_Flare", "Flare", "Flare"),
        New Item("Water: Waves", "Water", "wave", "Water", "wave", "WaterWave"),
        New Item("Water: Inland Blue", "Water", "colorInlandBlue", "Water", "colorInlandBlue", "WaterColorInlandBlue"),
        New Item("Water: Inland Brown", "Water", "colorInlandBrown", "Water", "colorInlandBrown", "WaterColorInlandBrown"),
        New Item("Water: Ocean", "Water", "colorOcean", "Water", "colorOcean", "WaterColorOcean"),
        New Item("Water: Tropical", "Water", "colorTropical", "Water", "colorTropical", "WaterColorTropical"),
        New Item("Airport: Parking", "Airports", "parking", "Airports", "airport_parking_space", "Parking"),
        New Item("Airport: Signs", "Airports", "aptsign", "Airports", "aptsign", "Aptsign"),
        New Item("Airport: Asphalt Runway", "Airports", "runway12", "Airports", "runway_detail02", "RwyAsphalt"),
        New Item("Airport: Asphalt Runway Features", "Airports", "rwyAsphaltFeatures", "Airports", "runway12", "RwyAsphaltFeatures"),
        New Item("Airport: Asphalt Runway (Winter)", "Airports", "runway12_hw", "Airports", "runway12_hw", "RwyAsphaltHw"),
        New Item("Airport: Concrete Runway", "Airports", "runway11", "Airports", "runway_detail", "RwyConcrete"),
        New Item("Airport: Concrete Runway Features", "Airports", "rwyConcreteFeatures", "Airports", "runway11", "RwyConcreteFeatures"),
        New Item("Airport: Concrete Runway (Winter)", "Airports", "runway11_hw", "Airports", "runway11_hw", "RwyConcreteHw"),
        New Item("Airport: Runway Markings", "Airports", "runway_marks", "Airports", "runway_marks", "RwyMarks"),
        New Item("Airport: Runway Bump", "Airports", "runway_bump", "Airports", "runway_bump", "RwyBump"),
        New Item("Airport: Asphalt Taxiway", "Airports", "taxi_asphalt", "Airports", "taxi_asphalt", "TwyAsphalt"),
        New Item("Airport: Concrete Taxiway", "Airports", "taxi_concrete", "Airports", "taxi_concrete", "TwyConcrete"),
        New Item("Airport: Taxiway Markings", "Airports", "taxiway_marks", "Airports", "taxiway_marks", "TwyMarks"),
        New Item("Roads", "Road_And_Rail", "Road", "Road_And_Rail", "Road", "Roads"),
        New Item("Highways", "Road_And_Rail", "Road_Hw", "Road_And_Rail", "Road_Hw", "RoadsHw"),
        New Item("Railroad", "Road_And_Rail", "Railroad", "Road_And_Rail", "Railroad", "Rail"),
        New Item("Lights: Halo", "Lights", "halo", "Lights", "halo", "Halo"),
        New Item("Lights: Strobe", "Lights", "strobe", "Lights", "strobe", "Strobe"),
        New Item("Lights: Spot", "Lights", "spot", "Lights", "spot", "Spot"),
        New Item("Sound: Cockpit Precipitation", "Sounds", "precip_cockpit", "Sounds", "precip_cockpit", "CockpitPrecip"),
        New Item("Sound: External Precipitation", "Sounds", "precip_external", "Sounds", "precip_external", "ExternalPrecip"),
        New Item("Sound: Thunderstorm", "Sounds", "thunderstorm", "Sounds", "thunderstorm", "Thunderstorm")}

    ''' <summary>
    ''' mShots holds the screenshots of the variant on display, and mShotIndex is the one shown.
    ''' ShowShots replaces both together.
    ''' </summary>
    Private mShots As Image()
    Private mShotIndex As Integer

    ''' <summary>
    ''' The list gets its items here but no selection, so no thumbnails are drawn until
    ''' Selector_Init sets an index.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        For Each it As Item In mItems
            lst_Textures.Items.Add(it)
        Next
    End Sub

    ''' <summary>Variant currently chosen for the highlighted texture, and the folder holding it.</summary>
    Public ReadOnly Property SelectedVariant As String
        Get
            ' With nothing highlighted both properties return Nothing. Otherwise the Prop maps to
            ' a property name, e.g. Cumulus reads mCumulus and mCumulusPath.
            If CurrentItem() Is Nothing Then Return Nothing
            Return GetProp(CurrentItem().Prop)
        End Get
    End Property

    Public ReadOnly Property SelectedVariantPath As String
        Get
            If CurrentItem() Is Nothing Then Return Nothing
            Return GetProp(CurrentItem().Prop & "Path")
        End Get
    End Property

    Public ReadOnly Property SelectedScreenshot As Image
        Get
            ' Checking for an empty array first keeps mShots(0) from being read when a variant has
            ' no screenshots.
            If mShots Is Nothing OrElse mShots.Length = 0 Then Return Nothing
            Return mShots(mShotIndex)
        End Get
    End Property

    Private Function CurrentItem() As Item
        ' TryCast gives Nothing when no entry is selected, and every caller tests for that.
        Return TryCast(lst_Textures.SelectedItem, Item)
    End Function

    Private Shared Function GetProp(name As String) As String
        ' GetValue and SetValue get Nothing as the target object, which works only for Shared
        ' properties. Names are the Prop with "m" in front.
        Return CStr(GetType(FSXE_Texture_Set_Props).GetProperty("m" & name).GetValue(Nothing, Nothing))
    End Function

    Private Shared Sub SetProp(name As String, value As String)
        GetType(FSXE_Texture_Set_Props).GetProperty("m" & name).SetValue(Nothing, value, Nothing)
    End Sub

    ''' <summary>
    ''' Refreshes the screen for the set now selected (CurrSelName): the theme label and the
    ''' variants of the highlighted texture.
    ''' </summary>
    Public Sub Selector_Init()
        ' Shows both names because the set being browsed (CurrSelName) can differ from the
        ' installed one (CurrName).
        lbl_Theme.Text = "Theme: " & FSXE_Data_Class.CurrSelName & "     Installed: " & FSXE_Data_Class.CurrName
        ' On the first call, setting index 0 raises SelectedIndexChanged, which already runs
        ' ShowVariants. Later calls keep the user's texture and redraw it, because the selected
        ' set may have changed its stored variants.
        If lst_Textures.SelectedIndex < 0 Then
            lst_Textures.SelectedIndex = 0
        Else
            ShowVariants()
        End If
    End Sub

    Private Sub lst_Textures_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lst_Textures.SelectedIndexChanged
        ShowVariants()
    End Sub

    ''' <summary>Fills the thumbnail strip with every variant folder of the highlighted texture.</summary>
    Private Sub ShowVariants()
        Dim it As Item = CurrentItem()
        If it Is Nothing Then Return
        ' Layout is suspended so the strip is not laid out again after each tile is added.
        flp_Variants.SuspendLayout()
        For Each c As Control In flp_Variants.Controls
            c.Dispose()
        Next
        flp_Variants.Controls.Clear()
        ' The stored variant of this texture is read once. The tile with the same name is drawn in
        ' SteelBlue, and the label and screenshots show this variant.
        Dim current As String = GetProp(it.Prop)
        ' Each variant name is put in the Tag of the tile, the picture and the caption. This lets
        ' Variant_Click and SelectVariant find the name from whichever control was clicked.
        For Each v As String In FSXE_Texture_Set_Functions.getDirNames(it.DataSub, it.DataCat)
            Dim tile As New Panel With {.Size = New Size(128, 92), .Tag = v, .Margin = New Padding(4),
                                        .BackColor = If(v = current, Color.SteelBlue, Color.FromArgb(30, 40, 60))}
            Dim pic As New PictureBox With {.Location = New Point(4, 4), .Size = New Size(120, 68), .SizeMode = PictureBoxSizeMode.StretchImage,
                                            .Image = FSXE_Texture_Set_Functions.getThumbImage(it.Path, v), .Tag = v, .Cursor = Cursors.Hand}
            Dim lbl As New Label With {.Location = New Point(4, 73), .Size = New Size(120, 16), .Text = v, .ForeColor = Color.WhiteSmoke,
                                       .TextAlign = ContentAlignment.MiddleCenter, .Tag = v}
            ' The picture and the caption both respond to clicks. The panel's own edge does not.
            AddHandler pic.Click, AddressOf Variant_Click
            AddHandler lbl.Click, AddressOf Variant_Click
            tile.Controls.Add(pic)
            tile.Controls.Add(lbl)
            flp_Variants.Controls.Add(tile)
        Next
        flp_Variants.ResumeLayout()
        lbl_Texture.Text = it.Label & ":  " & current
        ' The preview button is shown only for the three Sounds entries.
        btn_PlaySound.Visible = (it.DataCat = "Sounds")
        ' The screenshots and weather fields follow the stored variant even before any click, so
        ' changing texture updates what the weather dialog sees.
        ShowShots(it, current)
        RecordWxTexture(it, current)
    End Sub

    Private Sub ShowShots(it As Item, variantName As String)
        mShots = FSXE_Texture_Set_Functions.GetTextureScreenShots(variantName, it.Path)
        ' The index goes back to 0 so that an index left over from a variant with more screenshots
        ' never points past the new array.
        mShotIndex = 0
        pic_Screenshot.Image = SelectedScreenshot
    End Sub

    Private Sub RecordWxTexture(it As Item, variantName As String)
        FSXE_Data_Class.WxTextureCat = it.WxCat
        FSXE_Data_Class.WxTextureName = it.WxName
        FSXE_Data_Class.WxTextureVariation = variantName
    End Sub

    ''' <summary>Makes the clicked variant the selection for the highlighted texture.</summary>
    Private Sub Variant_Click(sender As Object, e As EventArgs)
        ' The name comes from the clicked control's Tag. Clicks are only possible on tiles built
        ' for the highlighted item, so CurrentItem matches them.
        Dim it As Item = CurrentItem()
        Dim v As String = CStr(CType(sender, Control).Tag)
        SelectVariant(it, v)
    End Sub

    Private Sub SelectVariant(it As Item, v As String)
        ' The theme is marked dirty only when the name or the folder actually changes. Clicking
        ' the variant that is already stored leaves IsDirty as it was. Or (not OrElse) means both
        ' properties are always read.
        If GetProp(it.Prop) <> v Or GetProp(it.Prop & "Path") <> it.Path Then
            SetProp(it.Prop, v)
            SetProp(it.Prop & "Path", it.Path)
            FSXE_Texture_Set_Props.IsDirty = True
        End If
        ' Tiles are recoloured in place by comparing their Tag with the new name, without
        ' rebuilding the strip.
        For Each tile As Control In flp_Variants.Controls
            tile.BackColor = If(CStr(tile.Tag) = v, Color.SteelBlue, Color.FromArgb(30, 40, 60))
        Next
        lbl_Texture.Text = it.Label & ":  " & v
        ShowShots(it, v)
        RecordWxTexture(it, v)
        ' The main form's weather-influence button is shown and enabled after any click, even when
        ' nothing changed.
        FSXE_Engine.mainForm.btn_Update_Wx_Influenced.Visible = True
        FSXE_Engine.mainForm.btn_Update_Wx_Influenced.Enabled = True
    End Sub

    ''' <summary>Each click on the large picture shows the variant's next screenshot.</summary>
    Private Sub pic_Screenshot_Click(sender As Object, e As EventArgs) Handles pic_Screenshot.Click
        ' With no screenshots or only one there is nothing to cycle.
        If mShots Is Nothing OrElse mShots.Length < 2 Then Return
        ' Mod wraps the index, e.g. with three screenshots the clicks show 1, 2, 0, 1 and so on.
        mShotIndex = (mShotIndex + 1) Mod mShots.Length
        pic_Screenshot.Image = mShots(mShotIndex)
    End Sub

    Private Sub btn_PlaySound_Click(sender As Object, e As EventArgs) Handles btn_PlaySound.Click
        Dim it As Item = CurrentItem()
        If it Is Nothing Then Return
        ' One player is created the first time it is needed and shared through FSXE_Data_Class.
        ' Its Play stops any earlier preview before starting a new one.
        If FSXE_Data_Class.mSoundPlay Is Nothing Then FSXE_Data_Class.mSoundPlay = New FSXE_Sound
        ' Plays the first file name that GetSoundFileNames returns for the stored variant of this
        ' sound in the item's folder.
        FSXE_Data_Class.mSoundPlay.Play(FSXE_Texture_Set_Functions.GetSoundFileNames(GetProp(it.Prop), it.Path)(0))
    End Sub
End Class

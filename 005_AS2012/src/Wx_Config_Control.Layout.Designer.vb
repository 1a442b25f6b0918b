' Layout of the Wx Config panel. Both Wx_Config_Control designer files belong to other controls
' and stay out of the build; this file creates the controls the panel's code files use and points
' the other names they use for the same controls at them.
Partial Public Class Wx_Config_Control

    Private components As System.ComponentModel.IContainer

    ' Station and time.
    Friend WithEvents txt_StationID As System.Windows.Forms.TextBox
    Friend WithEvents lbl_station, lbl_full_name, lbl_stationdistance, lbl_closest2 As System.Windows.Forms.Label
    Friend WithEvents cb_day, cb_percent As System.Windows.Forms.ComboBox
    Friend WithEvents tb_time As System.Windows.Forms.TextBox
    ' Cloud layers.
    Friend WithEvents lb_cloudlayers As System.Windows.Forms.ListBox
    Friend WithEvents tb_cloudthickness As System.Windows.Forms.TextBox
    Friend WithEvents cb_cloudturb, cb_cloudcoverage, cb_cloudtype, cb_cloudshear, cb_cloudicing As System.Windows.Forms.ComboBox
    Friend WithEvents btn_DeleteCloudLayer As HiFiSimControls.HiFiButton
    ' Wind layers.
    Friend WithEvents lb_windlayers As System.Windows.Forms.ListBox
    Friend WithEvents grp_Winds As System.Windows.Forms.GroupBox
    Friend WithEvents tb_winddir, tb_windspeed, tb_temp, tb_dewpoint As System.Windows.Forms.TextBox
    Friend WithEvents cb_windturb, cb_windshear As System.Windows.Forms.ComboBox
    Friend WithEvents btn_EditWindLayer, btn_DeleteWindLayer As HiFiSimControls.HiFiButton
    ' Surface conditions and units.
    Friend WithEvents tb_visibility, tb_pressure, txt_Desc As System.Windows.Forms.TextBox
    Friend WithEvents cb_preciptype, cb_preciprate, cbo_Desc, Wind_DirectionBox, Temp_UnitBox As System.Windows.Forms.ComboBox
    Friend WithEvents AcceptOnlyRadio As System.Windows.Forms.RadioButton
    ' METAR text and actions.
    Friend WithEvents Metar_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Metar_ResetBox, btn_LoadMetar, btn_SaveMetar, btn_Report As HiFiSimControls.HiFiButton
    Friend WithEvents cmd_getdrt, cmd_gotomap, cmd_gotodwld, cmd_get_cur_wx, cmd_reset_turb, cmd_reset_alt As HiFiSimControls.HiFiButton

    ' Other names of the same controls (set in InitializeComponent).
    Friend WithEvents cbo_Clouds, cb_cloud As System.Windows.Forms.ListBox
    Friend WithEvents cbo_Winds, cb_winds As System.Windows.Forms.ListBox
    Friend WithEvents txt_WindSpeed, txt_WindTemp, txt_WindDP As System.Windows.Forms.TextBox
    Friend WithEvents txt_WindDir As System.Windows.Forms.TextBox
    Friend WithEvents cbo_WindTurb, cbo_WindShear, cbo_CloudType, cbo_SkyCover As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Visibility, txt_Altimeter, Station_box As System.Windows.Forms.TextBox
    Friend WithEvents cbo_VisUnits, cb_vis_switch, cbo_AltimeterUnits, txt_altswitch, ComboBox1, ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents cb_InCloudTurbulance, cb_ClearTurbulance, cb_dir, cb_closeststations As System.Windows.Forms.ComboBox
    Friend WithEvents SIDLabel As System.Windows.Forms.Label
    ' The cloud edit (Wx_Config_Control.LayerEdits cmd_EditCloud_Click) seeds the cloud dialog's slots 1 to 6
    ' from these names: the slots are thickness, turbulence, coverage, type, shear and icing.
    Friend txt_CloudDir, txt_CloudSpeed, txt_CloudTemp, txt_CloudDP, cbo_CloudTurb, cbo_CloudShear As System.Windows.Forms.Control

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SuspendLayout()
        Me.BackColor = System.Drawing.Color.FromArgb(40, 50, 60)
        Me.ForeColor = System.Drawing.Color.White
        Me.Name = "Wx_Config_Control"
        Me.Size = New System.Drawing.Size(853, 599)

        AddLabel(Me, 5, 8, 55, "Station")
        Me.txt_StationID = AddTextBox(Me, 60, 5, 70)
        Me.lbl_station = AddLabel(Me, 140, 8, 60, "")
        Me.lbl_full_name = AddLabel(Me, 205, 8, 300, "")
        Me.lbl_stationdistance = AddLabel(Me, 5, 32, 500, "")
        Me.lbl_closest2 = AddLabel(Me, 5, 54, 500, "")
        AddLabel(Me, 5, 82, 35, "Day")
        Me.cb_day = AddCombo(Me, 40, 79, 55)
        AddLabel(Me, 105, 82, 40, "Time")
        Me.tb_time = AddTextBox(Me, 145, 79, 55)
        AddLabel(Me, 215, 82, 80, "Stations %")
        Me.cb_percent = AddCombo(Me, 295, 79, 100)
        Me.lbl_globalprogress = AddLabel(Me, 520, 8, 320, "")

        ' Clouds.
        Dim grpClouds As New System.Windows.Forms.GroupBox()
        grpClouds.Text = "Cloud layers" : grpClouds.ForeColor = System.Drawing.Color.White
        grpClouds.Location = New System.Drawing.Point(5, 110) : grpClouds.Size = New System.Drawing.Size(415, 205)
        Me.Controls.Add(grpClouds)
        Me.lb_cloudlayers = New System.Windows.Forms.ListBox()
        Me.lb_cloudlayers.Location = New System.Drawing.Point(8, 20) : Me.lb_cloudlayers.Size = New System.Drawing.Size(100, 140)
        grpClouds.Controls.Add(Me.lb_cloudlayers)
        AddLabel(grpClouds, 115, 22, 85, "Thickness")
        Me.tb_cloudthickness = AddTextBox(grpClouds, 200, 19, 90)
        AddLabel(grpClouds, 115, 48, 85, "Turbulence")
        Me.cb_cloudturb = AddCombo(grpClouds, 200, 45, 90, "NIL", "LGT", "MOD", "SEV", "EXT")
        AddLabel(grpClouds, 115, 74, 85, "Coverage")
        Me.cb_cloudcoverage = AddCombo(grpClouds, 200, 71, 90, "NIL", "clear", "medium", "low", "high", "verycloudy", "io", "io1", "io2")
        AddLabel(grpClouds, 115, 100, 85, "Type")
        Me.cb_cloudtype = AddCombo(grpClouds, 200, 97, 90, "0", "1", "2", "3", "4", "5", "6", "7", "8", "9")
        AddLabel(grpClouds, 115, 126, 85, "Shear")
        Me.cb_cloudshear = AddCombo(grpClouds, 200, 123, 90, "NONE", "LOW", "MOD", "SEV")
        AddLabel(grpClouds, 115, 152, 85, "Icing")
        Me.cb_cloudicing = AddCombo(grpClouds, 200, 149, 90, "NIL", "SEV", "EXT")
        Me.btn_AddCloudLayer = AddButton(grpClouds, 8, 172, 80, "Add")
        Me.btn_EditCloudLayer = AddButton(grpClouds, 92, 172, 80, "Edit")
        Me.btn_DeleteCloudLayer = AddButton(grpClouds, 176, 172, 80, "Delete")

        ' Winds.
        Dim grpWindLayers As New System.Windows.Forms.GroupBox()
        grpWindLayers.Text = "Wind layers" : grpWindLayers.ForeColor = System.Drawing.Color.White
        grpWindLayers.Location = New System.Drawing.Point(430, 110) : grpWindLayers.Size = New System.Drawing.Size(415, 205)
        Me.Controls.Add(grpWindLayers)
        Me.lb_windlayers = New System.Windows.Forms.ListBox()
        Me.lb_windlayers.Location = New System.Drawing.Point(8, 20) : Me.lb_windlayers.Size = New System.Drawing.Size(100, 140)
        grpWindLayers.Controls.Add(Me.lb_windlayers)
        Me.grp_Winds = New System.Windows.Forms.GroupBox()
        Me.grp_Winds.Location = New System.Drawing.Point(112, 12) : Me.grp_Winds.Size = New System.Drawing.Size(295, 160)
        grpWindLayers.Controls.Add(Me.grp_Winds)
        AddLabel(Me.grp_Winds, 5, 14, 85, "Direction")
        Me.tb_winddir = AddTextBox(Me.grp_Winds, 90, 11, 90)
        AddLabel(Me.grp_Winds, 5, 38, 85, "Speed")
        Me.tb_windspeed = AddTextBox(Me.grp_Winds, 90, 35, 90)
        AddLabel(Me.grp_Winds, 5, 62, 85, "Temperature")
        Me.tb_temp = AddTextBox(Me.grp_Winds, 90, 59, 90)
        AddLabel(Me.grp_Winds, 5, 86, 85, "Dewpoint")
        Me.tb_dewpoint = AddTextBox(Me.grp_Winds, 90, 83, 90)
        AddLabel(Me.grp_Winds, 5, 110, 85, "Turbulence")
        Me.cb_windturb = AddCombo(Me.grp_Winds, 90, 107, 90, "NIL", "LGT", "MOD", "SEV", "EXT")
        AddLabel(Me.grp_Winds, 5, 134, 85, "Shear")
        Me.cb_windshear = AddCombo(Me.grp_Winds, 90, 131, 90, "NONE", "LOW", "MOD", "SEV")
        Me.btn_AddWindLayer = AddButton(grpWindLayers, 8, 172, 80, "Add")
        Me.btn_EditWindLayer = AddButton(grpWindLayers, 92, 172, 80, "Edit")
        Me.btn_DeleteWindLayer = AddButton(grpWindLayers, 176, 172, 80, "Delete")

        ' Surface conditions and units.
        Me.Label38 = AddLabel(Me, 5, 328, 70, "Visibility")
        Me.tb_visibility = AddTextBox(Me, 80, 325, 70)
        Me.cb_visunits = AddCombo(Me, 155, 325, 60, "SM", "m")
        Me.Label39 = AddLabel(Me, 230, 328, 70, "Altimeter")
        Me.tb_pressure = AddTextBox(Me, 305, 325, 70)
        Me.cb_pressunits = AddCombo(Me, 380, 325, 60, "inHg", "mb")
        Me.Label40 = AddLabel(Me, 455, 328, 90, "Precipitation")
        Me.cb_preciptype = AddCombo(Me, 545, 325, 150)
        Me.cb_preciprate = AddCombo(Me, 700, 325, 145)
        AddLabel(Me, 5, 360, 70, "Wind unit")
        Me.Wind_DirectionBox = AddCombo(Me, 80, 357, 70, "KT", "MPS")
        AddLabel(Me, 160, 360, 70, "Temp unit")
        Me.Temp_UnitBox = AddCombo(Me, 235, 357, 60, "F", "C")
        AddLabel(Me, 305, 360, 70, "Remark")
        Me.cbo_Desc = AddCombo(Me, 380, 357, 70, "", "RMK ")
        Me.txt_Desc = AddTextBox(Me, 455, 357, 240)
        Me.AcceptOnlyRadio = New System.Windows.Forms.RadioButton()
        Me.AcceptOnlyRadio.Location = New System.Drawing.Point(705, 357) : Me.AcceptOnlyRadio.Size = New System.Drawing.Size(140, 22)
        Me.AcceptOnlyRadio.Text = "Accept only"
        Me.Controls.Add(Me.AcceptOnlyRadio)

        ' METAR.
        AddLabel(Me, 5, 395, 70, "METAR")
        Me.Metar_TextBox = AddTextBox(Me, 80, 392, 600)
        Me.Metar_TextBox.Multiline = True : Me.Metar_TextBox.Height = 60
        Me.Metar_ResetBox = AddButton(Me, 690, 392, 75, "Reset")
        Me.btn_Report = AddButton(Me, 770, 392, 75, "Report")
        Me.btn_LoadMetar = AddButton(Me, 690, 424, 75, "Load")
        Me.btn_SaveMetar = AddButton(Me, 770, 424, 75, "Save")

        ' Actions.
        Me.cmd_getdrt = AddButton(Me, 5, 470, 160, "Apply weather")
        Me.cmd_get_cur_wx = AddButton(Me, 170, 470, 160, "Current weather")
        Me.cmd_reset_turb = AddButton(Me, 335, 470, 160, "Reset visibility")
        Me.cmd_reset_alt = AddButton(Me, 500, 470, 160, "Reset altimeter")
        Me.cmd_gotomap = AddButton(Me, 5, 502, 160, "Show on map")
        Me.cmd_gotodwld = AddButton(Me, 170, 502, 160, "Download")

        ' The other names of the same controls.
        Me.cbo_Clouds = Me.lb_cloudlayers : Me.cb_cloud = Me.lb_cloudlayers
        Me.cbo_Winds = Me.lb_windlayers : Me.cb_winds = Me.lb_windlayers
        Me.txt_WindDir = Me.tb_winddir : Me.txt_WindSpeed = Me.tb_windspeed : Me.txt_WindTemp = Me.tb_temp : Me.txt_WindDP = Me.tb_dewpoint
        Me.cbo_WindTurb = Me.cb_windturb : Me.cbo_WindShear = Me.cb_windshear
        Me.cbo_CloudType = Me.cb_cloudtype : Me.cbo_SkyCover = Me.cb_cloudcoverage
        Me.txt_CloudDir = Me.tb_cloudthickness : Me.txt_CloudSpeed = Me.cb_cloudturb : Me.txt_CloudTemp = Me.cb_cloudcoverage
        Me.txt_CloudDP = Me.cb_cloudtype : Me.cbo_CloudTurb = Me.cb_cloudshear : Me.cbo_CloudShear = Me.cb_cloudicing
        Me.txt_Visibility = Me.tb_visibility : Me.txt_Altimeter = Me.tb_pressure : Me.Station_box = Me.txt_StationID
        Me.cbo_VisUnits = Me.cb_visunits : Me.cb_vis_switch = Me.cb_visunits : Me.ComboBox2 = Me.cb_visunits
        Me.cbo_AltimeterUnits = Me.cb_pressunits : Me.txt_altswitch = Me.cb_pressunits : Me.ComboBox1 = Me.cb_pressunits
        Me.cb_InCloudTurbulance = Me.cb_preciptype : Me.cb_ClearTurbulance = Me.cb_preciprate
        Me.cb_dir = Me.cb_day : Me.cb_closeststations = Me.cb_percent : Me.SIDLabel = Me.lbl_station

        ' The list items the code reads (precipitation, days of the month) and the first unit of
        ' each choice.
        LoadPrecipItems()
        For d As Integer = 1 To 31
            Me.cb_day.Items.Add(d.ToString("00"))
        Next
        Me.cb_visunits.SelectedIndex = 0 : Me.cb_pressunits.SelectedIndex = 0
        Me.Wind_DirectionBox.SelectedIndex = 0 : Me.Temp_UnitBox.SelectedIndex = 1 : Me.cbo_Desc.SelectedIndex = 0

        ' The handlers the code files hold (Wx_Config_Control.StationWx uses Handles clauses). The layer
        ' lists and choices answer the user's pick (Click, SelectionChangeCommitted), so the code's
        ' own changes of a selection do not re-enter them.
        AddHandler btn_AddCloudLayer.Click, AddressOf cmd_InsertCloud_Click
        AddHandler btn_EditCloudLayer.Click, AddressOf cmd_EditCloud_Click
        AddHandler btn_DeleteCloudLayer.Click, AddressOf cmd_RemoveCloud_Click
        AddHandler lb_cloudlayers.Click, AddressOf cbo_Clouds_SelectedIndexChanged
        AddHandler btn_AddWindLayer.Click, AddressOf cmd_NewWind_Click
        AddHandler btn_EditWindLayer.Click, AddressOf cmd_EditWind_Click
        AddHandler btn_DeleteWindLayer.Click, AddressOf cmd_RemoveWind_Click
        AddHandler lb_windlayers.Click, AddressOf cbo_Winds_SelectedIndexChanged
        AddHandler cbo_Desc.SelectionChangeCommitted, AddressOf cbo_Desc_SelectedIndexChanged
        AddHandler txt_Desc.TextChanged, AddressOf txt_Desc_TextChanged
        AddHandler tb_temp.KeyPress, AddressOf txt_SignedDecimal_KeyPress
        AddHandler tb_dewpoint.KeyPress, AddressOf txt_SignedDecimal_KeyPress
        AddHandler tb_winddir.KeyPress, AddressOf txt_NumericOnly_KeyPress
        AddHandler tb_windspeed.KeyPress, AddressOf txt_NumericOnly_KeyPress
        AddHandler tb_visibility.KeyPress, AddressOf txt_Decimal_KeyPress
        AddHandler tb_pressure.KeyPress, AddressOf txt_Decimal_KeyPress
        AddHandler tb_visibility.TextChanged, AddressOf txt_Visibility_TextChanged
        AddHandler tb_pressure.TextChanged, AddressOf txt_Altimeter_TextChanged
        AddHandler cb_cloudtype.SelectionChangeCommitted, AddressOf cbo_CloudType_SelectedIndexChanged
        AddHandler cb_cloudcoverage.SelectionChangeCommitted, AddressOf cbo_SkyCover_SelectedIndexChanged
        AddHandler btn_Report.Click, AddressOf ASA_Reports_Click
        AddHandler btn_LoadMetar.Click, AddressOf Load_Metar_Click
        AddHandler btn_SaveMetar.Click, AddressOf Save_Metar_As_Click
        AddHandler Metar_ResetBox.Click, AddressOf Metar_Reset_Click
        AddHandler Metar_TextBox.LostFocus, AddressOf Metar_Box_LostFocus_Event
        AddHandler Metar_TextBox.KeyDown, AddressOf Metar_Box_Edit_Event

        Me.ResumeLayout(False)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Function AddButton(parent As Control, x As Integer, y As Integer, w As Integer, text As String) As HiFiSimControls.HiFiButton
        Dim b As New HiFiSimControls.HiFiButton()
        b.Location = New System.Drawing.Point(x, y) : b.Size = New System.Drawing.Size(w, 26) : b.Text = text
        parent.Controls.Add(b)
        Return b
    End Function
    Private Function AddTextBox(parent As Control, x As Integer, y As Integer, w As Integer) As System.Windows.Forms.TextBox
        Dim t As New System.Windows.Forms.TextBox()
        t.Location = New System.Drawing.Point(x, y) : t.Size = New System.Drawing.Size(w, 22)
        parent.Controls.Add(t)
        Return t
    End Function
    Private Function AddLabel(parent As Control, x As Integer, y As Integer, w As Integer, text As String) As System.Windows.Forms.Label
        Dim l As New System.Windows.Forms.Label()
        l.Location = New System.Drawing.Point(x, y) : l.Size = New System.Drawing.Size(w, 18) : l.Text = text
        parent.Controls.Add(l)
        Return l
    End Function
    Private Function AddCombo(parent As Control, x As Integer, y As Integer, w As Integer, ParamArray items() As String) As System.Windows.Forms.ComboBox
        Dim c As New System.Windows.Forms.ComboBox()
        c.Location = New System.Drawing.Point(x, y) : c.Size = New System.Drawing.Size(w, 22)
        c.Items.AddRange(items)
        parent.Controls.Add(c)
        Return c
    End Function
    ' --- Members the panel's code calls and no file defines ------------------------------------
    ' The panel's files name the same conversions several ways; these join them to the ones
    ' Wx_Config_Control.Metar writes out (Convert_Turbulence, Convert_Shear, Convert_Coverage, ...).

    Private Function ParseTurbulence(ByVal text As String) As Byte
        Return Convert_Turbulence(text)
    End Function
    Private Function TurbulenceToText(ByVal value As Byte) As String
        Return Convert_Turbulence(value)
    End Function
    Private Function WindTurbulenceKey(ByVal text As String) As Byte
        Return Convert_Turbulence(text)
    End Function
    Private Function WindTurbulenceDesc(ByVal value As Byte) As String
        Return Convert_Turbulence(value)
    End Function
    Private Function ParseShear(ByVal text As String) As Byte
        Return Convert_Shear(text)
    End Function
    Private Function ShearToText(ByVal value As Byte) As String
        Return Convert_Shear(value)
    End Function
    Private Function ShearKey(ByVal text As String) As Byte
        Return Convert_Shear(text)
    End Function
    Private Function ShearDesc(ByVal value As Byte) As String
        Return Convert_Shear(value)
    End Function
    Private Function CoverageToText(ByVal value As Byte) As String
        Return Convert_Coverage(value)
    End Function
    ''' <summary>The inverse of Convert_Coverage(Byte); an unknown text is coverage 1.</summary>
    Private Function ParseCoverage(ByVal text As String) As Byte
        For b As Byte = 0 To 8
            If Convert_Coverage(b) = text Then Return b
        Next
        Return 1
    End Function
    Private Function CloudTypeToText(ByVal value As Byte) As String
        Return value.ToString()
    End Function
    Private Function ParseCloudType(ByVal text As String) As Byte
        Return CByte(Math.Max(0, Math.Min(255, Val(text))))
    End Function
    Private Function ParseIcing(ByVal text As String) As Byte
        Return Convert_Icing(text)
    End Function
    ''' <summary>The inverse of Convert_Icing.</summary>
    Private Function IcingToText(ByVal value As Byte) As String
        Select Case value
            Case 1 : Return "SEV"
            Case 2 : Return "EXT"
            Case Else : Return "NIL"
        End Select
    End Function
    Private Function FormatWindDirection(ByVal value As Integer) As String
        Return Convert_Direction(value)
    End Function
    Private Function SkyWindDirDescription(ByVal value As Integer) As String
        Return Convert_Direction(value)
    End Function
    Private Function FormatWindSpeed(ByVal value As Integer) As String
        Return Convert_Speed(value)
    End Function
    Private Function SkyWindVelDescription(ByVal value As Integer) As String
        Return Convert_Speed(value)
    End Function

    ''' <summary>Precipitation type and rate are the index of their text in the panel's lists (LoadPrecipItems).</summary>
    Private Function PrecipTypeToText(ByVal value As Byte) As String
        Return ItemText(cb_preciptype, value)
    End Function
    Private Function PrecipRateToText(ByVal value As Byte) As String
        Return ItemText(cb_preciprate, value)
    End Function
    Private Function GetFSStrings(ByVal value As Byte) As String
        Return ItemText(cb_preciptype, value)
    End Function
    Private Function GetFSStrings(ByVal text As String) As Byte
        Return CByte(Math.Max(0, cb_preciptype.Items.IndexOf(text)))
    End Function
    Private Function GetFSRateStrings(ByVal value As Byte) As String
        Return ItemText(cb_preciprate, value)
    End Function
    Private Function GetWeatherPrimitiveRate(ByVal text As String) As Byte
        Return CByte(Math.Max(0, cb_preciprate.Items.IndexOf(text)))
    End Function
    Private Shared Function ItemText(ByVal list As ComboBox, ByVal index As Integer) As String
        If index < 0 OrElse index >= list.Items.Count Then index = 0
        Return CStr(list.Items(index))
    End Function

    ''' <summary>Pressure in whole millibars shown in the selected unit (index 0 inches).</summary>
    Private Function FormatPressure(ByVal millibars As String) As String
        If cb_pressunits.SelectedIndex = 0 Then Return AvMath.Conversion.MillibarsToInches(CSng(Val(millibars))).ToString("0.00")
        Return CStr(CInt(Val(millibars)))
    End Function
    ''' <summary>Visibility in statute miles shown in the selected unit (index 0 miles).</summary>
    Private Function FormatVisibility(ByVal statuteMiles As String) As String
        If cb_visunits.SelectedIndex = 0 Then Return CStr(Val(statuteMiles))
        Return AvMath.Conversion.SMToMeters(CSng(Val(statuteMiles))).ToString("0")
    End Function
    ''' <summary>The METAR pressure group of the altimeter text in the selected unit: A2992 or Q1013.</summary>
    Private Function WeatherPressureTranslate(ByVal text As String) As String
        If cb_pressunits.SelectedIndex = 0 Then Return "A" & CInt(Val(text) * 100).ToString("0000")
        Return "Q" & CInt(Val(text)).ToString("0000")
    End Function
    ''' <summary>Wind group with the speed in metres per second: "27015" gives "27008MPS".</summary>
    Private Function Convert_Speed_MetersSecs(ByVal windGroup As String) As String
        If windGroup Is Nothing OrElse windGroup.Length < 4 Then Return String.Empty
        Return windGroup.Substring(0, 3) & CInt(Val(windGroup.Substring(3)) * 0.514444).ToString("00") & "MPS"
    End Function
    ''' <summary>A Fahrenheit temperature text as whole degrees Celsius.</summary>
    Private Function Convert_Temperature_Text(ByVal fahrenheit As String) As String
        Return CInt((Val(fahrenheit) - 32) * 5 / 9).ToString()
    End Function

    ''' <summary>Shows wind layer index of the loaded weather; the layer edits (Wx_Config_Control.LayerEdits) work on the same layers.</summary>
    Private Sub SelectWindLayer(ByVal index As Integer)
        changingWind = True
        myWorldWeather = WxConfiginterpwx
        lb_windlayers.SelectedIndex = index
        tb_winddir.Text = FormatWindDirection(WxConfiginterpwx.Layers(index).DirectionT)
        tb_windspeed.Text = FormatWindSpeed(WxConfiginterpwx.Layers(index).SpeedKT)
        tb_temp.Text = WxConfiginterpwx.Layers(index).Temperature.ToString()
        tb_dewpoint.Text = WxConfiginterpwx.Layers(index).Dewpoint.ToString()
        cb_windturb.Text = TurbulenceToText(WxConfiginterpwx.Layers(index).Turbulence)
        cb_windshear.Text = ShearToText(WxConfiginterpwx.Layers(index).Shear)
        changingWind = False
    End Sub
    Private Sub ClearWindLayers()
        changingWind = True
        clearWindDisplay()
        changingWind = False
    End Sub
    Private Sub UpdateWindButtons()
        btn_DeleteWindLayer.Enabled = lb_windlayers.Items.Count > 0
        btn_EditWindLayer.Enabled = lb_windlayers.Items.Count > 0
    End Sub
    Private Sub RefreshDisplay()
        UpdateCloudButtons()
        UpdateWindButtons()
        toggleWindControl()
    End Sub
    Private Sub ValidateControls()
        RefreshDisplay()
    End Sub
    Private Sub cmd_RemoveWind_Click(ByVal sender As Object, ByVal e As EventArgs)
        If lb_windlayers.SelectedIndex < 0 Then Exit Sub
        changingWind = True
        removeWindLayer(lb_windlayers.SelectedIndex)
        changingWind = False
        ReassembleCloudString()
        RefreshDisplay()
    End Sub

    ' Cloud layer edits of Wx_Config_Control.LayerEdits under the names of Wx_Config_Control.vb.
    Private Sub changeCloudLayer(ByVal layer() As String, ByVal index As Integer)
        UpdateCloudLayer(layer, index)
    End Sub
    Private Function addNewCloudLayer(ByVal layer() As String) As Integer
        Return AddCloudLayer(layer)
    End Function
    Private Sub removeCloudLayer(ByVal index As Integer)
        If index >= 0 Then DeleteCloudLayer(index)
    End Sub
    Private Sub cloudLayerInfo(ByVal index As Integer)
        If index < 0 OrElse WxConfiginterpwx.Clouds Is Nothing OrElse index > UBound(WxConfiginterpwx.Clouds) Then Exit Sub
        SelectCloudLayer(index)
    End Sub

    ' The decoded-METAR tables of Wx_Config_Control.Metar are the panel's layer lists.
    Private Sub Clear_Cloud_BoxTable()
        ClearCloudLayers()
    End Sub
    Private Sub Set_Control_Values(ByVal layer() As String)
        AddCloudLayer(layer)
    End Sub
    Private Sub Convert_Cloud_BoxValues(ByVal index As Integer)
        cloudLayerInfo(index)
    End Sub
    Private Sub Update_Cloud_BoxTable()
        UpdateCloudButtons()
    End Sub
    Private Sub Reset_WindLayer_BoxTable()
        ClearWindLayers()
    End Sub
    Private Sub Set_Control_ValuesSD(ByVal layer() As String)
        addNewWindLayerAtEnd(layer)
    End Sub
    Private Sub Convert_WindLayer_BoxValues(ByVal index As Integer)
        windLayerInfo(index)
    End Sub
    Private Sub Update_WindLayer_BoxTable()
        toggleWindControl()
        UpdateWindButtons()
    End Sub
    ''' <summary>Shows the decoded visibility in the selected unit.</summary>
    Private Sub Decode_VisiTempBox(ByVal ws As WorldData.Weather.WeatherType)
        loadingData = True
        CurrGridVis = CStr(CInt(ws.VisibilitySM))
        tb_visibility.Text = FormatVisibility(CurrGridVis)
        loadingData = False
    End Sub
    ''' <summary>Shows the decoded altimeter in the selected unit.</summary>
    Private Sub Decode_Pressure(ByVal ws As WorldData.Weather.WeatherType)
        loadingData = True
        CurrGridAlt = CStr(CInt(ws.AltimeterQNH))
        tb_pressure.Text = FormatPressure(CurrGridAlt)
        loadingData = False
    End Sub

    ''' <summary>
    ''' Builds the METAR of the weather on the panel into the METAR box (and the stored report storedMetar):
    ''' station, day and time (when numeric), surface wind (layer 0), visibility, cloud layers (coverage in eighths:
    ''' 1-2 FEW, 3-4 SCT, 5-7 BKN, 8 OVC; base in hundreds of feet), temperature/dewpoint, altimeter
    ''' and the remark.
    ''' </summary>
    Private Sub ReassembleCloudString()
        Dim parts As New List(Of String)
        If Not String.IsNullOrEmpty(WxConfigCurrStation) Then parts.Add(UCase(WxConfigCurrStation))
        If IsNumeric(CurrGridTime) Then parts.Add(CurrGridTime & "Z")
        Dim surface As WorldData.Weather.LayerType = Nothing
        Dim hasSurface As Boolean = myWorldWeather.Layers IsNot Nothing AndAlso myWorldWeather.Layers.Length > 0
        If hasSurface Then
            surface = myWorldWeather.Layers(0)
            parts.Add(Convert_Direction(surface.DirectionT) & Convert_Speed(surface.SpeedKT) & "KT")
        End If
        If cb_visunits.SelectedIndex = 0 Then
            parts.Add(CInt(Val(tb_visibility.Text)).ToString() & "SM")
        Else
            parts.Add(Math.Min(9999, CInt(Val(tb_visibility.Text))).ToString("0000"))
        End If
        If WxConfiginterpwx.Clouds Is Nothing OrElse WxConfiginterpwx.Clouds.Length = 0 Then
            parts.Add("CLR")
        Else
            For Each c As WorldData.Weather.CloudType In WxConfiginterpwx.Clouds
                Dim code As String
                Select Case c.Coverage
                    Case 0 To 2 : code = "FEW"
                    Case 3 To 4 : code = "SCT"
                    Case 5 To 7 : code = "BKN"
                    Case Else : code = "OVC"
                End Select
                parts.Add(code & (c.BaseAltitudeFT \ 100).ToString("000"))
            Next
        End If
        If hasSurface Then parts.Add(MetarTemperature(surface.Temperature) & "/" & MetarTemperature(surface.Dewpoint))
        If tb_pressure.Text.Trim <> String.Empty Then parts.Add(WeatherPressureTranslate(tb_pressure.Text))
        If Not String.IsNullOrEmpty(myDescString) Then parts.Add(myDescString.Trim)
        storedMetar = String.Join(" ", parts)
        Metar_TextBox.Text = storedMetar
    End Sub
    Private Shared Function MetarTemperature(ByVal celsius As Single) As String
        Dim t As Integer = CInt(Math.Round(celsius))
        If t < 0 Then Return "M" & (-t).ToString("00")
        Return t.ToString("00")
    End Function
End Class

' Layout of the Map panel. Map_Control.Designer.vb belongs to another control and stays out of the
' build; this file creates the controls declared in Map_Control.vb and points the other names the
' map's code files use for the same controls at them.
Partial Public Class Map_Control

    ' Other names of the controls declared in Map_Control.vb (set in InitializeComponent).
    Friend WithEvents PictureBox_Map As System.Windows.Forms.PictureBox
    Friend WithEvents MapImage, PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents DataGridView_Waypoints, DGVDep, lvw_Waypoints, WaypointListBox As System.Windows.Forms.DataGridView
    Friend WithEvents trackerrange, zm_OOFInt, Map_Range, ZoomBar, tracbar_MapIntensity As HiFiSimControls.HiFiTrackBar
    Friend WithEvents Map_Range_Text, tb_range, Label_Range, Label_FPInfo As System.Windows.Forms.Label
    Friend WithEvents mWind_Label, cbo_Level, ShowWindsAtCombo As System.Windows.Forms.TextBox
    Friend WithEvents txtstationentry, txt_Code, mapLoc, txtSearchID, txt_search_ICAO, UserTrackBox As System.Windows.Forms.TextBox
    Friend WithEvents txtmanualente As System.Windows.Forms.TextBox
    Friend WithEvents chkbx_InitLock, mcontextrotate, CheckBox_AcftIcon, FollowUserCheckBox, chk_Temps, RadioButton1 As System.Windows.Forms.CheckBox
    Friend WithEvents mchkshowstations, checkbox_showstations, mchkshowairports, chkbx_ShowAirports As System.Windows.Forms.CheckBox
    Friend WithEvents mchkshowroutes, chkbx_ShowRoute, mchkshowclouds, chkbx_ShowClouds As System.Windows.Forms.CheckBox
    Friend WithEvents mchkshowprecip, chkbx_showprecip, mchkshowvis, ck_show_vis, mchkshowwinds, chkbx_ShowWinds As System.Windows.Forms.CheckBox
    Friend WithEvents mchkshowMETREPs, checkbox_showmetreports, btn_Load_Map, mchkVORNDBs, checkbox_showvorndbs As System.Windows.Forms.CheckBox
    Friend WithEvents mTimer As System.Windows.Forms.Timer
    Friend WithEvents rtbairport, TreeView_ASAWxFiles As System.Windows.Forms.TreeView

    ' Load state of the weather tree (Map_Control.LoadWeather).
    Private m_Loading As Boolean
    Private m_Dirty As Boolean

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.imgTreeView = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox_Map = New System.Windows.Forms.PictureBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.tvw_weather = New System.Windows.Forms.TreeView()
        Me.SuspendLayout()

        ' Blank tree images: 0 folder, 1 weather file (no art in the repository).
        Me.imgTreeView.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgTreeView.Images.Add(New System.Drawing.Bitmap(16, 16))
        Me.imgTreeView.Images.Add(New System.Drawing.Bitmap(16, 16))

        Me.BackColor = System.Drawing.Color.FromArgb(40, 50, 60)
        Me.ForeColor = System.Drawing.Color.White
        Me.Name = "Map_Control"
        Me.Size = New System.Drawing.Size(853, 599)

        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Size = New System.Drawing.Size(600, 400)
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.PictureBox_Map.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_Map.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox_Map.AllowDrop = True
        Me.PictureBox_Map.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Panel1.Controls.Add(Me.PictureBox_Map)
        Me.Controls.Add(Me.Panel1)

        Me.DataGridView1.Location = New System.Drawing.Point(3, 408)
        Me.DataGridView1.Size = New System.Drawing.Size(600, 150)
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.FromArgb(40, 50, 60)
        Me.DataGridView1.ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(50, 120, 215)
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.RowHeadersVisible = False
        Me.Controls.Add(Me.DataGridView1)

        ' Right column: seek, pan, zoom, range, winds level, layers, intensity, legend, weather files.
        Me.txt_seek_station = AddTextBox(610, 5, 80)
        Me.btn_find_now = AddButton(695, 3, 70, "Go")
        Me.btn_north_west = AddButton(610, 33, 36, "NW")
        Me.btn_north = AddButton(648, 33, 36, "N")
        Me.btn_north_east = AddButton(686, 33, 36, "NE")
        Me.btn_west = AddButton(610, 61, 36, "W")
        Me.btn_center = AddButton(648, 61, 36, "C")
        Me.btn_east = AddButton(686, 61, 36, "E")
        Me.btn_south_west = AddButton(610, 89, 36, "SW")
        Me.btn_south = AddButton(648, 89, 36, "S")
        Me.btn_south_east = AddButton(686, 89, 36, "SE")
        Me.btn_zoom_in = AddButton(735, 33, 50, "+")
        Me.btn_zoom_out = AddButton(735, 61, 50, "-")
        Me.Label3 = AddLabel(610, 122, 50, "Range")
        Me.lbl_Range = AddLabel(665, 122, 60, "")
        Me.slider_range = AddTrackBar(610, 140, 235, 0, 10)
        Me.Label9 = AddLabel(610, 178, 80, "Winds level")
        Me.btn_winds_level_minus = AddButton(695, 174, 26, "<")
        Me.txt_winds_level = AddTextBox(723, 176, 70)
        Me.btn_winds_level_plus = AddButton(795, 174, 26, ">")
        Me.txtmanualente = AddTextBox(823, 176, 25)
        Me.Label7 = AddLabel(610, 206, 80, "Wx range")
        Me.btn_wx_range_minus = AddButton(695, 202, 26, "<")
        Me.txt_wx_range = AddTextBox(723, 204, 70)
        Me.btn_wx_range_plus = AddButton(795, 202, 26, ">")
        Me.chk_lock_to_FS_position = AddCheckBox(610, 232, "Lock to aircraft")
        Me.chk_Stations = AddCheckBox(610, 252, "Stations")
        Me.chk_airports = AddCheckBox(730, 252, "Airports")
        Me.chk_VORNDBs = AddCheckBox(610, 272, "VOR/NDB")
        Me.chk_route = AddCheckBox(730, 272, "Route")
        Me.chk_clouds = AddCheckBox(610, 292, "Clouds")
        Me.chk_precipitation = AddCheckBox(730, 292, "Precipitation")
        Me.chk_visibility = AddCheckBox(610, 312, "Visibility")
        Me.chk_winds = AddCheckBox(730, 312, "Winds")
        Me.chk_METREPs = AddCheckBox(610, 332, "Met reports")
        Me.Label2 = AddLabel(610, 356, 80, "Intensity")
        Me.slide_gamma = AddTrackBar(690, 352, 155, 0, 20)
        Me.btn_Legends = AddButton(610, 386, 110, "Legend")
        Me.btn_Briefing = AddButton(725, 386, 120, "Briefing")
        Me.Label1 = AddLabel(610, 418, 200, "Weather files")
        Me.tvw_weather.Location = New System.Drawing.Point(610, 436)
        Me.tvw_weather.Size = New System.Drawing.Size(235, 122)
        Me.tvw_weather.ImageList = Me.imgTreeView
        Me.Controls.Add(Me.tvw_weather)
        ' Bottom row: route and waypoint buttons.
        Me.Label4 = AddLabel(3, 566, 40, "Route")
        Me.lbl_route = AddLabel(45, 566, 200, "")
        Me.btn_add_waypoint = AddButton(250, 562, 80, "Add")
        Me.btn_delete_waypoint = AddButton(333, 562, 80, "Delete")
        Me.btn_change_flight_plan = AddButton(416, 562, 110, "Flight plan")
        Me.lbl_globalprogress = AddLabel(610, 566, 235, "")

        Me.Timer1.Interval = 500

        ' The other names of the same controls.
        Me.MapImage = Me.PictureBox_Map : Me.PictureBox1 = Me.PictureBox_Map
        Me.DataGridView_Waypoints = Me.DataGridView1 : Me.DGVDep = Me.DataGridView1
        Me.lvw_Waypoints = Me.DataGridView1 : Me.WaypointListBox = Me.DataGridView1
        Me.trackerrange = Me.slider_range : Me.zm_OOFInt = Me.slider_range : Me.Map_Range = Me.slider_range : Me.ZoomBar = Me.slider_range
        Me.tracbar_MapIntensity = Me.slide_gamma
        Me.Map_Range_Text = Me.lbl_Range : Me.tb_range = Me.lbl_Range : Me.Label_Range = Me.lbl_Range
        Me.Label_FPInfo = Me.lbl_route
        Me.mWind_Label = Me.txt_winds_level : Me.cbo_Level = Me.txt_winds_level : Me.ShowWindsAtCombo = Me.txt_winds_level
        Me.txtstationentry = Me.txt_seek_station : Me.txt_Code = Me.txt_seek_station : Me.mapLoc = Me.txt_seek_station
        Me.txtSearchID = Me.txt_seek_station : Me.txt_search_ICAO = Me.txt_seek_station : Me.UserTrackBox = Me.txt_seek_station
        Me.chkbx_InitLock = Me.chk_lock_to_FS_position : Me.mcontextrotate = Me.chk_lock_to_FS_position
        Me.CheckBox_AcftIcon = Me.chk_lock_to_FS_position : Me.FollowUserCheckBox = Me.chk_lock_to_FS_position
        Me.chk_Temps = Me.chk_lock_to_FS_position : Me.RadioButton1 = Me.chk_lock_to_FS_position
        Me.mchkshowstations = Me.chk_Stations : Me.checkbox_showstations = Me.chk_Stations
        Me.mchkshowairports = Me.chk_airports : Me.chkbx_ShowAirports = Me.chk_airports
        Me.mchkshowroutes = Me.chk_route : Me.chkbx_ShowRoute = Me.chk_route
        Me.mchkshowclouds = Me.chk_clouds : Me.chkbx_ShowClouds = Me.chk_clouds
        Me.mchkshowprecip = Me.chk_precipitation : Me.chkbx_showprecip = Me.chk_precipitation
        Me.mchkshowvis = Me.chk_visibility : Me.ck_show_vis = Me.chk_visibility
        Me.mchkshowwinds = Me.chk_winds : Me.chkbx_ShowWinds = Me.chk_winds
        Me.mchkshowMETREPs = Me.chk_METREPs : Me.checkbox_showmetreports = Me.chk_METREPs : Me.btn_Load_Map = Me.chk_METREPs
        Me.mchkVORNDBs = Me.chk_VORNDBs : Me.checkbox_showvorndbs = Me.chk_VORNDBs
        Me.mTimer = Me.Timer1
        Me.rtbairport = Me.tvw_weather : Me.TreeView_ASAWxFiles = Me.tvw_weather
        Me.TreeView1 = Me.tvw_weather : Me.ImageList1 = Me.imgTreeView : Me.DropTarget = Me.Panel1
        Me.PopUpDialog = Me.poppopup : Me.oContextMenuPopUp = Me.poppopup : Me.legendsFrm = Me.LegendsForm

        ' The handlers the code files hold.
        AddHandler PictureBox_Map.MouseClick, AddressOf Map_Control_MouseClick
        AddHandler PictureBox_Map.MouseDown, AddressOf DGVDep_MouseDown
        AddHandler PictureBox_Map.MouseUp, AddressOf DGVDep_MouseUp
        AddHandler PictureBox_Map.MouseUp, AddressOf MapImage_MouseUp
        AddHandler PictureBox_Map.MouseWheel, AddressOf MapImage_MouseWheel
        AddHandler PictureBox_Map.MouseEnter, AddressOf Map_Control_MouseEnter
        AddHandler PictureBox_Map.DragEnter, AddressOf DGVDep_DragEnter
        AddHandler PictureBox_Map.DragDrop, AddressOf DGVDep_DragDrop
        AddHandler PictureBox_Map.DragEnter, AddressOf DragEnter_Event
        AddHandler PictureBox_Map.DragOver, AddressOf DragOver_Event
        AddHandler PictureBox_Map.DragLeave, AddressOf DragLeave_Event
        AddHandler PictureBox_Map.DragDrop, AddressOf DragDrop_Event
        AddHandler Me.Leave, AddressOf mMap_Leave
        AddHandler tvw_weather.MouseDown, AddressOf rtbairport_MouseDown
        AddHandler tvw_weather.MouseMove, AddressOf rtbairport_MouseMove
        AddHandler tvw_weather.DoubleClick, AddressOf rtbairport_DoubleClick
        AddHandler DataGridView1.CellPainting, AddressOf DataGridView_Waypoints_CellPainting
        AddHandler DataGridView1.Click, AddressOf DataGridView_Waypoints_Click
        AddHandler DataGridView1.DoubleClick, AddressOf DataGridView_Waypoints_DoubleClick
        AddHandler Timer1.Tick, AddressOf Animate_Clicked
        AddHandler slider_range.ValueChanged, AddressOf Map_Range_ValueChanged
        AddHandler slide_gamma.ValueChanged, AddressOf Range_ValueChanged
        AddHandler txt_seek_station.KeyPress, AddressOf Range_GotEnter
        AddHandler btn_find_now.Click, AddressOf TextBox_GoID_Validated
        AddHandler btn_west.Click, AddressOf btn_gotohome_Click
        AddHandler btn_north_west.Click, AddressOf btn_gotonorth_Click
        AddHandler btn_north.Click, AddressOf btn_gotosoouth_Click
        AddHandler btn_north_east.Click, AddressOf btn_gotoeast_Click
        AddHandler btn_east.Click, AddressOf btn_gotoeaast_Click
        AddHandler btn_south_east.Click, AddressOf btn_gotoSouthEast_Click
        AddHandler btn_south.Click, AddressOf btn_gotoSouth_Click
        AddHandler btn_south_west.Click, AddressOf btn_gotoSouthWest_Click
        AddHandler btn_center.Click, AddressOf Btn_RefLoc_Menu_Click
        AddHandler btn_zoom_in.Click, AddressOf Range_Changed
        AddHandler btn_zoom_out.Click, AddressOf Range_Changed_Up
        AddHandler btn_winds_level_minus.Click, AddressOf WindAlt_Down
        AddHandler btn_winds_level_plus.Click, AddressOf WindAlt_Up
        AddHandler btn_wx_range_minus.Click, AddressOf Range_Decrease
        AddHandler btn_wx_range_plus.Click, AddressOf Range_Increase
        AddHandler btn_Legends.Click, AddressOf Legends_Form_GotFocus
        AddHandler chk_lock_to_FS_position.CheckedChanged, AddressOf NavLockTog_Changed
        AddHandler chk_Stations.CheckedChanged, AddressOf TogStations_Changed
        AddHandler chk_airports.CheckedChanged, AddressOf TogAirports_Changed
        AddHandler chk_VORNDBs.CheckedChanged, AddressOf TogVORNDBs_Changed
        AddHandler chk_route.CheckedChanged, AddressOf TogRoute_Changed
        AddHandler chk_clouds.CheckedChanged, AddressOf TogClouds_Changed
        AddHandler chk_precipitation.CheckedChanged, AddressOf TogPrecip_Changed
        AddHandler chk_visibility.CheckedChanged, AddressOf TogVis_Changed
        AddHandler chk_winds.CheckedChanged, AddressOf TogWinds_Changed
        AddHandler chk_METREPs.CheckedChanged, AddressOf TogMETREPs_Changed

        Me.ResumeLayout(False)
    End Sub

    Private Function AddButton(x As Integer, y As Integer, w As Integer, text As String) As HiFiSimControls.HiFiButton
        Dim b As New HiFiSimControls.HiFiButton()
        b.Location = New System.Drawing.Point(x, y) : b.Size = New System.Drawing.Size(w, 26) : b.Text = text
        Me.Controls.Add(b)
        Return b
    End Function
    Private Function AddTextBox(x As Integer, y As Integer, w As Integer) As System.Windows.Forms.TextBox
        Dim t As New System.Windows.Forms.TextBox()
        t.Location = New System.Drawing.Point(x, y) : t.Size = New System.Drawing.Size(w, 22)
        Me.Controls.Add(t)
        Return t
    End Function
    Private Function AddLabel(x As Integer, y As Integer, w As Integer, text As String) As System.Windows.Forms.Label
        Dim l As New System.Windows.Forms.Label()
        l.Location = New System.Drawing.Point(x, y) : l.Size = New System.Drawing.Size(w, 18) : l.Text = text
        Me.Controls.Add(l)
        Return l
    End Function
    Private Function AddCheckBox(x As Integer, y As Integer, text As String) As System.Windows.Forms.CheckBox
        Dim c As New System.Windows.Forms.CheckBox()
        c.Location = New System.Drawing.Point(x, y) : c.Size = New System.Drawing.Size(If(x < 700, 118, 120), 20) : c.Text = text
        Me.Controls.Add(c)
        Return c
    End Function
    Private Function AddTrackBar(x As Integer, y As Integer, w As Integer, min As Decimal, max As Decimal) As HiFiSimControls.HiFiTrackBar
        Dim t As New HiFiSimControls.HiFiTrackBar()
        t.Location = New System.Drawing.Point(x, y) : t.Size = New System.Drawing.Size(w, 30)
        t.Minimum = min : t.Maximum = max : t.SmallChange = 1 : t.LargeChange = 1
        Me.Controls.Add(t)
        Return t
    End Function

    ' --- Members the map's code calls and no file defines -------------------------------------

    ''' <summary>FillTreeView (Map_Control.LoadWeather) is Load_WxFilesTree (Map_Control.WxFilesAndWaypoints) under another name.</summary>
    Private Sub FillTreeView()
        Load_WxFilesTree()
    End Sub

    ''' <summary>ShowWindAlt (Map_Control.PanZoomLayers) shows the winds level: Update_Winds_Level (Map_Control.MouseEvents).</summary>
    Private Sub ShowWindAlt()
        Update_Winds_Level()
    End Sub

    ''' <summary>UpdateMapLabels (Map_Control.PanZoomLayers) is Update_MapInfoLabels (Map_Control.WxFilesAndWaypoints).</summary>
    Private Sub UpdateMapLabels()
        Update_MapInfoLabels()
    End Sub

    ''' <summary>One wheel notch moves the range slider one position (higher positions zoom in).</summary>
    Private Sub Tracker_Bar_Increment(ByVal sender As Object, ByVal e As EventArgs)
        If slider_range.Value < slider_range.Maximum Then slider_range.Value += 1
    End Sub
    Private Sub Tracker_Bar_Decrement(ByVal sender As Object, ByVal e As EventArgs)
        If slider_range.Value > slider_range.Minimum Then slider_range.Value -= 1
    End Sub

    ''' <summary>
    ''' The weather range of Range_Increase/Range_Decrease (Map_Control.PanZoomLayers, the Wx range buttons) is
    ''' the range within which a weather file dropped on the map is applied (ok, read by
    ''' ApplyWxDataToStations in Map_Control.WxFilesAndWaypoints): it is kept there and shown.
    ''' </summary>
    Private Sub ApplyZoomLevel()
        ok = ms_curzoomlevel.ToString()
        txt_wx_range.Text = ok
    End Sub
End Class

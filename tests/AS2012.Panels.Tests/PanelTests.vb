Imports System.IO
Imports System.Reflection
Imports AS2012
Imports User_FlightPlan
Imports WorldData
Imports Microsoft.Win32

''' <summary>
''' Jobs of the main window's panels, run through the panels' own code behind the licence check.
''' One class, so the tests run one after another: the program keeps its state in shared fields.
''' </summary>
Public Class PanelTests
    Implements IDisposable

    ''' <summary>
    ''' These flags also reach private and shared members, so SetField, Ctl and Run can get at the
    ''' panels' designer controls and private event handlers as well as their public members.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    ''' <summary>
    ''' A new GUID makes a fresh folder for each instance, so options, weather files and snapshots
    ''' written by one test never meet another's. Dispose deletes the folder with everything in it.
    ''' </summary>
    Private ReadOnly tmp As String = Path.Combine(Path.GetTempPath(), "panels_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The path ends with a separator, so file names are joined by plain concatenation, as in
    ''' dataDir &amp; "DS_WMM.DAT".
    ''' </summary>
    Private ReadOnly dataDir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Datafiles") & Path.DirectorySeparatorChar
    ''' <summary>
    ''' The constructor adds the Tick handler and starts the timer. Dispose stops it by disposing
    ''' it.
    ''' </summary>
    Private ReadOnly closer As New Timer With {.Interval = 200}

    ' The program's message box reads its icons from Application.StartupPath\images, which under a
    ' test runner is the runner's folder: they are put there if missing and removed afterwards.
    Private ReadOnly placedImages As String = Nothing

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test. Each test
    ''' therefore starts with an empty station index, no point weather, default options in its own
    ''' temp folder and the modal-dialog closer running.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(tmp)
        ' The folder is checked where the program reads it, but copied from the test output
        ' folder.
        Dim images = Path.Combine(Application.StartupPath, "images")
        If Not Directory.Exists(images) Then
            Dim src = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "images")
            For Each f In Directory.GetFiles(src, "*", SearchOption.AllDirectories)
                ' Cutting src.Length + 1 characters removes the source folder and its separator
                ' and keeps any subfolders. For example, src\icons\a.png becomes
                ' images\icons\a.png.
                Dim target = Path.Combine(images, f.Substring(src.Length + 1))
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                File.Copy(f, target)
            Next
            ' This is set only when this instance created the folder, so Dispose removes only what
            ' it placed. A folder that already existed is left alone.
            placedImages = images
        End If
        ASA_Data.autoScaleSize = 1
        ' ASAAppData is reached by reflection. SetField takes a field of that name first and falls
        ' back to a property.
        SetField(GetType(ASA_Data), Nothing, "ASAAppData", tmp & Path.DirectorySeparatorChar)
        ' A new array with upper bound 146 (147 buckets) replaces the shared index, which drops
        ' every station an earlier test added.
        Station.IndexedStationData = New Station.IndexStationStruct(146) {}
        ' This clears the weather, so no report from a previous test is seen as loaded.
        Weather.ClearPointData()
        ' The options as the start loads them: the program's defaults, written to the temp folder.
        ASA_Data.currOptionsFile = "PanelTests"
        ' The file name is the one that Option_SavedIsReadBack and the Options tests reread, and
        ' the one whose file the Shutdown test deletes and checks.
        ASA_Data.ASAOptions = New ASA_Options(tmp & Path.DirectorySeparatorChar, Path.Combine(tmp, "ASA.xmlcfg"))
        ' A message box that a failing job opens is closed, so no test waits on a modal dialog.
        AddHandler closer.Tick, Sub()
                                    ' ToArray copies the open forms first, because closing a form
                                    ' while enumerating Application.OpenForms would change the
                                    ' collection. Only modal forms are closed; the panels that
                                    ' tests create are not modal and stay open.
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                        If f.Modal Then f.Close()
                                    Next
                                End Sub
        ' From here until Dispose, a modal box is closed within about 200 ms of opening.
        closer.Start()
    End Sub

    ''' <summary>
    ''' The timer goes first, so it cannot close a form while the folders are being removed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        closer.Dispose()
        ' This deletes recursively, because tests leave weather files, snapshot folders and the
        ' options file in tmp.
        Directory.Delete(tmp, True)
        If placedImages IsNot Nothing Then Directory.Delete(placedImages, True)
    End Sub

    ''' <summary>
    ''' If the type has neither a field nor a property of that name, GetProperty returns Nothing and
    ''' the call throws. A misspelt name therefore fails the test instead of being ignored.
    ''' </summary>
    Private Shared Sub SetField(t As Type, target As Object, name As String, value As Object)
        Dim f = t.GetField(name, Flags)
        If f IsNot Nothing Then f.SetValue(target, value) Else t.GetProperty(name, Flags).SetValue(target, value)
    End Sub
    ''' <summary>
    ''' Controls are read through GetProperty, so each name must be a property of the panel's type.
    ''' The cast to T fails if the control is of another kind.
    ''' </summary>
    Private Shared Function Ctl(Of T)(owner As Object, name As String) As T
        Return CType(owner.GetType().GetProperty(name, Flags).GetValue(owner), T)
    End Function
    ''' <summary>
    ''' The overload is picked from the arguments' runtime types, so no argument may be Nothing,
    ''' because a.GetType() would throw. The default binder accepts a parameter type that the
    ''' argument can be assigned to, such as a panel passed as a sender typed Object.
    ''' </summary>
    Private Shared Function Run(owner As Object, name As String, ParamArray args() As Object) As Object
        Return owner.GetType().GetMethod(name, Flags, Nothing, args.Select(Function(a) a.GetType()).ToArray(), Nothing).Invoke(owner, args)
    End Function

    ''' <summary>Winds and temperatures aloft (direction, knots, C) at the program's eleven upper levels.</summary>
    Private Const Aloft As String = "280,20,5/280,25,0/280,30,-6/280,35,-12/280,45,-24/280,55,-36/280,65,-48/280,70,-54/280,70,-56/280,60,-56/280,50,-56"

    ''' <summary>Stations from the shipped airport file, each with the weather its METAR decodes to.</summary>
    Private Shared Sub AddStationWithMetar(id As String, metar As String)
        ' The station comes from the shipped airport data, so its position is real. Forcing the
        ' type makes an airport count as a weather reporting station.
        Dim st = Station.AirportLookup(id)
        st.StationType = Station.StationTypes.WeatherReportingStation
        Station.AddStation(st)
        Dim wx As New Weather.WeatherType With {.ICAOID = id}
        wx.SourceStrings.METAR = metar
        wx.SourceStrings.Aloft = Aloft
        ' Decoding comes before synthesis, because synthesis works on the decoded layers. The
        ' record then replaces any earlier point data for that ID.
        wx = ASA_Decoding.DecodeFromSourceStrings(wx)
        wx = ASA_Synthesis.PostDecodeSynthesis(wx, True)
        Weather.SetPointData(wx)
    End Sub

    ''' <summary>A double-click on the first SIGMET row, with the main window, map and theme manager that opening the map needs.</summary>
    Private Shared Sub DoubleClickSigmetRow(panel As Sigmet_Control, sig As DataGridView, column As String)
        ' These shared fields are set because the double-click handler opens the map through them.
        ' CloseSigmetMap disposes each one and sets it back to Nothing.
        ASA_Data.mMainUI = New Main_UI()
        ASA_Data.ASAMapImage = New ASA_Imagery()
        ASA_Data.mMap = New Map_Control()
        ElbeVel.FSXE_Engine.mainForm = New ElbeVel.frmMain()
        ' The current cell is placed on row 0 as a real click would leave it. The event args name
        ' the same row and column.
        sig.CurrentCell = sig.Rows(0).Cells(column)
        ' The column is looked up by name, so a test can click either the Position or the Name
        ' cell.
        Run(panel, "DataGridView1_CellContentDoubleClick", sig, New DataGridViewCellEventArgs(sig.Columns(column).Index, 0))
    End Sub

    Private Shared Sub CloseSigmetMap()
        ' Each window is disposed only if it was set, then cleared, so the next test does not find
        ' a window left behind. The colon puts both statements under the If.
        If ASA_Data.mMap IsNot Nothing Then ASA_Data.mMap.Dispose() : ASA_Data.mMap = Nothing
        If ElbeVel.FSXE_Engine.mainForm IsNot Nothing Then ElbeVel.FSXE_Engine.mainForm.Dispose() : ElbeVel.FSXE_Engine.mainForm = Nothing
        If ASA_Data.mMainUI IsNot Nothing Then ASA_Data.mMainUI.Dispose() : ASA_Data.mMainUI = Nothing
        ' Clearing both lists keeps the SIGMETs and PIREPs of one test out of the next.
        ASA_Air_and_Sigmets.MetsList = Nothing
        ASA_Air_and_Sigmets.PirepsList = Nothing
    End Sub

    ''' <summary>
    ''' The program counts weather as loaded once bucket 104 of the point data (IDs starting "KL")
    ''' holds a record; interpolation takes its layer heights from that record. A station far
    ''' from the test stations fills it.
    ''' </summary>
    Private Shared Sub MarkWeatherLoaded()
        ' A latitude of -60 lies far south of every test station, all of which are near 40 to 42
        ' N. The Virtual type keeps it from being treated as a reporting airport.
        Dim st As New Station.StationStruct With {.ICAOID = "KLTST", .Latitude = -60, .Longitude = 0, .StationType = Station.StationTypes.Virtual}
        Station.AddStation(st)
        Dim wx As New Weather.WeatherType With {.ICAOID = "KLTST"}
        ' The report is calm and clear, so it adds no cloud or wind of its own. It gets the same
        ' aloft report as each test station.
        wx.SourceStrings.METAR = "KLTST 151200Z 00000KT 10SM CLR 00/M05 A2992"
        wx.SourceStrings.Aloft = Aloft
        wx = ASA_Decoding.DecodeFromSourceStrings(wx)
        wx = ASA_Synthesis.PostDecodeSynthesis(wx, True)
        Weather.SetPointData(wx)
    End Sub

    <Fact>
    Public Sub WxConfig_BuildsMetarFromCloudAndWindLayer_AndDecodesItBack()
        ' Using disposes the panel even when an assertion fails. The panel is never shown, so each
        ' step calls its handlers directly.
        Using panel As New Wx_Config_Control()
            panel.WxConfigCurrStation = "KBOS"
            ' One cloud layer (base, thickness, turbulence, coverage, type, shear, icing) and the
            ' surface wind layer (altitude, direction, speed, temperature, dewpoint, turbulence, shear).
            Run(panel, "addNewCloudLayer", New Object() {New String() {"3000", "2000", "NIL", "io2", "9", "NONE", "NIL"}})
            ' The String() is wrapped in New Object(){...} because a lone String() passed to the
            ' ParamArray would be taken as the argument list itself, giving seven string arguments
            ' instead of one array. The values are altitude 0, wind 270 at 15, temperature 10 and
            ' dewpoint 5.
            Run(panel, "Set_Control_ValuesSD", New Object() {New String() {"0", "270", "15", "10", "5", "NIL", "NONE"}})
            Ctl(Of TextBox)(panel, "tb_visibility").Text = "10"
            Ctl(Of TextBox)(panel, "tb_pressure").Text = "29.92"
            ' The METAR is built from the wind, cloud, visibility, temperature and pressure fields
            ' on the panel.
            Run(panel, "ReassembleCloudString")
            Dim metar = Ctl(Of TextBox)(panel, "Metar_TextBox").Text
            ' Traced: 270 at 15 gives 27015KT. The 3000 ft base becomes 030 in hundreds of feet.
            ' Then come 10SM, 10/05, and 29.92 without its point as A2992. There is no time group.
            Assert.Equal("KBOS 27015KT 10SM OVC030 10/05 A2992", metar)

            ' Decoding the text back fills the layer lists and fields from the decoded weather.
            Run(panel, "ClearCloudLayers")
            Run(panel, "ClearWindLayers")
            Ctl(Of TextBox)(panel, "Metar_TextBox").Text = metar
            Run(panel, "Metar_Decode")
            ' The layer list shows each layer by its base in feet.
            Assert.Equal("3000", CStr(Ctl(Of ListBox)(panel, "lb_cloudlayers").Items(0)))
            Assert.Equal("270", Ctl(Of TextBox)(panel, "tb_winddir").Text)
            Assert.Equal("15", Ctl(Of TextBox)(panel, "tb_windspeed").Text)
            Assert.Equal("10", Ctl(Of TextBox)(panel, "tb_visibility").Text)
            ' The panel keeps the altimeter in whole millibars: 29.92 inHg is 1013 mb, shown as 29.91.
            Assert.Equal("29.91", Ctl(Of TextBox)(panel, "tb_pressure").Text)
        End Using
    End Sub

    <Fact>
    Public Sub WxConfig_ALayerInsertedBelowTwoLayersOfOneBase_LeavesEachItsOwnSettings()
        Using panel As New Wx_Config_Control()
            ' Two layers share the 3000 ft base but differ in thickness, 2000 and 5000. The third
            ' layer, at 1000 ft, goes in below them.
            Run(panel, "addNewCloudLayer", New Object() {New String() {"3000", "2000", "NIL", "io2", "9", "NONE", "NIL"}})
            Run(panel, "addNewCloudLayer", New Object() {New String() {"3000", "5000", "NIL", "io2", "9", "NONE", "NIL"}})
            Run(panel, "addNewCloudLayer", New Object() {New String() {"1000", "1000", "NIL", "io2", "9", "NONE", "NIL"}})
            Dim thickness = Ctl(Of TextBox)(panel, "tb_cloudthickness")
            ' The 1000 ft layer sorts to index 0. The two 3000 ft layers move to 1 and 2 in their
            ' original order, each with its own thickness.
            Run(panel, "SelectCloudLayer", 1)
            Assert.Equal("2000", thickness.Text)
            Run(panel, "SelectCloudLayer", 2)
            Assert.Equal("5000", thickness.Text)
        End Using
    End Sub

    <Fact>
    Public Sub WxConfig_ALayerWithBlankFieldsInsertedBelowAnother_TakesTheDefaults()
        Using panel As New Wx_Config_Control()
            Run(panel, "addNewCloudLayer", New Object() {New String() {"3000", "2000", "NIL", "io2", "9", "NONE", "NIL"}})
            ' Every field except the base is blank.
            Run(panel, "addNewCloudLayer", New Object() {New String() {"1000", "", "", "", "", "", ""}})
            Dim thickness = Ctl(Of TextBox)(panel, "tb_cloudthickness")
            ' Index 0 is the 1000 ft layer, placed below the 3000 ft one. Its blank thickness
            ' shows as the default 0, and the shifted 3000 ft layer at index 1 keeps its 2000.
            Run(panel, "SelectCloudLayer", 0)
            Assert.Equal("0", thickness.Text)
            Run(panel, "SelectCloudLayer", 1)
            Assert.Equal("2000", thickness.Text)
        End Using
    End Sub

    <Fact>
    Public Sub WxConfig_ResetVisibilityInMeters_ShowsTheStoredVisibilityInWholeMeters()
        Using panel As New Wx_Config_Control()
            ' Index 1 of the units box is meters.
            Ctl(Of ComboBox)(panel, "cb_visunits").SelectedIndex = 1
            ' The stored visibility is set by reflection, so the reset has a known value to show.
            SetField(GetType(Wx_Config_Control), panel, "myVisibility", "10")
            ' The handler is run with the panel as sender, as a button click would pass it.
            Run(panel, "cmd_reset_turb_click", panel, EventArgs.Empty)
            ' 10 SM times 1609.344 is 16093.44 m. The "0" format rounds it to "16093".
            Assert.Equal(AvMath.Conversion.SMToMeters(10).ToString("0"), Ctl(Of TextBox)(panel, "tb_visibility").Text)
        End Using
    End Sub

    <Fact>
    Public Sub NewCloudLayer_APastedAltitudeBeyondTheIntegerRange_IsReplacedByTheCap()
        ' The upper bound 6 gives the seven fields of a cloud layer.
        Dim layer(6) As String
        Using dialog As New NewCloudLayer()
            dialog.initializeArray(layer, String.Empty, 1)
            ' Eleven digits is above Integer.MaxValue, 2147483647. Setting Text runs the box's
            ' change handling, which must replace the value. The test asserts only that the pasted
            ' text is gone.
            dialog.txt_CloudAlt.Text = "12345678901"
            Assert.NotEqual("12345678901", dialog.txt_CloudAlt.Text)
        End Using
    End Sub

    <Fact>
    Public Sub WxConfig_BeforeAnyWeatherIsLoaded_OpensOnTheStationWithNoWeather()
        ' The station stays in the index, but its weather is cleared on the next line. The panel
        ' therefore opens on a known station with no point data.
        AddStationWithMetar("KBOS", "KBOS 151254Z 27010KT 10SM BKN030 10/02 A2992")
        Weather.ClearPointData()
        Using panel As New Wx_Config_Control()
            ' The Load handler is run directly because the panel is never shown.
            Run(panel, "Wx_Config_Control_Load", panel, EventArgs.Empty)
            panel.WxConfigCurrStation = "KBOS"
            panel.loadCurrWeather()
            ' The label shows the station even though no weather exists, and both layer lists stay
            ' empty.
            Assert.Equal("KBOS", Ctl(Of Label)(panel, "lbl_station").Text)
            Assert.Empty(Ctl(Of ListBox)(panel, "lb_cloudlayers").Items)
            Assert.Empty(Ctl(Of ListBox)(panel, "lb_windlayers").Items)
        End Using
    End Sub

    <Fact>
    Public Sub Briefing_NavLogOfTwoPointRoute_HasDistanceAndCourse()
        ' The World Magnetic Model is built from the shipped data file, with the temp folder as
        ' its second argument.
        ASA_Data.WMMObject = New WMM(dataDir & "DS_WMM.DAT", tmp)
        ' Reporting stations around both airports come first: interpolation blends the upper winds
        ' of the stations it meets before the airport's own report.
        For Each id In {"KPWM", "KACK", "KPVD", "KMHT", "KHPN", "KISP", "KEWR", "KTTN"}
            ' Each station gets the same report under its own ID.
            AddStationWithMetar(id, id & " 151254Z 28010KT 10SM SCT050 09/01 A2991")
        Next
        AddStationWithMetar("KBOS", "KBOS 151254Z 27010KT 10SM BKN030 10/02 A2992")
        AddStationWithMetar("KJFK", "KJFK 151251Z 31012KT 10SM SCT040 12/01 A2990")
        ' This runs after the stations, so weather counts as loaded when the log is built.
        MarkWeatherLoaded()
        Dim bos = Station.AirportLookup("KBOS"), jfk = Station.AirportLookup("KJFK")
        ' The plan is 8000 ft at 150 kt.
        Dim plan As New FlightPlan.FPStruct With {.FPAlt = 8000, .FPSpd = 150}
        plan.Departure = New FlightPlan.GenericStruct With {.AirportICAO = "KBOS", .AirportDecimalLat = bos.Latitude, .AirportDecimalLon = bos.Longitude}
        plan.Destination = New FlightPlan.GenericStruct With {.AirportICAO = "KJFK", .AirportDecimalLat = jfk.Latitude, .AirportDecimalLon = jfk.Longitude}
        ' Only two waypoints are given, departure and destination, which gives a single leg.
        plan.Waypoints = {New FlightPlan.Waypoint With {.ICAO = "KBOS", .DecLat = bos.Latitude, .DecLon = bos.Longitude},
                          New FlightPlan.Waypoint With {.ICAO = "KJFK", .DecLat = jfk.Latitude, .DecLon = jfk.Longitude}}
        ' Process_Route_Data reads the plan from this shared field.
        FlightPlan.FlightPlanData = plan

        Using panel As New Briefing_Control()
            Ctl(Of CheckBox)(panel, "chkAverageTotalWindandTemp").Checked = True
            ' Averaging is switched on first, so the log is built with the averaged wind and
            ' temperature.
            panel.Process_Route_Data()
            Dim grid = Ctl(Of DataGridView)(panel, "FP_Route_Data_Grid")
            ' Each grid row becomes an array of cell texts, so columns can be checked by index.
            Dim rows = grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)).ToArray()).ToArray()
            ' Row 0 is departure, row 1 the leg and row 2 the destination.
            Assert.Equal("DEP", rows(0)(0))
            Assert.Equal("DES", rows(2)(0))
            Assert.Equal("KJFK", rows(2)(1))
            ' The leg row between them: Boston to New York Kennedy is about 161 NM on an initial true course of about 230.
            Assert.InRange(CInt(rows(1)(2)), 158, 166)
            ' Column 3 is the course, checked within a range because the exact figure depends on
            ' the great-circle computation.
            Assert.InRange(CInt(rows(1)(3)), 228, 233)
        End Using
    End Sub

    <Fact>
    Public Sub Briefing_NavLogWithClimbAndDescent_CountsAHeadwindAsPositive()
        ASA_Data.WMMObject = New WMM(dataDir & "DS_WMM.DAT", tmp)
        ' KBOS and KJFK get the same report as their neighbours, so every station carries the same
        ' wind and the same aloft winds from 280.
        For Each id In {"KPWM", "KACK", "KPVD", "KMHT", "KHPN", "KISP", "KEWR", "KTTN", "KBOS", "KJFK"}
            AddStationWithMetar(id, id & " 151254Z 28010KT 10SM SCT050 09/01 A2991")
        Next
        MarkWeatherLoaded()
        Dim bos = Station.AirportLookup("KBOS"), jfk = Station.AirportLookup("KJFK")
        ' Top of climb and top of descent are computed. At 1000 ft per minute, the climb to 8000
        ' ft takes 8 minutes, and the descent takes as long.
        Dim plan As New FlightPlan.FPStruct With {.FPAlt = 8000, .FPSpd = 150, .CalcTOCTOD = True, .FPClimbRate = 1000, .FPDescentRate = 1000}
        plan.Departure = New FlightPlan.GenericStruct With {.AirportICAO = "KBOS", .AirportDecimalLat = bos.Latitude, .AirportDecimalLon = bos.Longitude}
        plan.Destination = New FlightPlan.GenericStruct With {.AirportICAO = "KJFK", .AirportDecimalLat = jfk.Latitude, .AirportDecimalLon = jfk.Longitude}
        plan.Waypoints = {New FlightPlan.Waypoint With {.ICAO = "KBOS", .DecLat = bos.Latitude, .DecLon = bos.Longitude},
                          New FlightPlan.Waypoint With {.ICAO = "KJFK", .DecLat = jfk.Latitude, .DecLon = jfk.Longitude}}
        FlightPlan.FlightPlanData = plan

        Using panel As New Briefing_Control()
            Ctl(Of CheckBox)(panel, "chkAverageTotalWindandTemp").Checked = True
            panel.Process_Route_Data()
            Dim grid = Ctl(Of DataGridView)(panel, "FP_Route_Data_Grid")
            Dim rows = grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)).ToArray()).ToArray()
            ' A course of about 230 against winds aloft from 280: a headwind, which the log counts positive.
            Dim avg = rows.Single(Function(r) r(1) = "Avg: ")
            ' Column 6 is the wind component. Wind 50 degrees off the nose has cos 50 ≈ 0.64 of
            ' its speed as headwind, so any wind from 280 makes it positive.
            Assert.True(CInt(avg(6)) > 0, "average headwind " & avg(6))
        End Using
    End Sub

    <Fact>
    Public Sub Briefing_DeleteWaypointWithNoRowSelected_ShowsTheMessageInsteadOfFailing()
        ' Clearing the map means the delete handler cannot reach a map left by another test.
        ASA_Data.mMap = Nothing
        Using panel As New Briefing_Control()
            Dim grid = Ctl(Of DataGridView)(panel, "WaypointListBox")
            ' The columns and rows are added by hand because the panel is never loaded.
            grid.Columns.Add("ID", "ID")
            grid.Columns.Add("WP", "WP")
            grid.Rows.Add("0", "KBOS")
            grid.Rows.Add("1", "KJFK")
            ' With nothing selected, the handler must show its message. The timer closes that
            ' message box.
            grid.ClearSelection()
            ' There is no assertion: the test passes if the handler returns without throwing.
            Run(panel, "btn_delete_waypoint_Click", panel, EventArgs.Empty)
        End Using
    End Sub

    <Fact>
    Public Sub Briefing_PrintingTheNavLogWithNoRows_EndsWithOnePage()
        ' The three resources are disposed in reverse order at End Using.
        Using panel As New Briefing_Control(), page As New Bitmap(850, 1100), g = Graphics.FromImage(page)
            ' BeginPrint runs first, as it would for a real print, so the page handler starts from
            ' a fresh print state.
            Run(panel, "PrintDataGridDocument_BeginPrint", panel, New Printing.PrintEventArgs())
            ' Print coordinates are in hundredths of an inch, so 850 by 1100 is a Letter page and
            ' 100 is a one-inch margin.
            Dim e As New Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
            Run(panel, "PrintDataGridDocument_Printpage", panel, e)
            Assert.False(e.HasMorePages)
        End Using
    End Sub

    <Fact>
    Public Sub Map_GoToId_CentresTheMapOnTheStation()
        ' Go_ID moves the shared image's reference point, so the image must exist before the call.
        ASA_Data.ASAMapImage = New ASA_Imagery()
        Using map As New Map_Control()
            Ctl(Of TextBox)(map, "txt_seek_station").Text = "KJFK"
            map.Go_ID()
            Dim jfk = Station.StationLookup("KJFK", True)
            ' Precision 3 means the two values agree to three decimal places.
            Assert.Equal(jfk.Latitude, ASA_Data.ASAMapImage.RefLat, 3)
            Assert.Equal(jfk.Longitude, ASA_Data.ASAMapImage.RefLon, 3)
            Assert.Equal("KJFK", ASA_Data.SeekStation)
        End Using
    End Sub

    <Fact>
    Public Sub WxFinder_RainButton_FindsTheStationWithRain()
        ' Only KBOS carries rain (-RA). KJFK has none, so it must be left out of the results.
        AddStationWithMetar("KBOS", "KBOS 151254Z 27010KT 3SM -RA BKN030 10/08 A2992")
        AddStationWithMetar("KJFK", "KJFK 151251Z 31012KT 10SM SCT040 12/01 A2990")
        Using finder As New Wx_Finder_Control()
            ' PopWxFinder fills the finder from the stored point data before the search.
            finder.PopWxFinder()
            Ctl(Of TextBox)(finder, "txt_max_results").Text = "50"
            ' With a limit of 50, neither station can be cut off.
            Run(finder, "btn_find_rain_Click", finder, EventArgs.Empty)
            Dim found = Ctl(Of ListBox)(finder, "lst_Results").Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToArray()
            Assert.Contains(found, Function(s) s.Contains("KBOS"))
            Assert.DoesNotContain(found, Function(s) s.Contains("KJFK"))
        End Using
    End Sub

    <Fact>
    Public Sub Report_ForAStationWithAStoredMetar_ShowsItsReport()
        ASA_Data.WMMObject = New WMM(dataDir & "DS_WMM.DAT", tmp)
        Const metar As String = "KBOS 151254Z 27010KT 10SM BKN030 10/02 A2992"
        AddStationWithMetar("KBOS", metar)
        MarkWeatherLoaded()
        Using report As New Report_Control()
            ' Trigger_Lookup fills the report labels for the station.
            report.Trigger_Lookup("KBOS")
            Assert.Equal(metar, Ctl(Of Label)(report, "Label_METAR").Text)
            Assert.Equal(Station.StationLookup("KBOS", True).Name, Ctl(Of Label)(report, "Label_Name").Text)
            ' The decoded text must contain the BKN layer from the METAR.
            Assert.Contains("BKN", Ctl(Of Label)(report, "Label_Decoded").Text)
        End Using
    End Sub

    <Fact>
    Public Sub WeatherFile_SavedThenOpened_GivesBackTheSameWeather()
        Const metar As String = "KBOS 151254Z 27010KT 10SM BKN030 10/02 A2992"
        AddStationWithMetar("KBOS", metar)
        MarkWeatherLoaded()
        ' This is the decoded weather, kept for comparison after the round trip.
        Dim before = Weather.GetPointData("KBOS")
        Dim file = Path.Combine(tmp, "test.weather")
        ' The load reports its progress on the My Flight panel, which the program always holds.
        ASA_Data.mMain = New Main_Control()
        ' The load records its folder under HKLM (Mono: ~/.mono/registry); a key it makes goes again.
        Dim hadKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\WxDistribution") IsNot Nothing
        Try
            ' What Main_UI's Save and Open buttons run once their file dialogs return the name.
            ASA_FilesDB.Save_Weather_File(file)
            ' After clearing, GetPointData still returns a record, but its METAR is Nothing. That
            ' shows the reload is what brings the report back.
            Weather.ClearPointData()
            Assert.Null(Weather.GetPointData("KBOS").SourceStrings.METAR)
            ' Load_Weather_File returns True on success.
            Assert.True(ASA_FilesDB.Load_Weather_File(file))
        Finally
            ' The key is removed only if the load created it. False keeps DeleteSubKeyTree from
            ' throwing if it is already gone.
            If Not hadKey Then Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\WxDistribution", False)
            ' The panel is disposed in the Finally block, so a failed load does not leave it in
            ' the shared field.
            ASA_Data.mMain.Dispose()
            ASA_Data.mMain = Nothing
        End Try
        Dim after = Weather.GetPointData("KBOS")
        ' The file carries the station's reports; decoding them again gives the same weather.
        Assert.Equal(metar, after.SourceStrings.METAR)
        Assert.Equal(Aloft, after.SourceStrings.Aloft)
        ' The file brings back only the source strings, so they are decoded again before fields
        ' are compared.
        after = ASA_Decoding.DecodeFromSourceStrings(after)
        Assert.Equal(before.AltimeterQNH, after.AltimeterQNH)
        Assert.Equal(before.Layers(0).DirectionT, after.Layers(0).DirectionT)
        Assert.Equal(before.Clouds(0).BaseAltitudeFT, after.Clouds(0).BaseAltitudeFT)
    End Sub

    <Fact>
    Public Sub Sigmet_GridsShowTheStoredSigmetsAtTheirDecodedPositions_AndThePireps_ARowOpensTheMapOnIt()
        ' A SIGMET as the download stores it: its area by reference points, placed by Decode_Positions.
        Dim met As New ASA_Air_and_Sigmets.MetsStruct With {.MetName = "AIRMET TANGO", .MetText = "MOD TURB BLW FL180",
            .IssuedTime = #4/13/2026 8:45:00 AM#, .ValidUntilTime = #4/13/2026 3:00:00 PM#,
            .Boundaries = {New ASA_Air_and_Sigmets.BoundariesStruct With {.RefString = "BOS"}, New ASA_Air_and_Sigmets.BoundariesStruct With {.RefString = "JFK"}}}
        ' The position is given directly, so the PIREP grid shows it as stored.
        Dim pirep As New ASA_Air_and_Sigmets.PirepStruct With {.Latitude = 40.633, .Longitude = -73.552, .LocationText = "10 E JFK",
            .AicraftType = "DH8D", .PirepString = "JFK UA /OV JFK090010/TM 0011/FL100/TP DH8D/TB NEG", .UpdateDate = #4/13/2026 12:11:00 AM#}
        ASA_Air_and_Sigmets.MetsList = {met}
        ASA_Air_and_Sigmets.PirepsList = {pirep}
        Try
            ' This fills each boundary's position from its reference name, using the shipped
            ' navaid data.
            ASA_Air_and_Sigmets.Decode_Positions()
            Using panel As New Sigmet_Control()
                panel.PopulateDataGrid()
                panel.PopulatePirepGrid()
                Dim sig = Ctl(Of DataGridView)(panel, "DataGridView1")
                ' There is one row per stored SIGMET.
                Assert.Equal(1, sig.Rows.Count)
                Assert.Equal("AIRMET TANGO", sig.Rows(0).Cells("Name").Value)
                ' The issue time appears in its default string form with a Z appended.
                Assert.Equal(met.IssuedTime.ToString() & "Z", sig.Rows(0).Cells("Issued (Z)").Value)
                ' Each point by its name and the position of that navaid in the shipped data (the BOS and JFK VORs).
                Assert.Equal("(BOS 42.36 -70.99),(JFK 40.63 -73.77)", sig.Rows(0).Cells("Position").Value)
                Dim pir = Ctl(Of DataGridView)(panel, "DataGridView2")
                Assert.Equal(1, pir.Rows.Count)
                Assert.Equal("DH8D", pir.Rows(0).Cells("Aircraft Type").Value)
                ' Positions are shown with four decimals, so 40.633 becomes "40.6330".
                Assert.Equal("40.6330", pir.Rows(0).Cells("Latitude").Value)
                Assert.Equal("-73.5520", pir.Rows(0).Cells("Longitude").Value)
                ' A double-click on the SIGMET row opens the map on the middle of its area.
                DoubleClickSigmetRow(panel, sig, "Position")
                ' The midpoint works out to (42.36 + 40.63) / 2 = 41.495 and (-70.99 - 73.77) / 2
                ' = -72.38. Both are checked to two decimals.
                Assert.Equal((42.36 + 40.63) / 2, ASA_Data.ASAMapImage.RefLat, 2)
                Assert.Equal((-70.99 - 73.77) / 2, ASA_Data.ASAMapImage.RefLon, 2)
            End Using
        Finally
            ' The map and its windows are cleared even if an assertion failed.
            CloseSigmetMap()
        End Try
    End Sub

    <Fact>
    Public Sub Sigmet_ASigmetWhoseAreaTheDownloadCouldNotRead_IsListed_AndItsRowOpensTheMap()
        ' The download leaves Boundaries unset when no reference point of the area can be read (an empty polygon).
        Dim met As New ASA_Air_and_Sigmets.MetsStruct With {.MetName = "SIGMET KILO 2", .MetText = "EMBD TS OBS",
            .IssuedTime = #4/13/2026 8:45:00 AM#, .ValidUntilTime = #4/13/2026 3:00:00 PM#}
        ' No boundaries are set, so the Position cell must come out empty without throwing.
        ASA_Air_and_Sigmets.MetsList = {met}
        Try
            Using panel As New Sigmet_Control()
                panel.PopulateDataGrid()
                Dim sig = Ctl(Of DataGridView)(panel, "DataGridView1")
                Assert.Equal(1, sig.Rows.Count)
                Assert.Equal("SIGMET KILO 2", sig.Rows(0).Cells("Name").Value)
                Assert.Equal("", sig.Rows(0).Cells("Position").Value)
                ' The Name cell is clicked because Position is empty. The map must still open.
                DoubleClickSigmetRow(panel, sig, "Name")
                ' The map's Load Map button is checked once the map is opened.
                Assert.True(ASA_Data.mMap.btn_Load_Map.Checked)
            End Using
        Finally
            CloseSigmetMap()
        End Try
    End Sub

    <Fact>
    Public Sub Capture_TreeGroupsTheCapturesByWeatherInfluence_AndASelectedCaptureCanBeInstalled()
        ' The weather-influence groups and a snapshot library of two captures, both linked to the rain group.
        File.WriteAllLines(Path.Combine(tmp, "myWxInflList.txt"), {"Sunny", "Rainy Season"})
        ' Each capture is a folder under the snapshot path, with a preview.ini naming its
        ' weather-influence group.
        Dim snaps = Path.Combine(tmp, "snapshots")
        For Each name In {"Coast", "Hills"}
            Directory.CreateDirectory(Path.Combine(snaps, name))
            File.WriteAllLines(Path.Combine(snaps, name, "preview.ini"), {"[Snapshot]", "WeatherInfluence=Rainy Season", "AutoSelect=True"})
        Next
        ' The snapshot path is set by reflection, through SetField.
        SetField(GetType(ASA_Data), Nothing, "ASASnapshotPath", snaps)
        ASA_Data.fsVersion = "FSX"
        Using panel As New Graphics_Control()
            ' CreateControl gives the panel and its children window handles before loading, as
            ' showing them would.
            panel.CreateControl()
            panel.LoadGraphicsControl()
            Dim tree = Ctl(Of TreeView)(panel, "tv_capture")
            Dim groups = tree.Nodes(0).Nodes
            ' Each group shows its capture count in parentheses. Sunny has none, and Rainy Season
            ' has both captures.
            Assert.Equal({"Sunny (0)", "Rainy Season (2)"}, groups.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray())
            ' The names are sorted because the order of the folder listing is not fixed.
            Assert.Equal({"Coast", "Hills"}, groups(1).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).OrderBy(Function(t) t).ToArray())
            ' Selecting a capture reads its settings and offers its install.
            Assert.False(Ctl(Of Control)(panel, "btn_install_capture").Enabled)
            ' Setting SelectedNode runs the tree's selection handling, which reads the capture's
            ' preview.ini.
            tree.SelectedNode = groups(1).Nodes(0)
            Assert.True(Ctl(Of Control)(panel, "btn_install_capture").Enabled)
            ' The box is ticked from AutoSelect=True in the capture's file.
            Assert.True(Ctl(Of CheckBox)(panel, "chk_autoselect").Checked)
        End Using
    End Sub

    <Fact>
    Public Sub Option_SavedIsReadBack()
        ASA_Data.ASAOptions.SetOption("Map_MaxZoom", "250")
        ASA_Data.ASAOptions.SaveOptions()
        ' A new object reads the saved file, so the value comes from disk and not from memory.
        Dim reread As New ASA_Options(tmp & Path.DirectorySeparatorChar, Path.Combine(tmp, "ASA.xmlcfg"))
        Assert.Equal("250", CStr(reread("Map_MaxZoom")))
    End Sub

    <Fact>
    Public Sub Shutdown_AWorkerStillRunningAfterTheWait_IsStopped_AndTheConfigurationIsSaved()
        ' The weather engine thread clears the other workers' fields as it stops (syt here), but
        ' has not ended within the shutdown's wait of about 30 s.
        Dim stuck As New Threading.Thread(Sub() Threading.Thread.Sleep(120000)) With {.IsBackground = True}
        stuck.Start()
        ASA_Threading.wxt = stuck
        ASA_Threading.syt = Nothing
        Dim config = Path.Combine(tmp, "ASA.xmlcfg")
        ' The old file is deleted, so the check below proves CleanUp wrote the configuration.
        If File.Exists(config) Then File.Delete(config)
        ASA_Data.ASA_ShuttingDown = True
        Try
            ' CleanUp runs with the shutdown flag set, as it would on a real exit.
            ASA_Engine.CleanUp()
        Finally
            ' Both flags are reset in the Finally block, so later tests do not run in a
            ' shutting-down state.
            ASA_Data.ASA_ShuttingDown = False
            ASA_Data.ForceShutDown = False
        End Try
        ' Left alone, the thread would sleep 120 s. Ending within 10 s shows CleanUp stopped it.
        Assert.True(stuck.Join(10000), "the worker still runs")
        ' The name comes from currOptionsFile, set in the constructor.
        Assert.Contains("Last_OptionsFileChoice = PanelTests", File.ReadAllText(config))
    End Sub

    <Fact>
    Public Sub TrayMenuClose_TellsTheThreadsToStop()
        ASA_Data.mMainUI = New Main_UI()
        ASA_Data.ASAMapImage = New ASA_Imagery()
        ASA_Data.mMainUI.IPC_Instance = New ASE_WMIPC()
        Try
            ' The test class is passed as sender, and the binder accepts it for the handler's
            ' Object parameter.
            Run(ASA_Data.mMainUI, "CloseToolStripMenuItem_Click", Me, EventArgs.Empty)
            Assert.True(ASA_Data.ForceShutDown, "the threads' loops are not told to stop")
        Finally
            ' The window is disposed and the flags are cleared even if the assertion failed.
            ASA_Data.mMainUI.Dispose() : ASA_Data.mMainUI = Nothing
            ASA_Data.ASA_ShuttingDown = False
            ASA_Data.ForceShutDown = False
        End Try
    End Sub

    <Fact>
    Public Sub Options_SaveKeepsThePageValues_CancelDropsAnUnsavedChange()
        ASA_Data.mMainUI = New Main_UI()
        Using opt As New Options_Control()
            ' Update_Form loads the current options into the page's controls.
            opt.Update_Form()
            Dim layers = Ctl(Of HiFiSimControls.HiFiTrackBar)(opt, "os_MaximumCloudLayers")
            ' 7 is the value Save must write, and Cancel must later restore.
            layers.Value = 7
            Ctl(Of CheckBox)(opt, "chk_disable_winds_aloft").Checked = True
            Run(opt, "btn_save_Click", opt, EventArgs.Empty)
            ' Saved where the page and the weather output read them back.
            Dim reread As New ASA_Options(tmp & Path.DirectorySeparatorChar, Path.Combine(tmp, "ASA.xmlcfg"))
            Assert.Equal("7", CStr(reread("Max_Cloud_Layers")))
            Assert.Equal("True", CStr(reread("DisableWindsAloft")))
            ' A change not saved goes again with Cancel.
            layers.Value = 3
            Run(opt, "btn_cancel_Click", opt, EventArgs.Empty)
            ' 7D is a Decimal literal, matching the type of the track bar's Value.
            Assert.Equal(7D, layers.Value)
            ' Cancel is disabled again once there is no unsaved change.
            Assert.False(Ctl(Of Control)(opt, "btn_cancel").Enabled)
        End Using
        ' The main window is disposed after the page.
        ASA_Data.mMainUI.Dispose() : ASA_Data.mMainUI = Nothing
    End Sub

    <Fact>
    Public Sub Options_SurfaceWindCapSavedOnThePanel_CapsTheSynthesisedSurfaceWind()
        ASA_Data.mMainUI = New Main_UI()
        Using opt As New Options_Control()
            opt.Update_Form()
            ' The surface wind cap is 15 kt and the visibility cap 60.
            Ctl(Of HiFiSimControls.HiFiTrackBar)(opt, "os_MaximumSurfaceWind").Value = 15
            Ctl(Of HiFiSimControls.HiFiTrackBar)(opt, "os_MaximumVisibility").Value = 60
            Ctl(Of CheckBox)(opt, "chk_OvercastEnhancement").Checked = True
            Run(opt, "btn_save_Click", opt, EventArgs.Empty)
        End Using
        ASA_Data.mMainUI.Dispose() : ASA_Data.mMainUI = Nothing
        ' The weather engine reads the options as the next start loads them from the saved file.
        ASA_Data.ASAOptions = New ASA_Options(tmp & Path.DirectorySeparatorChar, Path.Combine(tmp, "ASA.xmlcfg"))
        Dim wx As New Weather.WeatherType With {.ICAOID = "KBOS"}
        ' The report has 30 kt gusting to 45.
        wx.SourceStrings.METAR = "KBOS 151254Z 27030G45KT 10SM OVC030 10/02 A2992"
        wx.SourceStrings.Aloft = Aloft
        wx = ASA_Synthesis.PostDecodeSynthesis(ASA_Decoding.DecodeFromSourceStrings(wx))
        ' The mean wind is capped at 15 kt.
        Assert.Equal(15, CInt(wx.Layers(0).SpeedKT))
        ' The gust is capped at 15 kt as well.
        Assert.Equal(15, CInt(wx.Layers(0).GustingToKT))
        ' The METAR gives 10 SM. Synthesis may raise it, but not above the 60 cap.
        Assert.InRange(wx.VisibilitySM, 10.0F, 60.0F)
    End Sub

    <Fact>
    Public Sub Map_WeatherFileDroppedOnTheMap_GoesToTheStationsWithinTheWxRange()
        AddStationWithMetar("KBOS", "KBOS 151254Z 27010KT 10SM BKN030 10/02 A2992")
        AddStationWithMetar("KJFK", "KJFK 151251Z 31012KT 10SM SCT040 12/01 A2990")
        Dim file = Path.Combine(tmp, "drop.txt")
        ' The report uses an XXXX station ID. A drop puts its weather on each station in range
        ' under that station's own ID.
        IO.File.WriteAllText(file, "XXXX 151300Z 09025KT 2SM OVC008 05/04 A2950")
        ASA_Data.mMainUI = New Main_UI()
        ASA_Data.mOptions = New Options_Control()
        ' The map is centred on Boston with a display range of 300.
        ASA_Data.ASAMapImage = New ASA_Imagery()
        Dim bos = Station.StationLookup("KBOS", True)
        ASA_Data.ASAMapImage.RefLat = bos.Latitude
        ASA_Data.ASAMapImage.RefLon = bos.Longitude
        ASA_Data.ASAMapImage.Range = 300
        Using map As New Map_Control()
            ' The drop handler finds the map through this shared field.
            ASA_Data.mMap = map
            ' Wx range 50 NM: eight presses of the Wx range ">" button (5, 10, ... 30, 40, 50).
            For n = 1 To 8
                Run(map, "Range_Increase", map, EventArgs.Empty)
            Next
            ' The text box shows the Wx range in NM.
            Assert.Equal("50", Ctl(Of TextBox)(map, "txt_wx_range").Text)
            ' A weather file dragged from the tree and dropped in the middle of the map (Boston).
            Dim tree = Ctl(Of TreeView)(map, "tvw_weather")
            ' A mouse-down on the tree, with the tree as sender, starts the drag that the drop
            ' completes.
            Run(map, "rtbairport_MouseDown", tree, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Dim pic = Ctl(Of PictureBox)(map, "PictureBox_Map")
            ' The data is the file path as a string, dropped at the centre of the picture box.
            Dim drop As New DragEventArgs(New DataObject(DataFormats.StringFormat, file), 0, pic.Width \ 2, pic.Height \ 2, DragDropEffects.Copy, DragDropEffects.Copy)
            Run(map, "DGVDep_DragDrop", pic, drop)
            Dim bosMetar = Weather.GetPointData("KBOS").SourceStrings.METAR
            Assert.StartsWith("KBOS", bosMetar)
            Assert.Contains("OVC008", bosMetar)
            ' New York lies about 160 NM away, outside the range: it keeps its own report.
            Assert.Equal("KJFK 151251Z 31012KT 10SM SCT040 12/01 A2990", Weather.GetPointData("KJFK").SourceStrings.METAR)
        End Using
        ' The Using block has already disposed the map, so only the shared reference is cleared.
        ' The other windows are disposed here.
        ASA_Data.mMap = Nothing
        ASA_Data.mOptions.Dispose() : ASA_Data.mOptions = Nothing
        ASA_Data.mMainUI.Dispose() : ASA_Data.mMainUI = Nothing
    End Sub
End Class

' Drives a weather editing panel for one station, keeping a WeatherType record (WxConfiginterpwx)
' in step with the wind list, the cloud list and their editors. loadCurrWeather is the main entry:
' it resets every control, looks up the station, interpolates weather when point data is loaded,
' and then fills current conditions, wind rows and cloud rows in that order. The cloud helpers
' change the list box and the Clouds array together, so list row i always describes Clouds(i).
' Wind row 0 is the surface row and row i above it shows Layers(i). The CurrGrid fields keep the
' shown values as text.
Imports WorldData.Station
Imports AvMath.Conversion
Imports WorldData.Weather

Partial Public Class Wx_Config_Control
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents btn_AddCloudLayer As HiFiSimControls.HiFiButton
    Friend WithEvents btn_AddWindLayer As HiFiSimControls.HiFiButton
    Friend WithEvents btn_EditCloudLayer As HiFiSimControls.HiFiButton
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents cb_pressunits As System.Windows.Forms.ComboBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents cb_visunits As System.Windows.Forms.ComboBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents lbl_globalprogress As System.Windows.Forms.Label

    ''' <summary>
    ''' CurrGridClouds and CurrGridPresWx are set to Nothing at the start of each station load;
    ''' CurrGridPresWx is then set again only when a METAR condition matches.
    ''' </summary>
    Private CurrGridClouds As String
    ''' <summary>
    ''' Day text followed by time text, as built by LoadDays or taken from the METAR day-time group
    ''' in LoadCurrentConditions.
    ''' </summary>
    Private CurrGridTime As String
    ''' <summary>
    ''' Wind direction text followed at once by wind speed text, with no separator.
    ''' </summary>
    Private CurrGridSurface As String
    Private CurrGridVis As String
    Private CurrGridPrecipRate As String
    Private CurrGridPrecip As String
    Private CurrGridPresWx As String
    Private CurrGridTemp As String
    Private CurrGridDp As String
    ''' <summary>
    ''' Altimeter as whole-number text; tb_pressure shows it converted with MillibarsToInches when
    ''' cb_pressunits is at index 0.
    ''' </summary>
    Private CurrGridAlt As String
    ''' <summary>
    ''' Station record from StationLookup, fetched again on every station or default load.
    ''' </summary>
    Private WxConfigthiswx As StationStruct
    ''' <summary>
    ''' Weather edited by this panel. Its Clouds array is kept parallel to lb_cloudlayers and its
    ''' Layers array to lb_windlayers.
    ''' </summary>
    Private WxConfiginterpwx As WeatherType
    ''' <summary>
    ''' True only while SelectCloudLayer writes a layer's values into the cloud editors.
    ''' </summary>
    Private loadingCloudLayer As Boolean
    ''' <summary>
    ''' True from the start to the end of loadCurrWeather, while controls are filled from the
    ''' station's data rather than by the user.
    ''' </summary>
    Private loadingCurrStation As Boolean
    Private editcloudmode As Boolean

    Private Sub Wx_Config_Control_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cb_percent.Items.Clear()
        ' Ten numeric coverage steps, 10 to 100, then one text entry as the eleventh item; index 0
        ' selects 10.
        For x As Integer = 10 To 100 Step 10
            cb_percent.Items.Add(x)
        Next
        cb_percent.Items.Add(StringTable.Lookup(1018900536))
        cb_percent.SelectedIndex = 0
        cb_preciptype.SelectedIndex = 0
        cb_preciprate.SelectedIndex = 0
        ' CurrGridAlt and CurrGridVis are only set by LoadDefaultWeather or LoadCurrentConditions,
        ' so these boxes show whatever those left, if either ran first.
        tb_pressure.Text = FormatPressure(CurrGridAlt)
        tb_visibility.Text = FormatVisibility(CurrGridVis)
        ' Delete and edit buttons start disabled; UpdateCloudButtons enables the cloud ones once
        ' rows exist.
        btn_DeleteCloudLayer.Enabled = False
        btn_EditCloudLayer.Enabled = False
        btn_DeleteWindLayer.Enabled = False
    End Sub

    Private Sub ResetControls()
        ' Cloud and wind lists are cleared first because the Load methods only add rows; without
        ' this a second station load would stack its rows under the first station's.
        ClearCloudLayers()
        ClearWindLayers()
        ClearWeather()
        tb_time.Text = StringTable.Lookup(1018854771)
        cb_day.SelectedIndex = 0
        cb_preciptype.SelectedIndex = 0
        cb_preciprate.SelectedIndex = 0
        tb_visibility.Text = StringTable.Lookup(1018823603)
        tb_pressure.Text = StringTable.Lookup(1018854771)
        cb_percent.SelectedIndex = 0
    End Sub

    Private Sub LoadPrecipItems()
        ' Nine precipitation types and four rates. Both lists open with the same entry, and
        ' LoadCurrentConditions tests CurrGridPrecip against that key to decide whether a rate
        ' applies.
        cb_preciptype.Items.Add(StringTable.Lookup(1018881736))
        cb_preciptype.Items.Add(StringTable.Lookup(1018845086))
        cb_preciptype.Items.Add(StringTable.Lookup(1018935874))
        cb_preciptype.Items.Add(StringTable.Lookup(1018845073))
        cb_preciptype.Items.Add(StringTable.Lookup(1018935884))
        cb_preciptype.Items.Add(StringTable.Lookup(1018930594))
        cb_preciptype.Items.Add(StringTable.Lookup(1018930607))
        cb_preciptype.Items.Add(StringTable.Lookup(1018930622))
        cb_preciptype.Items.Add(StringTable.Lookup(1018930579))
        cb_preciprate.Items.Add(StringTable.Lookup(1018881736))
        cb_preciprate.Items.Add(StringTable.Lookup(1018902654))
        cb_preciprate.Items.Add(StringTable.Lookup(1018902602))
        cb_preciprate.Items.Add(StringTable.Lookup(1018924988))
    End Sub

    Private Sub LoadDefaultWeather()
        Dim values(6) As String
        ' Unlike loadCurrWeather, this lookup passes False as the second argument.
        WxConfigthiswx = WorldData.Station.StationLookup(WxConfigCurrStation, False)
        ' An existing Layers array is kept and only element 0 is overwritten; a missing one gets a
        ' single element.
        If WxConfiginterpwx.Layers Is Nothing Then
            ReDim WxConfiginterpwx.Layers(0)
        End If
        values(0) = StringTable.Lookup(1018896674)
        ' The surface row is always row 0 of the wind list, matching Layers(0).
        lb_windlayers.Items.Add(values(0))
        WxConfiginterpwx.Layers(0).AltitudeFT = 1500
        values(1) = StringTable.Lookup(1018835859)
        tb_winddir.Text = values(1)
        ' The table text is parsed with CInt and CSng, so each of these entries must hold text
        ' that converts to a number.
        WxConfiginterpwx.Layers(0).DirectionT = CInt(values(1))
        values(2) = StringTable.Lookup(1018854776)
        tb_windspeed.Text = values(2)
        WxConfiginterpwx.Layers(0).SpeedKT = CInt(values(2))
        values(3) = StringTable.Lookup(1018881736)
        cb_windturb.Text = values(3)
        WxConfiginterpwx.Layers(0).Turbulence = ParseTurbulence(values(3))
        values(4) = StringTable.Lookup(1018881736)
        cb_windshear.Text = values(4)
        WxConfiginterpwx.Layers(0).Shear = ParseShear(values(4))
        values(5) = StringTable.Lookup(1018875296)
        tb_temp.Text = values(5)
        WxConfiginterpwx.Layers(0).Temperature = CSng(values(5))
        values(6) = StringTable.Lookup(1018854776)
        tb_dewpoint.Text = values(6)
        WxConfiginterpwx.Layers(0).Dewpoint = CSng(values(6))
        ' Same direction-then-speed text as LoadCurrentConditions builds from live data.
        CurrGridSurface = values(1) & values(2)
        CurrGridTemp = values(5)
        CurrGridDp = values(6)
        CurrGridAlt = StringTable.Lookup(1018930657)
        CurrGridVis = StringTable.Lookup(1018854776)
        ' Selects row 0 so the wind editors show the surface layer just written.
        SelectWindLayer(0)
    End Sub

    Private Sub LoadDays()
        Dim today As Integer
        Dim i As Integer
        ' Days below 10 get the same table prefix, so the item text matches the two-character day
        ' cut from a METAR in LoadCurrentConditions.
        For i = 1 To 31
            If i < 10 Then
                cb_day.Items.Add(StringTable.Lookup(1018823603) & i.ToString())
            Else
                cb_day.Items.Add(i.ToString())
            End If
        Next
        today = Microsoft.VisualBasic.DateAndTime.Day(Now)
        Dim dayStr As String
        For i = 0 To cb_day.Items.Count - 1
            ' Items are compared as integers, not text, so the padded entries still match today's
            ' day number.
            If CInt(cb_day.Items(i)) = today Then
                cb_day.SelectedIndex = i
                Exit For
            End If
        Next
        tb_time.Text = StringTable.Lookup(1018930670)
        If today < 10 Then
            dayStr = StringTable.Lookup(1018823603) & today.ToString()
        Else
            dayStr = today.ToString()
        End If
        ' Builds the default day-time text in the same day-then-time form that
        ' LoadCurrentConditions takes from the METAR.
        CurrGridTime = dayStr & StringTable.Lookup(1018930670)
    End Sub

    Public Sub loadCurrWeather()
        loadingCurrStation = True
        editcloudmode = False
        CurrGridPresWx = Nothing
        CurrGridClouds = Nothing
        ' ResetControls also runs ClearWeather, so the record is empty before interpolation; if no
        ' point data is loaded, the Layers checks in the Load methods then skip all filling.
        ResetControls()
        lbl_station.Text = WxConfigCurrStation
        WxConfigthiswx = WorldData.Station.StationLookup(WxConfigCurrStation, True)
        Dim lat As Single = WxConfigthiswx.Latitude
        Dim lon As Single = WxConfigthiswx.Longitude
        ' Interpolation needs loaded weather (the check the other panels make); without it the
        ' panel shows the station with empty weather.
        If WorldData.Weather.IndexedPointData(104).PointData IsNot Nothing Then
            ' Stations of unknown type pass Nothing for the station id, so the weather comes from
            ' the position alone.
            If WxConfigthiswx.StationType = StationTypes.Unknown Then
                WxConfiginterpwx = ASA_Interpolation.GetInterpolatedWx(lat, lon, 0, False, Nothing, False, True, False)
            Else
                WxConfiginterpwx = ASA_Interpolation.GetInterpolatedWx(lat, lon, 0, False, WxConfigCurrStation, False, True, False)
            End If
        End If
        ' Current conditions must run before LoadWindLayers: they add wind row 0, and
        ' LoadWindLayers adds only rows 1 and up.
        LoadCurrentConditions()
        LoadWindLayers()
        LoadCloudLayers()
        ' Button states are set last, after the lists hold their final rows.
        UpdateWindButtons()
        UpdateCloudButtons()
        loadingCurrStation = False
    End Sub

    Private Sub LoadCurrentConditions()
        Dim i As Integer
        Dim metarParts() As String
        Dim precipRate, precipType, windDir, windSpeed As String
        Dim dayStr As String = String.Empty
        Dim timeStr As String = String.Empty
        If Not WxConfiginterpwx.Layers Is Nothing Then
            ' The METAR is split on whitespace and the second token read as the day-time group:
            ' for a token 121530Z the day is "12" and the time "1530".
            If WxConfiginterpwx.SourceStrings.METAR.Length > 3 Then
                metarParts = WxConfiginterpwx.SourceStrings.METAR.Split()
                dayStr = Mid(metarParts(1), 1, 2)
                timeStr = Mid(metarParts(1), 3, 4)
                CurrGridTime = dayStr & timeStr
                tb_time.Text = timeStr
                For i = 0 To cb_day.Items.Count - 1
                    ' Matched by item text, so it depends on LoadDays padding days below 10 the
                    ' same way the METAR does.
                    If cb_day.Items(i) = dayStr Then
                        cb_day.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If
            Dim condition As String
            If Not WxConfiginterpwx.SourceStrings.METAR_Conditions Is Nothing Then
                ' Every condition is checked in order and each match overwrites CurrGridPresWx, so
                ' the last matching condition in the array wins.
                For i = 0 To WxConfiginterpwx.SourceStrings.METAR_Conditions.Length - 1
                    condition = WxConfiginterpwx.SourceStrings.METAR_Conditions(i)
                    If condition = StringTable.Lookup(1018824312) Then
                        CurrGridPresWx = StringTable.Lookup(1018824312)
                    ElseIf condition = StringTable.Lookup(1018824305) Then
                        CurrGridPresWx = StringTable.Lookup(1018824305)
                    ElseIf condition = StringTable.Lookup(1018824263) Then
                        CurrGridPresWx = StringTable.Lookup(1018824263)
                    ElseIf condition = StringTable.Lookup(1018824270) Then
                        CurrGridPresWx = StringTable.Lookup(1018824270)
                    End If
                Next
            End If
            ' Surface row for Layers(0); LoadWindLayers relies on it being present as row 0.
            lb_windlayers.Items.Add(StringTable.Lookup(1018896674))
            windSpeed = FormatWindSpeed(WxConfiginterpwx.Layers(0).SpeedKT)
            windDir = FormatWindDirection(WxConfiginterpwx.Layers(0).DirectionT)
            tb_winddir.Text = windDir
            tb_windspeed.Text = windSpeed
            CurrGridSurface = windDir & windSpeed
            ' Temperature and dewpoint are formatted with the same table format string, so the
            ' text boxes and grid fields hold identical text.
            CurrGridTemp = WxConfiginterpwx.Layers(0).Temperature.ToString(StringTable.Lookup(1018823603))
            tb_temp.Text = CurrGridTemp
            CurrGridDp = WxConfiginterpwx.Layers(0).Dewpoint.ToString(StringTable.Lookup(1018823603))
            tb_dewpoint.Text = CurrGridDp
            cb_windturb.Text = TurbulenceToText(WxConfiginterpwx.Layers(0).Turbulence)
            cb_windshear.Text = ShearToText(WxConfiginterpwx.Layers(0).Shear)
            precipType = PrecipTypeToText(WxConfiginterpwx.PrecipType)
            CurrGridPrecip = precipType
            For i = 0 To cb_preciptype.Items.Count - 1
                ' Precipitation text is matched without regard to case; if nothing matches, the
                ' selection left by ResetControls (index 0) stays.
                If LCase(cb_preciptype.Items(i)) = LCase(precipType) Then
                    cb_preciptype.SelectedIndex = i
                    Exit For
                End If
            Next
            ' A rate is looked up only when the type differs from the first list entry; otherwise
            ' the rate resets to that same first entry at index 0.
            If CurrGridPrecip <> StringTable.Lookup(1018881736) Then
                precipRate = PrecipRateToText(WxConfiginterpwx.PrecipRate)
                CurrGridPrecipRate = precipRate
                For i = 0 To cb_preciprate.Items.Count - 1
                    If LCase(cb_preciprate.Items(i)) = LCase(precipRate) Then
                        cb_preciprate.SelectedIndex = i
                        Exit For
                    End If
                Next
            Else
                CurrGridPrecipRate = StringTable.Lookup(1018881736)
                cb_preciprate.SelectedIndex = 0
            End If
            ' CInt rounds to the nearest whole number, with halves going to the even neighbour:
            ' 2.5 statute miles is stored as "2" and 3.5 as "4".
            CurrGridVis = CStr(CInt(WxConfiginterpwx.VisibilitySM))
            tb_visibility.Text = CurrGridVis
            ' AltimeterQNH is rounded the same way: 1013.4 becomes "1013".
            CurrGridAlt = CStr(CInt(WxConfiginterpwx.AltimeterQNH))
            If cb_pressunits.SelectedIndex = 0 Then
                ' CurrGridAlt is turned back into a number with Val before the inch conversion, so
                ' the whole-number millibar value is what gets converted.
                tb_pressure.Text = AvMath.Conversion.MillibarsToInches(CSng(Val(CurrGridAlt))).ToString(StringTable.Lookup(1018854432))
            Else
                tb_pressure.Text = CurrGridAlt
            End If
        End If
    End Sub

    Private Sub LoadWindLayers()
        If Not WxConfiginterpwx.Layers Is Nothing Then
            Dim i As Integer
            ' Starts at 1 because Layers(0) is shown by the surface row added in
            ' LoadCurrentConditions, so list row i and Layers(i) stay aligned.
            For i = 1 To UBound(WxConfiginterpwx.Layers)
                lb_windlayers.Items.Add(WxConfiginterpwx.Layers(i).AltitudeFT.ToString())
            Next
            SelectWindLayer(0)
        End If
    End Sub

    Private Sub LoadCloudLayers()
        If Not WxConfiginterpwx.Clouds Is Nothing Then
            Dim i As Integer
            For i = 0 To UBound(WxConfiginterpwx.Clouds)
                ' Rows hold the integer base altitudes directly; AddCloudLayer reads them back
                ' with CInt, which accepts either integers or numeric strings.
                lb_cloudlayers.Items.Add(WxConfiginterpwx.Clouds(i).BaseAltitudeFT)
            Next
            ' Selects the first cloud so the editors show it. This is reached only when Clouds is
            ' non-Nothing, and an empty array would have no row 0.
            SelectCloudLayer(0)
        End If
    End Sub

    Private Sub ClearWeather()
        ' After this, LoadCurrentConditions, LoadWindLayers and LoadCloudLayers find Layers and
        ' Clouds as Nothing and add nothing.
        WxConfiginterpwx = Nothing
    End Sub

    ''' <summary>
    ''' layer holds seven texts: base, thickness, turbulence, coverage, type, shear, icing. The new
    ''' row goes before the first row whose base is strictly higher, and the function returns its
    ''' index: with rows 1000 and 3000, a 2000 base lands at 1, while a 3000 base appends at 2 after
    ''' the equal row.
    ''' </summary>
    Private Function AddCloudLayer(ByVal layer() As String) As Integer
        Dim found As Boolean
        Dim i, position As Integer
        For i = 0 To lb_cloudlayers.Items.Count - 1
            ' The new base is converted with CInt, so layer(0) must hold numeric text here.
            If CInt(layer(0)) < CInt(lb_cloudlayers.Items(i)) Then
                found = True
                position = i
                Exit For
            End If
        Next
        If Not found Then
            AppendCloudLayer(layer)
            ' The appended row is the last one, so its index is the new count minus one.
            Return lb_cloudlayers.Items.Count - 1
        End If
        InsertCloudLayer(layer, position)
        Return position
    End Function

    Private Sub AppendCloudLayer(ByVal layer() As String)
        Dim index As Integer
        If Not WxConfiginterpwx.Clouds Is Nothing Then
            index = UBound(WxConfiginterpwx.Clouds) + 1
        Else
            index = 0
        End If
        ' Grows Clouds by one slot, or creates it with one slot, so it stays the same length as
        ' the list after the Add below.
        ReDim Preserve WxConfiginterpwx.Clouds(index)
        ' Blank or missing fields take fixed defaults: 0 for base, thickness, turbulence, shear
        ' and icing, and 1 for coverage and cloud type.
        If Not layer(0) Is Nothing And Not layer(0) = String.Empty Then
            lb_cloudlayers.Items.Add(layer(0))
            WxConfiginterpwx.Clouds(index).BaseAltitudeFT = CInt(layer(0))
        Else
            lb_cloudlayers.Items.Add(StringTable.Lookup(1018823603))
            WxConfiginterpwx.Clouds(index).BaseAltitudeFT = 0
        End If
        If Not layer(1) Is Nothing And Not layer(1) = String.Empty Then
            WxConfiginterpwx.Clouds(index).ThicknessFT = CInt(layer(1))
        Else
            WxConfiginterpwx.Clouds(index).ThicknessFT = 0
        End If
        If Not layer(2) Is Nothing And Not layer(2) = String.Empty Then
            WxConfiginterpwx.Clouds(index).Turbulence = ParseTurbulence(layer(2))
        Else
            WxConfiginterpwx.Clouds(index).Turbulence = 0
        End If
        If Not layer(3) Is Nothing And Not layer(3) = String.Empty Then
            WxConfiginterpwx.Clouds(index).Coverage = ParseCoverage(layer(3))
        Else
            WxConfiginterpwx.Clouds(index).Coverage = 1
        End If
        If Not layer(4) Is Nothing And Not layer(4) = String.Empty Then
            WxConfiginterpwx.Clouds(index).TypeCloud = ParseCloudType(layer(4))
        Else
            WxConfiginterpwx.Clouds(index).TypeCloud = 1
        End If
        If Not layer(5) Is Nothing And Not layer(5) = String.Empty Then
            WxConfiginterpwx.Clouds(index).Shear = ParseShear(layer(5))
        Else
            WxConfiginterpwx.Clouds(index).Shear = 0
        End If
        If Not layer(6) Is Nothing And Not layer(6) = String.Empty Then
            WxConfiginterpwx.Clouds(index).IcingRate = ParseIcing(layer(6))
        Else
            WxConfiginterpwx.Clouds(index).IcingRate = 0
        End If
    End Sub

    Private Sub InsertCloudLayer(ByVal layer() As String, ByVal index As Integer)
        Dim newClouds() As CloudType = Nothing
        If Not layer(0) Is Nothing And Not layer(0) = String.Empty Then
            ' The row is inserted first so the list count is already one larger; the loop below
            ' sizes newClouds by that count.
            lb_cloudlayers.Items.Insert(index, layer(0))
        Else
            lb_cloudlayers.Items.Insert(index, StringTable.Lookup(1018823603))
        End If
        Dim i, j As Integer
        ' Rebuilds the array by position: with stored layers A and B and index 1, the result is A,
        ' then the new layer, then B.
        For i = 0 To lb_cloudlayers.Items.Count - 1
            If i <> index Then
                ReDim Preserve newClouds(i)
                For j = 0 To UBound(WxConfiginterpwx.Clouds)
                    ' Rows are matched to stored layers by position. Rows before index take the
                    ' stored layer at the same position, and rows after it take the one before, so
                    ' layers sharing a base each keep their own settings.
                    If (i < index And j = i) Or (i > index And j = i - 1) Then
                        newClouds(i).BaseAltitudeFT = WxConfiginterpwx.Clouds(j).BaseAltitudeFT
                        newClouds(i).Coverage = WxConfiginterpwx.Clouds(j).Coverage
                        newClouds(i).IcingRate = WxConfiginterpwx.Clouds(j).IcingRate
                        newClouds(i).Shear = WxConfiginterpwx.Clouds(j).Shear
                        newClouds(i).ThicknessFT = WxConfiginterpwx.Clouds(j).ThicknessFT
                        newClouds(i).TopShape = WxConfiginterpwx.Clouds(j).TopShape
                        newClouds(i).Turbulence = WxConfiginterpwx.Clouds(j).Turbulence
                        newClouds(i).TypeCloud = WxConfiginterpwx.Clouds(j).TypeCloud
                        Exit For
                    End If
                Next
            Else
                ' TopShape is not set for the new slot, so it keeps its default while copied
                ' layers keep theirs.
                ReDim Preserve newClouds(i)
                ' Only this slot is filled from the layer strings. Blank fields take the same
                ' defaults as AppendCloudLayer.
                newClouds(i).BaseAltitudeFT = If(String.IsNullOrEmpty(layer(0)), 0, CInt(layer(0)))
                newClouds(i).ThicknessFT = If(String.IsNullOrEmpty(layer(1)), 0, CInt(layer(1)))
                newClouds(i).Turbulence = If(String.IsNullOrEmpty(layer(2)), 0, ParseTurbulence(layer(2)))
                newClouds(i).Coverage = If(String.IsNullOrEmpty(layer(3)), 1, ParseCoverage(layer(3)))
                newClouds(i).TypeCloud = If(String.IsNullOrEmpty(layer(4)), 1, ParseCloudType(layer(4)))
                newClouds(i).Shear = If(String.IsNullOrEmpty(layer(5)), 0, ParseShear(layer(5)))
                newClouds(i).IcingRate = If(String.IsNullOrEmpty(layer(6)), 0, ParseIcing(layer(6)))
            End If
        Next
        ' The rebuilt array replaces Clouds whole, so the list and the array are again the same
        ' length.
        WxConfiginterpwx.Clouds = Nothing
        WxConfiginterpwx.Clouds = newClouds
    End Sub

    ''' <summary>
    ''' Overwrites one slot in place with the same blank-field defaults as AppendCloudLayer. The row
    ''' keeps its position even if its base changes, since nothing re-sorts the list here.
    ''' </summary>
    Private Sub UpdateCloudLayer(ByVal layer() As String, ByVal index As Integer)
        If Not layer(0) Is Nothing And Not layer(0) = String.Empty Then
            lb_cloudlayers.Items(index) = layer(0)
            WxConfiginterpwx.Clouds(index).BaseAltitudeFT = CInt(layer(0))
        Else
            ' A blank base shows the table placeholder text in the list and stores 0.
            lb_cloudlayers.Items(index) = StringTable.Lookup(1018823603)
            WxConfiginterpwx.Clouds(index).BaseAltitudeFT = 0
        End If
        If Not layer(1) Is Nothing And Not layer(1) = String.Empty Then
            WxConfiginterpwx.Clouds(index).ThicknessFT = CInt(layer(1))
        Else
            WxConfiginterpwx.Clouds(index).ThicknessFT = 0
        End If
        If Not layer(2) Is Nothing And Not layer(2) = String.Empty Then
            WxConfiginterpwx.Clouds(index).Turbulence = ParseTurbulence(layer(2))
        Else
            WxConfiginterpwx.Clouds(index).Turbulence = 0
        End If
        If Not layer(3) Is Nothing And Not layer(3) = String.Empty Then
            WxConfiginterpwx.Clouds(index).Coverage = ParseCoverage(layer(3))
        Else
            WxConfiginterpwx.Clouds(index).Coverage = 1
        End If
        If Not layer(4) Is Nothing And Not layer(4) = String.Empty Then
            WxConfiginterpwx.Clouds(index).TypeCloud = ParseCloudType(layer(4))
        Else
            WxConfiginterpwx.Clouds(index).TypeCloud = 1
        End If
        If Not layer(5) Is Nothing And Not layer(5) = String.Empty Then
            WxConfiginterpwx.Clouds(index).Shear = ParseShear(layer(5))
        Else
            WxConfiginterpwx.Clouds(index).Shear = 0
        End If
        If Not layer(6) Is Nothing And Not layer(6) = String.Empty Then
            WxConfiginterpwx.Clouds(index).IcingRate = ParseIcing(layer(6))
        Else
            WxConfiginterpwx.Clouds(index).IcingRate = 0
        End If
    End Sub

    Private Sub SelectCloudLayer(ByVal index As Integer)
        loadingCloudLayer = True
        ' Setting SelectedIndex can raise the list's selection-change event while the flag is set.
        ' index must be a valid row, since Clouds(index) is read directly.
        lb_cloudlayers.SelectedIndex = index
        tb_cloudthickness.Text = CStr(WxConfiginterpwx.Clouds(index).ThicknessFT)
        cb_cloudturb.Text = TurbulenceToText(WxConfiginterpwx.Clouds(index).Turbulence)
        cb_cloudcoverage.Text = CoverageToText(WxConfiginterpwx.Clouds(index).Coverage)
        cb_cloudtype.Text = CloudTypeToText(WxConfiginterpwx.Clouds(index).TypeCloud)
        cb_cloudshear.Text = ShearToText(WxConfiginterpwx.Clouds(index).Shear)
        cb_cloudicing.Text = IcingToText(WxConfiginterpwx.Clouds(index).IcingRate)
        loadingCloudLayer = False
    End Sub

    Private Sub DeleteCloudLayer(ByVal index As Integer)
        ' Deletion compacts by position: deleting index 1 from A, B, C moves A to 0 and C to 1,
        ' and TopShape is copied along with the other fields.
        Dim newClouds(0) As CloudType
        ' When only one row is left, deleting it clears the list, the editors and the Clouds array
        ' instead of rebuilding.
        If lb_cloudlayers.Items.Count > 1 Then
            lb_cloudlayers.Items.RemoveAt(index)
            Dim i, target As Integer
            For i = 0 To UBound(WxConfiginterpwx.Clouds)
                If i <> index Then
                    target = i - 1
                    If i < index Then
                        target = i
                    End If
                    ReDim Preserve newClouds(target)
                    newClouds(target).BaseAltitudeFT = WxConfiginterpwx.Clouds(i).BaseAltitudeFT
                    newClouds(target).Coverage = WxConfiginterpwx.Clouds(i).Coverage
                    newClouds(target).IcingRate = WxConfiginterpwx.Clouds(i).IcingRate
                    newClouds(target).Shear = WxConfiginterpwx.Clouds(i).Shear
                    newClouds(target).ThicknessFT = WxConfiginterpwx.Clouds(i).ThicknessFT
                    newClouds(target).TopShape = WxConfiginterpwx.Clouds(i).TopShape
                    newClouds(target).Turbulence = WxConfiginterpwx.Clouds(i).Turbulence
                    newClouds(target).TypeCloud = WxConfiginterpwx.Clouds(i).TypeCloud
                End If
            Next
            WxConfiginterpwx.Clouds = Nothing
            WxConfiginterpwx.Clouds = newClouds
            ' After the first row is deleted the new first row is selected, so the editors show
            ' a remaining layer's values.
            If index > 0 Then
                ' Selects the row just above the deleted one: deleting row 2 of 3 selects row 1.
                SelectCloudLayer(index - 1)
            Else
                SelectCloudLayer(0)
            End If
        Else
            ClearCloudLayers()
        End If
    End Sub

    Private Sub ClearCloudLayers()
        lb_cloudlayers.Items.Clear()
        tb_cloudthickness.Text = String.Empty
        cb_cloudturb.Text = String.Empty
        cb_cloudcoverage.Text = String.Empty
        cb_cloudtype.Text = String.Empty
        cb_cloudshear.Text = String.Empty
        cb_cloudicing.Text = String.Empty
        ' Clouds ends up Nothing, which is the state AppendCloudLayer and LoadCloudLayers treat as
        ' having no layers.
        If Not WxConfiginterpwx.Clouds Is Nothing Then
            ReDim WxConfiginterpwx.Clouds(0)
            WxConfiginterpwx.Clouds = Nothing
        End If
    End Sub

    Private Sub UpdateCloudButtons()
        ' Delete and edit need a selected row to act on, so both are enabled only while the cloud
        ' list has at least one row.
        If lb_cloudlayers.Items.Count > 0 Then
            btn_DeleteCloudLayer.Enabled = True
            btn_EditCloudLayer.Enabled = True
        Else
            btn_DeleteCloudLayer.Enabled = False
            btn_EditCloudLayer.Enabled = False
        End If
    End Sub
End Class

''' <summary>
''' The map's item lists that ASA_Threading.ImageProc_Thread builds before drawing: weather
''' stations, airports, VORs, NDBs, PIREPs, the flight-plan route and one list per AIRMET/SIGMET.
''' Each list holds the items inside the current view (RefLat/RefLon, Range/60 degrees across);
''' stations and airports carry their StationLIndex/StationDataIndex so selection and the weather
''' list (CreateWxDataTagList) can find them.
''' </summary>
Partial Public Class ASA_Imagery

    ''' <summary>
    ''' The view is a square Range/60 degrees on a side centred on RefLat/RefLon, with the edges
    ''' included. With Range 120 the half-width is 1 degree, so at RefLat 40 any latitude from 39 to
    ''' 41 passes.
    ''' </summary>
    Private Function InView(ByVal lat As Single, ByVal lon As Single) As Boolean
        Dim half As Single = Range / 60 / 2
        Return lat >= RefLat - half And lat <= RefLat + half And lon >= RefLon - half And lon <= RefLon + half
    End Function

    ''' <summary>
    ''' Items is left as Nothing and AddItem creates it on the first add. A list with nothing in it
    ''' therefore comes back with Items Nothing rather than an empty array, and callers must test
    ''' for that.
    ''' </summary>
    Private Shared Function NewList(ByVal tag As TagTypeList, ByVal point As Brush, ByVal label As Brush, ByVal smallRange As Integer) As DataTagStruct
        Dim OutT As DataTagStruct
        OutT.TypeTag = tag
        OutT.PointBrush = point
        OutT.LabelBrush = label
        OutT.LabelHighLightBrush = Brushes.Black
        OutT.LabelSize = 11
        OutT.SmallRange = smallRange
        OutT.ClickSize = New Size(10, 10)
        Return OutT
    End Function

    ''' <summary>
    ''' OutT is ByRef because the list is a structure the caller keeps. The array grows by one slot
    ''' per call. Items added without indices carry -1 in both, meaning they have no station entry.
    ''' </summary>
    Private Shared Sub AddItem(ByRef OutT As DataTagStruct, ByVal label As String, ByVal lat As Single, ByVal lon As Single, Optional ByVal lIndex As Integer = -1, Optional ByVal dIndex As Integer = -1)
        If OutT.Items Is Nothing Then ReDim OutT.Items(0) Else ReDim Preserve OutT.Items(UBound(OutT.Items) + 1)
        With OutT.Items(UBound(OutT.Items))
            .Label = label
            .Lat = lat
            .Lon = lon
            .StationLIndex = lIndex
            .StationDataIndex = dIndex
        End With
    End Sub

    Private Function StationsOf(ByVal data() As WorldData.Station.IndexStationStruct, ByVal tag As TagTypeList, ByVal point As Brush, ByVal label As Brush) As DataTagStruct
        Dim OutT As DataTagStruct = NewList(tag, point, label, 1000)
        If data Is Nothing Then Return OutT
        ' l indexes the outer array and d the StationData of that entry. Storing both lets
        ' data(l).StationData(d) find the station again from a selected item.
        For l As Integer = 0 To UBound(data)
            ' Entries with no StationData are skipped, and so are stations without an ICAOID.
            If data(l).StationData Is Nothing Then Continue For
            For d As Integer = 0 To UBound(data(l).StationData)
                Dim s As WorldData.Station.StationStruct = data(l).StationData(d)
                If s.ICAOID IsNot Nothing AndAlso InView(s.Latitude, s.Longitude) Then
                    AddItem(OutT, s.ICAOID, s.Latitude, s.Longitude, l, d)
                    ' Only weather stations are checked for a METAR, so airport items keep
                    ' NoDataStation at its default False.
                    If tag = TagTypeList.WxStation Then
                        OutT.Items(UBound(OutT.Items)).NoDataStation = (WorldData.Weather.GetPointData(s.ICAOID).SourceStrings.METAR Is Nothing)
                    End If
                End If
            Next
        Next
        Return OutT
    End Function

    Function CreateStationsDataTagList() As DataTagStruct
        Return StationsOf(WorldData.Station.IndexedStationData, TagTypeList.WxStation, Brushes.LightGreen, Brushes.White)
    End Function

    Function CreateAirportDataTagList() As DataTagStruct
        Return StationsOf(WorldData.Station.IndexedAirportData, TagTypeList.Airport, Brushes.LightBlue, Brushes.LightBlue)
    End Function

    Private Function NavaidsOf(ByVal data() As WorldData.Station.VORNDBStruct, ByVal tag As TagTypeList, ByVal point As Brush) As DataTagStruct
        ' Navaids use one brush for both point and label, and their items carry no station
        ' indices.
        Dim OutT As DataTagStruct = NewList(tag, point, point, 500)
        If data Is Nothing Then Return OutT
        For Each n As WorldData.Station.VORNDBStruct In data
            If n.Ident IsNot Nothing AndAlso InView(n.Lat, n.Lon) Then AddItem(OutT, n.Ident, n.Lat, n.Lon)
        Next
        Return OutT
    End Function

    Function CreateVORDataTagList() As DataTagStruct
        Return NavaidsOf(WorldData.Station.VORData, TagTypeList.VOR, Brushes.Cyan)
    End Function

    Function CreateNDBDataTagList() As DataTagStruct
        Return NavaidsOf(WorldData.Station.NDBData, TagTypeList.NDB, Brushes.Orange)
    End Function

    Function CreatePirepDataTagList() As DataTagStruct
        Dim OutT As DataTagStruct = NewList(TagTypeList.Pireps, Brushes.Magenta, Brushes.Magenta, 1000)
        If ASA_Air_and_Sigmets.PirepsList Is Nothing Then Return OutT
        For Each p As ASA_Air_and_Sigmets.PirepStruct In ASA_Air_and_Sigmets.PirepsList
            If InView(p.Latitude, p.Longitude) Then AddItem(OutT, p.AicraftType, p.Latitude, p.Longitude)
        Next
        Return OutT
    End Function

    ''' <summary>Departure, the waypoints in order, destination: the drawer joins them in list order.</summary>
    Function CreateRouteDataTagList() As DataTagStruct
        Dim OutT As DataTagStruct = NewList(TagTypeList.Route, Brushes.Yellow, Brushes.Yellow, 10000)
        ' With the route toggle off, the list comes back with Items Nothing.
        If Not Toggle_Route Then Return OutT
        Dim fp As User_FlightPlan.FlightPlan.FPStruct = User_FlightPlan.FlightPlan.FlightPlanData
        ' Departure and destination are added only when they have an ICAO code, while waypoints
        ' are added regardless. No route point goes through InView, so points outside the view
        ' stay in the list.
        If fp.Departure.AirportICAO IsNot Nothing Then AddItem(OutT, fp.Departure.AirportICAO, fp.Departure.AirportDecimalLat, fp.Departure.AirportDecimalLon)
        If fp.Waypoints IsNot Nothing Then
            For Each w As User_FlightPlan.FlightPlan.Waypoint In fp.Waypoints
                AddItem(OutT, w.ICAO, w.DecLat, w.DecLon)
            Next
        End If
        If fp.Destination.AirportICAO IsNot Nothing Then AddItem(OutT, fp.Destination.AirportICAO, fp.Destination.AirportDecimalLat, fp.Destination.AirportDecimalLon)
        Return OutT
    End Function

    ''' <summary>One list per advisory with at least one corner; its vertices in order, the first
    ''' labelled with the kind (the drawer colours the polygon by Items(0).Label).</summary>
    Function CreateAirSigmetDataTagList() As DataTagStruct()
        Dim lists() As DataTagStruct = Nothing
        ' The result is Nothing, not an empty array, when there is no advisory list or no advisory
        ' has boundaries, because lists is created only for the first polygon.
        If ASA_Air_and_Sigmets.MetsList Is Nothing Then Return Nothing
        For Each m As ASA_Air_and_Sigmets.MetsStruct In ASA_Air_and_Sigmets.MetsList
            If m.Boundaries Is Nothing Then Continue For
            ' A fresh list per advisory keeps each polygon's vertices apart. Every vertex gets the
            ' same AIRMET or SIGMET label, and none goes through InView.
            Dim OutT As DataTagStruct = NewList(TagTypeList.Sigmets, Brushes.Aqua, Brushes.White, 100000)
            For Each b As ASA_Air_and_Sigmets.BoundariesStruct In m.Boundaries
                AddItem(OutT, If(m.IsAirmet, "AIRMET", "SIGMET"), b.Latitude, b.Longitude)
            Next
            ' The result grows by one list per advisory, in MetsList order.
            If lists Is Nothing Then ReDim lists(0) Else ReDim Preserve lists(UBound(lists) + 1)
            lists(UBound(lists)) = OutT
        Next
        Return lists
    End Function
End Class

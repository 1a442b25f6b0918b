Imports AS2012
Imports WorldData

Partial Public Class PanelTests

    ''' <summary>
    ''' The map's weather symbols point into the order ASA_Imagery.Init_Image loads them:
    ''' thunderstorm.png first (0), then HeavyIceA.png, Turbulence.png, then CloudsA.png (3) to
    ''' CloudsD.png (6) for growing cover.
    ''' </summary>
    <Fact>
    Public Sub Map_WeatherSymbols_AThunderstormAndALightCloudCoverTakeTheirIcons()
        MarkWeatherLoaded()
        AddStationWithMetar("KBOS", "KBOS 151254Z 27010KT 10SM TS FEW030CB 20/15 A2992")
        AddStationWithMetar("KJFK", "KJFK 151251Z 31012KT 10SM FEW040 12/01 A2990")
        Dim img As New ASA_Imagery With {.Range = 1000, .RefLat = 41.5F, .RefLon = -72.0F}
        Dim wx = img.CreateWxDataTagList(img.CreateStationsDataTagList(), 612, True)
        Dim cloudIcon = Function(id As String) As Integer
                            Dim item = wx.Items.Single(Function(it) Station.IndexedStationData(it.StationLIndex).StationData(it.StationDataIndex).ICAOID = id)
                            Return item.MultiImageIndex(item.cplace)
                        End Function
        Assert.Equal(0, cloudIcon("KBOS"))
        Assert.Equal(3, cloudIcon("KJFK"))
    End Sub
End Class

Imports AS2012
Imports WorldData

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Decoding of the reports the weather engine receives (ASA_Decoding).</summary>
Public Class DecodingTests

    <Fact>
    Public Sub MetarWithTwoCloudLayersAndGustsDecodes()
        Dim wx As New Weather.WeatherType With {.ICAOID = "KBOS"}
        wx.SourceStrings.METAR = "KBOS 151654Z 27015G25KT 6SM -RA FEW030 BKN080 12/05 A2992"
        wx = ASA_Decoding.Decode_METAR(wx)
        Assert.Equal(2, wx.Clouds.Length)
        Assert.Equal(3000, wx.Clouds(0).BaseAltitudeFT)
        Assert.Equal(8000, wx.Clouds(1).BaseAltitudeFT)
        Assert.True(wx.Clouds(1).Coverage > wx.Clouds(0).Coverage)
        Assert.Equal(270, wx.Layers(0).DirectionT)
        Assert.Equal(15, wx.Layers(0).SpeedKT)
        Assert.Equal(25, wx.Layers(0).GustingToKT)
        Assert.Equal(6.0F, wx.VisibilitySM)
        Assert.Equal(12.0F, wx.Layers(0).Temperature)
    End Sub
End Class

' Saves and restores the install choices held in FSXE_Install_Props as installConfig.xml in the
' application data folder. WriteInstallConfig opens the writer and root element. Six group writers
' then each add one File element per setting, holding a Name and a value, and the order of those
' calls fixes the order in the file. ReadInstallConfig loads the file, creating it first from the
' current property values when absent, and pairs Name and value elements by position before
' PopInstallProperty maps each name back onto its property. Every name a group writer emits needs
' a matching Case in PopInstallProperty, or the setting is saved but never restored.
Imports System.IO
Imports System.Xml

<System.Reflection.Obfuscation(Feature:="renaming", applyToMembers:=True)> _
Public Class FSXE_Install_Config

    ''' <summary>
    ''' Overwrites any existing installConfig.xml with the current property values; with no encoding
    ''' given, the writer produces UTF-8.
    ''' </summary>
    Public Shared Sub WriteInstallConfig()
        Dim myWriter As New XmlTextWriter(FSXE_Data_Class.FSXEAppData & "\installConfig.xml", Nothing)
        With myWriter
            .Indentation = 4
            .IndentChar = CChar(" ")
            .Formatting = Formatting.Indented
            .WriteStartDocument()
            .WriteComment("This Is The List Of Install Properties")
            ' All 37 File elements sit directly under this root, in the order sky, clouds, water,
            ' airport, lights, roads.
            .WriteStartElement("InstallConfig")

            ' Each group writer expects the root element to be open already and leaves it open for
            ' the next one.
            WriteSky(myWriter)
            WriteClouds(myWriter)
            WriteWater(myWriter)
            WriteAirport(myWriter)
            WriteLights(myWriter)
            WriteRoads(myWriter)

            .WriteEndElement()
            .WriteEndDocument()
        End With
        ' Closing releases the file, which ReadInstallConfig reopens straight after writing a
        ' fresh copy.
        myWriter.Flush()
        myWriter.Close()

    End Sub

    ''' <summary>
    ''' Each setting becomes a File element holding Name SkyDawn and value True or False; the
    ''' Boolean turns into that text when passed as a string, which is the exact text
    ''' ReadInstallConfig counts.
    ''' </summary>
    Private Shared Sub WriteSky(myWriter As XmlTextWriter)
        With myWriter
            .WriteStartElement("File")
            .WriteElementString("Name", "SkyDawn")
            .WriteElementString("value", FSXE_Install_Props.InstallSkyDawn)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "SkyDay")
            .WriteElementString("value", FSXE_Install_Props.InstallSkyDay)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "SkyDusk")
            .WriteElementString("value", FSXE_Install_Props.InstallSkyDusk)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "SkyNight")
            .WriteElementString("value", FSXE_Install_Props.InstallSkyNight)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "Sun")
            .WriteElementString("value", FSXE_Install_Props.InstallSun)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "Moon")
            .WriteElementString("value", FSXE_Install_Props.InstallMoon)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "Lightning")
            .WriteElementString("value", FSXE_Install_Props.InstallLightning)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "Flare")
            .WriteElementString("value", FSXE_Install_Props.InstallFlare)
            .WriteEndElement()
        End With

    End Sub

    ''' <summary>
    ''' These names are the keys PopInstallProperty switches on, so renaming one here means changing
    ''' its Case there too.
    ''' </summary>
    Private Shared Sub WriteClouds(myWriter As XmlTextWriter)
        With myWriter
            .WriteStartElement("File")
            .WriteElementString("Name", "Cirrus")
            .WriteElementString("value", FSXE_Install_Props.InstallCirrus)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "Clouds3D")
            .WriteElementString("value", FSXE_Install_Props.InstallClouds3D)
            .WriteEndElement()
        End With

    End Sub

    ''' <summary>
    ''' The two inland names start in lowercase; they must stay spelled identically in
    ''' PopInstallProperty for the values to be restored.
    ''' </summary>
    Private Shared Sub WriteWater(myWriter As XmlTextWriter)
        With myWriter
            .WriteStartElement("File")
            .WriteElementString("Name", "Waves")
            .WriteElementString("value", FSXE_Install_Props.InstallWaterWaves)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "inlandBlue")
            .WriteElementString("value", FSXE_Install_Props.InstallWaterColorInlandBlue)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "inlandBrown")
            .WriteElementString("value", FSXE_Install_Props.InstallWaterColorInlandBrown)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "Ocean")
            .WriteElementString("value", FSXE_Install_Props.InstallWaterColorOcean)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "Tropical")
            .WriteElementString("value", FSXE_Install_Props.InstallWaterColorTropical)
            .WriteEndElement()
        End With

    End Sub

    ''' <summary>
    ''' Thirteen airport entries, the largest group; runway surfaces are split into asphalt and
    ''' concrete, each with plain, Features and Hw settings.
    ''' </summary>
    Private Shared Sub WriteAirport(myWriter As XmlTextWriter)
        With myWriter
            .WriteStartElement("File")
            .WriteElementString("Name", "Parking")
            .WriteElementString("value", FSXE_Install_Props.InstallParking)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "AptSign")
            .WriteElementString("value", FSXE_Install_Props.InstallAirportSigns)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "TaxiwayMarks")
            .WriteElementString("value", FSXE_Install_Props.InstallTwyMarkings)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "TaxiConcrete")
            .WriteElementString("value", FSXE_Install_Props.InstallConcreteTwy)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "TaxiAsphalt")
            .WriteElementString("value", FSXE_Install_Props.InstallAsphaltTwy)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "RunwayBump")
            .WriteElementString("value", FSXE_Install_Props.InstallRwyBump)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "RunwayMarks")
            .WriteElementString("value", FSXE_Install_Props.InstallRwyMarkings)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "RwyAsphalt")
            .WriteElementString("value", FSXE_Install_Props.InstallAsphaltRwy)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "RwyAsphaltFeatures")
            .WriteElementString("value", FSXE_Install_Props.InstallAsphaltRwyFeatures)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "RwyAsphaltHw")
            .WriteElementString("value", FSXE_Install_Props.InstallAsphaltRwyHw)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "RwyConcrete")
            .WriteElementString("value", FSXE_Install_Props.InstallConcreteRwy)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "RwyConcreteFeatures")
            .WriteElementString("value", FSXE_Install_Props.InstallConcreteRwyFeatures)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "RwyConcreteHw")
            .WriteElementString("value", FSXE_Install_Props.InstallConcreteRwyHw)
            .WriteEndElement()
        End With

    End Sub

    ''' <summary>
    ''' The name Thunderstorms is stored for the property InstallThunderstorm, so names in the file
    ''' need not match property names, only the Case labels.
    ''' </summary>
    Private Shared Sub WriteLights(myWriter As XmlTextWriter)
        With myWriter
            .WriteStartElement("File")
            .WriteElementString("Name", "Halo")
            .WriteElementString("value", FSXE_Install_Props.InstallHalo)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "Strobe")
            .WriteElementString("value", FSXE_Install_Props.InstallStrobe)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "Spot")
            .WriteElementString("value", FSXE_Install_Props.InstallSpot)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "CockpitPrecip")
            .WriteElementString("value", FSXE_Install_Props.InstallCockpitPrecip)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "ExternalPrecip")
            .WriteElementString("value", FSXE_Install_Props.InstallExternalPrecip)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "Thunderstorms")
            .WriteElementString("value", FSXE_Install_Props.InstallThunderstorm)
            .WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' Last group written, so its entries close the list before the root element ends.
    ''' </summary>
    Private Shared Sub WriteRoads(myWriter As XmlTextWriter)
        With myWriter
            .WriteStartElement("File")
            .WriteElementString("Name", "Roads")
            .WriteElementString("value", FSXE_Install_Props.InstallRoads)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "RoadsHw")
            .WriteElementString("value", FSXE_Install_Props.InstallRoadsHw)
            .WriteEndElement()
            .WriteStartElement("File")
            .WriteElementString("Name", "Rail")
            .WriteElementString("value", FSXE_Install_Props.InstallRail)
            .WriteEndElement()
        End With

    End Sub

    ''' <summary>
    ''' Restores every setting from installConfig.xml. Any exception, whether from loading, from a
    ''' value that cannot be converted or from a short value list, is logged to error_log.txt and
    ''' not rethrown. Settings applied before the failure stay in place.
    ''' </summary>
    Public Shared Sub ReadInstallConfig()

        Dim counter As Integer

        Dim myNameList As XmlNodeList
        Dim myValueList As XmlNodeList
        Dim doc As New XmlDocument
        ' With no resolver, the load does not fetch external DTDs or entities.
        doc.XmlResolver = Nothing

        Try
            ' On first run the file is created from the properties' current values, so the load
            ' below finds a file unless writing failed.
            If Not File.Exists(FSXE_Data_Class.FSXEAppData & "\installConfig.xml") Then
                WriteInstallConfig()
            End If


            doc.Load(FSXE_Data_Class.FSXEAppData & "\installConfig.xml")
            ' Both lists follow document order across all File elements, so index n of one belongs
            ' with index n of the other; a File missing its value would shift every later pairing
            ' and end the loop when the value list runs out.
            myNameList = doc.GetElementsByTagName("Name")
            myValueList = doc.GetElementsByTagName("value")

            For counter = 0 To myNameList.Count - 1
                ' CBool throws on text it cannot convert, which ends the loop through the Catch
                ' and leaves the remaining settings unread.
                PopInstallProperty(myNameList(counter).InnerText, CBool(myValueList(counter).InnerText))

                ' The counter is not reset here, so each call adds its number of entries whose
                ' text is exactly True to the existing total; with all 37 true, a count starting
                ' from zero reaches 37.
                If myValueList(counter).InnerText = "True" Then
                    FSXE_Data_Class.installConfigTrueCount = FSXE_Data_Class.installConfigTrueCount + 1
                End If
            Next

        Catch fileerror As Exception
            ' Only the message is logged; unlike FSXE_Error_Logging, no dialog is shown here.
            FSXE_Logging.LogMessage(fileerror.Message, "error_log.txt")
        End Try
    End Sub

    ''' <summary>
    ''' A name with no Case is ignored without error, so extra or misspelled entries in the file
    ''' leave every property unchanged.
    ''' </summary>
    Private Shared Sub PopInstallProperty(ByVal propName As String, ByVal value As Boolean)

        Select Case propName
            Case "SkyDawn"
                FSXE_Install_Props.InstallSkyDawn = value
            Case "SkyDay"
                FSXE_Install_Props.InstallSkyDay = value
            Case "SkyDusk"
                FSXE_Install_Props.InstallSkyDusk = value
            Case "SkyNight"
                FSXE_Install_Props.InstallSkyNight = value
            Case "Sun"
                FSXE_Install_Props.InstallSun = value
            Case "Moon"
                FSXE_Install_Props.InstallMoon = value
            Case "Lightning"
                FSXE_Install_Props.InstallLightning = value
            Case "Flare"
                FSXE_Install_Props.InstallFlare = value
            Case "Cirrus"
                FSXE_Install_Props.InstallCirrus = value
            Case "Clouds3D"
                FSXE_Install_Props.InstallClouds3D = value
            Case "Waves"
                FSXE_Install_Props.InstallWaterWaves = value
            Case "inlandBlue"
                FSXE_Install_Props.InstallWaterColorInlandBlue = value
            Case "inlandBrown"
                FSXE_Install_Props.InstallWaterColorInlandBrown = value
            Case "Ocean"
                FSXE_Install_Props.InstallWaterColorOcean = value
            Case "Tropical"
                FSXE_Install_Props.InstallWaterColorTropical = value
            Case "Parking"
                FSXE_Install_Props.InstallParking = value
            Case "AptSign"
                FSXE_Install_Props.InstallAirportSigns = value
            Case "TaxiwayMarks"
                FSXE_Install_Props.InstallTwyMarkings = value
            Case "TaxiConcrete"
                FSXE_Install_Props.InstallConcreteTwy = value
            Case "TaxiAsphalt"
                FSXE_Install_Props.InstallAsphaltTwy = value
            Case "RunwayBump"
                FSXE_Install_Props.InstallRwyBump = value
            Case "RunwayMarks"
                FSXE_Install_Props.InstallRwyMarkings = value
            Case "RwyAsphalt"
                FSXE_Install_Props.InstallAsphaltRwy = value
            Case "RwyAsphaltFeatures"
                FSXE_Install_Props.InstallAsphaltRwyFeatures = value
            Case "RwyAsphaltHw"
                FSXE_Install_Props.InstallAsphaltRwyHw = value
            Case "RwyConcrete"
                FSXE_Install_Props.InstallConcreteRwy = value
            Case "RwyConcreteFeatures"
                FSXE_Install_Props.InstallConcreteRwyFeatures = value
            Case "RwyConcreteHw"
                FSXE_Install_Props.InstallConcreteRwyHw = value
            Case "Halo"
                FSXE_Install_Props.InstallHalo = value
            Case "Strobe"
                FSXE_Install_Props.InstallStrobe = value
            Case "Spot"
                FSXE_Install_Props.InstallSpot = value
            Case "CockpitPrecip"
                FSXE_Install_Props.InstallCockpitPrecip = value
            Case "ExternalPrecip"
                FSXE_Install_Props.InstallExternalPrecip = value
            Case "Thunderstorms"
                FSXE_Install_Props.InstallThunderstorm = value
            Case "Roads"
                FSXE_Install_Props.InstallRoads = value
            Case "RoadsHw"
                FSXE_Install_Props.InstallRoadsHw = value
            Case "Rail"
                FSXE_Install_Props.InstallRail = value


        End Select

    End Sub

End Class

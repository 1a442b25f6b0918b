''' <summary>
''' Rebuilds the catalogue file WxVariants.xml in FSXEAppData. The file lists each immediate
''' subfolder of a fixed set of Data folders under AppPath, grouped into sections for airports,
''' lights, sounds, clouds, road and rail, sun and moon, lightning and flare, sky and water.
''' CreateWxVariantsXml drives one XmlTextWriter through one Write helper per section, and each
''' helper passes every subfolder name to either WriteDefaults or WriteUpdate. The shared flag
''' bIsUpdate decides which one is used: a plain create gives every variant the same default weather
''' values, while UpdateWxVariantsXml sets the flag so that values stored for each variant carry
''' over. The writer overwrites WxVariants.xml as soon as it opens, so the update path first copies
''' the old file to WxVariantsCopy.xml, reads stored values from that copy, restores it if the
''' rebuild fails, and deletes it at the end.
''' </summary>
Public Class FSXE_WxVariants
    ''' <summary>
    ''' True only while UpdateWxVariantsXml runs. While it is set, the section writers send each
    ''' variant through WriteUpdate instead of WriteDefaults, so a direct call to
    ''' CreateWxVariantsXml outside an update writes default values.
    ''' </summary>
    Private Shared bIsUpdate As Boolean
    ''' <summary>
    ''' Reset to False at the start of each CreateWxVariantsXml run and set to True only in its
    ''' Catch block, so after a call it tells whether that rebuild raised an exception;
    ''' UpdateWxVariantsXml reads it to decide whether to put the backup back.
    ''' </summary>
    Private Shared bCreateFailed As Boolean
  ''' <summary>
  ''' Regenerates the catalogue while keeping the weather values of variants already listed in it.
  ''' The order of steps matters: the copy must exist before CreateWxVariantsXml starts, because the
  ''' writer truncates WxVariants.xml and WriteUpdate looks up old values in WxVariantsCopy.xml.
  ''' </summary>
  Public Shared Sub UpdateWxVariantsXml()
        ' With no existing catalogue nothing is copied, and the rebuild still runs in update mode
        ' with no backup behind it.
        If IO.File.Exists(FSXE_Data_Class.FSXEAppData & "\WxVariants.xml") Then
            ' Copy is called without the overwrite flag, so it relies on the target name being
            ' free; the cleanup further down removes the copy after each update so that the next
            ' update can create it again.
            IO.File.Copy(FSXE_Data_Class.FSXEAppData & "\WxVariants.xml", FSXE_Data_Class.FSXEAppData & "\WxVariantsCopy.xml")
        End If
        ' Set before the rebuild so that every section writer calls WriteUpdate; it is cleared
        ' again at the end, so later direct calls to CreateWxVariantsXml go back to defaults.
        bIsUpdate = True
        ' CreateWxVariantsXml handles its own exceptions, so control returns here either way and
        ' bCreateFailed reports the outcome.
        CreateWxVariantsXml()
        ' If the rebuild failed part way, the previous catalogue is put back from the copy.
        If bCreateFailed AndAlso IO.File.Exists(FSXE_Data_Class.FSXEAppData & "\WxVariantsCopy.xml") Then
            ' Overwrite is True here because the failed rebuild may already have created or
            ' truncated WxVariants.xml, leaving a partial file in its place.
            IO.File.Copy(FSXE_Data_Class.FSXEAppData & "\WxVariantsCopy.xml", FSXE_Data_Class.FSXEAppData & "\WxVariants.xml", True)
        End If
        ' The copy is removed whether or not the rebuild succeeded, so no backup remains between
        ' updates.
        If IO.File.Exists(FSXE_Data_Class.FSXEAppData & "\WxVariantsCopy.xml") Then
            ' Kill is the Visual Basic file delete; it runs only after the Exists check, so a
            ' first run with no copy skips it.
            Kill(FSXE_Data_Class.FSXEAppData & "\WxVariantsCopy.xml")
        End If
        bIsUpdate = False
    End Sub
    ''' <summary>
    ''' Writes the whole catalogue in one pass, with the sections in a fixed order from Airports to
    ''' Water. Each section element is opened and closed here around its helper, so a helper writes
    ''' only the children inside its section.
    ''' </summary>
    Public Shared Sub CreateWxVariantsXml()
        ' Starts as Nothing so the Finally block can tell whether the writer was ever created.
        Dim myWriter As Xml.XmlTextWriter = Nothing
        ' Cleared first so that a failure left from an earlier call cannot make
        ' UpdateWxVariantsXml restore the backup after a successful rebuild.
        bCreateFailed = False
        Try
            ' This constructor creates the file, or overwrites an existing one, as soon as it
            ' runs. Passing Nothing for the encoding makes XmlTextWriter write UTF-8 and leave the
            ' encoding attribute out of the declaration.
            myWriter = New Xml.XmlTextWriter(FSXE_Data_Class.FSXEAppData & "\WxVariants.xml", Nothing)
            With myWriter
                ' Four spaces per nesting level; these three settings change only the whitespace
                ' in the file, not its element structure.
                .Indentation = 4
                .IndentChar = " "c
                .Formatting = Xml.Formatting.Indented

                ' Writes the XML declaration; WriteEndDocument at the end of this block closes the
                ' document it opens.
                .WriteStartDocument()
                .WriteComment("This Is The Wx Related Variants Xml")
                ' Root element. The section names opened below, such as Airports and
                ' Cirrus_Clouds, are the same strings the helpers pass to WriteUpdate as its
                ' category argument.
                .WriteStartElement("Wx_Related_Variations")
                .WriteStartElement("Airports")
                ' Each helper gets the same writer and must leave it at the nesting depth it found
                ' it, because the matching WriteEndElement for the section comes straight after
                ' the call.
                WriteAirports(myWriter)
                .WriteEndElement() 'Airports 
                .WriteStartElement("Lights")
                WriteLights(myWriter)
                .WriteEndElement() 'Lights 
                .WriteStartElement("Sounds")
                WriteSounds(myWriter)
                .WriteEndElement() 'Sounds 
                .WriteStartElement("Cirrus_Clouds")
                WriteCirrus(myWriter)
                .WriteEndElement() 'Cirrus Clouds  
                .WriteStartElement("Solid_Clouds")
                WriteSolid(myWriter)
                .WriteEndElement() 'Solid Clouds  
                .WriteStartElement("Road_And_Rail")
                WriteRoadsAndRail(myWriter)
                .WriteEndElement() 'Roads and Rails 
                .WriteStartElement("Sun_And_Moon")
                WriteSunAndMoon(myWriter)
                .WriteEndElement() 'suns and moons 
                .WriteStartElement("Lightning_And_Flare")
                WriteLightningAndFlare(myWriter)
                .WriteEndElement() 'Lightnings and Flares 
                .WriteStartElement("Sky")
                WriteSky(myWriter)
                .WriteEndElement() 'Sky
                .WriteStartElement("Water")
                WriteWater(myWriter)
                .WriteEndElement() 'Water
                .WriteEndElement() 'Wx related variations 
                .WriteEndDocument()
            End With
            'finally write to the xml file
            myWriter.Flush()
        Catch exc As Exception
            ' Errors are only logged, not rethrown, so UpdateWxVariantsXml carries on, restores
            ' the previous catalogue from the copy and then deletes the copy. A missing Data
            ' subfolder ends up here, and nothing after that point gets written.
            bCreateFailed = True
            Call FSXE_Error_Logging.LogError(exc.Message, "Create Wx Variants Xml Error!")
        Finally
            ' The writer is Nothing only when its constructor threw, for example when the file
            ' could not be created; otherwise Close releases the file even after an error in one
            ' of the helpers.
            If myWriter IsNot Nothing Then
                myWriter.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Writes one Texture element per airport texture, each holding a Name and a VariantList with
    ''' one variant per subfolder of a folder under Data\Airports. The Name written and the folder
    ''' scanned are separate strings that do not always match; in each block the texture argument
    ''' given to WriteUpdate equals the Name, not the folder.
    ''' </summary>
    Private Shared Sub WriteAirports(ByVal mywriter As Xml.XmlTextWriter)
        Dim dirInfo As IO.DirectoryInfo
        Dim fldrNm As String

        With mywriter
            ' Airport entries use a Texture element, while every other section uses Folder; the
            ' layout beneath, a Name followed by a VariantList, is the same.
            .WriteStartElement("Texture")
            .WriteElementString("Name", "aptsign")
            .WriteStartElement("VariantList")
            ' Only the immediate subfolders of this folder become variants, and files directly
            ' inside it are ignored. A missing folder makes GetDirectories throw, which ends the
            ' whole rebuild.
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Airports\aptsign")
            ' The For Each collection is taken once from the parent DirectoryInfo before the loop
            ' starts, so reusing dirInfo as the loop variable does not disturb the iteration.
            ' Variants appear in whatever order the file system returns them.
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                ' bIsUpdate is read for each variant but does not change during a run, so a
                ' catalogue is written entirely in update mode or entirely with defaults.
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Airports", "aptsign")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            ' Cleared and then reassigned for the next texture; each block below follows the same
            ' pattern.
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Texture

            .WriteStartElement("Texture")
            ' The Name runway11 is paired with the runway_detail folder, while the folder named
            ' runway11 feeds rwyConcreteFeatures further down. WriteUpdate matches saved values by
            ' this Name string, so changing either side changes which earlier values a variant
            ' picks up.
            .WriteElementString("Name", "runway11")
            .WriteStartElement("VariantList")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Airports\runway_detail")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Airports", "runway11")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Texture

            .WriteStartElement("Texture")
            ' In the same way, runway12 reads runway_detail02, and the folder named runway12 feeds
            ' rwyAsphaltFeatures.
            .WriteElementString("Name", "runway12")
            .WriteStartElement("VariantList")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Airports\runway_detail02")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Airports", "runway12")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Texture

            .WriteStartElement("Texture")
            ' Here the Name and the scanned folder are the same string, as in runway12_hw,
            ' runway_bump, runway_marks and the taxi blocks below.
            .WriteElementString("Name", "runway11_hw")
            .WriteStartElement("VariantList")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Airports\runway11_hw")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Airports", "runway11_hw")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Texture

            .WriteStartElement("Texture")
            .WriteElementString("Name", "runway12_hw")
            .WriteStartElement("VariantList")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Airports\runway12_hw")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Airports", "runway12_hw")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Texture

            .WriteStartElement("Texture")
            .WriteElementString("Name", "runway_bump")
            .WriteStartElement("VariantList")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Airports\runway_bump")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Airports", "runway_bump")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Texture

            .WriteStartElement("Texture")
            .WriteElementString("Name", "runway_marks")
            .WriteStartElement("VariantList")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Airports\runway_marks")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Airports", "runway_marks")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Texture

            .WriteStartElement("Texture")
            .WriteElementString("Name", "taxi_asphalt")
            .WriteStartElement("VariantList")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Airports\taxi_asphalt")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Airports", "taxi_asphalt")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Texture

            .WriteStartElement("Texture")
            .WriteElementString("Name", "taxi_concrete")
            .WriteStartElement("VariantList")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Airports\taxi_concrete")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Airports", "taxi_concrete")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Texture

            .WriteStartElement("Texture")
            .WriteElementString("Name", "taxiway_marks")
            .WriteStartElement("VariantList")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Airports\taxiway_marks")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Airports", "taxiway_marks")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Texture

            .WriteStartElement("Texture")
            .WriteElementString("Name", "rwyConcreteFeatures")
            .WriteStartElement("VariantList")
            ' Scans the runway11 folder but records it under the name rwyConcreteFeatures, which
            ' is also what WriteUpdate receives as the texture.
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Airports\runway11")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Airports", "rwyConcreteFeatures")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Texture

            .WriteStartElement("Texture")
            .WriteElementString("Name", "rwyAsphaltFeatures")
            .WriteStartElement("VariantList")
            ' Scans the runway12 folder under the name rwyAsphaltFeatures.
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Airports\runway12")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Airports", "rwyAsphaltFeatures")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Texture

            .WriteStartElement("Texture")
            .WriteElementString("Name", "parking")
            .WriteStartElement("VariantList")
            ' The parking entry reads the airport_parking_space folder.
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Airports\airport_parking_space")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Airports", "parking")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Texture

        End With
    End Sub
    ''' <summary>
    ''' Writes the halo, strobe and spot light folders as Folder elements. Unlike WriteAirports, the
    ''' DirectoryInfo is created before the VariantList is opened; this changes nothing in the
    ''' output, since a missing folder only fails later, at GetDirectories.
    ''' </summary>
    Private Shared Sub WriteLights(ByVal mywriter As Xml.XmlTextWriter)
        Dim dirInfo As IO.DirectoryInfo
        Dim fldrNm As String

        With mywriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "halo")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Lights\halo")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Lights", "halo")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'halo

            .WriteStartElement("Folder")
            .WriteElementString("Name", "strobe")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Lights\strobe")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Lights", "strobe")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'strobe

            .WriteStartElement("Folder")
            .WriteElementString("Name", "spot")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Lights\spot")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Lights", "spot")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'spot
        End With
    End Sub
    ''' <summary>
    ''' Writes the cockpit and external precipitation folders and the thunderstorm folder under the
    ''' Sounds category. Here the names, folders and texture arguments are the same strings.
    ''' </summary>
    Private Shared Sub WriteSounds(ByVal mywriter As Xml.XmlTextWriter)
        Dim dirInfo As IO.DirectoryInfo
        Dim fldrNm As String

        With mywriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "precip_cockpit")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Sounds\precip_cockpit")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Sounds", "precip_cockpit")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'precip_cockpit

            .WriteStartElement("Folder")
            .WriteElementString("Name", "precip_external")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Sounds\precip_external")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Sounds", "precip_external")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'precip_external

            .WriteStartElement("Folder")
            .WriteElementString("Name", "thunderstorm")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Sounds\thunderstorm")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Sounds", "thunderstorm")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'thunderstorm
        End With
    End Sub
    ''' <summary>
    ''' The Cirrus_Clouds section holds a single Folder, cirrus. It reads from Data\Clouds, the same
    ''' parent as the three folders in WriteSolid; the two sections are kept apart only by the
    ''' category string passed to WriteUpdate.
    ''' </summary>
    Private Shared Sub WriteCirrus(ByVal myWriter As Xml.XmlTextWriter)
        Dim dirInfo As IO.DirectoryInfo
        Dim fldrNm As String

        With myWriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "cirrus")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Clouds\cirrus")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(myWriter, fldrNm, "Cirrus_Clouds", "cirrus")
                Else
                    WriteDefaults(myWriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Folder
        End With
    End Sub
    ''' <summary>
    ''' Writes the stratus, wispy and cumulus folders from Data\Clouds under the Solid_Clouds
    ''' category.
    ''' </summary>
    Private Shared Sub WriteSolid(ByVal myWriter As Xml.XmlTextWriter)
        Dim dirInfo As IO.DirectoryInfo
        Dim fldrNm As String

        With myWriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "stratus")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Clouds\stratus")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(myWriter, fldrNm, "Solid_Clouds", "stratus")
                Else
                    WriteDefaults(myWriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'stratus

            .WriteStartElement("Folder")
            .WriteElementString("Name", "wispy")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Clouds\wispy")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(myWriter, fldrNm, "Solid_Clouds", "wispy")
                Else
                    WriteDefaults(myWriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'wispy

            .WriteStartElement("Folder")
            .WriteElementString("Name", "cumulus")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Clouds\cumulus")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(myWriter, fldrNm, "Solid_Clouds", "cumulus")
                Else
                    WriteDefaults(myWriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'cumulus
        End With
    End Sub
    ''' <summary>
    ''' Writes Road, Road_Hw and Railroad from Data\Road_And_Rail, using the folder name as the Name
    ''' and as the texture argument.
    ''' </summary>
    Private Shared Sub WriteRoadsAndRail(ByVal mywriter As Xml.XmlTextWriter)
        Dim dirInfo As IO.DirectoryInfo
        Dim fldrNm As String

        With mywriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "Road")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Road_And_Rail\Road")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Road_And_Rail", "Road")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Road

            .WriteStartElement("Folder")
            .WriteElementString("Name", "Road_Hw")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Road_And_Rail\Road_Hw")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Road_And_Rail", "Road_Hw")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Road_Hw 

            .WriteStartElement("Folder")
            .WriteElementString("Name", "Railroad")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Road_And_Rail\Railroad")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Road_And_Rail", "Railroad")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Railroad 
        End With
    End Sub
    ''' <summary>
    ''' The sky names are lower case with a sky_ prefix, for example sky_dawn for the folder Dawn,
    ''' so WriteUpdate receives sky_dawn rather than the folder name.
    ''' </summary>
    Private Shared Sub WriteSky(ByVal myWriter As Xml.XmlTextWriter)
        Dim dirInfo As IO.DirectoryInfo
        Dim fldrNm As String

        With myWriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "sky_dawn")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Sky\Dawn")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(myWriter, fldrNm, "Sky", "sky_dawn")
                Else
                    WriteDefaults(myWriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Dawn

            .WriteStartElement("Folder")
            .WriteElementString("Name", "sky_day")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Sky\Day")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(myWriter, fldrNm, "Sky", "sky_day")
                Else
                    WriteDefaults(myWriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Day

            .WriteStartElement("Folder")
            .WriteElementString("Name", "sky_dusk")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Sky\Dusk")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(myWriter, fldrNm, "Sky", "sky_dusk")
                Else
                    WriteDefaults(myWriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Dusk

            .WriteStartElement("Folder")
            .WriteElementString("Name", "sky_night")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Sky\Night")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(myWriter, fldrNm, "Sky", "sky_night")
                Else
                    WriteDefaults(myWriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Night 
        End With
    End Sub
    ''' <summary>
    ''' Writes the Sun and Moon folders under the Sun_And_Moon category; the names match their
    ''' folders.
    ''' </summary>
    Private Shared Sub WriteSunAndMoon(ByVal mywriter As Xml.XmlTextWriter)
        Dim dirInfo As IO.DirectoryInfo
        Dim fldrNm As String

        With mywriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "Sun")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Sun_And_Moon\Sun")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Sun_And_Moon", "Sun")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Sun

            .WriteStartElement("Folder")
            .WriteElementString("Name", "Moon")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Sun_And_Moon\Moon")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Sun_And_Moon", "Moon")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Moon 
        End With
    End Sub
    ''' <summary>
    ''' Writes the Lightning and Flare folders under the Lightning_And_Flare category.
    ''' </summary>
    Private Shared Sub WriteLightningAndFlare(ByVal mywriter As Xml.XmlTextWriter)
        Dim dirInfo As IO.DirectoryInfo
        Dim fldrNm As String

        With mywriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "Lightning")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Lightning_And_Flare\Lightning")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Lightning_And_Flare", "Lightning")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Lightning

            .WriteStartElement("Folder")
            .WriteElementString("Name", "Flare")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Lightning_And_Flare\Flare")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(mywriter, fldrNm, "Lightning_And_Flare", "Flare")
                Else
                    WriteDefaults(mywriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'Flare 
        End With
    End Sub
    ''' <summary>
    ''' Writes the wave folder and the four water colour folders. Each colour folder is a separate
    ''' Folder entry with its own variant list.
    ''' </summary>
    Private Shared Sub WriteWater(ByVal myWriter As Xml.XmlTextWriter)
        Dim dirInfo As IO.DirectoryInfo
        Dim fldrNm As String

        With myWriter
            .WriteStartElement("Folder")
            .WriteElementString("Name", "wave")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Water\wave")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(myWriter, fldrNm, "Water", "wave")
                Else
                    WriteDefaults(myWriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'wave

            .WriteStartElement("Folder")
            ' The colour entries use the same string for the Name, the folder and the texture
            ' argument, as do the other water entries.
            .WriteElementString("Name", "colorInlandBlue")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Water\colorInlandBlue")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(myWriter, fldrNm, "Water", "colorInlandBlue")
                Else
                    WriteDefaults(myWriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'colorInlandBlue

            .WriteStartElement("Folder")
            .WriteElementString("Name", "colorInlandBrown")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Water\colorInlandBrown")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(myWriter, fldrNm, "Water", "colorInlandBrown")
                Else
                    WriteDefaults(myWriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'colorInlandBrown

            .WriteStartElement("Folder")
            .WriteElementString("Name", "colorOcean")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Water\colorOcean")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(myWriter, fldrNm, "Water", "colorOcean")
                Else
                    WriteDefaults(myWriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'colorOcean

            .WriteStartElement("Folder")
            .WriteElementString("Name", "colorTropical")
            dirInfo = New IO.DirectoryInfo(FSXE_Data_Class.AppPath & "\Data\Water\colorTropical")
            .WriteStartElement("VariantList")
            For Each dirInfo In dirInfo.GetDirectories
                fldrNm = dirInfo.Name
                If bIsUpdate Then
                    WriteUpdate(myWriter, fldrNm, "Water", "colorTropical")
                Else
                    WriteDefaults(myWriter, fldrNm)
                End If
            Next dirInfo
            dirInfo = Nothing
            .WriteEndElement() 'varlist
            .WriteEndElement() 'colorTropical
        End With
    End Sub
    ''' <summary>
    ''' Writes a variant with the folder name and a fixed value of 5 for each of the six weather
    ''' properties. The element names and their order match those written by WriteUpdate, so the
    ''' file has the same layout in both modes.
    ''' </summary>
    Private Shared Sub WriteDefaults(ByVal mywriter As Xml.XmlTextWriter, ByVal fldrName As String)
        With mywriter
            .WriteStartElement("variant")
            .WriteElementString("varName", fldrName)
            ' Values are stored as element text, so this literal "5" and the Integer.ToString
            ' results in WriteUpdate take the same form in the file.
            .WriteElementString("cloudVal", "5")
            .WriteElementString("surfaceWindVal", "5")
            .WriteElementString("visibilityVal", "5")
            .WriteElementString("aloftWindVal", "5")
            .WriteElementString("snowIntensityVal", "5")
            .WriteElementString("rainIntensityVal", "5")
            .WriteEndElement() 'variant 
        End With
    End Sub
    ''' <summary>
    ''' Writes one variant in update mode and takes its six values from one of two sources. If this
    ''' variant is the one recorded in FSXE_Wx_influenced_Props, the live values there are used;
    ''' otherwise the values come from the array that popWxTextureArray returns from the backup
    ''' copy.
    ''' </summary>
    Private Shared Sub WriteUpdate(ByVal mywriter As Xml.XmlTextWriter, ByVal fldrName As String, ByVal category As String, ByVal texture As String)
        Dim rainVal As Integer
        Dim snowVal As Integer
        Dim cloudVal As Integer
        Dim windVal As Integer
        Dim aloftVal As Integer
        Dim vizVal As Integer
        Dim valuesArray As Int32()
        ' The variant folder, category and texture must all match after trimming. And evaluates
        ' every comparison, unlike AndAlso, but the result is the same. Example: a folder named
        ' "Default " under Lights, texture halo, matches a recorded variant "Default" for Lights
        ' and halo, because both sides are trimmed.
        If fldrName.Trim = FSXE_Wx_influenced_Props.TextureVariant.Trim And category.Trim = FSXE_Wx_influenced_Props.TextureCategory.Trim And _
        texture.Trim = FSXE_Wx_influenced_Props.TextureType.Trim Then
            'if the texture variant is the one selected last time, then get Variant dependent(wx related) props values from FSXE_Wx_influenced_Props
            'becos we would've changed these properties while simulating wx
            cloudVal = FSXE_Wx_influenced_Props.CloudCover
            windVal = FSXE_Wx_influenced_Props.SurfaceWind
            aloftVal = FSXE_Wx_influenced_Props.AloftWind
            vizVal = FSXE_Wx_influenced_Props.Visibility
            snowVal = FSXE_Wx_influenced_Props.SnowIntensity
            rainVal = FSXE_Wx_influenced_Props.RainIntensity
        Else
            ' popWxTextureArray gets only the bare name WxVariantsCopy.xml, which is the file
            ' UpdateWxVariantsXml wrote to FSXEAppData before this rebuild began.
            valuesArray = FSXE_Wx_Influenced.popWxTextureArray(category, texture, fldrName, "WxVariantsCopy.xml")
            ' pops an integer array with the values for dependent wx props for the texture variant
            If valuesArray IsNot Nothing Then
                ' The array is read in the order cloud, visibility, surface wind, snow, rain,
                ' aloft, which differs from the order the elements are written below. An array
                ' with fewer than six entries throws IndexOutOfRangeException, which
                ' CreateWxVariantsXml catches, and the rebuild fails.
                cloudVal = valuesArray(0)
                vizVal = valuesArray(1)
                windVal = valuesArray(2)
                snowVal = valuesArray(3)
                rainVal = valuesArray(4)
                aloftVal = valuesArray(5)
            End If
        End If
        ' Same element names and order as WriteDefaults, so only the values differ between the two
        ' modes.
        With mywriter
            .WriteStartElement("variant")
            .WriteElementString("varName", fldrName)
            .WriteElementString("cloudVal", cloudVal.ToString)
            .WriteElementString("surfaceWindVal", windVal.ToString)
            .WriteElementString("visibilityVal", vizVal.ToString)
            .WriteElementString("aloftWindVal", aloftVal.ToString)
            .WriteElementString("snowIntensityVal", snowVal.ToString)
            .WriteElementString("rainIntensityVal", rainVal.ToString)
            .WriteEndElement() 'variant 
        End With
    End Sub
End Class 'FSXE_WxVariants

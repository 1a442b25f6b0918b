' Builds the data.xml manifest for a texture set, and regenerates that manifest for every existing
' set folder. CreateFullSet stores the set name in the shared tsName field and can create the
' set's folder under the app data sets directory. CreateSetXml then opens one XmlTextWriter and
' passes it through ten group writers in a fixed order. Each group writer appends Folder entries
' that read tsName as their variant, so the name must be stored before any XML is written.
' UpdateSetXmls instead visits set folders that already hold data.xml, hands each one to another
' class's routines, and keeps the first failure.
Imports System.IO
Imports System.XML

Public Class FSXE_FullSetXml

    ''' <summary>
    ''' Set name shared by CreateFullSet and every writer below. It becomes both the folder name
    ''' under sets and the text of each variant element. It lives in a shared field rather than
    ''' being passed as a parameter, so one CreateFullSet call must finish before another starts;
    ''' otherwise the second name would appear in the first file's later entries.
    ''' </summary>
    Private Shared tsName As String

    ''' <summary>
    ''' Rebuilds the manifest of each set folder that already contains data.xml. It first clears
    ''' backup.xml and calls CheckBackupXml, then selects each set through CurrSelName before
    ''' calling PopCurrSetDetails and CreateNewSetXml on it. The method itself never writes XML;
    ''' that work happens in the two helper classes it calls.
    ''' </summary>
    Public Shared Sub UpdateSetXmls()
        ' Kill raises an error when the file is absent, so the Exists test guards it. The deletion
        ' must run before CheckBackupXml so that call finds no old backup.xml.
        If File.Exists(FSXE_Data_Class.FSXEAppData & "\backup.xml") = True Then Kill(FSXE_Data_Class.FSXEAppData & "\backup.xml")
        FSXE_Startup_Checks.CheckBackupXml()

        ' Constructing a DirectoryInfo does not touch the disk. A missing sets folder only
        ' surfaces when GetDirectories runs inside the Try below.
        Dim sMainSets As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(FSXE_Data_Class.FSXEAppData & "\sets")
        Dim sSubSet As System.IO.DirectoryInfo
        ' An exception in one set does not stop the loop. The first exception is raised to the
        ' caller once the loop has finished.
        Dim firstError As Exception = Nothing
        Try
            ' The code sorts nothing, so sets are visited in whatever order the file system
            ' returns them. Only direct subfolders are visited; nested folders are not searched.
            For Each sSubSet In sMainSets.GetDirectories()
                ' Folders without a data.xml are skipped silently. This method only refreshes sets
                ' that already have a manifest and never creates a first one.
                If File.Exists(sSubSet.FullName & "\data.xml") Then
                    Try
                    ' Set first so it names this folder when the next two calls run. After the
                    ' loop it still holds the last folder visited, including one whose update
                    ' failed.
                    FSXE_Data_Class.CurrSelName = sSubSet.Name
                    FSXE_Texture_Set_Functions.PopCurrSetDetails()
                    ' The name passed here is trimmed, but CurrSelName above receives the
                    ' untrimmed Name. For a folder named "Alpine " the selection holds "Alpine "
                    ' while this call receives "Alpine".
                    FSXE_Texture_Set_Functions.CreateNewSetXml(sSubSet.Name.Trim)
                    Catch Ex As Exception
                        ' Later failures are dropped and only the first is kept, so a caller
                        ' cannot tell how many sets failed or which ones succeeded.
                        If firstError Is Nothing Then firstError = Ex
                    End Try
                End If
            Next
        Catch Ex As Exception
            ' Per-set failures are caught by the inner handler, so this outer handler only sees
            ' errors from the loop itself, such as GetDirectories failing on a missing or
            ' unreadable sets folder. In that case no set is processed at all.
            If firstError Is Nothing Then firstError = Ex
        End Try
        ' Raised only after every set has been attempted. A caller that catches it must assume
        ' some sets may already have been rewritten.
        If firstError IsNot Nothing Then Throw firstError
    End Sub

    ''' <summary>
    ''' Entry point for writing a new set's manifest. With createFolder True, the folder is made
    ''' first and then data.xml is written into it. With False, the folder must already exist, or
    ''' the writer constructor in CreateSetXml fails because there is no directory to create the
    ''' file in.
    ''' </summary>
    Public Shared Sub CreateFullSet(ByVal setName As String, ByVal createFolder As Boolean)
        ' Must come before both calls below, since the folder path and every variant element read
        ' this field.
        tsName = setName
        ' Directory.CreateDirectory returns without error when the folder already exists. This
        ' makes passing True for an existing set harmless.
        If createFolder = True Then CreateSetFolder()
        CreateSetXml()
    End Sub

    ''' <summary>
    ''' Builds the set's folder as sets joined with tsName under the app data folder. A name
    ''' containing a backslash would therefore create nested folders.
    ''' </summary>
    Private Shared Sub CreateSetFolder()
        Dim folder As String = FSXE_Data_Class.FSXEAppData & "\sets\" & tsName
        ' Creates any missing parent folders too, including sets itself when it does not exist
        ' yet.
        System.IO.Directory.CreateDirectory(folder)
    End Sub

    ''' <summary>
    ''' Writes the whole manifest in one pass through a single writer. The root Texture_Set element
    ''' holds ten group elements, and each group holds the Folder entries produced by its writer
    ''' routine. The group order here fixes the order of groups in the file.
    ''' </summary>
    Private Shared Sub CreateSetXml()
        ' With Nothing as the encoding, XmlTextWriter writes UTF-8 and omits the encoding
        ' attribute from the declaration. The constructor creates or overwrites data.xml at once.
        ' It sits outside the Try because, if it fails, there is no writer to close.
        Dim tsXmlWriter As XmlTextWriter = New XmlTextWriter(FSXE_Data_Class.FSXEAppData & "\sets\" & tsName & "\data.xml", Nothing)
        Try
        With tsXmlWriter
            'Format file and write Ident Data
            .Indentation = 4
            .IndentChar = " "c
            ' Together with the two settings above, this gives each nesting level four spaces.
            ' Reformatting only changes whitespace and does not change the elements a reader sees.
            .Formatting = Formatting.Indented
            ' Writes the XML declaration, so it must be the first call on the writer.
            .WriteStartDocument()

            ' XmlTextWriter rejects comment text that contains "--" or ends with "-", so a set
            ' name with either pattern makes this line throw. The Finally below then closes the
            ' file after only the declaration has been written.
            .WriteComment("This Is The " & tsName & "Tetxure Set Data")
            ' Root element. It stays open until the final WriteEndElement, and every group is
            ' nested inside it.
            .WriteStartElement("Texture_Set")

            'write data
            .WriteStartElement("Airports") 'start the group element
            ' Each group follows the same contract: the caller opens the group element, the
            ' routine writes only Folder children, and the caller closes the group. A routine that
            ' leaves an element open would push every later group inside it.
            WriteAirports(tsXmlWriter)
            .WriteEndElement() 'close the group element

            .WriteStartElement("Lights") 'start the group element
            WriteLights(tsXmlWriter)
            .WriteEndElement() 'close the group element

            .WriteStartElement("Sounds") 'start the group element
            WriteSounds(tsXmlWriter)
            .WriteEndElement() 'close the group element

            .WriteStartElement("Cirrus_Clouds") 'start the group element
            WriteCirrus(tsXmlWriter)
            .WriteEndElement() 'close the group element

            .WriteStartElement("Solid_Clouds") 'start the group element
            WriteSolid(tsXmlWriter)
            .WriteEndElement() 'close the group element

            ' The group element is Roads_And_Rail, while the directory value written inside it is
            ' Road_And_Rail. The two strings are independent and must not be unified by a reader.
            .WriteStartElement("Roads_And_Rail") 'start the group element
            WriteRoadsAndRail(tsXmlWriter)
            .WriteEndElement() 'close the group element

            .WriteStartElement("Sun_And_Moon") 'start the group element
            WriteSunAndMoon(tsXmlWriter)
            .WriteEndElement() 'close the group element

            .WriteStartElement("Lightning_And_Flare") 'start the group element
            WriteLightningAndFlare(tsXmlWriter)
            .WriteEndElement() 'close the group element

            .WriteStartElement("Sky") 'start the group element
            WriteSky(tsXmlWriter)
            .WriteEndElement() 'close the group element

            .WriteStartElement("Water") 'start the group element
            WriteWater(tsXmlWriter)
            .WriteEndElement() 'close the group element

            'write the end of the Texture_Set title
            .WriteEndElement()
            ' WriteEndDocument also closes any elements still open. The explicit close above keeps
            ' the root's end tag at the expected point.
            .WriteEndDocument()
        End With
        ' Pushes buffered output to the file before Close runs.
        tsXmlWriter.Flush()
        Finally
        ' Runs even when a write throws, which releases the file handle. The file already exists
        ' at that point, so an error partway through leaves a truncated data.xml on disk.
        tsXmlWriter.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes thirteen Airports folders, all with destination texture. Every folder has the same
    ''' shape: a Name label, then directory, sub_directory, variant (the set name), destination, and
    ''' a Files list whose entries reuse the element name Name. A reader therefore has to use the
    ''' parent element to tell a folder label from a file name.
    ''' </summary>
    Private Shared Sub WriteAirports(ByVal mywriter As XmlTextWriter)
        With mywriter
            ' Every Folder opens two elements, Folder and Files, and closes both before the next
            ' Folder starts. This keeps the nesting balanced for the caller.
            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "parking")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "airport_parking_space")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "AirportParkingSpace.dds")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "aptsign")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "aptsign")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "aptsign.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            ' The Name label and the sub_directory are independent values. Here
            ' rwyConcreteFeatures points to runway11, while the folder actually labelled runway11
            ' further down points to runway_detail. Code that finds folders must use
            ' sub_directory, not Name.
            .WriteElementString("Name", "rwyConcreteFeatures")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "runway11")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "runway11.dds")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            ' Pairs with the entry above: rwyAsphaltFeatures uses sub_directory runway12, and the
            ' folder labelled runway12 uses runway_detail02.
            .WriteElementString("Name", "rwyAsphaltFeatures")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "runway12")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "runway12.dds")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "runway11")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "runway_detail")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            ' The file extension varies between folders, with bmp here and dds in the neighbouring
            ' runway entries. Each Files list names exact file names, extension included.
            .WriteElementString("Name", "runway_detail.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "runway12")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "runway_detail02")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "runway_detail02.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "runway11_hw")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "runway11_hw")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "runway11_hw.dds")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "runway12_hw")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "runway12_hw")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "runway12_hw.dds")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "runway_bump")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "runway_bump")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "runway_bump.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "runway_marks")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "runway_marks")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "runway_marks.dds")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "taxi_asphalt")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "taxi_asphalt")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            ' One of two Airports folders with more than one file. Both files belong to the
            ' taxi_asphalt sub-directory and the same destination.
            .WriteElementString("Name", "taxi_asphalt.dds")
            .WriteElementString("Name", "taxiway_detail02.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "taxi_concrete")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "taxi_concrete")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            ' The concrete taxiway folder mirrors the asphalt one: a dds surface plus a bmp detail
            ' file.
            .WriteElementString("Name", "taxi_concrete.dds")
            .WriteElementString("Name", "taxiway_detail.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "taxiway_marks")
            .WriteElementString("directory", "Airports")
            .WriteElementString("sub_directory", "taxiway_marks")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "taxiway_marks.dds")
            .WriteEndElement()
            .WriteEndElement() 'close the group element
        End With
    End Sub

    ''' <summary>
    ''' Writes three Lights folders. Only the fx_2 folder uses a different destination from the
    ''' other two.
    ''' </summary>
    Private Shared Sub WriteLights(ByVal mywriter As XmlTextWriter)
        With mywriter
            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "halo")
            .WriteElementString("directory", "Lights")
            .WriteElementString("sub_directory", "halo")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "halo.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "fx_2")
            .WriteElementString("directory", "Lights")
            .WriteElementString("sub_directory", "strobe")
            .WriteElementString("variant", tsName)
            ' The fx_2 folder takes its files from the strobe sub-directory and is the only Lights
            ' entry with destination effects_texture; the other two use texture.
            .WriteElementString("destination", "effects_texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "fx_2.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "spotlight")
            .WriteElementString("directory", "Lights")
            ' The folder Name spotlight and the sub_directory spot differ, another case where the
            ' label cannot stand in for the folder path.
            .WriteElementString("sub_directory", "spot")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "spotlight.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element
        End With
    End Sub

    ''' <summary>
    ''' Writes three Sounds folders. The two precipitation folders share destination sound_precip,
    ''' and the thunderstorm folder uses sound_thunder.
    ''' </summary>
    Private Shared Sub WriteSounds(ByVal mywriter As XmlTextWriter)
        With mywriter
            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "precip_cockpit")
            .WriteElementString("directory", "Sounds")
            .WriteElementString("sub_directory", "precip_cockpit")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "sound_precip")
            .WriteStartElement("Files") 'start file list
            ' Eight files: prefixes c1 and c2, each numbered 1 to 4.
            .WriteElementString("Name", "c1prec1.wav")
            .WriteElementString("Name", "c1prec2.wav")
            .WriteElementString("Name", "c1prec3.wav")
            .WriteElementString("Name", "c1prec4.wav")
            .WriteElementString("Name", "c2prec1.wav")
            .WriteElementString("Name", "c2prec2.wav")
            .WriteElementString("Name", "c2prec3.wav")
            .WriteElementString("Name", "c2prec4.wav")
            .WriteEndElement() 'close file list
            .WriteEndElement() 'close list

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "precip_external")
            .WriteElementString("directory", "Sounds")
            .WriteElementString("sub_directory", "precip_external")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "sound_precip")
            .WriteStartElement("Files") 'start file list
            ' Eight files: infixes a and g, each numbered 1 to 4, mirroring the cockpit folder's
            ' count.
            .WriteElementString("Name", "xpreca1.wav")
            .WriteElementString("Name", "xpreca2.wav")
            .WriteElementString("Name", "xpreca3.wav")
            .WriteElementString("Name", "xpreca4.wav")
            .WriteElementString("Name", "xprecg1.wav")
            .WriteElementString("Name", "xprecg2.wav")
            .WriteElementString("Name", "xprecg3.wav")
            .WriteElementString("Name", "xprecg4.wav")
            .WriteEndElement() 'close file list
            .WriteEndElement()


            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "thunderstorm")
            .WriteElementString("directory", "Sounds")
            .WriteElementString("sub_directory", "thunderstorm")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "sound_thunder")
            .WriteStartElement("Files") 'start file list
            ' Forty-five files: three prefixes (c1, c2, x), numbers 1 to 5, and suffixes a, b and
            ' c, which gives 3 × 5 × 3. The blank lines only separate the prefix blocks; all
            ' entries sit in one Files list.
            .WriteElementString("Name", "c1thun1a.wav")
            .WriteElementString("Name", "c1thun1b.wav")
            .WriteElementString("Name", "c1thun1c.wav")
            .WriteElementString("Name", "c1thun2a.wav")
            .WriteElementString("Name", "c1thun2b.wav")
            .WriteElementString("Name", "c1thun2c.wav")
            .WriteElementString("Name", "c1thun3a.wav")
            .WriteElementString("Name", "c1thun3b.wav")
            .WriteElementString("Name", "c1thun3c.wav")
            .WriteElementString("Name", "c1thun4a.wav")
            .WriteElementString("Name", "c1thun4b.wav")
            .WriteElementString("Name", "c1thun4c.wav")
            .WriteElementString("Name", "c1thun5a.wav")
            .WriteElementString("Name", "c1thun5b.wav")
            .WriteElementString("Name", "c1thun5c.wav")

            .WriteElementString("Name", "c2thun1a.wav")
            .WriteElementString("Name", "c2thun1b.wav")
            .WriteElementString("Name", "c2thun1c.wav")
            .WriteElementString("Name", "c2thun2a.wav")
            .WriteElementString("Name", "c2thun2b.wav")
            .WriteElementString("Name", "c2thun2c.wav")
            .WriteElementString("Name", "c2thun3a.wav")
            .WriteElementString("Name", "c2thun3b.wav")
            .WriteElementString("Name", "c2thun3c.wav")
            .WriteElementString("Name", "c2thun4a.wav")
            .WriteElementString("Name", "c2thun4b.wav")
            .WriteElementString("Name", "c2thun4c.wav")
            .WriteElementString("Name", "c2thun5a.wav")
            .WriteElementString("Name", "c2thun5b.wav")
            .WriteElementString("Name", "c2thun5c.wav")

            .WriteElementString("Name", "xthun1a.wav")
            .WriteElementString("Name", "xthun1b.wav")
            .WriteElementString("Name", "xthun1c.wav")
            .WriteElementString("Name", "xthun2a.wav")
            .WriteElementString("Name", "xthun2b.wav")
            .WriteElementString("Name", "xthun2c.wav")
            .WriteElementString("Name", "xthun3a.wav")
            .WriteElementString("Name", "xthun3b.wav")
            .WriteElementString("Name", "xthun3c.wav")
            .WriteElementString("Name", "xthun4a.wav")
            .WriteElementString("Name", "xthun4b.wav")
            .WriteElementString("Name", "xthun4c.wav")
            .WriteElementString("Name", "xthun5a.wav")
            .WriteElementString("Name", "xthun5b.wav")
            .WriteElementString("Name", "xthun5c.wav")
            .WriteEndElement() 'close file list
            .WriteEndElement() 'close list
        End With
    End Sub

    ''' <summary>
    ''' Writes a single Clouds folder for cirrus textures with destination texture.
    ''' </summary>
    Private Shared Sub WriteCirrus(ByVal myWriter As XmlTextWriter)
        With myWriter
            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "cirrus")
            .WriteElementString("directory", "Clouds")
            .WriteElementString("sub_directory", "cirrus")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            ' Sixteen files: four coverage words (few, scattered, broken, overcast), each with a
            ' base file plus 01, 02 and 03.
            .WriteElementString("Name", "cirrus_few.bmp")
            .WriteElementString("Name", "cirrus_few01.bmp")
            .WriteElementString("Name", "cirrus_few02.bmp")
            .WriteElementString("Name", "cirrus_few03.bmp")
            .WriteElementString("Name", "cirrus_scattered.bmp")
            .WriteElementString("Name", "cirrus_scattered01.bmp")
            .WriteElementString("Name", "cirrus_scattered02.bmp")
            .WriteElementString("Name", "cirrus_scattered03.bmp")
            .WriteElementString("Name", "cirrus_broken.bmp")
            .WriteElementString("Name", "cirrus_broken01.bmp")
            .WriteElementString("Name", "cirrus_broken02.bmp")
            .WriteElementString("Name", "cirrus_broken03.bmp")
            .WriteElementString("Name", "cirrus_overcast.bmp")
            .WriteElementString("Name", "cirrus_overcast01.bmp")
            .WriteElementString("Name", "cirrus_overcast02.bmp")
            .WriteElementString("Name", "cirrus_overcast03.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element
        End With
    End Sub

    ''' <summary>
    ''' Writes three Clouds folders for stratus, wispy and cumulus. All three share directory Clouds
    ''' and destination texture.
    ''' </summary>
    Private Shared Sub WriteSolid(ByVal myWriter As XmlTextWriter)
        With myWriter
            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "stratus")
            .WriteElementString("directory", "Clouds")
            .WriteElementString("sub_directory", "stratus")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            ' All three folders list the same two file names, texture.bmp and texture_alpha.bmp.
            ' Only sub_directory tells the sources apart, so any code that copies these files to
            ' one destination will have the last copied folder's files win.
            .WriteElementString("Name", "texture.bmp")
            .WriteElementString("Name", "texture_alpha.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "wispy")
            .WriteElementString("directory", "Clouds")
            .WriteElementString("sub_directory", "wispy")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "texture.bmp")
            .WriteElementString("Name", "texture_alpha.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "cumulus")
            .WriteElementString("directory", "Clouds")
            .WriteElementString("sub_directory", "cumulus")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "texture.bmp")
            .WriteElementString("Name", "texture_alpha.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element
        End With
    End Sub

    ''' <summary>
    ''' Writes three Road_And_Rail folders, all with destination scenery_world_texture rather than
    ''' texture.
    ''' </summary>
    Private Shared Sub WriteRoadsAndRail(ByVal mywriter As XmlTextWriter)
        With mywriter
            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "Road")
            .WriteElementString("directory", "Road_And_Rail")
            .WriteElementString("sub_directory", "Road")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "scenery_world_texture")
            .WriteStartElement("Files") 'start file list
            ' Five files for Road, four for Road_Hw and one for Railroad. The lists are written
            ' literally, so a file added on disk is ignored until it is listed here.
            .WriteElementString("Name", "hiway_1_lane_asphalt_su.bmp")
            .WriteElementString("Name", "hiway_1_lane_su.bmp")
            .WriteElementString("Name", "hiway_2_lane_asphalt_su.bmp")
            .WriteElementString("Name", "hiway_2_lane_su.bmp")
            .WriteElementString("Name", "hiway_4_lane_su.bmp")
            .WriteEndElement() 'close file list
            .WriteEndElement() 'close list

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "Road_Hw")
            .WriteElementString("directory", "Road_And_Rail")
            .WriteElementString("sub_directory", "Road_Hw")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "scenery_world_texture")
            .WriteStartElement("Files") 'start file list
            .WriteElementString("Name", "hiway_1_lane_hw.bmp")
            .WriteElementString("Name", "hiway_2_lane_asphalt_hw.bmp")
            .WriteElementString("Name", "hiway_2_lane_hw.bmp")
            .WriteElementString("Name", "hiway_4_lane_hw.bmp")
            .WriteEndElement() 'close file list
            .WriteEndElement() 'close list

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "Railroad")
            .WriteElementString("directory", "Road_And_Rail")
            .WriteElementString("sub_directory", "Railroad")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "scenery_world_texture")
            .WriteStartElement("Files") 'start file list
            .WriteElementString("Name", "railroadsu.bmp")
            .WriteEndElement() 'close file list
            .WriteEndElement() 'close list
        End With
    End Sub

    ''' <summary>
    ''' Writes four Sky folders (Dawn, Day, Dusk, Night). Each folder lists several prefixes
    ''' numbered 0 to 9, so every prefix contributes ten files.
    ''' </summary>
    Private Shared Sub WriteSky(ByVal myWriter As XmlTextWriter)
        With myWriter
            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "sky_Dawn")
            .WriteElementString("directory", "Sky")
            .WriteElementString("sub_directory", "Dawn")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            ' Dawn holds three prefixes (dawn, postdawn1, predawn2), giving 3 × 10 = 30 files.
            .WriteElementString("Name", "sky_dawn_0.bmp")
            .WriteElementString("Name", "sky_dawn_1.bmp")
            .WriteElementString("Name", "sky_dawn_2.bmp")
            .WriteElementString("Name", "sky_dawn_3.bmp")
            .WriteElementString("Name", "sky_dawn_4.bmp")
            .WriteElementString("Name", "sky_dawn_5.bmp")
            .WriteElementString("Name", "sky_dawn_6.bmp")
            .WriteElementString("Name", "sky_dawn_7.bmp")
            .WriteElementString("Name", "sky_dawn_8.bmp")
            .WriteElementString("Name", "sky_dawn_9.bmp")
            .WriteElementString("Name", "sky_postdawn1_0.bmp")
            .WriteElementString("Name", "sky_postdawn1_1.bmp")
            .WriteElementString("Name", "sky_postdawn1_2.bmp")
            .WriteElementString("Name", "sky_postdawn1_3.bmp")
            .WriteElementString("Name", "sky_postdawn1_4.bmp")
            .WriteElementString("Name", "sky_postdawn1_5.bmp")
            .WriteElementString("Name", "sky_postdawn1_6.bmp")
            .WriteElementString("Name", "sky_postdawn1_7.bmp")
            .WriteElementString("Name", "sky_postdawn1_8.bmp")
            .WriteElementString("Name", "sky_postdawn1_9.bmp")
            .WriteElementString("Name", "sky_predawn2_0.bmp")
            .WriteElementString("Name", "sky_predawn2_1.bmp")
            .WriteElementString("Name", "sky_predawn2_2.bmp")
            .WriteElementString("Name", "sky_predawn2_3.bmp")
            .WriteElementString("Name", "sky_predawn2_4.bmp")
            .WriteElementString("Name", "sky_predawn2_5.bmp")
            .WriteElementString("Name", "sky_predawn2_6.bmp")
            .WriteElementString("Name", "sky_predawn2_7.bmp")
            .WriteElementString("Name", "sky_predawn2_8.bmp")
            .WriteElementString("Name", "sky_predawn2_9.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "sky_Day")
            .WriteElementString("directory", "Sky")
            .WriteElementString("sub_directory", "Day")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            ' Day holds four prefixes (afternoon, morning, noon, presunset1), giving 40 files. It
            ' is the only Sky folder with more than thirty.
            .WriteElementString("Name", "sky_afternoon_0.bmp")
            .WriteElementString("Name", "sky_afternoon_1.bmp")
            .WriteElementString("Name", "sky_afternoon_2.bmp")
            .WriteElementString("Name", "sky_afternoon_3.bmp")
            .WriteElementString("Name", "sky_afternoon_4.bmp")
            .WriteElementString("Name", "sky_afternoon_5.bmp")
            .WriteElementString("Name", "sky_afternoon_6.bmp")
            .WriteElementString("Name", "sky_afternoon_7.bmp")
            .WriteElementString("Name", "sky_afternoon_8.bmp")
            .WriteElementString("Name", "sky_afternoon_9.bmp")
            .WriteElementString("Name", "sky_morning_0.bmp")
            .WriteElementString("Name", "sky_morning_1.bmp")
            .WriteElementString("Name", "sky_morning_2.bmp")
            .WriteElementString("Name", "sky_morning_3.bmp")
            .WriteElementString("Name", "sky_morning_4.bmp")
            .WriteElementString("Name", "sky_morning_5.bmp")
            .WriteElementString("Name", "sky_morning_6.bmp")
            .WriteElementString("Name", "sky_morning_7.bmp")
            .WriteElementString("Name", "sky_morning_8.bmp")
            .WriteElementString("Name", "sky_morning_9.bmp")
            .WriteElementString("Name", "sky_noon_0.bmp")
            .WriteElementString("Name", "sky_noon_1.bmp")
            .WriteElementString("Name", "sky_noon_2.bmp")
            .WriteElementString("Name", "sky_noon_3.bmp")
            .WriteElementString("Name", "sky_noon_4.bmp")
            .WriteElementString("Name", "sky_noon_5.bmp")
            .WriteElementString("Name", "sky_noon_6.bmp")
            .WriteElementString("Name", "sky_noon_7.bmp")
            .WriteElementString("Name", "sky_noon_8.bmp")
            .WriteElementString("Name", "sky_noon_9.bmp")
            .WriteElementString("Name", "sky_presunset1_0.bmp")
            .WriteElementString("Name", "sky_presunset1_1.bmp")
            .WriteElementString("Name", "sky_presunset1_2.bmp")
            .WriteElementString("Name", "sky_presunset1_3.bmp")
            .WriteElementString("Name", "sky_presunset1_4.bmp")
            .WriteElementString("Name", "sky_presunset1_5.bmp")
            .WriteElementString("Name", "sky_presunset1_6.bmp")
            .WriteElementString("Name", "sky_presunset1_7.bmp")
            .WriteElementString("Name", "sky_presunset1_8.bmp")
            .WriteElementString("Name", "sky_presunset1_9.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "sky_Dusk")
            .WriteElementString("directory", "Sky")
            .WriteElementString("sub_directory", "Dusk")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            ' Dusk holds postsunset1, presunset2 and sunset, giving 30 files.
            .WriteElementString("Name", "sky_postsunset1_0.bmp")
            .WriteElementString("Name", "sky_postsunset1_1.bmp")
            .WriteElementString("Name", "sky_postsunset1_2.bmp")
            .WriteElementString("Name", "sky_postsunset1_3.bmp")
            .WriteElementString("Name", "sky_postsunset1_4.bmp")
            .WriteElementString("Name", "sky_postsunset1_5.bmp")
            .WriteElementString("Name", "sky_postsunset1_6.bmp")
            .WriteElementString("Name", "sky_postsunset1_7.bmp")
            .WriteElementString("Name", "sky_postsunset1_8.bmp")
            .WriteElementString("Name", "sky_postsunset1_9.bmp")
            .WriteElementString("Name", "sky_presunset2_0.bmp")
            .WriteElementString("Name", "sky_presunset2_1.bmp")
            .WriteElementString("Name", "sky_presunset2_2.bmp")
            .WriteElementString("Name", "sky_presunset2_3.bmp")
            .WriteElementString("Name", "sky_presunset2_4.bmp")
            .WriteElementString("Name", "sky_presunset2_5.bmp")
            .WriteElementString("Name", "sky_presunset2_6.bmp")
            .WriteElementString("Name", "sky_presunset2_7.bmp")
            .WriteElementString("Name", "sky_presunset2_8.bmp")
            .WriteElementString("Name", "sky_presunset2_9.bmp")
            .WriteElementString("Name", "sky_sunset_0.bmp")
            .WriteElementString("Name", "sky_sunset_1.bmp")
            .WriteElementString("Name", "sky_sunset_2.bmp")
            .WriteElementString("Name", "sky_sunset_3.bmp")
            .WriteElementString("Name", "sky_sunset_4.bmp")
            .WriteElementString("Name", "sky_sunset_5.bmp")
            .WriteElementString("Name", "sky_sunset_6.bmp")
            .WriteElementString("Name", "sky_sunset_7.bmp")
            .WriteElementString("Name", "sky_sunset_8.bmp")
            .WriteElementString("Name", "sky_sunset_9.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "sky_Night")
            .WriteElementString("directory", "Sky")
            .WriteElementString("sub_directory", "Night")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            ' Night holds midnight, postsunset2 and predawn1, giving 30 files. The predawn
            ' prefixes are split across folders: predawn1 is here and predawn2 is under Dawn.
            .WriteElementString("Name", "sky_midnight_0.bmp")
            .WriteElementString("Name", "sky_midnight_1.bmp")
            .WriteElementString("Name", "sky_midnight_2.bmp")
            .WriteElementString("Name", "sky_midnight_3.bmp")
            .WriteElementString("Name", "sky_midnight_4.bmp")
            .WriteElementString("Name", "sky_midnight_5.bmp")
            .WriteElementString("Name", "sky_midnight_6.bmp")
            .WriteElementString("Name", "sky_midnight_7.bmp")
            .WriteElementString("Name", "sky_midnight_8.bmp")
            .WriteElementString("Name", "sky_midnight_9.bmp")
            .WriteElementString("Name", "sky_postsunset2_0.bmp")
            .WriteElementString("Name", "sky_postsunset2_1.bmp")
            .WriteElementString("Name", "sky_postsunset2_2.bmp")
            .WriteElementString("Name", "sky_postsunset2_3.bmp")
            .WriteElementString("Name", "sky_postsunset2_4.bmp")
            .WriteElementString("Name", "sky_postsunset2_5.bmp")
            .WriteElementString("Name", "sky_postsunset2_6.bmp")
            .WriteElementString("Name", "sky_postsunset2_7.bmp")
            .WriteElementString("Name", "sky_postsunset2_8.bmp")
            .WriteElementString("Name", "sky_postsunset2_9.bmp")
            .WriteElementString("Name", "sky_predawn1_0.bmp")
            .WriteElementString("Name", "sky_predawn1_1.bmp")
            .WriteElementString("Name", "sky_predawn1_2.bmp")
            .WriteElementString("Name", "sky_predawn1_3.bmp")
            .WriteElementString("Name", "sky_predawn1_4.bmp")
            .WriteElementString("Name", "sky_predawn1_5.bmp")
            .WriteElementString("Name", "sky_predawn1_6.bmp")
            .WriteElementString("Name", "sky_predawn1_7.bmp")
            .WriteElementString("Name", "sky_predawn1_8.bmp")
            .WriteElementString("Name", "sky_predawn1_9.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element
        End With
    End Sub

    ''' <summary>
    ''' Writes a Sun folder with three files and a Moon folder with eighteen, both with destination
    ''' texture.
    ''' </summary>
    Private Shared Sub WriteSunAndMoon(ByVal mywriter As XmlTextWriter)
        With mywriter
            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "Sun")
            .WriteElementString("directory", "Sun_And_Moon")
            .WriteElementString("sub_directory", "Sun")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "sunglow.bmp")
            .WriteElementString("Name", "corona1.bmp")
            .WriteElementString("Name", "sun.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element

            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "Moon")
            .WriteElementString("directory", "Sun_And_Moon")
            .WriteElementString("sub_directory", "Moon")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files") 'Start the file list
            ' Moon numbers are not zero-padded, running moon1 to moon15. The list order here is
            ' numeric, but a plain text sort would put moon10 before moon2. The three moonglow
            ' files follow the numbered ones.
            .WriteElementString("Name", "moon1.bmp")
            .WriteElementString("Name", "moon2.bmp")
            .WriteElementString("Name", "moon3.bmp")
            .WriteElementString("Name", "moon4.bmp")
            .WriteElementString("Name", "moon5.bmp")
            .WriteElementString("Name", "moon6.bmp")
            .WriteElementString("Name", "moon7.bmp")
            .WriteElementString("Name", "moon8.bmp")
            .WriteElementString("Name", "moon9.bmp")
            .WriteElementString("Name", "moon10.bmp")
            .WriteElementString("Name", "moon11.bmp")
            .WriteElementString("Name", "moon12.bmp")
            .WriteElementString("Name", "moon13.bmp")
            .WriteElementString("Name", "moon14.bmp")
            .WriteElementString("Name", "moon15.bmp")
            .WriteElementString("Name", "moonglow.bmp")
            .WriteElementString("Name", "moonglow_left.bmp")
            .WriteElementString("Name", "moonglow_right.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element
        End With
    End Sub

    ''' <summary>
    ''' Writes two Lightning folders and one Flare folder. Part of the lightning file list is
    ''' produced by loops instead of literal names.
    ''' </summary>
    Private Shared Sub WriteLightningAndFlare(ByVal mywriter As XmlTextWriter)
        ' Reused as the counter for both loops below.
        Dim ib As Integer
        With mywriter
            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "Lightning")
            .WriteElementString("directory", "Lightning_And_Flare")
            .WriteElementString("sub_directory", "Lightning")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "effects")
            .WriteStartElement("Files") 'Start the file list

            ' Pads single digits with a leading zero. For example, ib = 3 gives
            ' fx_cloudlightning03.fx and ib = 10 gives fx_cloudlightning10.fx, so the names run 01
            ' to 10 with ten entries in all.
            For ib = 1 To 10
                If ib < 10 Then
                    .WriteElementString("Name", "fx_cloudlightning0" & ib & ".fx")
                Else
                    .WriteElementString("Name", "fx_cloudlightning" & ib & ".fx")
                End If
            Next

            ' Always adds a 0 prefix, which is correct only because the count stops at 6. The loop
            ' gives fx_lightning01.fx to fx_lightning06.fx, and the folder lists sixteen files in
            ' total.
            For ib = 1 To 6
                .WriteElementString("Name", "fx_lightning0" & ib & ".fx")
            Next

            .WriteEndElement()
            .WriteEndElement() 'close the group element


            ' This second folder repeats the Name Lightning and the sub_directory Lightning of the
            ' one above. It differs only in destination, effects_texture instead of effects, and
            ' in listing bmp files. Code that looks up folders by Name alone will find two
            ' matches.
            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "Lightning")
            .WriteElementString("directory", "Lightning_And_Flare")
            .WriteElementString("sub_directory", "Lightning")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "effects_texture")
            .WriteStartElement("Files") 'Start the file list
            .WriteElementString("Name", "fx_flash.bmp")
            .WriteElementString("Name", "fx_lightning1.bmp")
            .WriteEndElement()
            .WriteEndElement() 'close the group element


            .WriteStartElement("Folder") 'start the group element
            .WriteElementString("Name", "Flare")
            .WriteElementString("directory", "Lightning_And_Flare")
            .WriteElementString("sub_directory", "Flare")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            ' Flare lists three files numbered 1 to 3 without padding.
            .WriteStartElement("Files") 'Start the file list

            .WriteElementString("Name", "flare1.bmp")
            .WriteElementString("Name", "flare2.bmp")
            .WriteElementString("Name", "flare3.bmp")

            .WriteEndElement()
            .WriteEndElement() 'close the group element
        End With
    End Sub

    ''' <summary>
    ''' Writes five Water folders. The four color folders build three-digit file names of the form
    ''' 3NNb2suK.bmp through string concatenation of integers.
    ''' </summary>
    Private Shared Sub WriteWater(ByVal myWriter As XmlTextWriter)
        Dim ib As Integer
        ' Variant counter used only by the tropical folder, which is the only one with more than
        ' one su number per code.
        Dim ic As Integer

        With myWriter
            'WATER-WAVE-------------------------------------------
            .WriteStartElement("Folder")
            .WriteElementString("Name", "wave")
            .WriteElementString("directory", "Water")
            .WriteElementString("sub_directory", "wave")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "texture")
            .WriteStartElement("Files")
            ' Five literal dds files: a base file plus layers 1 to 4.
            .WriteElementString("Name", "OceanHeight20FieldLayer.dds")
            .WriteElementString("Name", "OceanHeight20FieldLayer1.dds")
            .WriteElementString("Name", "OceanHeight20FieldLayer2.dds")
            .WriteElementString("Name", "OceanHeight20FieldLayer3.dds")
            .WriteElementString("Name", "OceanHeight20FieldLayer4.dds")
            .WriteEndElement()
            .WriteEndElement()

            'WATER-WAVE-BLUE--------------------------------------
            .WriteStartElement("Folder")
            .WriteElementString("Name", "colorInlandBlue")
            .WriteElementString("directory", "Water")
            .WriteElementString("sub_directory", "colorInlandBlue")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "scenery_world_texture")
            .WriteStartElement("Files") 'Start the file list

            ' "30" & ib joins text, not numbers. For example, ib = 1 gives 301b2su1.bmp, so this
            ' loop lists 301 to 306 with su1 only.
            For ib = 1 To 6
                .WriteElementString("Name", "30" & ib & "b2su1.bmp")
            Next
            .WriteEndElement()
            .WriteEndElement()

            'WATER-WAVE-BROWN--------------------------------------
            .WriteStartElement("Folder")
            .WriteElementString("Name", "colorInlandBrown")
            .WriteElementString("directory", "Water")
            .WriteElementString("sub_directory", "colorInlandBrown")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "scenery_world_texture")
            .WriteStartElement("Files") 'Start the file list
            ' Continues the codes at 307 to 312. The padding switches at 10, because "30" & 10
            ' would give 3010.
            For ib = 7 To 12
                If ib < 10 Then
                    .WriteElementString("Name", "30" & ib & "b2su1.bmp")
                Else
                    ' For example, ib = 10 gives "3" & 10, which is 310b2su1.bmp, and 11 and 12
                    ' give 311 and 312.
                    .WriteElementString("Name", "3" & ib & "b2su1.bmp")
                End If
            Next
            .WriteEndElement()
            .WriteEndElement()

            'WATER-OCEAN--------------------------------------
            .WriteStartElement("Folder")
            .WriteElementString("Name", "colorOcean")
            .WriteElementString("directory", "Water")
            .WriteElementString("sub_directory", "colorOcean")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "scenery_world_texture")
            .WriteStartElement("Files") 'Start the file list
            ' Twenty-four files, listed as codes 331 to 336, then 319 to 330, then 313 to 318. The
            ' order follows the loops, not numeric order, and every code has only su1.
            For ib = 31 To 36
                .WriteElementString("Name", "3" & ib & "b2su1.bmp")
            Next
            For ib = 19 To 30
                .WriteElementString("Name", "3" & ib & "b2su1.bmp")
            Next
            For ib = 13 To 18
                .WriteElementString("Name", "3" & ib & "b2su1.bmp")
            Next
            .WriteEndElement()
            .WriteEndElement()

            'WATER-TROPICAL--------------------------------------
            .WriteStartElement("Folder")
            .WriteElementString("Name", "colorTropical")
            .WriteElementString("directory", "Water")
            .WriteElementString("sub_directory", "colorTropical")
            .WriteElementString("variant", tsName)
            .WriteElementString("destination", "scenery_world_texture")
            .WriteStartElement("Files") 'Start the file list

            ' Codes 355 to 359 each get seven variants, su1 to su7, while 360 gets only su1. That
            ' gives 5 × 7 + 1 = 36 entries.
            For ib = 55 To 60
                If ib <> 60 Then
                    For ic = 1 To 7
                        ' For example, ib = 55 with ic = 3 gives 355b2su3.bmp.
                        .WriteElementString("Name", "3" & ib & "b2su" & ic & ".bmp")
                    Next
                Else
                    .WriteElementString("Name", "3" & ib & "b2su1.bmp")
                End If
            Next
            For ib = 43 To 54
                ' Of the three excluded codes, only 48 and 54 lie between 43 and 54. Those two get
                ' a single su1 file, and the other ten codes get seven each, which gives 10 × 7 +
                ' 2 = 72 entries.
                If ib <> 42 And ib <> 48 And ib <> 54 Then
                    For ic = 1 To 7
                        .WriteElementString("Name", "3" & ib & "b2su" & ic & ".bmp")
                    Next
                Else
                    .WriteElementString("Name", "3" & ib & "b2su1.bmp")
                End If
            Next
            For ib = 37 To 42
                ' In this range only 42 is excluded, so 37 to 41 get seven variants each and 342
                ' gets su1 alone, giving 36 entries. Codes 342, 348, 354 and 360 all end up with a
                ' single file.
                If ib <> 42 And ib <> 48 And ib <> 54 Then
                    For ic = 1 To 7
                        .WriteElementString("Name", "3" & ib & "b2su" & ic & ".bmp")
                    Next
                Else
                    .WriteElementString("Name", "3" & ib & "b2su1.bmp")
                End If
            Next
            ' Closes Files and then Folder for the tropical entry, which lists 36 + 72 + 36 = 144
            ' files. Its order follows the three loops: 355 to 360, then 343 to 354, then 337 to
            ' 342.
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub

End Class

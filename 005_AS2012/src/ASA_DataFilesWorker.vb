' Converts station data for airports, download stations, VOR, NDB and weather mapping between
' shared struct arrays and files. Read*EditFile reads the _edit file; when it is missing it calls
' Read*File, which parses the base file, fills the array and writes the _edit file. Write*File
' writes only rows whose Disabled is 0, while Write*EditFile writes all rows with their extra
' columns. Backup* subs copy an existing base file, or else fetch data through
' DownloadDataFileFromServer, convert it with Pop*FromArray and write it. All subs and class-level
' fields are Shared, so the arrays are process-wide state that each reader replaces.
Imports System.IO
Imports System.Threading

Public Class ASA_DataFilesWorker

    ''' <summary>
    ''' One VOR or NDB row. TACAN holds the byte stored after the ident in the binary files; the Pop
    ''' subs set it to 0 for VOR rows and 1 for NDB rows. TACANMagic and Disabled are carried only
    ''' by the _edit files.
    ''' </summary>
    Public Structure VORNDBStationsStruct
        Friend ICAOID As String
        Friend Latitude As Single
        Friend Longitude As Single
        Friend ElevationFt As Single
        Friend Name As String
        Friend Frequency As Single
        Friend Type As String
        Friend TACAN As Byte
        Friend TACANMagic As Byte
        Friend Disabled As Byte
    End Structure

    ''' <summary>
    ''' One airport row. wasOriginal and Disabled are the fifth and sixth columns of
    ''' Airports.dat_edit, and WriteAirportsFile leaves out rows whose Disabled is non-zero.
    ''' </summary>
    Public Structure airportsStruct
        Friend ICAOID As String
        Friend Latitude As Single
        Friend Longitude As Single
        Friend ElevationFT As Single
        Friend wasOriginal As Integer
        Friend Disabled As Integer
    End Structure

    ''' <summary>
    ''' One download-station row. Name is the fifth colon-separated field; wasOriginal and Disabled
    ''' are the sixth and seventh fields of the _edit file.
    ''' </summary>
    Public Structure downloadedStationsStruct
        Friend ICAOID As String
        Friend Latitude As Single
        Friend Longitude As Single
        Friend ElevationFt As Single
        Friend Name As String
        Friend wasOriginal As Integer
        Friend Disabled As Integer
    End Structure

    ''' <summary>
    ''' One weather-mapping row. ICAOID is expected to hold four characters, because both .gen
    ''' writers skip any other length. bIsTaxiwayPoint and Disabled exist only in the _edit file.
    ''' </summary>
    Public Structure wxMappingStruct
        Friend ICAOID As String
        Friend Latitude As Single
        Friend Longitude As Single
        Friend ElevationM As Single
        Friend Name As String
        Friend bIsTaxiwayPoint As Byte
        Friend Disabled As Byte
    End Structure

    ''' <summary>
    ''' Readers and Pop subs resize these arrays with ReDim Preserve to exactly the next index. A
    ''' read that accepts at least one row therefore first shrinks an existing array to one element
    ''' and ends with one element per accepted row; for example, an array of 500 entries re-read
    ''' from a 3-line file ends with 3.
    ''' </summary>
    Public Shared airportsStructArray() As airportsStruct
    Public Shared downloadedStationsStructArray() As downloadedStationsStruct
    Public Shared vorStationsStructArray() As VORNDBStationsStruct
    Public Shared ndbStationsStructArray() As VORNDBStationsStruct
    Public Shared wxMappingStructArray() As wxMappingStruct

    ''' <summary>
    ''' Passes the file name from DownloadDataFileFromServer to the worker thread. It is set before
    ''' the thread starts, and StationDLThread reads it to choose the download.
    ''' </summary>
    Private Shared mSelectedEditFile As String
    ''' <summary>
    ''' Results of the last download. They are written on the worker thread and read after the wait
    ''' loop in DownloadDataFileFromServer and by the Backup* subs.
    ''' </summary>
    Private Shared mStationArray() As WorldData.Station.StationStruct
    Private Shared mVorNdbArray() As WorldData.Station.VORNDBStruct
    ''' <summary>
    ''' Holds the worker started by DownloadDataFileFromServer; it goes back to Nothing once the
    ''' wait loop ends.
    ''' </summary>
    Private Shared datDownloadThread As Thread

    ''' <summary>
    ''' Blocks the calling thread until the download worker stops, polling once a second. Success
    ''' means the array matching selectedEditFile is non-null afterwards. From the options screen it
    ''' shows a progress message, then merges through ASA_Data.mOptions.UpdateFile or, without
    ''' merge, calls CreateEditFile; on failure it shows a modal error. Otherwise it only logs.
    ''' </summary>
    Public Shared Sub DownloadDataFileFromServer(ByVal bFromOptionsScreen As Boolean, ByVal selectedEditFile As String, ByVal merge As Boolean)
        Dim bDownloadSuccess As Boolean = False
        Dim msg As PeldaTo.HiFi_Util_Msg = Nothing

        mSelectedEditFile = selectedEditFile

        If bFromOptionsScreen = True Then
            ' The progress message is shown modelessly so the loop below can keep refreshing it
            ' while the worker runs.
            msg = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            msg.StartPosition = FormStartPosition.CenterScreen
            msg.Message = "Please wait while data downloads and updates"
            msg.Title = "Data Update in Progress"
            msg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.None
            msg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Report
            msg.Show()
        Else
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Queried for " & selectedEditFile & ", not found. Downloading Data from Server", "ASA", True, True)
        End If

        ' A new thread is created for each call. mSelectedEditFile was assigned above, so the
        ' worker sees the right name when it starts.
        datDownloadThread = New Thread(AddressOf StationDLThread)
        If datDownloadThread.ThreadState = System.Threading.ThreadState.Unstarted Then datDownloadThread.Start()

        ' The first sleep comes before any state check, so each call lasts at least one second.
        ' After that the state is checked once per second, so a download taking 2.3 s returns
        ' after about 3 s.
        Thread.Sleep(1000)

        While datDownloadThread.ThreadState <> System.Threading.ThreadState.Stopped
            Thread.Sleep(1000)
            If bFromOptionsScreen = True Then msg.Refresh()
        End While


        If datDownloadThread.IsAlive = True Then
            datDownloadThread.Abort()
        End If
        If datDownloadThread IsNot Nothing Then datDownloadThread = Nothing
        ' The progress message is closed and released before the result is checked, so the failure
        ' branch below builds a fresh one.
        If msg IsNot Nothing Then msg.Close() : msg.Dispose() : msg = Nothing

        ' Airports.dat and Airports.dat_edit test mStationArray; the two calibrated_navs names
        ' test mVorNdbArray. Any other name, Taxiway.txt included, leaves bDownloadSuccess False
        ' and takes the failure branch.
        Select Case selectedEditFile
            Case "Airports.dat_edit", "Airports.dat"
                If mStationArray IsNot Nothing Then
                    bDownloadSuccess = True
                End If
            Case "calibrated_navs.dat", "calibrated_navs.dat_edit"
                If mVorNdbArray IsNot Nothing Then
                    bDownloadSuccess = True
                End If
        End Select

        If bDownloadSuccess = True Then


            ' Only options-screen calls touch ASA_Data.mOptions; background calls from the Backup
            ' subs only log.
            If bFromOptionsScreen = True Then
                ' create the actual file by copying structure arrays into the initialized files.
                If merge = True Then
                    Select Case selectedEditFile
                        Case "Airports.dat_edit", "Airports.dat"
                            ASA_Data.mOptions.UpdateFile(mStationArray)
                        Case "calibrated_navs.dat", "calibrated_navs.dat_edit"
                            ASA_Data.mOptions.UpdateFile(mVorNdbArray)
                    End Select
                Else
                    If ASA_Data.mOptions IsNot Nothing Then
                        ASA_Data.mOptions.CreateEditFile()
                    End If
                End If
            Else
                PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Download of " & selectedEditFile & " complete. Initializing", "ASA", True, True)
            End If
        Else
            ' If the data download failed.
            If bFromOptionsScreen = True Then
                ' msg was set to Nothing above, so this branch always builds a new message box.
                If msg Is Nothing Then
                    msg = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                End If
                msg.StartPosition = FormStartPosition.CenterScreen
                msg.Message = "Airport Data Failed to Download. Check your network settings confirm that they are enabled"
                msg.Title = "Error Downloading Data!"
                msg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OKOnly
                msg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.OKOnly
                msg.ShowDialog()
                If msg IsNot Nothing Then
                    msg.Close() : msg.Dispose() : msg = Nothing
                End If
            Else
                PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Download of " & selectedEditFile & " failed. Data did not download or an error occured", "ASA", True, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Each name maps to the downloader's argument: Airports.dat_edit 0,
    ''' Airports.dat 1, calibrated_navs.dat 0, calibrated_navs.dat_edit 1. The target array is set
    ''' to Nothing first, so a download that returns Nothing leaves it Nothing and the caller
    ''' reports failure instead of reusing an earlier result.
    ''' </summary>
    Private Shared Sub StationDLThread()
        Select Case mSelectedEditFile
            Case "Airports.dat_edit"
                mStationArray = Nothing
                mStationArray = ASA_WxDownload.Download_Station_Data(0)

            Case "Airports.dat"
                mStationArray = Nothing
                mStationArray = ASA_WxDownload.Download_Station_Data(1)

            Case "calibrated_navs.dat"
                mVorNdbArray = Nothing
                mVorNdbArray = ASA_WxDownload.Download_VORNDB_Data(0)

            Case "calibrated_navs.dat_edit"
                mVorNdbArray = Nothing
                mVorNdbArray = ASA_WxDownload.Download_VORNDB_Data(1)

            Case "Taxiway.txt"
                '  Not implemented
        End Select


    End Sub


#Region "Airports Data File Handlers"

    '******************************************************************************************//
    '*** The subsequent routines handle the population and processing of the
    '*** airports.dat, Version 640 data file into a more compact file for the fs9mapping + ASX file. No real impact
    '*** on memory during broadcast, but optimized disk file.
    '**************************************************************************************************

    Public Shared Sub PopAirportsStructFromArray(ByVal dummyarray() As WorldData.Station.StationStruct)
        ' Copies ident, latitude and longitude, and converts elevation with MetersToFeet after
        ' CInt. CInt rounds to the nearest whole metre with halves going to the even number, so
        ' 10.6 becomes 11 and 12.5 becomes 12. wasOriginal and Disabled start at 0. A Nothing
        ' input leaves airportsStructArray as it was.
        If dummyarray Is Nothing Then Exit Sub
        Dim iStartPoint As Integer = 0
        For iRead As Integer = iStartPoint To dummyarray.Length - 1
            Try
                Dim a As String = dummyarray(iRead).ICAOID
                Dim b As Single = dummyarray(iRead).Latitude
                Dim c As Single = dummyarray(iRead).Longitude
                Dim d As Single = dummyarray(iRead).ElevationM
                ' The resize comes after the reads from dummyarray but before the elevation
                ' conversion. An element whose CInt overflows therefore still exists, with ident,
                ' latitude and longitude set and zero in the other fields, and the final length
                ' equals the input length.
                ReDim Preserve airportsStructArray(iRead)
                airportsStructArray(iRead).ICAOID = a
                airportsStructArray(iRead).Latitude = b
                airportsStructArray(iRead).Longitude = c
                airportsStructArray(iRead).ElevationFT = AvMath.Conversion.MetersToFeet(CInt(d))
                airportsStructArray(iRead).wasOriginal = 0
                airportsStructArray(iRead).Disabled = 0
            Catch ex As Exception

            End Try
        Next
    End Sub


    ''' <summary>
    ''' Parses ASAAppData Airports.dat: one comma-separated line per airport with ident, latitude,
    ''' longitude and elevation. wasOriginal and Disabled are set to zero, and Airports.dat_edit is
    ''' then written from the result. A missing file changes nothing and logs nothing.
    ''' </summary>
    Public Shared Sub ReadAirportsFile()

        Dim trz() As String
        Dim sTRZ As String = "NULL"
        Dim srin As System.IO.StreamReader
        Dim iaPTR As Integer
        Dim AirPath As String
        srin = Nothing
        AirPath = Nothing
        AirPath = ASA_Data.ASAAppData & "Airports.dat"

        '------------------------------------------
        '--- Obtain new AIR data and compress it ready for mapping
        '------------------------------------------
        Try
            If File.Exists(AirPath) Then
                srin = New System.IO.StreamReader(AirPath)
                Do While Not srin.EndOfStream
                    sTRZ = srin.ReadLine
                    If sTRZ Is Nothing Then
                        srin.Close()
                        srin.Dispose()
                        srin = Nothing
                        Exit Do
                    End If
                    ' A line with fewer than four fields throws on the missing index after its
                    ' element has been added. The read stops with a last element holding only its
                    ' ident, the exception is logged, and the edit file is not written. A blank
                    ' line is enough to cause this, because Split returns one empty field.
                    trz = sTRZ.Split(",")  ' Split and degrade lat/long readings
                    If trz IsNot Nothing Then
                        ReDim Preserve airportsStructArray(iaPTR)
                        airportsStructArray(iaPTR).ICAOID = trz(0)
                        ' Each numeric field passes through FixRegionalDecimal before CSng, which
                        ' parses using the current culture.
                        trz(1) = AvMath.LLFuncs.FixRegionalDecimal(trz(1))
                        airportsStructArray(iaPTR).Latitude = CSng(trz(1))
                        trz(2) = AvMath.LLFuncs.FixRegionalDecimal(trz(2))
                        airportsStructArray(iaPTR).Longitude = CSng(trz(2))
                        trz(3) = AvMath.LLFuncs.FixRegionalDecimal(trz(3))
                        airportsStructArray(iaPTR).ElevationFT = CSng(trz(3))
                        airportsStructArray(iaPTR).wasOriginal = 0
                        airportsStructArray(iaPTR).Disabled = 0
                        iaPTR = iaPTR + 1
                    End If
                Loop
                srin.Close()
                srin.Dispose()
                ' Reached only when the whole file parsed without an exception, so the edit file
                ' starts with every row enabled.
                If airportsStructArray IsNot Nothing Then
                    WriteAirportsEditFile()
                End If
            End If

        Catch ex As Exception
            If srin IsNot Nothing Then srin.Close()
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ReadAirportsFile:  Error Message = " & ex.Message, "ASA", True, True)
        End Try
    End Sub

#Region "New Airports.dat_edit file handlers"


    ''' <summary>
    ''' Loads Airports.dat_edit, building it from Airports.dat first when it is missing. That
    ''' fallback fills the array and writes the edit file, which this sub then reads back, resizing
    ''' the array from index 0 again. Each line needs six comma-separated fields, the last two read
    ''' with CInt.
    ''' </summary>
    Public Shared Sub ReadAirportsEditFile()

        Dim trz() As String
        Dim sTRZ As String = "NULL"
        Dim srin As System.IO.StreamReader
        Dim iaPTR As Integer
        Dim AirPath As String
        srin = Nothing
        AirPath = Nothing
        AirPath = ASA_Data.ASAAppData & "Airports.dat_edit"
        ' The StreamReader is opened before the Try. If the fallback could not create the edit
        ' file, the FileNotFoundException goes to the caller instead of being logged.
        If Not File.Exists(AirPath) Then ReadAirportsFile()

        '------------------------------------------
        '--- Obtain new AIR data and compress it ready for mapping
        '------------------------------------------
        srin = New System.IO.StreamReader(AirPath)
        Try
            Do While Not srin.EndOfStream
                sTRZ = srin.ReadLine
                If sTRZ Is Nothing Then
                    srin.Close()
                    srin.Dispose()
                    srin = Nothing
                    Exit Do
                End If
                trz = sTRZ.Split(",")  ' Split and degrade lat/long readings
                If trz IsNot Nothing Then
                    ReDim Preserve airportsStructArray(iaPTR)
                    airportsStructArray(iaPTR).ICAOID = trz(0)
                    trz(1) = AvMath.LLFuncs.FixRegionalDecimal(trz(1))
                    airportsStructArray(iaPTR).Latitude = CSng(trz(1))
                    trz(2) = AvMath.LLFuncs.FixRegionalDecimal(trz(2))
                    airportsStructArray(iaPTR).Longitude = CSng(trz(2))
                    trz(3) = AvMath.LLFuncs.FixRegionalDecimal(trz(3))
                    airportsStructArray(iaPTR).ElevationFT = CSng(trz(3))
                    ' A parse failure in any of the six fields ends the read with the rows so far,
                    ' and the exception is logged.
                    airportsStructArray(iaPTR).wasOriginal = CInt(trz(4))
                    airportsStructArray(iaPTR).Disabled = CInt(trz(5))
                    iaPTR = iaPTR + 1
                End If
            Loop
            srin.Close()
            srin.Dispose()
        Catch ex As Exception
            If srin IsNot Nothing Then srin.Close()
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ReadAirportsEditFile: Error Message = " & ex.Message, "ASA", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds Airports.dat under ASAAppPath, not ASAAppData, from the rows whose Disabled is 0,
    ''' writing four comma-separated fields for each. When airportsStructArray is Nothing the result
    ''' is an empty file.
    ''' </summary>
    Shared Sub WriteAirportsFile()
        ' ### Writes the Airports.dat file each time from the current state of a modified
        ' ### disabled airports edit file
        Dim iRead As Integer
        Dim sOut As String
        Dim sWriter As StreamWriter
        Try
            ' The old file is deleted and a new writer created, so no rows from the previous file
            ' survive.
            If File.Exists(ASA_Data.ASAAppPath & "Airports.dat") Then
                Kill(ASA_Data.ASAAppPath & "Airports.dat")
            End If

            sWriter = New StreamWriter(ASA_Data.ASAAppPath & "Airports.dat")
            If airportsStructArray IsNot Nothing Then
                For iRead = 0 To airportsStructArray.Length - 1
                    ' Only rows with Disabled exactly 0 are written; any other value, not just 1,
                    ' leaves the row out.
                    If airportsStructArray(iRead).Disabled = 0 Then
                        sOut = Nothing
                        sOut = airportsStructArray(iRead).ICAOID & ","
                        ' Single.ToString formats with the current culture, and
                        ' UnFixRegionalDecimal is applied to that text before it is joined.
                        sOut = sOut & AvMath.LLFuncs.UnFixRegionalDecimal(airportsStructArray(iRead).Latitude.ToString) & ","
                        sOut = sOut & AvMath.LLFuncs.UnFixRegionalDecimal(airportsStructArray(iRead).Longitude.ToString) & ","
                        sOut = sOut & AvMath.LLFuncs.UnFixRegionalDecimal(airportsStructArray(iRead).ElevationFT.ToString)
                        If sOut IsNot Nothing And sOut <> String.Empty Then
                            sWriter.WriteLine(sOut)
                        End If
                    End If
                Next
            End If
            If sWriter IsNot Nothing Then
                sWriter.Flush()
                sWriter.Close()
                sWriter.Dispose()
                sWriter = Nothing
            End If

        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ASA_DataFilesWorker.WriteAirportsFile: Error Message = " & ex.Message, "ASA", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every row, disabled ones included, to ASAAppData Airports.dat_edit. Each line has the
    ''' six columns ReadAirportsEditFile parses: ident, latitude, longitude, elevation, wasOriginal
    ''' and Disabled.
    ''' </summary>
    Shared Sub WriteAirportsEditFile()
        Dim iRead As Integer
        Dim sOut As String
        Dim sWriter As StreamWriter
        Try
            If File.Exists(ASA_Data.ASAAppData & "Airports.dat_edit") Then
                Kill(ASA_Data.ASAAppData & "Airports.dat_edit")
            End If

            sWriter = New StreamWriter(ASA_Data.ASAAppData & "Airports.dat_edit")
            If airportsStructArray IsNot Nothing Then
                For iRead = 0 To airportsStructArray.Length - 1
                    sOut = Nothing
                    sOut = airportsStructArray(iRead).ICAOID & ","
                    sOut = sOut & AvMath.LLFuncs.UnFixRegionalDecimal(airportsStructArray(iRead).Latitude.ToString) & ","
                    sOut = sOut & AvMath.LLFuncs.UnFixRegionalDecimal(airportsStructArray(iRead).Longitude.ToString) & ","
                    sOut = sOut & AvMath.LLFuncs.UnFixRegionalDecimal(airportsStructArray(iRead).ElevationFT.ToString) & ","
                    ' wasOriginal and Disabled are written with Integer.ToString, which CInt reads
                    ' back on the next edit-file load.
                    sOut = sOut & airportsStructArray(iRead).wasOriginal.ToString & ","
                    sOut = sOut & airportsStructArray(iRead).Disabled.ToString
                    If sOut IsNot Nothing And sOut <> String.Empty Then
                        sWriter.WriteLine(sOut)
                    End If
                Next
                If sWriter IsNot Nothing Then
                    sWriter.Flush()
                    sWriter.Close()
                    sWriter.Dispose()
                    sWriter = Nothing
                End If
            End If

        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ASA_DataFilesWorker.WriteAirportsFile: Error Message = " & ex.Message, "ASA", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Copies ASAAppPath Airports.dat over the ASAAppData copy. When the source is missing, a
    ''' background download with Airports.dat_edit (downloader argument 0) fills mStationArray,
    ''' which is converted, written to ASAAppPath and then copied. Failures on that path are caught
    ''' by the inner Catch and leave no log entry from this sub.
    ''' </summary>
    Public Shared Sub BackupAirportsDatFile()

        Try
            ' Overwrite is allowed, so the ASAAppData copy is replaced on every call.
            If File.Exists(ASA_Data.ASAAppPath & "Airports.dat") = True Then
                File.Copy((ASA_Data.ASAAppPath & "Airports.dat"), (ASA_Data.ASAAppData & "Airports.dat"), True)
            Else
                ' If the Airports.dat file does not exist, try to download the data from the server
                Try
                    ' When the download yields nothing, PopAirportsStructFromArray returns at once
                    ' and WriteAirportsFile writes whatever airportsStructArray already holds, or
                    ' an empty file.
                    DownloadDataFileFromServer(False, "Airports.dat_edit", False)
                    PopAirportsStructFromArray(mStationArray)
                    WriteAirportsFile()
                    File.Copy((ASA_Data.ASAAppPath & "Airports.dat"), (ASA_Data.ASAAppData & "Airports.dat"), True)
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "BackupAirportsDatFile: " & ex.Message, "ASA", True, True)
        End Try
    End Sub

#End Region

#End Region

#Region "DownloadStations Data File Handlers"

    '******************************************************************************************//
    '*** The subsequent routines handle the population and processing of the
    '*** Downloadstations.dat, Version 100 data file from Airport data
    '**************************************************************************************************

    Public Shared Sub PopDownloadStationsStructFromArray(ByVal dummyarray() As WorldData.Station.StationStruct)
        ' Same conversion as PopAirportsStructFromArray, plus Name. Name is assigned after the
        ' elevation conversion, so an element whose CInt overflows keeps its ident and
        ' coordinates, with Name Nothing and zeros elsewhere.
        If dummyarray Is Nothing Then Exit Sub
        Dim iStartPoint As Integer = 0
        For iRead As Integer = iStartPoint To dummyarray.Length - 1
            Try
                Dim a As String = dummyarray(iRead).ICAOID
                Dim b As Single = dummyarray(iRead).Latitude
                Dim c As Single = dummyarray(iRead).Longitude
                Dim d As Single = dummyarray(iRead).ElevationM
                Dim e As String = dummyarray(iRead).Name
                ReDim Preserve downloadedStationsStructArray(iRead)
                downloadedStationsStructArray(iRead).ICAOID = a
                downloadedStationsStructArray(iRead).Latitude = b
                downloadedStationsStructArray(iRead).Longitude = c
                downloadedStationsStructArray(iRead).ElevationFt = AvMath.Conversion.MetersToFeet(CInt(d))
                downloadedStationsStructArray(iRead).Name = e
                downloadedStationsStructArray(iRead).wasOriginal = 0
                downloadedStationsStructArray(iRead).Disabled = 0
            Catch ex As Exception

            End Try
        Next

    End Sub


    ''' <summary>
    ''' Lines are split on colons, and values come from the positions 0, 1, 2, 3 and 4. A name
    ''' containing a colon shifts the fields. A line with fewer than
    ''' five parts throws and ends the read before the edit file is written.
    ''' </summary>
    Public Shared Sub ReadDownloadStationsFile()

        Dim trz() As String
        Dim sTRZ As String = "NULL"
        Dim srin As System.IO.StreamReader
        Dim iaPTR As Integer
        Dim sPath As String
        srin = Nothing
        sPath = Nothing
        sPath = ASA_Data.ASAAppData & "DownloadStations.dat"

        '------------------------------------------
        '--- Obtain new AIR data and compress it ready for mapping
        '------------------------------------------
        If File.Exists(sPath) Then
            ' The reader is opened only when the file exists; otherwise the sub returns without
            ' touching the array or the edit file.
            srin = New System.IO.StreamReader(sPath)

            Try
                Do While Not srin.EndOfStream
                    sTRZ = srin.ReadLine
                    If sTRZ Is Nothing Then
                        srin.Close()
                        srin.Dispose()
                        srin = Nothing
                        Exit Do
                    End If
                    trz = sTRZ.Split(":")  ' Split and degrade lat/long readings
                    If trz IsNot Nothing Then
                        ReDim Preserve downloadedStationsStructArray(iaPTR)
                        downloadedStationsStructArray(iaPTR).ICAOID = trz(0)
                        trz(1) = AvMath.LLFuncs.FixRegionalDecimal(trz(1))
                        downloadedStationsStructArray(iaPTR).Latitude = CSng(trz(1))
                        trz(2) = AvMath.LLFuncs.FixRegionalDecimal(trz(2))
                        downloadedStationsStructArray(iaPTR).Longitude = CSng(trz(2))
                        trz(3) = AvMath.LLFuncs.FixRegionalDecimal(trz(3))
                        downloadedStationsStructArray(iaPTR).ElevationFt = CSng(trz(3))
                        downloadedStationsStructArray(iaPTR).Name = trz(4)
                        downloadedStationsStructArray(iaPTR).wasOriginal = 0
                        downloadedStationsStructArray(iaPTR).Disabled = 0
                        iaPTR = iaPTR + 1
                    End If
                Loop
                srin.Close()
                srin.Dispose()
                ' The edit file is written only after every line parsed, with wasOriginal and
                ' Disabled at 0 for each row.
                If downloadedStationsStructArray IsNot Nothing Then
                    WriteDownloadStationsEditFile()
                End If
            Catch ex As Exception
                If srin IsNot Nothing Then srin.Close()
                PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ReadDownloadStationsFile: Error Message = " & ex.Message, "ASA", True, True)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Uses the positions 0 to 6, with wasOriginal at 5 and Disabled at 6. The disabled
    ''' list is replaced by a new empty list before reading, so a failed read leaves it empty or
    ''' partly filled. IDs are added in file order, and duplicates are kept.
    ''' </summary>
    Public Shared Sub ReadDownloadStationsEditFile()

        Dim trz() As String
        Dim sTRZ As String = "NULL"
        Dim srin As System.IO.StreamReader
        Dim iaPTR As Integer
        Dim sPath As String
        srin = Nothing
        sPath = Nothing
        sPath = ASA_Data.ASAAppData & "DownloadStations.dat_edit"
        ' When the edit file is missing, the base file is parsed and the edit file written first.
        ' The StreamReader below is opened outside the Try, so if the file still does not exist
        ' the exception goes to the caller.
        If Not File.Exists(sPath) Then
            ReadDownloadStationsFile()
        End If
        ASA_Data.DownloadStationsDisabledList = New ArrayList

        srin = New System.IO.StreamReader(sPath)
        Try
            Do While Not srin.EndOfStream
                sTRZ = srin.ReadLine
                If sTRZ Is Nothing Then
                    srin.Close()
                    srin.Dispose()
                    srin = Nothing
                    Exit Do
                End If
                trz = sTRZ.Split(":")  ' Split and degrade lat/long readings
                If trz IsNot Nothing Then
                    ReDim Preserve downloadedStationsStructArray(iaPTR)
                    downloadedStationsStructArray(iaPTR).ICAOID = trz(0)
                    trz(1) = AvMath.LLFuncs.FixRegionalDecimal(trz(1))
                    downloadedStationsStructArray(iaPTR).Latitude = CSng(trz(1))
                    trz(2) = AvMath.LLFuncs.FixRegionalDecimal(trz(2))
                    downloadedStationsStructArray(iaPTR).Longitude = CSng(trz(2))
                    trz(3) = AvMath.LLFuncs.FixRegionalDecimal(trz(3))
                    downloadedStationsStructArray(iaPTR).ElevationFt = CSng(trz(3))
                    downloadedStationsStructArray(iaPTR).Name = trz(4)
                    downloadedStationsStructArray(iaPTR).wasOriginal = CInt(trz(5))
                    downloadedStationsStructArray(iaPTR).Disabled = CInt(trz(6))
                    ' Any non-zero Disabled value counts as disabled.
                    If downloadedStationsStructArray(iaPTR).Disabled <> 0 Then
                        ASA_Data.DownloadStationsDisabledList.Add(downloadedStationsStructArray(iaPTR).ICAOID)
                    End If
                    iaPTR = iaPTR + 1
                End If
            Loop
            srin.Close()
            srin.Dispose()
        Catch ex As Exception
            If srin IsNot Nothing Then srin.Close()
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ReadAirportsEditFile: Error Message = " & ex.Message, "ASA", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites ASAAppData DownloadStations.dat, since the StreamWriter constructor replaces an
    ''' existing file. Each enabled row becomes five colon-separated fields: ident, latitude,
    ''' longitude, elevation and name. A Nothing array yields an empty file.
    ''' </summary>
    Public Shared Sub WriteDownloadStationsFile()

        Dim iRead As Integer
        Dim sOut As String
        Dim sWriter As StreamWriter
        Try
            sWriter = New StreamWriter(ASA_Data.ASAAppData & "DownloadStations.dat")
            If downloadedStationsStructArray IsNot Nothing Then
                For iRead = 0 To downloadedStationsStructArray.Length - 1
                    If downloadedStationsStructArray(iRead).Disabled = 0 Then
                        sOut = downloadedStationsStructArray(iRead).ICAOID & ":"
                        sOut = sOut & AvMath.LLFuncs.UnFixRegionalDecimal(downloadedStationsStructArray(iRead).Latitude.ToString) & ":"
                        sOut = sOut & AvMath.LLFuncs.UnFixRegionalDecimal(downloadedStationsStructArray(iRead).Longitude.ToString) & ":"
                        sOut = sOut & AvMath.LLFuncs.UnFixRegionalDecimal(downloadedStationsStructArray(iRead).ElevationFt.ToString) & ":"
                        sOut = sOut & downloadedStationsStructArray(iRead).Name
                        If sOut IsNot Nothing And sOut <> String.Empty Then
                            sWriter.WriteLine(sOut)
                        End If
                    End If
                Next
            End If
            If sWriter IsNot Nothing Then
                sWriter.Flush()
                sWriter.Close()
                sWriter.Dispose()
                sWriter = Nothing
            End If

        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ASA_DataFilesWorker.WriteDownloadStationsFile: Error Message = " & ex.Message, "ASA", True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Writes all rows with the seven colon-separated fields ReadDownloadStationsEditFile expects,
    ''' Disabled last.
    ''' </summary>
    Public Shared Sub WriteDownloadStationsEditFile()

        Dim iRead As Integer
        Dim sOut As String
        Dim sWriter As StreamWriter
        Try
            sWriter = New StreamWriter(ASA_Data.ASAAppData & "DownloadStations.dat_edit")
            If downloadedStationsStructArray IsNot Nothing Then
                For iRead = 0 To downloadedStationsStructArray.Length - 1
                    sOut = downloadedStationsStructArray(iRead).ICAOID & ":"
                    sOut = sOut & AvMath.LLFuncs.UnFixRegionalDecimal(downloadedStationsStructArray(iRead).Latitude.ToString) & ":"
                    sOut = sOut & AvMath.LLFuncs.UnFixRegionalDecimal(downloadedStationsStructArray(iRead).Longitude.ToString) & ":"
                    sOut = sOut & AvMath.LLFuncs.UnFixRegionalDecimal(downloadedStationsStructArray(iRead).ElevationFt.ToString) & ":"
                    sOut = sOut & downloadedStationsStructArray(iRead).Name & ":"
                    sOut = sOut & downloadedStationsStructArray(iRead).wasOriginal.ToString & ":"
                    sOut = sOut & downloadedStationsStructArray(iRead).Disabled.ToString
                    If sOut IsNot Nothing And sOut <> String.Empty Then
                        sWriter.WriteLine(sOut)
                    End If
                Next
                If sWriter IsNot Nothing Then
                    sWriter.Flush()
                    sWriter.Close()
                    sWriter.Dispose()
                    sWriter = Nothing
                End If
            End If

        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ASA_DataFilesWorker.WriteDownloadStationsEditFile: Error Message = " & ex.Message, "ASA", True, True)
        End Try
    End Sub

    Public Shared Sub BackupDownloadStationsFile()

        Try
            If File.Exists(ASA_Data.ASAAppData & "DownloadStations.dat") = True Then
                File.Copy((ASA_Data.ASAAppData & "DownloadStations.dat"), (ASA_Data.ASAAppData & "DownloadStations.dat"), True)
            Else
                ' If DownloadStations.dat does not exist, try to download the data from the server
                Try
                    ' Without the base file, downloads under the name Airports.dat (downloader
                    ' argument 1) into mStationArray, then converts it and writes
                    ' DownloadStations.dat. Exceptions on this path are caught by the inner Catch
                    ' and not logged.
                    DownloadDataFileFromServer(False, "Airports.dat", False)
                    PopDownloadStationsStructFromArray(mStationArray)
                    WriteDownloadStationsFile()
                    File.Copy((ASA_Data.ASAAppData & "DownloadStations.dat"), (ASA_Data.ASAAppData & "DownloadStations.dat"), True)
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "BackupDownloadStationsDatFile: " & ex.Message, "ASA", True, True)
        End Try
    End Sub


#End Region

#Region "VOR Data File Handlers"


    '******************************************************************************************//
    '*** The subsequent routines handle the population and processing of the
    '*** vorstations(version 500 data file in a compressed format.=================================================
    '**************************************************************************************************

    Public Shared Sub PopVORStationsStructFromArray(ByVal dummyarray() As WorldData.Station.VORNDBStruct)
        ' Copies Ident, Lat, Lon, Name, Freq and Type, converts Elev to feet after CInt rounding,
        ' and sets TACAN to 0 for every VOR row, with TACANMagic and Disabled at 0. The NDB
        ' version is identical except that it sets TACAN to 1.
        If dummyarray Is Nothing Then Exit Sub
        Dim iStartPoint As Integer = 0
        Dim the_byte As Byte = 0
        For iRead As Integer = iStartPoint To dummyarray.Length - 1
            Try
                Dim a As String = dummyarray(iRead).Ident
                Dim b As Single = dummyarray(iRead).Lat
                Dim c As Single = dummyarray(iRead).Lon
                Dim d As Single = dummyarray(iRead).Elev
                Dim e As String = dummyarray(iRead).Name
                Dim f As Single = dummyarray(iRead).Freq
                Dim g As String = dummyarray(iRead).Type
                the_byte = 0
                ReDim Preserve vorStationsStructArray(iRead)
                vorStationsStructArray(iRead).ICAOID = a
                vorStationsStructArray(iRead).Latitude = b
                vorStationsStructArray(iRead).Longitude = c
                vorStationsStructArray(iRead).ElevationFt = AvMath.Conversion.MetersToFeet(CInt(d))
                vorStationsStructArray(iRead).Name = e
                vorStationsStructArray(iRead).Frequency = f
                vorStationsStructArray(iRead).Type = g
                vorStationsStructArray(iRead).TACAN = the_byte
                vorStationsStructArray(iRead).TACANMagic = 0
                vorStationsStructArray(iRead).Disabled = 0
            Catch ex As Exception

            End Try
        Next

    End Sub


    ''' <summary>
    ''' Reads ASAAppData VORStations.dat one record at a time. Each record is a length byte, that
    ''' many ident bytes turned into characters by Chr, one byte stored in TACAN, two
    ''' length-prefixed strings for name and type, and then latitude, longitude, elevation and
    ''' frequency as Singles. After a clean read of the whole file it writes VORStations.dat_edit.
    ''' </summary>
    Public Shared Sub ReadVORStationsFile()
        Dim sPath As String = Nothing
        sPath = ASA_Data.ASAAppData & "VORStations.dat"

        Dim iPTR As Integer
        Dim srin As System.IO.BinaryReader = Nothing
        Dim fs As FileStream = Nothing
        Try
            If File.Exists(sPath) Then
                fs = New FileStream(sPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                srin = New System.IO.BinaryReader(fs)
                ' The loop ends when the position reaches the length. An empty file adds no rows,
                ' leaves the array as it was, and writes the edit file from any earlier contents.
                Do While fs.Position < fs.Length
                    '  -------- FileWrite    MediumName            LENGTH  32 bytes
                    Dim TheL As Byte = srin.ReadByte

                    '  -------- FileWrite    MediumName            MediumName
                    Dim ICAOID As String = Nothing
                    ' This loop matches what BinaryWriter.Write(String) produces in
                    ' WriteVORStationsFile: for ASCII idents shorter than 128 characters, the
                    ' 7-bit length prefix is one byte and each character is one byte.
                    For Idx As Integer = 0 To TheL - 1
                        ICAOID = ICAOID & Chr(srin.ReadByte)
                    Next Idx
                    '  -------- FileWrite    TheByte            BYTE  CHAR  'VORS/NDBS
                    Dim TheByte As Byte
                    TheByte = srin.ReadByte   ' OLDSTN ID thebyte

                    '  -------- FileWrite    NEWSTN.ID            NEWSTN.ID            CHAR  24
                    Dim defname As String = srin.ReadString
                    '  -------- FileWrite    NEWSTN.Type            NEWSTN.Type            CHAR  17
                    Dim TheType As String = srin.ReadString

                    '  -------- FileWrite Lat Long Elev
                    Dim SNEWSTNLAT As Single = srin.ReadSingle
                    Dim SNEWSTNLONG As Single = srin.ReadSingle
                    Dim SNEWSTNELEV As Single = srin.ReadSingle
                    Dim SNEWSTNFREQ As Single = srin.ReadSingle

                    ' The element is added only after every field of the record has been read. A
                    ' truncated final record therefore throws EndOfStreamException before any
                    ' partial row is stored; the error is logged and no edit file is written.
                    ReDim Preserve vorStationsStructArray(iPTR)
                    vorStationsStructArray(iPTR).ElevationFt = SNEWSTNELEV
                    vorStationsStructArray(iPTR).Frequency = SNEWSTNFREQ
                    vorStationsStructArray(iPTR).ICAOID = ICAOID
                    vorStationsStructArray(iPTR).Latitude = SNEWSTNLAT
                    vorStationsStructArray(iPTR).Longitude = SNEWSTNLONG
                    vorStationsStructArray(iPTR).Name = defname
                    vorStationsStructArray(iPTR).Type = TheType
                    ' TheByte goes into TACAN unchanged. TACANMagic and Disabled start at 0
                    ' because the base file does not carry them.
                    vorStationsStructArray(iPTR).TACAN = TheByte
                    vorStationsStructArray(iPTR).TACANMagic = 0
                    vorStationsStructArray(iPTR).Disabled = 0
                    iPTR = iPTR + 1
                Loop
                srin.Close()
                fs.Close()

                If vorStationsStructArray IsNot Nothing Then
                    WriteVORStationsEditFile()
                End If
            End If
        Catch ex As Exception
            If srin IsNot Nothing Then srin.Close()
            If fs IsNot Nothing Then fs.Close()
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ReadVORStations: Error Message = " & ex.Message, "ASA", True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Reads VORStations.dat_edit using the same record layout plus two trailing bytes, TACANMagic
    ''' and Disabled. A missing edit file is first rebuilt from VORStations.dat. Here the open sits
    ''' inside the Try, unlike in the airport reader, so a file that is still absent is logged
    ''' rather than thrown.
    ''' </summary>
    Public Shared Sub ReadVORStationsEditFile()
        Dim sPath As String = Nothing
        sPath = ASA_Data.ASAAppData & "VORStations.dat_edit"

        Dim iPTR As Integer
        Dim srin As System.IO.BinaryReader = Nothing
        Dim fs As FileStream = Nothing
        Try
            If Not File.Exists(sPath) Then
                ReadVORStationsFile()
            End If
            fs = New FileStream(sPath, FileMode.Open, FileAccess.Read, FileShare.Read)
            srin = New System.IO.BinaryReader(fs)
            Do While fs.Position < fs.Length
                '  -------- FileWrite    MediumName            LENGTH  32 bytes
                Dim TheL As Byte = srin.ReadByte

                '  -------- FileWrite    MediumName            MediumName
                Dim ICAOID As String = Nothing
                For Idx As Integer = 0 To TheL - 1
                    ICAOID = ICAOID & Chr(srin.ReadByte)
                Next Idx
                '  -------- FileWrite    TheByte            BYTE  CHAR  'VORS/NDBS
                Dim TheByte As Byte
                TheByte = srin.ReadByte   ' OLDSTN ID thebyte

                '  -------- FileWrite    NEWSTN.ID            NEWSTN.ID            CHAR  24
                Dim defname As String = srin.ReadString
                '  -------- FileWrite    NEWSTN.Type            NEWSTN.Type            CHAR  17
                Dim TheType As String = srin.ReadString

                '  -------- FileWrite Lat Long Elev
                Dim SNEWSTNLAT As Single = srin.ReadSingle
                Dim SNEWSTNLONG As Single = srin.ReadSingle
                Dim SNEWSTNELEV As Single = srin.ReadSingle
                Dim SNEWSTNFREQ As Single = srin.ReadSingle
                ' These two trailing bytes are what separate the edit layout from the base layout.
                Dim MagicByte As Byte = srin.ReadByte
                Dim DisabledByte As Byte = srin.ReadByte

                ReDim Preserve vorStationsStructArray(iPTR)
                vorStationsStructArray(iPTR).ElevationFt = SNEWSTNELEV
                vorStationsStructArray(iPTR).Frequency = SNEWSTNFREQ
                vorStationsStructArray(iPTR).ICAOID = ICAOID
                vorStationsStructArray(iPTR).Latitude = SNEWSTNLAT
                vorStationsStructArray(iPTR).Longitude = SNEWSTNLONG
                vorStationsStructArray(iPTR).Name = defname
                vorStationsStructArray(iPTR).Type = TheType
                vorStationsStructArray(iPTR).TACAN = TheByte
                vorStationsStructArray(iPTR).TACANMagic = MagicByte
                vorStationsStructArray(iPTR).Disabled = DisabledByte
                iPTR = iPTR + 1
            Loop
            srin.Close()
            fs.Close()
        Catch ex As Exception
            If srin IsNot Nothing Then srin.Close()
            If fs IsNot Nothing Then fs.Close()
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ReadVORStations.dat_edit: Error Message = " & ex.Message, "ASA", True, True)
        End Try
    End Sub


    ''' <summary>
    ''' Rewrites ASAAppPath VORStations.dat (FileMode.Create truncates it) with the enabled rows, in
    ''' the order the readers expect: ident, TACAN byte, name, type, latitude, longitude, elevation,
    ''' frequency. Strings carry the BinaryWriter length prefix.
    ''' </summary>
    Public Shared Sub WriteVORStationsFile()
        Dim targPath As String = Nothing
        targPath = ASA_Data.ASAAppPath & "VORStations.dat"
        Try
            Dim fs As New FileStream(targPath, FileMode.Create, FileAccess.Write, FileShare.Write)
            Dim bw As New BinaryWriter(fs)
            If vorStationsStructArray IsNot Nothing Then
                For iRead As Integer = 0 To vorStationsStructArray.Length - 1
                    ' Disabled rows are left out entirely, so the base file needs no Disabled
                    ' byte.
                    If vorStationsStructArray(iRead).Disabled = 0 Then
                        bw.Write(vorStationsStructArray(iRead).ICAOID)
                        bw.Write(vorStationsStructArray(iRead).TACAN)   ' NEWSTN.DTRZ3 THE BYTE
                        bw.Write(vorStationsStructArray(iRead).Name)
                        bw.Write(vorStationsStructArray(iRead).Type)
                        bw.Write(vorStationsStructArray(iRead).Latitude)
                        bw.Write(vorStationsStructArray(iRead).Longitude)
                        bw.Write(vorStationsStructArray(iRead).ElevationFt)
                        bw.Write(vorStationsStructArray(iRead).Frequency)
                    End If

                Next
            End If
            bw.Flush()
            bw.Close()
            fs.Close()
        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ASA_DataFilesWorker.WriteVORStationsFile: Error Message = " & ex.Message, "ASA", True, True)
        End Try
    End Sub


    ''' <summary>
    ''' Writes every row with the fields of WriteVORStationsFile followed by the TACANMagic and
    ''' Disabled bytes, which is the layout ReadVORStationsEditFile expects.
    ''' </summary>
    Public Shared Sub WriteVORStationsEditFile()
        Dim targPath As String = Nothing
        targPath = ASA_Data.ASAAppData & "VORStations.dat_edit"
        Try
            Dim fs As New FileStream(targPath, FileMode.Create, FileAccess.Write, FileShare.Write)
            Dim bw As New BinaryWriter(fs)
            If vorStationsStructArray IsNot Nothing Then
                For iRead As Integer = 0 To vorStationsStructArray.Length - 1
                    bw.Write(vorStationsStructArray(iRead).ICAOID)
                    bw.Write(vorStationsStructArray(iRead).TACAN)   ' NEWSTN.DTRZ3 THE BYTE
                    bw.Write(vorStationsStructArray(iRead).Name)
                    bw.Write(vorStationsStructArray(iRead).Type)
                    bw.Write(vorStationsStructArray(iRead).Latitude)
                    bw.Write(vorStationsStructArray(iRead).Longitude)
                    bw.Write(vorStationsStructArray(iRead).ElevationFt)
                    bw.Write(vorStationsStructArray(iRead).Frequency)
                    bw.Write(vorStationsStructArray(iRead).TACANMagic)
                    bw.Write(vorStationsStructArray(iRead).Disabled)
                Next
            End If
            bw.Flush()
            bw.Close()
            fs.Close()

        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ASA_MainWindow.WriteVORStationsEditFile: Error Message = " & ex.Message, "ASA", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Copies ASAAppPath VORStations.dat into ASAAppData, the location ReadVORStationsFile reads
    ''' from. When the source is missing, it downloads with calibrated_navs.dat (downloader argument
    ''' 0), converts the data through PopVORStationsStructFromArray, then writes and copies it.
    ''' Exceptions on that path are caught and not logged.
    ''' </summary>
    Public Shared Sub BackupVORStationsFile()

        Try
            If File.Exists(ASA_Data.ASAAppPath & "VORStations.dat") = True Then
                File.Copy((ASA_Data.ASAAppPath & "VORStations.dat"), (ASA_Data.ASAAppData & "VORStations.dat"), True)
            Else
                ' If VORStations.dat does not exist, try to download the data from the server
                Try
                    DownloadDataFileFromServer(False, "calibrated_navs.dat", False)
                    PopVORStationsStructFromArray(mVorNdbArray)
                    WriteVORStationsFile()
                    File.Copy((ASA_Data.ASAAppPath & "VORStations.dat"), (ASA_Data.ASAAppData & "VORStations.dat"), True)
                Catch ex As Exception
                End Try
            End If

        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "BackupVORStationsDatFile: " & ex.Message, "ASA", True, True)
        End Try

    End Sub
#End Region

#Region "NDB Data File Handlers"


    '******************************************************************************************//
    '*** The subsequent routines handle the population and processing of the
    '*** ndbstations.dat(version 500 data file in a compressed format.=================================================
    '**************************************************************************************************

    Public Shared Sub PopNDBStationsStructFromArray(ByVal dummyarray() As WorldData.Station.VORNDBStruct)
        ' Same as PopVORStationsStructFromArray, except that every row gets TACAN 1.
        If dummyarray Is Nothing Then Exit Sub
        Dim iStartPoint As Integer = 0
        Dim the_byte As Byte = 0
        For iRead As Integer = iStartPoint To dummyarray.Length - 1
            Try
                Dim a As String = dummyarray(iRead).Ident
                Dim b As Single = dummyarray(iRead).Lat
                Dim c As Single = dummyarray(iRead).Lon
                Dim d As Single = dummyarray(iRead).Elev
                Dim e As String = dummyarray(iRead).Name
                Dim f As Single = dummyarray(iRead).Freq
                Dim g As String = dummyarray(iRead).Type
                the_byte = 1
                ReDim Preserve ndbStationsStructArray(iRead)
                ndbStationsStructArray(iRead).ICAOID = a
                ndbStationsStructArray(iRead).Latitude = b
                ndbStationsStructArray(iRead).Longitude = c
                ndbStationsStructArray(iRead).ElevationFt = AvMath.Conversion.MetersToFeet(CInt(d))
                ndbStationsStructArray(iRead).Name = e
                ndbStationsStructArray(iRead).Frequency = f
                ndbStationsStructArray(iRead).Type = g
                ndbStationsStructArray(iRead).TACAN = the_byte
                ndbStationsStructArray(iRead).TACANMagic = 0
                ndbStationsStructArray(iRead).Disabled = 0
            Catch ex As Exception

            End Try
        Next

    End Sub

    ''' <summary>
    ''' Same record layout and flow as ReadVORStationsFile. It reads ASAAppData ndbstations.dat, the
    ''' name BackupNDBStationsFile copies to, and writes NDBStations.dat_edit when the whole file
    ''' reads cleanly.
    ''' </summary>
    Public Shared Sub ReadNDBStationsFile()
        Dim sPath As String = Nothing
        sPath = ASA_Data.ASAAppData & "ndbstations.dat"

        Dim iPTR As Integer
        Dim fs As FileStream = Nothing
        Dim srin As System.IO.BinaryReader = Nothing
        Try
            If File.Exists(sPath) Then
                fs = New FileStream(sPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                srin = New System.IO.BinaryReader(fs)
                Do While fs.Position < fs.Length
                    '  -------- FileWrite    MediumName            LENGTH  32 bytes
                    Dim TheL As Byte = srin.ReadByte

                    '  -------- FileWrite    MediumName            MediumName
                    Dim ICAOID As String = Nothing
                    For Idx As Integer = 0 To TheL - 1
                        ICAOID = ICAOID & Chr(srin.ReadByte)
                    Next Idx
                    '  -------- FileWrite    TheByte            BYTE  CHAR  'VORS/NDBS
                    Dim TheByte As Byte
                    TheByte = srin.ReadByte   ' OLDSTN ID thebyte

                    '  -------- FileWrite    NEWSTN.ID            NEWSTN.ID            CHAR  24
                    Dim defname As String = srin.ReadString
                    '  -------- FileWrite    NEWSTN.Type            NEWSTN.Type            CHAR  17
                    Dim TheType As String = srin.ReadString

                    '  -------- FileWrite Lat Long Elev
                    Dim SNEWSTNLAT As Single = srin.ReadSingle
                    Dim SNEWSTNLONG As Single = srin.ReadSingle
                    Dim SNEWSTNELEV As Single = srin.ReadSingle
                    Dim SNEWSTNFREQ As Single = srin.ReadSingle

                    ReDim Preserve ndbStationsStructArray(iPTR)
                    ndbStationsStructArray(iPTR).ElevationFt = SNEWSTNELEV
                    ndbStationsStructArray(iPTR).Frequency = SNEWSTNFREQ
                    ndbStationsStructArray(iPTR).ICAOID = ICAOID
                    ndbStationsStructArray(iPTR).Latitude = SNEWSTNLAT
                    ndbStationsStructArray(iPTR).Longitude = SNEWSTNLONG
                    ndbStationsStructArray(iPTR).Name = defname
                    ndbStationsStructArray(iPTR).Type = TheType
                    ndbStationsStructArray(iPTR).TACAN = TheByte
                    ndbStationsStructArray(iPTR).TACANMagic = 0
                    ndbStationsStructArray(iPTR).Disabled = 0
                    iPTR = iPTR + 1
                Loop
                srin.Close()
                fs.Close()

                If ndbStationsStructArray IsNot Nothing Then
                    WriteNDBStationsEditFile()
                End If
            End If
        Catch ex As Exception
            If srin IsNot Nothing Then srin.Close()
            If fs IsNot Nothing Then fs.Close()
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ReadNDBStations: Error Message = " & ex.Message, "ASA", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same as ReadVORStationsEditFile, but for NDBStations.dat_edit, which it rebuilds from
    ''' ndbstations.dat when missing. Errors, including a file that is still missing, are logged.
    ''' </summary>
    Public Shared Sub ReadNDBStationsEditFile()

        Dim sPath As String = Nothing
        sPath = ASA_Data.ASAAppData & "NDBStations.dat_edit"
        Dim fs As FileStream = Nothing
        Dim iPTR As Integer
        Dim srin As System.IO.BinaryReader = Nothing
        Try
            If Not File.Exists(sPath) Then
                ReadNDBStationsFile()
            End If
            fs = New FileStream(sPath, FileMode.Open, FileAccess.Read, FileShare.Read)
            srin = New System.IO.BinaryReader(fs)
            Do While fs.Position < fs.Length
                '  -------- FileWrite    MediumName            LENGTH  32 bytes
                Dim TheL As Byte = srin.ReadByte

                '  -------- FileWrite    MediumName            MediumName
                Dim ICAOID As String = Nothing
                For Idx As Integer = 0 To TheL - 1
                    ICAOID = ICAOID & Chr(srin.ReadByte)
                Next Idx
                '  -------- FileWrite    TheByte            BYTE  CHAR  'VORS/NDBS
                Dim TheByte As Byte
                TheByte = srin.ReadByte   ' OLDSTN ID thebyte

                '  -------- FileWrite    NEWSTN.ID            NEWSTN.ID            CHAR  24
                Dim defname As String = srin.ReadString
                '  -------- FileWrite    NEWSTN.Type            NEWSTN.Type            CHAR  17
                Dim TheType As String = srin.ReadString

                '  -------- FileWrite Lat Long Elev
                Dim SNEWSTNLAT As Single = srin.ReadSingle
                Dim SNEWSTNLONG As Single = srin.ReadSingle
                Dim SNEWSTNELEV As Single = srin.ReadSingle
                Dim SNEWSTNFREQ As Single = srin.ReadSingle
                Dim MagicByte As Byte = srin.ReadByte
                Dim DisabledByte As Byte = srin.ReadByte


                ReDim Preserve ndbStationsStructArray(iPTR)
                ndbStationsStructArray(iPTR).ElevationFt = SNEWSTNELEV
                ndbStationsStructArray(iPTR).Frequency = SNEWSTNFREQ
                ndbStationsStructArray(iPTR).ICAOID = ICAOID
                ndbStationsStructArray(iPTR).Latitude = SNEWSTNLAT
                ndbStationsStructArray(iPTR).Longitude = SNEWSTNLONG
                ndbStationsStructArray(iPTR).Name = defname
                ndbStationsStructArray(iPTR).Type = TheType
                ndbStationsStructArray(iPTR).TACAN = TheByte
                ndbStationsStructArray(iPTR).TACANMagic = MagicByte
                ndbStationsStructArray(iPTR).Disabled = DisabledByte
                iPTR = iPTR + 1
            Loop
            srin.Close()
            fs.Close()
        Catch ex As Exception
            If srin IsNot Nothing Then srin.Close()
            If fs IsNot Nothing Then fs.Close()
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ReadNDBStationsEditFile: Error Message = " & ex.Message, "ASA", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites ASAAppPath NDBStations.dat with the enabled rows, using the VOR base-file layout.
    ''' </summary>
    Public Shared Sub WriteNDBStationsFile()
        Dim targPath As String = Nothing
        targPath = ASA_Data.ASAAppPath & "NDBStations.dat"
        Try
            Dim fs As New FileStream(targPath, FileMode.Create, FileAccess.Write, FileShare.Write)
            Dim bw As New BinaryWriter(fs)
            If ndbStationsStructArray IsNot Nothing Then
                For iRead As Integer = 0 To ndbStationsStructArray.Length - 1
                    If ndbStationsStructArray(iRead).Disabled = 0 Then
                        bw.Write(ndbStationsStructArray(iRead).ICAOID)
                        bw.Write(ndbStationsStructArray(iRead).TACAN)   ' NEWSTN.DTRZ3 THE BYTE
                        bw.Write(ndbStationsStructArray(iRead).Name)
                        bw.Write(ndbStationsStructArray(iRead).Type)
                        bw.Write(ndbStationsStructArray(iRead).Latitude)
                        bw.Write(ndbStationsStructArray(iRead).Longitude)
                        bw.Write(ndbStationsStructArray(iRead).ElevationFt)
                        bw.Write(ndbStationsStructArray(iRead).Frequency)
                    End If

                Next
            End If
            bw.Flush()
            bw.Close()
            fs.Close()
        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ASA_DataFilesWorker.WriteNDBStationsFile: Error Message = " & ex.Message, "ASA", True, True)
        End Try

    End Sub
    ''' <summary>
    ''' Writes all NDB rows with the two trailing bytes the edit reader expects.
    ''' </summary>
    Public Shared Sub WriteNDBStationsEditFile()
        Dim targPath As String = Nothing
        targPath = ASA_Data.ASAAppData & "NDBStations.dat_edit"
        Try
            Dim fs As New FileStream(targPath, FileMode.Create, FileAccess.Write, FileShare.Write)
            Dim bw As New BinaryWriter(fs)
            If ndbStationsStructArray IsNot Nothing Then
                For iRead As Integer = 0 To ndbStationsStructArray.Length - 1
                    bw.Write(ndbStationsStructArray(iRead).ICAOID)
                    bw.Write(ndbStationsStructArray(iRead).TACAN)   ' NEWSTN.DTRZ3 THE BYTE
                    bw.Write(ndbStationsStructArray(iRead).Name)
                    bw.Write(ndbStationsStructArray(iRead).Type)
                    bw.Write(ndbStationsStructArray(iRead).Latitude)
                    bw.Write(ndbStationsStructArray(iRead).Longitude)
                    bw.Write(ndbStationsStructArray(iRead).ElevationFt)
                    bw.Write(ndbStationsStructArray(iRead).Frequency)
                    bw.Write(ndbStationsStructArray(iRead).TACANMagic)
                    bw.Write(ndbStationsStructArray(iRead).Disabled)
                Next
            End If
            bw.Flush()
            bw.Close()
            fs.Close()

        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ASA_DataFilesWorker.WriteNDBStationsEditFile: Error Message = " & ex.Message, "ASA", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Copies ASAAppPath NDBStations.dat to ASAAppData ndbstations.dat. When the source is missing,
    ''' it first downloads with calibrated_navs.dat_edit (downloader argument 1) and writes the
    ''' file. Exceptions inside that path are caught and not logged.
    ''' </summary>
    Public Shared Sub BackupNDBStationsFile()

        Try
            If File.Exists(ASA_Data.ASAAppPath & "NDBStations.dat") = True Then
                File.Copy((ASA_Data.ASAAppPath & "NDBStations.dat"), (ASA_Data.ASAAppData & "ndbstations.dat"), True)
            Else
                ' If NDBStations.dat does not exist, try to download the data from the server
                Try
                    DownloadDataFileFromServer(False, "calibrated_navs.dat_edit", False)
                    PopNDBStationsStructFromArray(mVorNdbArray)
                    WriteNDBStationsFile()
                    File.Copy((ASA_Data.ASAAppPath & "NDBStations.dat"), (ASA_Data.ASAAppData & "ndbstations.dat"), True)
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "BackupNDBStationsDatFile: " & ex.Message, "ASA", True, True)
        End Try

    End Sub

#End Region

#Region "WxMapping FSX Data File Handlers"

    ''' <summary>
    ''' Parses the weather mapping file chosen by ASA_Data.fsVersion; both choices live under
    ''' ASAAppData. Each record is four ident bytes, latitude, longitude and elevation as Singles, a
    ''' name length byte and that many name bytes, so 17 bytes plus the name. Accepted records are
    ''' appended to wxMappingStructArray, which is then written to the _edit file.
    ''' </summary>
    Public Shared Sub ReadwxmappingFile()

        Dim sPath As String = Nothing
        Dim wxMappingCounter As Integer = 0

        ' Use the appropriate weather mapping file for FS9 or FSX.
        If ASA_Data.fsVersion = "FSX" Then
            sPath = ASA_Data.ASAAppData & "wxplatformmapping.gen"
        Else
            sPath = ASA_Data.ASAAppData & "wxmapping.gen"
        End If

        Dim srin As System.IO.BinaryReader
        Dim logCounter As Integer
        Dim fs As FileStream
        Try
            If IO.File.Exists(sPath) Then
                fs = New FileStream(sPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                srin = New System.IO.BinaryReader(fs)
                logCounter = 0
                ' The loop runs while more than 16 bytes remain, that is, while a nameless 17-byte
                ' record still fits.
                Do While fs.Position + 16 < fs.Length

                    ' Read the wxmapping.gen file structure, including header and body.
                    Try

                        Dim DTRZ_3 As Byte()
                        Dim fLatitude As Single = 0
                        Dim fLongitude As Single = 0
                        Dim fElevationM As Single = 0
                        Dim name As String = Nothing
                        Dim bName_Length As Byte
                        Dim tmpString As String

                        ' An error inside one record is logged with the count of records accepted
                        ' so far, and the loop continues from the current stream position.
                        ReDim DTRZ_3(3)
                        DTRZ_3(0) = srin.ReadByte
                        DTRZ_3(1) = srin.ReadByte
                        DTRZ_3(2) = srin.ReadByte
                        DTRZ_3(3) = srin.ReadByte

                        fLatitude = srin.ReadSingle
                        fLongitude = srin.ReadSingle
                        fElevationM = srin.ReadSingle
                        bName_Length = srin.ReadByte

                        For K As Integer = 1 To bName_Length
                            name = name & Chr(srin.ReadByte)
                        Next K

                        ' Longitudes above 179 are moved to the negative side, so 200 becomes
                        ' -160. WritewxmappingFile adds 360 to negatives, turning -160 back into
                        ' 200.
                        If fLongitude > 179 Then
                            fLongitude = fLongitude - 360
                        End If

                        ' When fsVersion is FSX, a record whose first ident byte is zero is
                        ' skipped. Otherwise the zero byte is dropped and only three characters
                        ' remain, which the length check below rejects; bytes 0, A, B, C, for
                        ' example, give ABC with length 3.
                        If Not (ASA_Data.fsVersion = "FSX" And Chr(DTRZ_3(0)) = Chr(0)) Then
                            tmpString = Nothing
                            If DTRZ_3(0) = 0 Then
                                tmpString = Chr(DTRZ_3(1)) & Chr(DTRZ_3(2)) & Chr(DTRZ_3(3))
                            Else
                                tmpString = Chr(DTRZ_3(0)) & Chr(DTRZ_3(1)) & Chr(DTRZ_3(2)) & Chr(DTRZ_3(3))
                            End If
                            ' An accepted ident is exactly four characters long, is not 3999, and
                            ' does not end in 1.
                            If tmpString IsNot Nothing And tmpString <> String.Empty And tmpString <> "3999" And Not tmpString.EndsWith("1") And tmpString.Length = 4 Then
                                ' wxMappingCounter and logCounter start at 0 and rise together,
                                ' and only accepted records resize the array. If no record is
                                ' accepted, the earlier array contents stay and are what the edit
                                ' file receives.
                                ReDim Preserve wxMappingStructArray(wxMappingCounter)
                                wxMappingStructArray(wxMappingCounter).ICAOID = tmpString
                                wxMappingStructArray(wxMappingCounter).Latitude = fLatitude
                                wxMappingStructArray(wxMappingCounter).Longitude = fLongitude
                                wxMappingStructArray(wxMappingCounter).ElevationM = fElevationM
                                wxMappingStructArray(wxMappingCounter).Name = name
                                wxMappingStructArray(wxMappingCounter).bIsTaxiwayPoint = 0
                                wxMappingStructArray(wxMappingCounter).Disabled = 0
                                wxMappingCounter = wxMappingCounter + 1
                                logCounter = logCounter + 1
                            End If
                        End If

                    Catch ex As Exception
                        PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "warning: failure to read from DATA string during input of wxmapping.gen file." & ex.Message & " Log Count Position = " & logCounter.ToString, "ASA", True, True)
                    End Try
                Loop
                srin.Close()
                fs.Close()

                If wxMappingStructArray IsNot Nothing Then
                    WritewxmappingEditFile()
                End If
            End If
        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ReadwxmapperFile: Error Message = " & ex.Message, "ASA", True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the _edit file written by WritewxmappingEditFile: four ident bytes, three Singles, a
    ''' name length byte and the name bytes, then the taxiway and disabled bytes. A missing file is
    ''' rebuilt through ReadwxmappingFile; if it is still missing, the open throws inside the Try
    ''' and is logged.
    ''' </summary>
    Public Shared Sub ReadwxmappingEditFile()
        Dim sPath As String = Nothing
        ' Use the appropriate weather mapping file for FS9 or FSX.
        If ASA_Data.fsVersion = "FSX" Then
            ' FSX reads FlightSimX\wxplatformmapping.gen_edit and other versions read
            ' FlightSim9\wxplatformmapping.gen_edit, the paths WritewxmappingEditFile writes.
            sPath = ASA_Data.ASAAppData & "FlightSimX\wxplatformmapping.gen_edit"
        Else
            sPath = ASA_Data.ASAAppData & "FlightSim9\wxplatformmapping.gen_edit"
        End If

        Dim wxMappingCounter As Integer
        Dim srin As System.IO.BinaryReader
        Dim logCounter As Integer

        Dim fs As FileStream
        Try
            If Not File.Exists(sPath) Then
                ReadwxmappingFile()
            End If

            fs = New FileStream(sPath, FileMode.Open, FileAccess.Read, FileShare.Read)
            srin = New System.IO.BinaryReader(fs)
            logCounter = 0
            ' Same loop bound as ReadwxmappingFile: more than 16 bytes must remain.
            Do While fs.Position + 16 < fs.Length

                Try


                    ' Read the wxmapping.gen file structure, including header and body.
                    Dim DTRZ_3(3) As Byte
                    Dim fLatitude As Single = 0
                    Dim fLongitude As Single = 0
                    Dim fElevationM As Single = 0
                    Dim name As String = Nothing
                    Dim bName_Length As Byte


                    DTRZ_3(0) = srin.ReadByte
                    DTRZ_3(1) = srin.ReadByte
                    DTRZ_3(2) = srin.ReadByte
                    DTRZ_3(3) = srin.ReadByte

                    fLatitude = srin.ReadSingle
                    fLongitude = srin.ReadSingle
                    fElevationM = srin.ReadSingle

                    bName_Length = srin.ReadByte

                    ' The name was written by BinaryWriter.Write(String); for ASCII names under
                    ' 128 characters, its length prefix is this single byte.
                    For K As Integer = 1 To bName_Length
                        name = name & Chr(srin.ReadByte)
                    Next K

                    Dim IsTaxiwayPoint As Byte = srin.ReadByte
                    Dim IsDisabled As Byte = srin.ReadByte
                    ReDim Preserve wxMappingStructArray(wxMappingCounter)
                    ' All four bytes become the ident, a leading zero included, and nothing is
                    ' filtered out. ReadwxmappingFile, by contrast, rejects such records.
                    wxMappingStructArray(wxMappingCounter).ICAOID = Chr(DTRZ_3(0)) & Chr(DTRZ_3(1)) & Chr(DTRZ_3(2)) & Chr(DTRZ_3(3))
                    wxMappingStructArray(wxMappingCounter).Latitude = fLatitude
                    wxMappingStructArray(wxMappingCounter).Longitude = fLongitude
                    wxMappingStructArray(wxMappingCounter).ElevationM = fElevationM
                    wxMappingStructArray(wxMappingCounter).Name = name
                    wxMappingStructArray(wxMappingCounter).bIsTaxiwayPoint = IsTaxiwayPoint
                    wxMappingStructArray(wxMappingCounter).Disabled = IsDisabled
                    wxMappingCounter = wxMappingCounter + 1
                Catch ex As Exception
                    PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "warning: failure to read from DATA string during input of wxmapping.gen file." & ex.Message & " Log Count Position = " & logCounter.ToString, "ASA", True, True)
                End Try
            Loop
            srin.Close()
            fs.Close()
        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ReadwxmappingEditFile.dat_edit: Error Message = " & ex.Message, "ASA", True, True)
        End Try
    End Sub
    ''' <summary>
    ''' Writes two simulator files from wxMappingStructArray. wxmapping.gen goes under the simulator
    ''' path, with ident, latitude, longitude (negatives shifted by 360), elevation and name.
    ''' wxplatformmapping.gen goes under the simulator app-data path, holding the four ident bytes
    ''' only. Before writing, it loops while a process with the checked name is found, showing a
    ''' modal alert each time. Both files are written only when the array has more than 3000
    ''' entries.
    ''' </summary>
    Public Shared Sub WritewxmappingFile()

        ' Waits while the Flight Simulator is still running or until the user clicks okay.
        Dim notStarted As Boolean = True
        Dim kill_fs As Boolean = False
        Dim doAscii As Boolean

        ' The scan repeats after each alert is dismissed, until no matching process is found; an
        ' exception during the scan ends the wait. kill_fs records that an alert was shown, and
        ' that triggers the closing message.
        While (notStarted = True)
            Try
                Dim oProc As New Process
                Dim oProcs() As Process = Process.GetProcesses
                Dim foundProc As Boolean = False
                ' check for fs9.exe or fsx.exe just because with the FS9 parameter the app is
                ' fsx.exe and with fsx it's fs9.exe
                For Each oProc In oProcs
                    If ASA_Data.fsVersion = "FSX" Then
                        If oProc.ProcessName = "fs9.exe" Or oProc.ProcessName = "fs9" Then
                            Dim msg As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                            msg.StartPosition = FormStartPosition.CenterScreen
                            msg.Message = "Please close FSX before " & vbCr & "running Longitudeitude Plan"
                            msg.Title = "Alert"
                            msg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OKOnly
                            msg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.OKOnly
                            foundProc = True

                            kill_fs = True
                            msg.ShowDialog()
                            msg.Close()
                            msg.Dispose()
                            Exit For
                        End If
                    ElseIf ASA_Data.fsVersion = "FS9" Then

                        If oProc.ProcessName = "fsx.exe" Then
                            Dim msg As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                            msg.StartPosition = FormStartPosition.CenterScreen
                            msg.Message = "Please close FS9 before " & vbCr & "running Longitudeitude Plan"
                            msg.Title = "Alert"
                            msg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OKOnly
                            msg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.OKOnly
                            foundProc = True
                            kill_fs = True
                            msg.ShowDialog()
                            msg.Close()
                            msg.Dispose()
                            Exit For
                        End If
                    End If
                Next
                If foundProc = True Then
                    notStarted = True
                Else : notStarted = False
                End If
            Catch ex As Exception
                notStarted = False
            End Try
        End While

        Dim sPath As String = Nothing

        If ASA_Data.fsVersion = "FSX" Then
            sPath = ASA_Data.FSXPath & "wxmapping.gen"
        ElseIf ASA_Data.fsVersion = "FS9" Then
            sPath = ASA_Data.FS9Path & "wxmapping.gen"
        End If

        Dim fileCounter As Integer = 0
        Dim stringCheck As String = ""
        Dim SNEWSTNLAT As Single = 0
        Dim SNEWSTNLONG As Single = 0
        Dim SNEWSTNELEV As Single = 0
        Dim TIME_STRING As String = ""
        Dim NAME_LEN As Integer = 0
        Dim m_ByteCounter As Long = 0
        Dim myByte As Char = Nothing
        Dim DTRZ_3 As Integer = 0

        Try

            ' Arrays of 3000 entries or fewer leave the existing file untouched: 3000 entries skip
            ' the write, 3001 are written.
            If wxMappingStructArray IsNot Nothing AndAlso wxMappingStructArray.Length > 3000 Then
                m_ByteCounter = wxMappingStructArray.Length
                ' fileCounter marks the step reached, and the Catch logs it with the last values
                ' seen. An error logged at step 24, for example, happened while name bytes were
                ' being written.
                fileCounter = 1
                If IO.File.Exists(sPath) Then Kill(sPath)
                fileCounter = 2
                Dim fs As FileStream = New FileStream(sPath, FileMode.Create, FileAccess.Write, FileShare.Write)

                fileCounter = 3
                Dim bw As BinaryWriter = New BinaryWriter(fs)
                fileCounter = 4

                doAscii = False
                fileCounter = 5

                fileCounter = 6
                For j As Integer = 0 To (wxMappingStructArray.Length - 1)
                    fileCounter = 7
                    Dim myAsciiEncoding As New System.Text.UTF8Encoding
                    fileCounter = 8
                    ' The ident is encoded with UTF8Encoding, so a four-character ASCII ident
                    ' gives four bytes.
                    Dim myAscii As String = wxMappingStructArray(j).ICAOID
                    stringCheck = myAscii
                    fileCounter = 9
                    Dim printit As Boolean = False
                    fileCounter = 10
                    If ASA_Data.fsVersion = "FSX" Then
                        If myAscii.StartsWith(Chr(0)) Then
                            printit = True
                        End If
                    Else
                        If myAscii.StartsWith(Chr(0)) Then
                            doAscii = True
                        End If
                    End If
                    fileCounter = 11
                    ' A row is skipped when it is disabled, when fsVersion is FSX and its ident
                    ' starts with a zero character, or when its ident is not four characters long.
                    If wxMappingStructArray(j).Disabled <> 0 Then
                        printit = True
                    End If

                    fileCounter = 12
                    If printit = False And myAscii.Length = 4 Then
                        fileCounter = 13
                        Dim bbbs As Byte() = myAsciiEncoding.GetBytes(myAscii)
                        fileCounter = 14
                        bw.Write(bbbs)
                        fileCounter = 15
                        SNEWSTNLAT = wxMappingStructArray(j).Latitude
                        bw.Write(wxMappingStructArray(j).Latitude)
                        fileCounter = 16
                        Dim fLongitude As Single = wxMappingStructArray(j).Longitude
                        SNEWSTNLONG = fLongitude
                        fileCounter = 17
                        ' Longitudes go to disk in the range 0 to 360, so -160 is written as 200;
                        ' this is the inverse of the shift in ReadwxmappingFile.
                        If fLongitude < 0 Then
                            fileCounter = 18
                            fLongitude = (360 + fLongitude)
                        End If
                        fileCounter = 19
                        bw.Write(fLongitude)
                        fileCounter = 20
                        bw.Write(wxMappingStructArray(j).ElevationM)
                        SNEWSTNELEV = wxMappingStructArray(j).ElevationM
                        fileCounter = 21
                        TIME_STRING = wxMappingStructArray(j).Name
                        NAME_LEN = Len(wxMappingStructArray(j).Name)
                        ' CByte throws for a name longer than 255 characters, which sends the
                        ' whole write to the error path.
                        bw.Write(CByte(Len(wxMappingStructArray(j).Name)))
                        fileCounter = 22

                        fileCounter = 23
                        ' Exactly one byte is written per character, the first UTF-8 byte, so the
                        ' byte count always equals the length byte just written.
                        For ii As Integer = 1 To Len(wxMappingStructArray(j).Name)
                            fileCounter = 24
                            Dim aChar(0) As Char
                            Dim aByte As Byte = 0
                            aChar(0) = Mid(wxMappingStructArray(j).Name, ii, 1)
                            Dim DTRZ_4 As Byte() = myAsciiEncoding.GetBytes(aChar)
                            If Not (DTRZ_4 Is Nothing) AndAlso (DTRZ_4.Length > 0) Then
                                aByte = DTRZ_4(0)
                            End If
                            DTRZ_3 = aByte
                            myByte = aChar(0)
                            bw.Write(DTRZ_4(0))
                        Next ii
                        fileCounter = 25
                    End If
                    fileCounter = 26
                Next j
                fileCounter = 27

                bw.Flush()
                fileCounter = 28
                bw.Close()
                fileCounter = 29
                fs.Close()
                fileCounter = 30
            End If

        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "WritewxmappingFile: Error Writing " & fileCounter.ToString & " number " & ex.Message, "ASA", True, True)
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "WritewxmappingFile: Error My Ascii " & stringCheck, "ASA", True, True)
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "WritewxmappingFile: Error SnewLat " & SNEWSTNLAT.ToString, "ASA", True, True)
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "WritewxmappingFile: Error SnewLon " & SNEWSTNLONG.ToString, "ASA", True, True)
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "WritewxmappingFile: Error SnewElev " & SNEWSTNELEV.ToString, "ASA", True, True)
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "WritewxmappingFile: Error TimeString " & TIME_STRING, "ASA", True, True)
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "WritewxmappingFile: Error NameLen " & NAME_LEN.ToString, "ASA", True, True)
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "WritewxmappingFile: Error m_ByteCounter " & m_ByteCounter.ToString, "ASA", True, True)
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "WritewxmappingFile: Error Byte " & DTRZ_3.ToString, "ASA", True, True)
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "WritewxmappingFile: Error mybyte " & CStr(myByte), "ASA", True, True)

            ' After the logging, the user is told and both ASA_Data.ForceShutDown and
            ' ASA_ShuttingDown are set True.
            Dim Msg As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            Msg.StartPosition = FormStartPosition.CenterScreen
            Msg.Message = "Error While Creating wxmapping.gen, Creating possibly corrupt file"
            Msg.Title = "Alert"
            Msg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OKOnly
            Msg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.OKOnly
            Msg.ShowDialog()
            Msg.Close()
            Msg.Dispose()

            ' Shutdown the app
            ASA_Data.ForceShutDown = True
            ASA_Data.ASA_ShuttingDown = True

        End Try

        If (ASA_Data.fsVersion = "FSX") Then
            ' The second file goes to the simulator's app-data path rather than its install path.
            sPath = ASA_Data.FSXAppDataPath & "wxplatformmapping.gen"
        ElseIf ASA_Data.fsVersion = "FS9" Then
            sPath = ASA_Data.FS9AppDataPath & "wxplatformmapping.gen"
        End If

        Try

            ' This file holds only the four ident bytes of each row written, which is why
            ' VerifyWxMapping expects a size near four bytes per enabled entry. The skip rules are
            ' the same as above.
            If wxMappingStructArray IsNot Nothing AndAlso wxMappingStructArray.Length > 3000 Then
                If IO.File.Exists(sPath) Then Kill(sPath)
                Dim fs As FileStream = New FileStream(sPath, FileMode.OpenOrCreate, FileAccess.Write, FileShare.Write)
                Dim bw As BinaryWriter = New BinaryWriter(fs)
                For j As Integer = 0 To (wxMappingStructArray.Length - 1)

                    Dim myAsciiEncoding As New System.Text.UTF8Encoding
                    Dim myAscii As String = wxMappingStructArray(j).ICAOID
                    Dim printit As Boolean = False
                    If ASA_Data.fsVersion = "FSX" AndAlso myAscii.StartsWith(Chr(0)) Then
                        printit = True
                    End If
                    If wxMappingStructArray(j).Disabled <> 0 Then
                        printit = True
                    End If

                    If printit = False And myAscii.Length = 4 Then
                        Dim bbbs As Byte() = myAsciiEncoding.GetBytes(wxMappingStructArray(j).ICAOID)
                        bw.Write(bbbs)

                    End If
                Next j
                bw.Flush()
                bw.Close()
                fs.Close()
            End If


        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "WritewxmappingFile: Error Writing " & ex.Message, "ASA", True, True)
        End Try

        ' This log line runs after both Try blocks, whatever their outcome.
        PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "wxmapping.gen file successfully written", "ASA", True, True)

        ' Inform the user that the wxmapping.gen files have been written into the simulator directory
        If kill_fs Then
            Dim msg As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            msg.StartPosition = FormStartPosition.CenterScreen
            msg.Message = IIf(ASA_Data.fsVersion = "FSX", "FSX", "FS9") & " file wxmapping.gen is being merged into the simulator directory.  Please restart " & IIf(ASA_Data.fsVersion = "FSX", "FSX", "FS9") & " after loading is complete"
            msg.Title = "Alert"
            msg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OKOnly
            msg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.OKOnly
            msg.ShowDialog()
            msg.Close()
            msg.Dispose()
        End If

    End Sub
    ''' <summary>
    ''' Writes every row, disabled ones included, to the _edit path for the current fsVersion. Each
    ''' row is the UTF-8 ident bytes, latitude, longitude as stored, elevation, the name as a
    ''' length-prefixed string, then the taxiway and disabled bytes. ReadwxmappingEditFile reads
    ''' this back correctly as long as each ident encodes to four bytes. FileMode.Create replaces an
    ''' existing file.
    ''' </summary>
    Public Shared Sub WritewxmappingEditFile()


        Dim sPath As String = Nothing
        Dim sPathDir As String = Nothing



        ' ### Now that we are writing to ProgramData for windows 7. We need to have the ability to create a file
        ' ### for the simulator in the application data directory.
        ' ### Also we need to create the directory if it is not present.

        If ASA_Data.fsVersion = "FSX" Then
            ' The folder depends on fsVersion and is the same one used by ReadwxmappingEditFile,
            ' BackupwxmappingFile and RestoreWxMappingFile.
            sPathDir = ASA_Data.ASAAppData & "FlightSimX\"
            sPath = sPathDir & "wxplatformmapping.gen_edit"
        Else
            sPathDir = ASA_Data.ASAAppData & "FlightSim9\"
            sPath = sPathDir & "wxplatformmapping.gen_edit"
        End If

        ' MkDir sits outside the Try, so a failure here reaches the caller.
        If Not Directory.Exists(sPathDir) Then
            MkDir(sPathDir)
        End If

        ' ####################################################################################


        Try
            Dim fs As New FileStream(sPath, FileMode.Create, FileAccess.Write, FileShare.Write)
            Dim bw As New BinaryWriter(fs)
            If wxMappingStructArray IsNot Nothing Then
                For iRead As Integer = 0 To wxMappingStructArray.Length - 1
                    Dim my_ascii_encoding As New System.Text.UTF8Encoding
                    Dim bytedata As Byte() = my_ascii_encoding.GetBytes(wxMappingStructArray(iRead).ICAOID)
                    bw.Write(bytedata)
                    bw.Write(wxMappingStructArray(iRead).Latitude)
                    bw.Write(wxMappingStructArray(iRead).Longitude)
                    bw.Write(wxMappingStructArray(iRead).ElevationM)
                    bw.Write(wxMappingStructArray(iRead).Name)
                    bw.Write(wxMappingStructArray(iRead).bIsTaxiwayPoint)
                    bw.Write(wxMappingStructArray(iRead).Disabled)
                Next
            End If
            bw.Flush()
            bw.Close()
            fs.Close()
        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "WritewxmappingEditFile: Error Writing " & ex.Message, "ASA", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the simulator's wxmapping.gen, as it is, into the FlightSimX or FlightSim9 folder
    ''' under ASAAppData as wxplatformmapping.gen_edit, creating the folder first. When the
    ''' simulator file is missing nothing is copied. Errors are logged.
    ''' </summary>
    Shared Sub BackupwxmappingFile()
        Try
            Dim fs9BinaryPath As String = Nothing
            Dim ASARoot As String = Nothing
            Dim ASADirectory As String = Nothing


            If ASA_Data.fsVersion = "FSX" Then
                fs9BinaryPath = ASA_Data.FSXPath
                ASARoot = ASA_Data.ASAAppData & "FlightSimX\"
                ASADirectory = ASARoot & "wxplatformmapping.gen_edit"
            ElseIf ASA_Data.fsVersion = "FS9" Then
                fs9BinaryPath = ASA_Data.FS9Path
                ASARoot = ASA_Data.ASAAppData & "FlightSim9\"
                ASADirectory = ASARoot & "wxplatformmapping.gen_edit"
            End If

            If Not Directory.Exists(ASARoot) Then
                MkDir(ASARoot)
            End If


            If System.IO.File.Exists(fs9BinaryPath & "wxmapping.gen") = True Then
                File.Copy((fs9BinaryPath & "wxmapping.gen"), ASADirectory, True)
            End If
        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "BackupwxpmappingDatFile: " & ex.Message, "ASA", True, True)
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether WritewxmappingFile must run. It walks the simulator's wxmapping.gen
    ''' alongside the array: each entry with Disabled 0 consumes one file record, which must have
    ''' the same four-character ident and exactly the same latitude. The first mismatch stops the
    ''' walk, and if everything matches the size of wxplatformmapping.gen is checked as well. A
    ''' missing master file, an empty walk or an exception leaves createNewwxMapping True.
    ''' </summary>
    Public Shared Sub VerifyWxMapping()

        Dim createNewwxMapping As Boolean = True
        If wxMappingStructArray IsNot Nothing Then

            ' If Mapping array has been downloaded then try to check the wxmapping.gen file in the simulator directory
            ' This is our "Master File".

            Dim ASAMaster As String = Nothing

            If ASA_Data.fsVersion = "FSX" Then
                ASAMaster = ASA_Data.FSXPath & "wxmapping.gen"
            Else
                ASAMaster = ASA_Data.FS9Path & "wxmapping.gen"
            End If
            Dim srin As System.IO.BinaryReader
            Dim fs As FileStream

            Try
                If File.Exists(ASAMaster) Then
                    fs = New FileStream(ASAMaster, FileMode.Open, FileAccess.Read, FileShare.Read)
                    srin = New System.IO.BinaryReader(fs)

                    Try
                        Dim iCounter As Integer = 0
                        Dim matchFound As Boolean = False
                        ' Example: entries A (enabled), B (disabled) and C (enabled) against file
                        ' records A and C. Index 0 reads A and matches, index 1 is skipped without
                        ' reading, and index 2 reads C and matches. If the file holds more records
                        ' than the array has entries, the index runs past the array; the exception
                        ' is logged and a rewrite follows.
                        Do While fs.Position + 16 < fs.Length
                            ' Compare the Master file with the wxmapping array. If an entry has the same ID and latitude
                            ' it is accepted, otherwise a new wxmapping.gen file is created.

                            ' Read the wxmapping.gen file structure, including header and body.
                            Dim DTRZ_3(3) As Byte
                            Dim fLatitude As Single = 0
                            Dim fLongitude As Single = 0
                            Dim fElevationM As Single = 0
                            Dim name As String = Nothing

                            ' Disabled entries consume no file record, because WritewxmappingFile
                            ' leaves them out of that file.
                            If wxMappingStructArray(iCounter).Disabled = 0 Then
                                matchFound = False
                                DTRZ_3(0) = srin.ReadByte
                                DTRZ_3(1) = srin.ReadByte
                                DTRZ_3(2) = srin.ReadByte
                                DTRZ_3(3) = srin.ReadByte
                                fLatitude = srin.ReadSingle
                                fLongitude = srin.ReadSingle
                                fElevationM = srin.ReadSingle
                                Dim bName_Length As Byte = srin.ReadByte
                                For K As Integer = 1 To bName_Length
                                    name = name & Chr(srin.ReadByte)
                                Next K
                                ' Id's match, check for coordinates.
                                If Chr(DTRZ_3(0)) & Chr(DTRZ_3(1)) & Chr(DTRZ_3(2)) & Chr(DTRZ_3(3)) = wxMappingStructArray(iCounter).ICAOID Then
                                    ' Only latitude is compared, using exact Single equality;
                                    ' longitude, elevation and name are read but not compared.
                                    If fLatitude = wxMappingStructArray(iCounter).Latitude Then
                                        matchFound = True
                                    End If
                                End If


                                If Not matchFound Then Exit Do

                            End If
                            iCounter = iCounter + 1
                        Loop

                        If matchFound = False Then
                            createNewwxMapping = True
                        Else
                            createNewwxMapping = False
                        End If

                    Catch ex As Exception
                        PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Error Reading From Master wxMapping File: " & ex.Message, "ASA", True, True)
                    End Try
                    srin.Close()
                    fs.Close()
                End If
            Catch ex As Exception
                PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "ReadNdbMasterFile.dat_edit: Error Message = " & ex.Message, "ASA", True, True)
            End Try

            ' Does the size of the wxmapping file in the simulator's application data directory
            ' match the current wxmapping array? No: Create a new wxmapping file.

            If createNewwxMapping = False Then

                Try
                    Dim esdPath As String = Nothing

                    If ASA_Data.fsVersion = "FSX" Then
                        esdPath = ASA_Data.FSXAppDataPath & "wxplatformmapping.gen"
                    ElseIf ASA_Data.fsVersion = "FS9" Then
                        esdPath = ASA_Data.FS9AppDataPath & "wxplatformmapping.gen"
                    End If

                    ' A missing platform file does not force a rewrite here; only a size outside
                    ' the band does.
                    If File.Exists(esdPath) Then
                        Dim esdFile As IO.FileInfo = New IO.FileInfo(esdPath)
                        Dim cntIgnore As Integer = 0
                        For jjj As Integer = 0 To UBound(wxMappingStructArray)
                            If wxMappingStructArray(jjj).Disabled <> 0 Then cntIgnore += 1
                        Next
                        ' spl is UBound minus the disabled count, one less than the number of
                        ' enabled entries. The file size may differ from spl * 4 bytes by up to
                        ' 80. For example, 5000 entries with 10 disabled give spl 4989 and accept
                        ' sizes from 19876 to 20036 bytes.
                        Dim spl As Long = CLng(UBound(wxMappingStructArray) - cntIgnore)
                        Dim lower As Long = ((spl * 4) - 80)
                        Dim upper As Long = ((spl * 4) + 80)
                        If esdFile.Length < lower Or esdFile.Length > upper Then createNewwxMapping = True
                        esdFile = Nothing
                    End If
                Catch ex As Exception
                    PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Error Reading From Master wxMapping File: " & ex.Message, "ASA", True, True)
                End Try

            End If

            If createNewwxMapping = True Then
                PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Selected Option #1: New wxmapping array != Master File. Creating a new wxmapping.gen file.", "ASA", True, True)
                WritewxmappingFile()
            Else
                PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Selected Option #2: New wxmapping array == Master File. No need to create a new Master wxMapping File.", "ASA", True, True)
            End If
        End If
    End Sub

#Region "FS9 wxmapping.gen check and restore mehtod if applicable"
    ''' <summary>
    ''' Runs only when fsVersion is FS9. It scans the simulator's wxmapping.gen for a record whose
    ''' ident starts with a zero byte. If none is found, or the file cannot be opened,
    ''' RestoreWxMappingFile restores the file. The UTF-32 encoding given to the reader does not
    ''' affect ReadByte or ReadSingle, the only reads used.
    ''' </summary>
    Public Shared Sub CheckFS9WxMapping()
        If ASA_Data.fsVersion = "FS9" Then
            Dim foundVatsim As Boolean = False
            Try
                Dim fs9WxMappingPath As String = ASA_Data.FS9Path & "wxmapping.gen"
                Dim fileNumber As Integer = FreeFile()
                Dim fs = New FileStream(fs9WxMappingPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                fs.Seek(0, SeekOrigin.Begin)
                Dim srin As BinaryReader = New BinaryReader(fs, System.Text.Encoding.UTF32)
                Dim Fs9xBuffer(3) As Byte

                Dim fs9LatitudeSingle As Single = 0
                Dim fs9LongitudeSingle As Single = 0
                Dim fs9ElevationSingle As Single = 0
                Dim fs9Name As String = Nothing
                Dim fs9Name_Length As Byte

                Dim readPosition As Long = 0
                Dim writerms As Integer = 0

                While (srin.BaseStream.Position < srin.BaseStream.Length)
                    ' create one string each loop
                    fs9Name = Nothing
                    ' Read errors within a record are caught and ignored, and the ident check
                    ' still runs on whatever the buffer holds. The loop ends once the position
                    ' reaches the length.
                    Try
                        Fs9xBuffer(0) = srin.ReadByte
                        Fs9xBuffer(1) = srin.ReadByte
                        Fs9xBuffer(2) = srin.ReadByte
                        Fs9xBuffer(3) = srin.ReadByte
                        fs9LatitudeSingle = srin.ReadSingle
                        fs9LongitudeSingle = srin.ReadSingle
                        fs9ElevationSingle = srin.ReadSingle
                        fs9Name_Length = srin.ReadByte
                        For n As Integer = 1 To fs9Name_Length
                            fs9Name = fs9Name & Chr(srin.ReadByte)
                        Next
                    Catch ex As Exception
                    End Try

                    If fs9LongitudeSingle > 179 Then
                        fs9LongitudeSingle = fs9LongitudeSingle - 360
                    End If


                    Dim wxStation As New WorldData.Station.StationStruct
                    wxStation.Name = fs9Name
                    wxStation.ICAOID = Chr(Fs9xBuffer(0)) & Chr(Fs9xBuffer(1)) & Chr(Fs9xBuffer(2)) & Chr(Fs9xBuffer(3))
                    ' The first ident that begins with a zero byte sets foundVatsim and ends the
                    ' scan, so no restore happens.
                    If wxStation.ICAOID.StartsWith(Chr(0)) Then
                        foundVatsim = True

                        Exit While
                    End If

                End While
                srin.Close()
                fs.Close()
                fs.Dispose()
            Catch ex As Exception
                PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "CheckFS9WXMapping Failed: " & ex.Message, "ASA", True, True)
            End Try
            If Not foundVatsim Then
                PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Replace FS9 wxmapping.gen by backup copy", "ASA", True, True)
                RestoreWxMappingFile()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies ASAAppPath wxmapping.gen over the simulator's wxmapping.gen for the current
    ''' fsVersion, then deletes both _edit files under ASAAppData. The next ReadwxmappingEditFile
    ''' call therefore rebuilds its data through ReadwxmappingFile. A failed copy skips the
    ''' deletions and is logged.
    ''' </summary>
    Public Shared Sub RestoreWxMappingFile()
        Try
            Dim fs9wxmappingPath As String = ASA_Data.ASAAppPath & "wxmapping.gen"
            Dim theAppPath As String = Nothing

            If ASA_Data.fsVersion = "FSX" Then
                theAppPath = ASA_Data.FSXPath & "wxmapping.gen"
            Else
                theAppPath = ASA_Data.FS9Path & "wxmapping.gen"
            End If

            If Not theAppPath Is Nothing Then
                File.Copy(fs9wxmappingPath, theAppPath, True)
                PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "FS9 wxmapping.gen replaced to " & theAppPath & " .gen", "ASA", True, True)
                ' Both _edit files are removed, whatever fsVersion is.
                If IO.File.Exists(ASA_Data.ASAAppData & "FlightSim9\" & "wxplatformmapping.gen_edit") Then
                    Kill(ASA_Data.ASAAppData & "FlightSim9\" & "wxplatformmapping.gen_edit")
                End If
                If IO.File.Exists(ASA_Data.ASAAppData & "FlightSimX\" & "wxplatformmapping.gen_edit") Then
                    Kill(ASA_Data.ASAAppData & "FlightSimX\" & "wxplatformmapping.gen_edit")
                End If
            End If
        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "CheckFS9WXMapping Failed, exception on deleting wxmappings.gen_edit file.", "ASA", True, True)
        End Try
    End Sub
#End Region


#End Region


End Class

Imports System.IO

Partial Public Class Options_Control
    Inherits System.Windows.Forms.UserControl

    Private Sub PopStationCombo()

        ' First the station data files found in the data directory.
        If System.IO.Directory.Exists(ASA_Data.ASAAppData & g.av(1018915243)) Then

            ' The list is cleared only when the data directory exists. Otherwise earlier items
            ' stay and the mapping entry below is appended again.
            cbo_station_edits.Items.Clear()

            Dim StationDirInfo As New DirectoryInfo(ASA_Data.ASAAppData & g.av(1018915243))

            Dim files() As FileInfo = StationDirInfo.GetFiles()
            ' Combo order follows the order GetFiles returns, which is not guaranteed to be
            ' sorted. Files that match no case are skipped.
            For Each fi In files
                Select Case fi.Name
                    Case g.av(1018828787)
                        cbo_station_edits.Items.Add(g.av(1018891756))
                    Case g.av(1018828736)
                        cbo_station_edits.Items.Add(g.av(1018915262))
                    Case g.av(1018828765)
                        cbo_station_edits.Items.Add(g.av(1018863231))
                    Case g.av(1018828599)
                        cbo_station_edits.Items.Add(g.av(1018868672))
                    Case g.av(1018828307)
                        cbo_station_edits.Items.Add(g.av(1018915218))
                End Select
            Next

        End If

        ' Now add an entry for the weather mapping file if it exists.
        Dim fsxWxXmlFilePath As String
        fsxWxXmlFilePath = ASA_Data.ASAAppData & g.av(1018823918) & ASA_Data.fsVersion & g.av(1018829664)
        ' The version folder is checked before the file inside it. The file path depends on
        ' fsVersion, so a different version finds a different mapping file.
        If System.IO.Directory.Exists(ASA_Data.ASAAppData & g.av(1018823918) & ASA_Data.fsVersion) Then
            If System.IO.File.Exists(fsxWxXmlFilePath) Then
                ' This item text is the same as the one added for the last file-name case above,
                ' so the combo can list it twice when both files exist.
                cbo_station_edits.Items.Add(g.av(1018915218))
            End If
        End If

        ' Select first item in the combo
        If cbo_station_edits.Items.Count > 0 Then cbo_station_edits.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Fills the grid for the file named by selectedEditFile, either from the arrays held in this
    ''' control or from disk. If no case matches, the grid is left as it was. Errors are logged and
    ''' not rethrown. The cursor and message reset after the Try, so they run even when a load
    ''' fails.
    ''' </summary>
    Public Sub CreateEditFile()

        ' Set the cursor to show we are busy and display a "wait" message.
        Me.Cursor = Cursors.WaitCursor

        lbl_wait_msg.Text = g.av(1018915306) & selectedEditFile & g.av(1018915322)
        ' The load runs on the UI thread and blocks painting, so Refresh is needed or the message
        ' would never appear before the work finishes.
        lbl_wait_msg.Refresh()

        Try
            Select Case selectedEditFile

                Case g.av(1018828787)

                    ' Create the edit grid.
                    Call SetUpAirportsGrid()

                    ' If the stations array of structs exists then just load the edit file
                    ' directly from the array of structs. This is much faster than reading
                    ' the file from disk.
                    If stationArray Is Nothing = True Then
                        ' Reads from disk only when no array is held in memory. Otherwise the
                        ' worker struct array is rebuilt from stationArray.
                        ASA_DataFilesWorker.ReadAirportsFile()
                    Else
                        ASA_DataFilesWorker.PopAirportsStructFromArray(stationArray)
                    End If

                    ' Now pop the edit grid from the struct array.
                    Call PopAirportsEditGrid()

                    ' Set to enabled
                    btn_updatefile.Enabled = True

                Case g.av(1018828736)

                    ' Create the grid.
                    Call SetUpDownloadedStationsGrid()

                    ' If the stations array of structs exists then just load the edit file
                    ' directly from the array of structs. This is much faster than reading
                    ' the file from disk.
                    If stationArray Is Nothing = True Then
                        ASA_DataFilesWorker.ReadDownloadStationsFile()
                    Else
                        ASA_DataFilesWorker.PopDownloadStationsStructFromArray(stationArray)
                    End If

                    ' Now pop the edit grid from the struct array.
                    Call PopDownloadedStationsEditGrid()

                    ' Set to enabled
                    btn_updatefile.Enabled = True

                Case g.av(1018828765)

                    ' Create the edit grid.
                    Call SetUpVORStationsGrid()

                    ' If the stations array of structs exists then just load the edit file
                    ' directly from the array of structs. This is much faster than reading
                    ' the file from disk.
                    If vorndbArray Is Nothing = True Then
                        ASA_DataFilesWorker.ReadVORStationsFile()
                    Else
                        ASA_DataFilesWorker.PopVORStationsStructFromArray(vorndbArray)
                    End If

                    ' Now pop the edit grid from the struct array.
                    Call PopVORStationsEditGrid()

                    ' The button is enabled only after the grid is filled. If a step above throws,
                    ' it keeps whatever state it had before.
                    btn_updatefile.Enabled = True

                Case g.av(1018828599)

                    ' Create the edit grid.
                    Call SetUpNDBStationsGrid()

                    ' If the stations array of structs exists then just load the edit file
                    ' directly from the array of structs. This is much faster than reading
                    ' the file from disk.
                    If vorndbArray Is Nothing = True Then
                        ASA_DataFilesWorker.ReadNDBStationsFile()
                    Else
                        ASA_DataFilesWorker.PopNDBStationsStructFromArray(vorndbArray)
                    End If

                    ' Now pop the edit grid from the struct array.
                    Call PopNDBStationsEditGrid()

                    btn_updatefile.Enabled = True

                Case g.av(1018828307)

                    ' Create the grid.
                    Call SetUpWxMappingGrid()

                    ' The mapping file has no in-memory array here, so it is always read from
                    ' disk.
                    ASA_DataFilesWorker.ReadwxmappingFile()

                    ' Now pop the edit grid from the struct array.
                    Call PopWxMappingEditGrid()

                    ' Set to read only
                    btn_updatefile.Enabled = False

            End Select

        Catch ex As Exception

            ' Logged with the file name and exception text; the grid may hold a partial set of
            ' rows.
            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, g.av(1018915280) & selectedEditFile & g.av(1018915114) & ex.Message, g.av(1018827939), True, True)

        End Try

        ' Reset the cursor and clear "wait" message.
        Me.Cursor = Cursors.Default
        ' Cleared outside the Try so a failed load does not leave the wait message showing.
        lbl_wait_msg.Text = String.Empty
        lbl_wait_msg.Refresh()

    End Sub

    ''' <summary>
    ''' Like CreateEditFile, but it always fills the worker struct arrays from the edit files. Each
    ''' array is read only while it is Nothing, so once loaded, later calls reuse the array held in
    ''' memory.
    ''' </summary>
    Private Sub LoadEditFile()

        ' Build the source file path based on whether the selectedEditFile is the
        ' weather mapping file or one of the station files.
        Dim strEditFilePath As String
        If selectedEditFile = g.av(1018828307) Then
            ' The mapping file sits under the fsVersion folder, while the station files sit
            ' directly in the data folder.
            strEditFilePath = ASA_Data.ASAAppData & g.av(1018823918) & ASA_Data.fsVersion & g.av(1018824917) & selectedEditFile
        Else
            strEditFilePath = ASA_Data.ASAAppData & g.av(1018823918) & selectedEditFile
        End If

        ' Set the cursor to show we are busy and display a "wait" message.
        Me.Cursor = Cursors.WaitCursor

        ' If the file is missing, nothing loads, the grid is left unchanged and no message is
        ' shown. Only the cursor changes.
        If System.IO.File.Exists(strEditFilePath) Then

            lbl_wait_msg.Text = g.av(1018915135) & selectedEditFile & g.av(1018915322)
            lbl_wait_msg.Refresh()

            Try

                ' Read the stations file data into an array of structs. (to make
                ' reading and writing as fast far possible)
                Select Case selectedEditFile

                    Case g.av(1018828787)

                        ' Create the edit grid.
                        Call SetUpAirportsGrid()

                        ' Populate the airports struct array from the airports edit file.
                        If ASA_DataFilesWorker.airportsStructArray Is Nothing Then Call ASA_DataFilesWorker.ReadAirportsEditFile()

                        ' Now pop the edit grid from the struct array
                        Call PopAirportsEditGrid()

                        ' Set to enabled
                        btn_updatefile.Enabled = True

                    Case g.av(1018828736)

                        ' Create the edit grid.
                        Call SetUpDownloadedStationsGrid()

                        ' Populate the dlstations struct array from the dlstations edit file.
                        If ASA_DataFilesWorker.downloadedStationsStructArray Is Nothing Then Call ASA_DataFilesWorker.ReadDownloadStationsEditFile()

                        ' Now pop the edit grid from the struct array.
                        Call PopDownloadedStationsEditGrid()

                        ' Set to enabled
                        btn_updatefile.Enabled = True

                    Case g.av(1018828765)

                        ' Create the edit grid.
                        Call SetUpVORStationsGrid()

                        ' Populate the VOR struct array from the VOR edit file.
                        If ASA_DataFilesWorker.vorStationsStructArray Is Nothing Then Call ASA_DataFilesWorker.ReadVORStationsEditFile()

                        ' Now pop the edit grid from the struct array.
                        Call PopVORStationsEditGrid()

                        ' Set to enabled
                        btn_updatefile.Enabled = True

                    Case g.av(1018828599)

                        ' Create the edit grid.
                        Call SetUpNDBStationsGrid()

                        ' Populate the NDB struct array from the NDB edit file.
                        If ASA_DataFilesWorker.ndbStationsStructArray Is Nothing Then Call ASA_DataFilesWorker.ReadNDBStationsEditFile()

                        ' Now pop the edit grid from the struct array.
                        Call PopNDBStationsEditGrid()

                        ' Set to enabled
                        btn_updatefile.Enabled = True

                    Case g.av(1018828307)

                        ' Create the grid.
                        Call SetUpWxMappingGrid()

                        ' Populate the wx mapping struct array from the wx mapping xml file
                        If ASA_DataFilesWorker.wxMappingStructArray Is Nothing Then Call ASA_DataFilesWorker.ReadwxmappingEditFile()

                        ' Now pop the edit grid from the struct array.
                        Call PopWxMappingEditGrid()

                        ' Set to read only
                        btn_updatefile.Enabled = False

                End Select

            Catch ex As Exception

                PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, g.av(1018915080) & selectedEditFile & g.av(1018915114) & ex.Message, g.av(1018827939), True, True)

            End Try

            ' Cleared only inside the If, because it is set only there.
            lbl_wait_msg.Text = String.Empty
            lbl_wait_msg.Refresh()

        End If

        ' Reset the cursor.
        Me.Cursor = Cursors.Default

    End Sub

#Region " Edit Grid Controls "

    ' Following are the subs to create the data grid to display file data. Note, that
    ' each file type could require a custom set of columns and headers.

    Private Sub SetUpAirportsGrid()

        ' Clear any columns and rows first.
        dg_station_edit.Columns.Clear()
        ' Columns.Clear runs first, so ColumnCount is 0 and the block below runs on every call.
        dg_station_edit.Rows.Clear()

        ' Errors are logged and the grid may be left with only some of its columns.
        Try
            ' This is only executed once, when the grid is empty.
            If dg_station_edit.ColumnCount < 1 Then

                ' Enable row adds.
                dg_station_edit.AllowUserToAddRows = True

                ' Add and popuate columns and column header text
                dg_station_edit.Columns.Add(g.av(1018876383), g.av(1018915171))
                ' The column order must match the order of values in PopAirportsEditGrid, because
                ' Rows.Add fills cells by position.
                dg_station_edit.Columns.Add(g.av(1018915186), g.av(1018915186))
                dg_station_edit.Columns.Add(g.av(1018915139), g.av(1018915139))
                dg_station_edit.Columns.Add(g.av(1018915155), g.av(1018915155))
                dg_station_edit.Columns.Add(g.av(1018914979), g.av(1018914990))
                dg_station_edit.Columns.Add(CreateCheckBoxColumn(g.av(1018915000), g.av(1018914953)))

                ' Set the column widths
                dg_station_edit.Columns(g.av(1018876383)).Width = 100 * ASA_Data.autoScaleSize
                ' Widths scale with autoScaleSize. With a scale of 1.25, 100 becomes 125 and 74
                ' becomes 92.5 before conversion to Integer.
                dg_station_edit.Columns(g.av(1018915186)).Width = 200 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915139)).Width = 200 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915155)).Width = 100 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018914979)).Width = 74 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915000)).Width = 74 * ASA_Data.autoScaleSize

                ' Set to read only for index.
                dg_station_edit.Columns(g.av(1018914979)).ReadOnly = True

                dg_station_edit.Refresh()

            End If

        Catch ex As Exception

            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, g.av(1018914969) & ex.Message, g.av(1018827939), True, True)

        End Try

    End Sub

    ''' <summary>
    ''' Adds one row per array element. A Nothing array leaves the grid empty. AllowUserToAddRows
    ''' keeps an extra new row at the bottom.
    ''' </summary>
    Private Sub PopAirportsEditGrid()

        ' Populate the grid from the airports array of structs.

        If Not ASA_DataFilesWorker.airportsStructArray Is Nothing Then

            ' Loop through array and add data to grid.
            For i As Integer = 0 To ASA_DataFilesWorker.airportsStructArray.Length - 1
                ' Six values in the same order as the six columns made in SetUpAirportsGrid.
                ' Changing one list without the other shifts cells into the wrong columns.
                Dim cCode As String = ASA_DataFilesWorker.airportsStructArray(i).ICAOID
                Dim lat As Single = ASA_DataFilesWorker.airportsStructArray(i).Latitude
                Dim lon As Single = ASA_DataFilesWorker.airportsStructArray(i).Longitude
                Dim alt As Single = ASA_DataFilesWorker.airportsStructArray(i).ElevationFT
                Dim GTUpdate As Boolean = ASA_DataFilesWorker.airportsStructArray(i).wasOriginal
                Dim modified As Boolean = ASA_DataFilesWorker.airportsStructArray(i).Disabled

                ' Add values to grid row
                dg_station_edit.Rows.Add(New Object() {cCode, lat, lon, alt, GTUpdate, modified})
            Next

        End If

    End Sub

    Private Sub SetUpDownloadedStationsGrid()

        ' Clear any columns and rows first.
        dg_station_edit.Columns.Clear()
        dg_station_edit.Rows.Clear()

        Try
            ' This is only executed once, when the grid is empty.
            If dg_station_edit.ColumnCount < 1 Then

                ' Enable row adds.
                dg_station_edit.AllowUserToAddRows = True

                ' Add and popuate columns and column header text
                dg_station_edit.Columns.Add(g.av(1018876383), g.av(1018915171))
                ' The column order must match the seven values added in
                ' PopDownloadedStationsEditGrid.
                dg_station_edit.Columns.Add(g.av(1018915186), g.av(1018915186))
                dg_station_edit.Columns.Add(g.av(1018915139), g.av(1018915139))
                dg_station_edit.Columns.Add(g.av(1018915155), g.av(1018915155))
                dg_station_edit.Columns.Add(g.av(1018915028), g.av(1018914854))
                dg_station_edit.Columns.Add(g.av(1018914979), g.av(1018914990))
                dg_station_edit.Columns.Add(CreateCheckBoxColumn(g.av(1018915000), g.av(1018914953)))

                ' Set the column widths
                dg_station_edit.Columns(g.av(1018876383)).Width = 100 * ASA_Data.autoScaleSize
                ' Widths scale with autoScaleSize, as in SetUpAirportsGrid.
                dg_station_edit.Columns(g.av(1018915186)).Width = 100 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915139)).Width = 100 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915155)).Width = 75 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915028)).Width = 250 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018914979)).Width = 62 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915000)).Width = 62 * ASA_Data.autoScaleSize

                ' Set to read only for index.
                dg_station_edit.Columns(g.av(1018914979)).ReadOnly = True

                dg_station_edit.Refresh()

            End If

        Catch ex As Exception

            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, g.av(1018914875) & ex.Message, g.av(1018827939), True, True)

        End Try

    End Sub

    Private Sub PopDownloadedStationsEditGrid()

        ' Populate the grid from the downloaded stations array of structs.

        If Not ASA_DataFilesWorker.downloadedStationsStructArray Is Nothing Then

            ' Loop through array and add data to grid.
            For i As Integer = 0 To ASA_DataFilesWorker.downloadedStationsStructArray.Length - 1
                ' Seven values in column order; the last one fills the checkbox column.
                Dim id As String = ASA_DataFilesWorker.downloadedStationsStructArray(i).ICAOID
                Dim lat As Single = ASA_DataFilesWorker.downloadedStationsStructArray(i).Latitude
                Dim lon As Single = ASA_DataFilesWorker.downloadedStationsStructArray(i).Longitude
                Dim alt As Single = ASA_DataFilesWorker.downloadedStationsStructArray(i).ElevationFt
                Dim stationName As String = ASA_DataFilesWorker.downloadedStationsStructArray(i).Name
                Dim GTUpdate As Boolean = ASA_DataFilesWorker.downloadedStationsStructArray(i).wasOriginal
                Dim download As Boolean = ASA_DataFilesWorker.downloadedStationsStructArray(i).Disabled

                ' Add values to grid row
                dg_station_edit.Rows.Add(New Object() {id, lat, lon, alt, stationName, GTUpdate, download})
            Next

        End If

    End Sub

    Private Sub SetUpNDBStationsGrid()

        ' Clear any columns and rows first.
        dg_station_edit.Columns.Clear()
        dg_station_edit.Rows.Clear()

        Try
            ' This is only executed once, when the grid is empty.
            If dg_station_edit.ColumnCount < 1 Then

                ' Enable row adds.
                dg_station_edit.AllowUserToAddRows = True

                ' Add and popuate columns and column header text
                dg_station_edit.Columns.Add(g.av(1018876383), g.av(1018915171))
                ' Ten columns in the order of the values in PopNDBStationsEditGrid. The last two
                ' carry the region code and station type.
                dg_station_edit.Columns.Add(g.av(1018915186), g.av(1018915186))
                dg_station_edit.Columns.Add(g.av(1018915139), g.av(1018915139))
                dg_station_edit.Columns.Add(g.av(1018915155), g.av(1018915155))
                dg_station_edit.Columns.Add(g.av(1018914940), g.av(1018914940))
                dg_station_edit.Columns.Add(g.av(1018915028), g.av(1018914854))
                dg_station_edit.Columns.Add(g.av(1018914979), g.av(1018914990))
                dg_station_edit.Columns.Add(CreateCheckBoxColumn(g.av(1018915000), g.av(1018914953)))
                ' This column and the next have no header text. They are hidden and read-only
                ' below, so each row keeps these values without showing them.
                dg_station_edit.Columns.Add(g.av(1018914892), String.Empty)
                dg_station_edit.Columns.Add(g.av(1018915746), String.Empty)

                ' Set the column widths
                dg_station_edit.Columns(g.av(1018876383)).Width = 100 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915186)).Width = 100 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915139)).Width = 100 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915155)).Width = 75 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018914940)).Width = 75 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915028)).Width = 200 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018914979)).Width = 50 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915000)).Width = 50 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018914892)).Width = 0
                dg_station_edit.Columns(g.av(1018915746)).Width = 0
                dg_station_edit.Columns(g.av(1018914892)).Visible = False
                dg_station_edit.Columns(g.av(1018914892)).ReadOnly = True
                dg_station_edit.Columns(g.av(1018915746)).Visible = False
                dg_station_edit.Columns(g.av(1018915746)).ReadOnly = True

                ' Set to read only for index.
                dg_station_edit.Columns(g.av(1018914979)).ReadOnly = True

                dg_station_edit.Refresh()

            End If

        Catch ex As Exception

            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, g.av(1018915763) & ex.Message, g.av(1018827939), True, True)

        End Try

    End Sub

    Private Sub PopNDBStationsEditGrid()

        ' Populate the grid from the NDB Stations array of structs.

        If ASA_DataFilesWorker.ndbStationsStructArray IsNot Nothing Then

            ' Loop through array and add data to grid.
            For i As Integer = 0 To ASA_DataFilesWorker.ndbStationsStructArray.Length - 1

                ' The Try is per row, so a bad record is logged and skipped while the remaining
                ' rows still load. Each bad record adds its own log entry.
                Try

                    Dim id As String = ASA_DataFilesWorker.ndbStationsStructArray(i).ICAOID
                    Dim lat As Single = ASA_DataFilesWorker.ndbStationsStructArray(i).Latitude
                    Dim lon As Single = ASA_DataFilesWorker.ndbStationsStructArray(i).Longitude
                    Dim alt As Single = ASA_DataFilesWorker.ndbStationsStructArray(i).ElevationFt
                    Dim freq As Single = ASA_DataFilesWorker.ndbStationsStructArray(i).Frequency
                    Dim stationName As String = ASA_DataFilesWorker.ndbStationsStructArray(i).Name
                    Dim GTUpdate As Boolean = ASA_DataFilesWorker.ndbStationsStructArray(i).TACANMagic
                    Dim download As Boolean = ASA_DataFilesWorker.ndbStationsStructArray(i).Disabled
                    Dim regionCode As String = ASA_DataFilesWorker.ndbStationsStructArray(i).Type
                    Dim stationType As Byte = ASA_DataFilesWorker.ndbStationsStructArray(i).TACAN

                    ' Add values to grid row
                    dg_station_edit.Rows.Add(New Object() {id, lat, lon, alt, freq, stationName, GTUpdate, download, regionCode, stationType})

                Catch ex As Exception
                    PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, g.av(1018915825) & selectedEditFile & g.av(1018915114) & ex.Message, g.av(1018827939), True, True)
                End Try
            Next

        End If

    End Sub

    Private Sub SetUpVORStationsGrid()

        ' Clear any columns and rows first.
        dg_station_edit.Columns.Clear()
        dg_station_edit.Rows.Clear()

        Try
            ' This is only executed once, when the grid is empty.
            If dg_station_edit.ColumnCount < 1 Then

                ' Enable row adds.
                dg_station_edit.AllowUserToAddRows = True

                ' Add and popuate columns and column header text
                dg_station_edit.Columns.Add(g.av(1018876383), g.av(1018915171))
                ' Same ten columns as SetUpNDBStationsGrid, so both grids can be filled the same
                ' way.
                dg_station_edit.Columns.Add(g.av(1018915186), g.av(1018915186))
                dg_station_edit.Columns.Add(g.av(1018915139), g.av(1018915139))
                dg_station_edit.Columns.Add(g.av(1018915155), g.av(1018915155))
                dg_station_edit.Columns.Add(g.av(1018914940), g.av(1018914940))
                dg_station_edit.Columns.Add(g.av(1018915028), g.av(1018914854))
                dg_station_edit.Columns.Add(g.av(1018914979), g.av(1018914990))
                dg_station_edit.Columns.Add(CreateCheckBoxColumn(g.av(1018915000), g.av(1018914953)))
                ' Hidden, read-only holders for the region code and station type, as in the NDB
                ' grid.
                dg_station_edit.Columns.Add(g.av(1018914892), String.Empty)
                dg_station_edit.Columns.Add(g.av(1018915746), String.Empty)

                ' Set the column widths
                dg_station_edit.Columns(g.av(1018876383)).Width = 100 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915186)).Width = 100 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915139)).Width = 100 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915155)).Width = 75 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018914940)).Width = 75 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915028)).Width = 200 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018914979)).Width = 50 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915000)).Width = 50 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018914892)).Width = 0
                dg_station_edit.Columns(g.av(1018915746)).Width = 0
                dg_station_edit.Columns(g.av(1018914892)).Visible = False
                dg_station_edit.Columns(g.av(1018914892)).ReadOnly = True
                dg_station_edit.Columns(g.av(1018915746)).Visible = False
                dg_station_edit.Columns(g.av(1018915746)).ReadOnly = True

                ' Set to read only for index.
                dg_station_edit.Columns(g.av(1018914979)).ReadOnly = True

                dg_station_edit.Refresh()

            End If

        Catch ex As Exception

            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, g.av(1018915763) & ex.Message, g.av(1018827939), True, True)

        End Try

    End Sub

    Private Sub PopVORStationsEditGrid()

        ' Populate the grid from the VOR Stations array of structs.

        If ASA_DataFilesWorker.vorStationsStructArray IsNot Nothing Then

            ' Loop through array and add data to grid.
            For i As Integer = 0 To ASA_DataFilesWorker.vorStationsStructArray.Length - 1

                ' Per-row Try, as in PopNDBStationsEditGrid, so one bad record does not stop the
                ' rest.
                Try

                    Dim id As String = ASA_DataFilesWorker.vorStationsStructArray(i).ICAOID
                    Dim lat As Single = ASA_DataFilesWorker.vorStationsStructArray(i).Latitude
                    Dim lon As Single = ASA_DataFilesWorker.vorStationsStructArray(i).Longitude
                    ' Only the VOR altitude goes through MetersToFeet; the NDB grid shows the
                    ' stored altitude as is. CInt rounds half to even before conversion, so 12.5
                    ' becomes 12 and 13.5 becomes 14.
                    Dim alt As Single = AvMath.Conversion.MetersToFeet(CInt(ASA_DataFilesWorker.vorStationsStructArray(i).ElevationFt))
                    Dim freq As Single = ASA_DataFilesWorker.vorStationsStructArray(i).Frequency
                    Dim stationName As String = ASA_DataFilesWorker.vorStationsStructArray(i).Name
                    Dim GTUpdate As Boolean = ASA_DataFilesWorker.vorStationsStructArray(i).TACANMagic
                    Dim download As Boolean = ASA_DataFilesWorker.vorStationsStructArray(i).Disabled
                    Dim regionCode As String = ASA_DataFilesWorker.vorStationsStructArray(i).Type
                    Dim stationType As Byte = ASA_DataFilesWorker.vorStationsStructArray(i).TACAN

                    ' Add values to grid row
                    dg_station_edit.Rows.Add(New Object() {id, lat, lon, alt, freq, stationName, GTUpdate, download, regionCode, stationType})

                Catch ex As Exception
                    PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, g.av(1018915825) & selectedEditFile & g.av(1018915114) & ex.Message, g.av(1018827939), True, True)
                End Try
            Next

        End If

    End Sub

    ''' <summary>
    ''' Same seven columns and widths as SetUpDownloadedStationsGrid. Only the log message differs.
    ''' </summary>
    Private Sub SetUpWxMappingGrid()

        ' Clear any columns and rows first.
        dg_station_edit.Columns.Clear()
        dg_station_edit.Rows.Clear()

        Try
            ' This is only executed once, when the grid is empty.
            If dg_station_edit.ColumnCount < 1 Then

                ' Enable row adds.
                dg_station_edit.AllowUserToAddRows = True

                ' Add columns and column header text
                dg_station_edit.Columns.Add(g.av(1018876383), g.av(1018915171))
                ' Read-only state for this file comes from the disabled update button, not from
                ' the grid.
                dg_station_edit.Columns.Add(g.av(1018915186), g.av(1018915186))
                dg_station_edit.Columns.Add(g.av(1018915139), g.av(1018915139))
                dg_station_edit.Columns.Add(g.av(1018915155), g.av(1018915155))
                dg_station_edit.Columns.Add(g.av(1018915028), g.av(1018914854))
                dg_station_edit.Columns.Add(g.av(1018914979), g.av(1018914990))
                dg_station_edit.Columns.Add(CreateCheckBoxColumn(g.av(1018915000), g.av(1018914953)))

                ' Set the column widths
                dg_station_edit.Columns(g.av(1018876383)).Width = 100 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915186)).Width = 100 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915139)).Width = 100 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915155)).Width = 75 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915028)).Width = 250 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018914979)).Width = 62 * ASA_Data.autoScaleSize
                dg_station_edit.Columns(g.av(1018915000)).Width = 62 * ASA_Data.autoScaleSize

                ' Set to read only for index.
                dg_station_edit.Columns(g.av(1018914979)).ReadOnly = True

                dg_station_edit.Refresh()

            End If

        Catch ex As Exception

            PeldaTo.HiFi_Logging.LogMessage(ASA_Data.ASAAppData, g.av(1018915780) & ex.Message, g.av(1018827939), True, True)

        End Try

    End Sub

#End Region

End Class

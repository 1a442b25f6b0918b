Partial Public Class Options_Control
    Inherits System.Windows.Forms.UserControl

#Region "Global Variables"
    Private stationEditSaveFailed As Boolean
#End Region

    '*************************************************************************************
    'The following functions are used to load the Station Edit Control with data
    '*************************************************************************************

#Region "Populate Edit Controls"
    ''' <summary>
    ''' Appends one grid row per entry in wxMappingStructArray. Existing rows are not cleared here,
    ''' and a Nothing array adds no rows.
    ''' </summary>
    Private Sub PopWxMappingEditGrid()                      'Propulate Edit Form 
        'make sure the array is allocated and has data
        If wxMappingStructArray IsNot Nothing Then
            'Load File into Array

            For i As Integer = 0 To wxMappingStructArray.Length - 1
                Dim mId As String = wxMappingStructArray(i).ICAOID
                Dim mLatitude As Single = wxMappingStructArray(i).Latitude
                Dim mLongitude As Single = wxMappingStructArray(i).Longitude
                Dim mElevation As Single = wxMappingStructArray(i).ElevationM
                Dim mText As String = wxMappingStructArray(i).Name
                ' CBool turns any nonzero value into True and zero into False, so a stored 2 shows
                ' as a ticked box.
                Dim mUseMetar As Boolean = CBool(wxMappingStructArray(i).bIsTaxiwayPoint)
                Dim mDisabled As Boolean = CBool(wxMappingStructArray(i).Disabled)

                ' Values are placed by position: id, latitude, longitude, elevation, text,
                ' use-METAR, disabled. saveWxMappingEditFile reads the last two back from the
                ' cells named mLastRadarMapUpdate and mLastMetar, so those columns must sit sixth
                ' and seventh.
                dg_station_edit.Rows.Add(mId, mLatitude, mLongitude, mElevation, mText, mUseMetar, mDisabled)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The parameters have no declared type, so whatever object is passed becomes the header text
    ''' and the column name.
    ''' </summary>
    Private Function CreateCheckBoxColumn(ByVal sNewColumnName, ByVal sHeaderText) As DataGridViewCheckBoxColumn
        ' Creates a CheckBox Column with the Arguments passwed.
        Dim colNew As New DataGridViewCheckBoxColumn

        colNew.HeaderText = sHeaderText
        colNew.Name = sNewColumnName
        ' With ThreeState off, a cell can only be True or False, never indeterminate.
        colNew.ThreeState = False
        colNew.ValueType = GetType(Boolean)

        Return colNew

    End Function
    ''' <summary>
    ''' Save and Cancel are always switched together. UpdateFile treats an enabled Save button as
    ''' the sign that there are unsaved edits.
    ''' </summary>
    Private Sub enableStationEditButtons(ByVal value As Boolean)
        btn_save_edit.Enabled = value
        btn_cancel_edit.Enabled = value
    End Sub
#End Region
    '*****************************************************************************************
    'The following functions save the DataGridview array to the Current Edit array 
    '*****************************************************************************************

#Region "Save Array to Edit Array"
    ''' <summary>
    ''' Rebuilds the array for the loaded file and writes its edit file, then writes the dat file,
    ''' then shows a notice. If selectedEditFile matches no case, neither file is written; if the
    ''' rebuild fails, the dat file and the notice are skipped.
    ''' </summary>
    Private Sub saveStationEditChanges()
        '************************************************************************************************************************
        'These functions are called to save or update the Current Edit array before adding a new row or loading a new edit array
        '************************************************************************************************************************

        stationEditSaveFailed = False
        Select Case selectedEditFile
            Case UGA_file
                saveAirportEditFile()                       'Saves changes to the Airport Array

            Case Download_Stations_file
                saveDownloadedStationsEditFile()            'Saves changes to the Downloaded Stations Array

            Case VOR_Stations_file
                saveVORStationsEditFile()                   'Saves changes to the VOR Stations Array

            Case NDB_Stations_file
                saveNDBStationsEditFile()                   'Save Changes to the NDB Stations Array

            Case WX_Mapping_File
                saveWxMappingEditFile()

        End Select
        If stationEditSaveFailed Then Exit Sub
        ' This runs after the edit array is rebuilt, because each dat writer works from that
        ' array.
        WriteNewDatFile()
        Dim ucMsg As New PeldaTo.HiFi_Util_Msg(autoScaleSize)
        ucMsg.StartPosition = FormStartPosition.CenterScreen
        ucMsg.Message = "The dat File has also been updated to reflect the changes made."
        ucMsg.Title = "dat File Updated"
        ucMsg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.btnOK
        ucMsg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.msgInfo
        ' A save routine that fails logs the error and skips the dat file and this notice.
        ucMsg.ShowDialog()
        ucMsg.Close()
        ucMsg.Dispose()
    End Sub
    ''' <summary>
    ''' Writes the dat file for the currently loaded file type only. Any other value of
    ''' selectedEditFile writes nothing.
    ''' </summary>
    Private Sub WriteNewDatFile()
        Select Case selectedEditFile
            Case UGA_file
                WriteAirportsFile()                       'Saves changes to the Airport Array
            Case Download_Stations_file
                WriteDownloadStationsFile()            'Saves changes to the Downloaded Stations Array

            Case VOR_Stations_file
                WriteVORStationsFile()                   'Saves changes to the VOR Stations Array

            Case NDB_Stations_file
                WriteNDBStationsFile()                   'Save Changes to the NDB Stations Array

            Case WX_Mapping_File
                WritewxmappingFile()
        End Select

    End Sub
    ''' <summary>
    ''' Rebuilds the airport array from the grid. The loop runs to Rows.Count - 2, so the last grid
    ''' row is never copied. For example, 5 grid rows give array entries 0 to 3. With one row or
    ''' none, the array stays Nothing.
    ''' </summary>
    Private Sub saveAirportEditFile()
        Dim previousAirports = ASA_DataFilesWorker.airportsStructArray
        If ASA_DataFilesWorker.airportsStructArray IsNot Nothing Then
            ReDim ASA_DataFilesWorker.airportsStructArray(0)
            ' The array is Nothing before the copy starts, so grid rows that were deleted do not
            ' survive. If the copy fails partway, the previous array is put back.
            ASA_DataFilesWorker.airportsStructArray = Nothing 'Releases the memory back to system
        End If
        'Make sure there are Rows to save
        Try
            'Set the datagridview rows to the array
            For i = 0 To dg_station_edit.Rows.Count - 2
                'Redim array to i + 1
                ReDim Preserve ASA_DataFilesWorker.airportsStructArray(i)
                'Assign datagrid row data to array
                ASA_DataFilesWorker.airportsStructArray(i).ICAOID = dg_station_edit.Rows(i).Cells("mStationID").Value
                ' A cell value that cannot convert to the field's type throws here and jumps to
                ' the Catch.
                ASA_DataFilesWorker.airportsStructArray(i).Latitude = dg_station_edit.Rows(i).Cells("mLatitude").Value
                ASA_DataFilesWorker.airportsStructArray(i).Longitude = dg_station_edit.Rows(i).Cells("mLongitude").Value
                ASA_DataFilesWorker.airportsStructArray(i).ElevationFT = dg_station_edit.Rows(i).Cells("mElevation").Value
                ASA_DataFilesWorker.airportsStructArray(i).wasOriginal = dg_station_edit.Rows(i).Cells("mLastRadarMapUpdate").Value
                ASA_DataFilesWorker.airportsStructArray(i).Disabled = dg_station_edit.Rows(i).Cells("mLastMetar").Value
                lbl_wait_msg.Text = "Updating " & ASA_DataFilesWorker.airportsStructArray(i).ICAOID & " data now..."
                ' Refresh repaints the label at once. Without it, the label would not update while
                ' this loop holds the UI thread.
                lbl_wait_msg.Refresh()
            Next
            lbl_wait_msg.Text = String.Empty
            lbl_wait_msg.Refresh()
            ' This is reached only when every row copied without error. On failure the edit file
            ' is left as it was.
            WriteAirportsEditFile()
        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASAAppData, "Error Adding Value to airportsStructArray: " & ex.Message, Options_Control_Error, True, True)
            ASA_DataFilesWorker.airportsStructArray = previousAirports
            stationEditSaveFailed = True
            lbl_wait_msg.Text = String.Empty
            lbl_wait_msg.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Same rebuild as the airport save, for the downloaded stations. The last grid row is skipped,
    ''' and the array stays Nothing when there are fewer than two rows.
    ''' </summary>
    Private Sub saveDownloadedStationsEditFile()
        '******************************************************************************
        'This function is used to update the array with any changes made by the user
        'and returns nothing.  It simply updats the array
        '******************************************************************************
        '***************************************************
        'The fisrt few lines is used for Garbage Collection
        '***************************************************
        Dim previousDownloaded = downloadedStationsStructArray
        If downloadedStationsStructArray IsNot Nothing Then
            ReDim downloadedStationsStructArray(0)
            ' If the copy fails partway, the previous array is put back.
            downloadedStationsStructArray = Nothing 'Releases the memory back to system
        End If
        '************************************************************************************
        'By Assigning "nothing" to it, we are telling windows it is free to use that memory.
        '************************************************************************************

        'Make sure there are Rows to save
        Try
            'Set the datagridview rows to the array
            For i = 0 To dg_station_edit.Rows.Count - 2
                'Redim array to i + 1
                ReDim Preserve downloadedStationsStructArray(i)
                'Assign datagrid row data to array
                downloadedStationsStructArray(i).ICAOID = dg_station_edit.Rows(i).Cells("mStationID").Value
                downloadedStationsStructArray(i).Latitude = dg_station_edit.Rows(i).Cells("mLatitude").Value
                downloadedStationsStructArray(i).Longitude = dg_station_edit.Rows(i).Cells("mLongitude").Value
                downloadedStationsStructArray(i).ElevationFt = dg_station_edit.Rows(i).Cells("mElevation").Value
                downloadedStationsStructArray(i).Name = dg_station_edit.Rows(i).Cells("mText").Value
                downloadedStationsStructArray(i).wasOriginal = dg_station_edit.Rows(i).Cells("mLastRadarMapUpdate").Value
                downloadedStationsStructArray(i).Disabled = dg_station_edit.Rows(i).Cells("mLastMetar").Value
                lbl_wait_msg.Text = "Updating " & downloadedStationsStructArray(i).ICAOID & " data now..."
                lbl_wait_msg.Refresh()
            Next
            lbl_wait_msg.Text = String.Empty
            lbl_wait_msg.Refresh()
            ' This is skipped when any row fails to convert.
            WriteDownloadStationsEditFile()
        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASAAppData, "Error Adding Value to downloadedStationsStructArray: " & ex.Message, Options_Control_Error, True, True)
            downloadedStationsStructArray = previousDownloaded
            stationEditSaveFailed = True
            lbl_wait_msg.Text = String.Empty
            lbl_wait_msg.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the VOR array from the grid, skipping the last grid row. It also copies the
    ''' nav-level, type and frequency columns, so those columns must exist in the grid.
    ''' </summary>
    Private Sub saveVORStationsEditFile()
        '******************************************************************************
        'This function is used to update the array with any changes made by the user
        'and returns nothing.  It simply updats the array
        '******************************************************************************

        '***************************************************
        'The fisrt few lines is used for Garbage Collection
        '***************************************************
        Dim previousVOR = vorStationsStructArray
        If vorStationsStructArray IsNot Nothing Then
            ReDim vorStationsStructArray(0)
            vorStationsStructArray = Nothing 'Releases the memory back to system
        End If
        '************************************************************************************
        'By Assigning "nothing" to it, we are telling windows it is free to use that memory.
        '************************************************************************************

        'Make sure there are Rows to save
        Try
            'Set the datagridview rows to the array
            For i = 0 To dg_station_edit.Rows.Count - 2
                'Redim array to i + 1
                ReDim Preserve vorStationsStructArray(i)
                'Assign datagrid row data to array
                vorStationsStructArray(i).Type = dg_station_edit.Rows(i).Cells("mVORNDBStationNavLevel").Value
                vorStationsStructArray(i).TACAN = dg_station_edit.Rows(i).Cells("mVORNDBStationType").Value
                vorStationsStructArray(i).ICAOID = dg_station_edit.Rows(i).Cells("mStationID").Value
                vorStationsStructArray(i).Latitude = dg_station_edit.Rows(i).Cells("mLatitude").Value
                vorStationsStructArray(i).Longitude = dg_station_edit.Rows(i).Cells("mLongitude").Value
                vorStationsStructArray(i).ElevationFt = dg_station_edit.Rows(i).Cells("mElevation").Value
                vorStationsStructArray(i).Frequency = dg_station_edit.Rows(i).Cells("mFrequency").Value
                vorStationsStructArray(i).Name = dg_station_edit.Rows(i).Cells("mText").Value
                vorStationsStructArray(i).TACANMagic = dg_station_edit.Rows(i).Cells("mLastRadarMapUpdate").Value
                vorStationsStructArray(i).Disabled = dg_station_edit.Rows(i).Cells("mLastMetar").Value
                lbl_wait_msg.Text = "Updating " & vorStationsStructArray(i).ICAOID & " data now..."
                lbl_wait_msg.Refresh()
            Next
            lbl_wait_msg.Text = String.Empty
            lbl_wait_msg.Refresh()
            ' This is reached only if every row copied without throwing.
            WriteVORStationsEditFile()
        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASAAppData, "Error Adding Value to vorStationsStructArray: " & ex.Message, Options_Control_Error, True, True)
            vorStationsStructArray = previousVOR
            stationEditSaveFailed = True
            lbl_wait_msg.Text = String.Empty
            lbl_wait_msg.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Same as the VOR save, but it fills ndbStationsStructArray from the same column names.
    ''' </summary>
    Private Sub saveNDBStationsEditFile()
        '******************************************************************************
        'This function is used to update the array with any changes made by the user
        'and returns nothing.  It simply updats the array
        '******************************************************************************

        '***************************************************
        'The fisrt few lines is used for Garbage Collection
        '***************************************************
        Dim previousNDB = ndbStationsStructArray
        If ndbStationsStructArray IsNot Nothing Then
            ReDim ndbStationsStructArray(0)
            ndbStationsStructArray = Nothing 'Releases the memory back to system
        End If
        '************************************************************************************
        'By Assigning "nothing" to it, we are telling windows it is free to use that memory.
        '************************************************************************************


        'Make sure there are Rows to save
        Try
            'Set the datagridview rows to the array
            For i = 0 To dg_station_edit.Rows.Count - 2
                'Redim array to i + 1
                ReDim Preserve ndbStationsStructArray(i)
                'Assign datagrid row data to array
                ndbStationsStructArray(i).Type = dg_station_edit.Rows(i).Cells("mVORNDBStationNavLevel").Value
                ndbStationsStructArray(i).TACAN = dg_station_edit.Rows(i).Cells("mVORNDBStationType").Value
                ndbStationsStructArray(i).ICAOID = dg_station_edit.Rows(i).Cells("mStationID").Value
                ndbStationsStructArray(i).Latitude = dg_station_edit.Rows(i).Cells("mLatitude").Value
                ndbStationsStructArray(i).Longitude = dg_station_edit.Rows(i).Cells("mLongitude").Value
                ndbStationsStructArray(i).ElevationFt = dg_station_edit.Rows(i).Cells("mElevation").Value
                ndbStationsStructArray(i).Frequency = dg_station_edit.Rows(i).Cells("mFrequency").Value
                ndbStationsStructArray(i).Name = dg_station_edit.Rows(i).Cells("mText").Value
                ndbStationsStructArray(i).TACANMagic = dg_station_edit.Rows(i).Cells("mLastRadarMapUpdate").Value
                ndbStationsStructArray(i).Disabled = dg_station_edit.Rows(i).Cells("mLastMetar").Value
                lbl_wait_msg.Text = "Updating " & ndbStationsStructArray(i).ICAOID & " data now..."
                lbl_wait_msg.Refresh()
            Next
            lbl_wait_msg.Text = String.Empty
            lbl_wait_msg.Refresh()
            ' This is reached only if every row copied without throwing.
            WriteNDBStationsEditFile()
        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASAAppData, "Error Adding Value to ndbStationsStructArray: " & ex.Message, Options_Control_Error, True, True)
            ndbStationsStructArray = previousNDB
            stationEditSaveFailed = True
            lbl_wait_msg.Text = String.Empty
            lbl_wait_msg.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the weather-mapping array from the grid, skipping the last grid row.
    ''' </summary>
    Private Sub saveWxMappingEditFile()
        '******************************************************************************
        'This function is used to update the array with any changes made by the user
        'and returns nothing.  It simply updats the array
        '******************************************************************************

        '***************************************************
        'The fisrt few lines is used for Garbage Collection
        '***************************************************
        Dim previousWxMapping = wxMappingStructArray
        If wxMappingStructArray IsNot Nothing Then
            ReDim wxMappingStructArray(0)
            wxMappingStructArray = Nothing 'Releases the memory back to system
        End If
        '************************************************************************************
        'By Assigning "nothing" to it, we are telling windows it is free to use that memory.
        '************************************************************************************

        'Make sure there are Rows to save
        Try
            'Set the datagridview rows to the array
            For i = 0 To dg_station_edit.Rows.Count - 2
                'Redim array to i + 1
                ReDim Preserve wxMappingStructArray(i)
                'Assign datagrid row data to array
                wxMappingStructArray(i).ICAOID = dg_station_edit.Rows(i).Cells("mStationID").Value
                wxMappingStructArray(i).Latitude = dg_station_edit.Rows(i).Cells("mLatitude").Value
                wxMappingStructArray(i).Longitude = dg_station_edit.Rows(i).Cells("mLongitude").Value
                wxMappingStructArray(i).ElevationM = dg_station_edit.Rows(i).Cells("mElevation").Value
                wxMappingStructArray(i).Name = dg_station_edit.Rows(i).Cells("mText").Value
                ' UseMetars and Disabled come from the columns named mLastRadarMapUpdate and
                ' mLastMetar. These hold the sixth and seventh values added by
                ' PopWxMappingEditGrid.
                wxMappingStructArray(i).bIsTaxiwayPoint = dg_station_edit.Rows(i).Cells("mLastRadarMapUpdate").Value
                wxMappingStructArray(i).Disabled = dg_station_edit.Rows(i).Cells("mLastMetar").Value

                lbl_wait_msg.Text = "Updating " & wxMappingStructArray(i).ICAOID & " data now..."
                lbl_wait_msg.Refresh()
            Next

            lbl_wait_msg.Text = String.Empty
            lbl_wait_msg.Refresh()
            ' This is reached only if every row copied without throwing.
            WritewxmappingEditFile()
        Catch ex As Exception
            PeldaTo.HiFi_Logging.LogMessage(ASAAppData, "Error Adding Value to airportsStructArray: " & ex.Message, Options_Control_Error, True, True)
            wxMappingStructArray = previousWxMapping
            stationEditSaveFailed = True
            lbl_wait_msg.Text = String.Empty
            lbl_wait_msg.Refresh()
        End Try
    End Sub


    ''' <summary>
    ''' Adds or updates a row for an airport or downloaded-station grid. Any other loaded file type
    ''' leaves the grid unchanged.
    ''' </summary>
    Private Sub EditRow(ByVal mId As String, ByVal mLatitude As Single, ByVal mLongitude As Single, _
                       ByVal mElevation As Single, ByVal mStation As String, _
                       ByVal addRow As Boolean, ByVal rowIndex As Integer, ByVal isDisabled As Boolean)
        'Edit the datagridview Row passed to us

        Select Case selectedEditFile        'Airport or Downloaded Station
            Case UGA_file                   'Airport Loaded
                'Assign values to new row for airport station
                If addRow = True Then
                    ' A new row gets six values by position, and mElevation is converted from
                    ' meters to feet as on the update path below.
                    dg_station_edit.Rows.Add(mId, mLatitude, mLongitude, AvMath.Conversion.MetersToFeet(CInt(mElevation)), False, False) 'Add New Station to Grid
                Else
                    'edit row based on rowIndex Passed
                    dg_station_edit.Rows(rowIndex).Cells("mStationID").Value = mId
                    dg_station_edit.Rows(rowIndex).Cells("mLatitude").Value = mLatitude
                    dg_station_edit.Rows(rowIndex).Cells("mLongitude").Value = mLongitude
                    ' CInt rounds to the nearest whole meter before conversion, with .5 going to
                    ' the even number. For example, 12.5 becomes 12 and 13.5 becomes 14.
                    dg_station_edit.Rows(rowIndex).Cells("mElevation").Value = AvMath.Conversion.MetersToFeet(CInt(mElevation))
                    ' A station that is not disabled has its radar-map flag reset to False. A
                    ' disabled station keeps its current value.
                    If Not isDisabled Then
                        dg_station_edit.Rows(rowIndex).Cells("mLastRadarMapUpdate").Value = False
                    End If
                End If

            Case Download_Stations_file     'Download Stations Loaded
                'Assign values to new row for downloaded station
                If addRow = True Then
                    dg_station_edit.Rows.Add(mId, mLatitude, mLongitude, AvMath.Conversion.MetersToFeet(CInt(mElevation)), mStation, False, False) 'Add New Station to Grid
                Else
                    'Edit row based on rowIfex passed to Function
                    dg_station_edit.Rows(rowIndex).Cells("mStationID").Value = mId
                    dg_station_edit.Rows(rowIndex).Cells("mLatitude").Value = mLatitude
                    dg_station_edit.Rows(rowIndex).Cells("mLongitude").Value = mLongitude
                    dg_station_edit.Rows(rowIndex).Cells("mText").Value = mStation
                    dg_station_edit.Rows(rowIndex).Cells("mElevation").Value = AvMath.Conversion.MetersToFeet(CInt(mElevation))
                    If Not isDisabled Then
                        dg_station_edit.Rows(rowIndex).Cells("mLastRadarMapUpdate").Value = False
                    End If
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Adds or updates a row for a VOR or NDB grid. Any other loaded file type leaves the grid
    ''' unchanged.
    ''' </summary>
    Private Sub EditRow(ByVal mId As String, ByVal mLatitude As Single, ByVal mLongitude As Single, _
                    ByVal mElevation As Single, ByVal mStation As String, ByVal mFrequency As Single, _
                    ByVal mStationType As String, ByVal mBaseType As Byte, _
                    ByVal addRow As Boolean, ByVal rowIndex As Integer, ByVal isDisabled As Boolean)
        'Edit the datagridview Row passed to us

        Select Case selectedEditFile        'VOR or NDB Station
            Case VOR_Stations_file, NDB_Stations_file                   'VOR or NDB Station Loaded

                'Assign values to new row for Radio Beacon Station
                If addRow = True Then
                    ' A new row gets six positional values, then frequency, nav level and type
                    ' are set by column name.
                    Dim newRowIndex As Integer = dg_station_edit.Rows.Add(mId, mLatitude, mLongitude, AvMath.Conversion.MetersToFeet(CInt(mElevation)), False, False) 'Add New Station to Grid
                    dg_station_edit.Rows(newRowIndex).Cells("mFrequency").Value = mFrequency
                    dg_station_edit.Rows(newRowIndex).Cells("mVORNDBStationNavLevel").Value = mStationType
                    dg_station_edit.Rows(newRowIndex).Cells("mVORNDBStationType").Value = mBaseType
                Else
                    'Edit row based on rowIndex passed to us
                    dg_station_edit.Rows(rowIndex).Cells("mStationID").Value = mId
                    dg_station_edit.Rows(rowIndex).Cells("mLatitude").Value = mLatitude
                    dg_station_edit.Rows(rowIndex).Cells("mLongitude").Value = mLongitude
                    dg_station_edit.Rows(rowIndex).Cells("mElevation").Value = AvMath.Conversion.MetersToFeet(CInt(mElevation))
                    dg_station_edit.Rows(rowIndex).Cells("mFrequency").Value = mFrequency
                    dg_station_edit.Rows(rowIndex).Cells("mVORNDBStationNavLevel").Value = mStationType
                    dg_station_edit.Rows(rowIndex).Cells("mVORNDBStationType").Value = mBaseType
                    If Not isDisabled Then
                        dg_station_edit.Rows(rowIndex).Cells("mLastRadarMapUpdate").Value = False
                    End If
                End If

        End Select
    End Sub

#End Region
    '****************************************************************************************
    'The following functions update the dat file if the user selected before a new download
    '****************************************************************************************

#Region "Update File Functions"

    ''' <summary>
    ''' Merges newly downloaded stations into the loaded file. Pending grid edits are saved or
    ''' discarded first, and then the edit and dat files are rewritten.
    ''' </summary>
    Public Sub UpdateFile(ByVal datFileArray() As WorldData.Station.StationStruct)
        Dim stationAltitude As Single
        Dim mId As String
        Dim mLongitude As Single
        Dim mLatitude As Single
        Dim mStationName As String
        ' A Nothing array does nothing at all, and MergingData is not set.
        If datFileArray IsNot Nothing Then
            ' Set before either LoadEditFile call below and cleared only after the last one. An
            ' exception in between leaves it True.
            MergingData = True      'Setting flag
            ' An enabled Save button is the only test for unsaved edits.
            If btn_save_edit.Enabled = True Then
                Dim startMsg As New PeldaTo.HiFi_Util_Msg(autoScaleSize)
                startMsg.StartPosition = FormStartPosition.CenterScreen
                startMsg.Message = "Uh Oh..It looks like you have made changes to " & dat_file_edit_type & _
                                    " station data but did not click on the SAVE Changes button.  Would you like " & _
                                    "to Save Changes now, before proceeding with the download?"
                startMsg.Title = "Save Changes Before Exit?"
                startMsg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.btnYesNo
                startMsg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.msgQuestion
                startMsg.ShowDialog()
                If startMsg.ButtonDialogResult = PeldaTo.HiFi_Util_Msg.eResult.btnYes Then
                    'Changes need to be Saved Now.  User clicked Yes button on dialog
                    saveStationEditChanges()
                    enableStationEditButtons(False)
                Else
                    'Changes Will be lost, user clicked No button on dialog
                    LoadEditFile()
                    enableStationEditButtons(False)
                End If
                ' Dispose is called only after ButtonDialogResult has been read.
                If startMsg IsNot Nothing Then
                    startMsg.Dispose()
                    startMsg = Nothing
                End If
            End If
            lbl_wait_msg.Text = "Adding New " & selectedEditFile & " Stations Downloaded..."
            lbl_wait_msg.Refresh()
            ' The cursor goes back to default only at the end of this block. An exception on the
            ' way leaves the wait cursor showing.
            Me.Cursor = Cursors.WaitCursor      'Change Cursor
            'Pass Newly Downloaded Station to Merge Function
            For i = 0 To datFileArray.Length - 1
                ' Merge receives a 1-based position and the total count. For example, the first of
                ' 250 stations passes 1 and 250.
                mId = datFileArray(i).ICAOID
                mLatitude = datFileArray(i).Latitude
                mLongitude = datFileArray(i).Longitude
                stationAltitude = datFileArray(i).ElevationM
                mStationName = datFileArray(i).Name
                Merge(mId, mLatitude, mLongitude, stationAltitude, mStationName, _
                    (i + 1), datFileArray.Length)
            Next
            'Save changes to array
            saveStationEditChanges()
            ' By this point saveStationEditChanges has already written the dat file once and shown
            ' its notice. WriteNewDatFile below writes it again from the merged array.
            lbl_wait_msg.Text = "Updates to Ralrotec's " & selectedEditFile & " Station Data Completed."
            lbl_wait_msg.Refresh()
            'The write children incur a little lag time, so update the screen before entering
            'the write children
            WriteNewDatFile()
            'Load updated station edit file
            LoadEditFile()
            ' Cleared only after the reload, so LoadEditFile still sees the merge in progress.
            MergingData = False
            lbl_wait_msg.Text = "Updates Completed.  " & selectedEditFile & " Stations Dat File and Edit File Updated."
            lbl_wait_msg.Refresh()
            Me.Cursor = Cursors.Default
            ' The completion text is cleared straight after being painted, so it shows only
            ' briefly.
            lbl_wait_msg.Text = String.Empty
            lbl_wait_msg.Refresh()
        End If
    End Sub

#End Region

End Class

' Lets the user choose weather dates and UTC hours in a two-column grid, checks them against a
' time window, and then downloads and saves weather for each chosen hour on a separate thread. The
' grid's row limit depends on the mode in currentype, which the radio-button handlers change and
' which add_datagrid_rows and checkbuttonstate both read. ConfigureDownloadScreen must run before
' any rows are added, because it creates the grid columns. btn_Download_Click copies the grid into
' datestodownload and starts DownloadWeather, which sets HasCompletedDownloads when it finishes;
' Timer1_Tick polls that flag on the UI thread to restore the controls. HiFiButton1_Click takes a
' separate path: it applies one picked date and time as a time offset and turns automatic
' downloads on, with no file download.
Imports System.Threading.Thread
Public Class Download_Control


#Region "Declarations"

    ''' <summary>
    ''' Sets how many grid rows are allowed: SINGLEDAY allows at most one row, MULTIDAY allows any
    ''' number, and RANGE allows at most two, as add_datagrid_rows and checkbuttonstate enforce.
    ''' </summary>
    Enum DateType
        SINGLEDAY
        MULTIDAY
        RANGE
    End Enum

    ''' <summary>
    ''' One download request: a date plus an hour from 0 to 23, parsed from the first two characters
    ''' of the grid's hour cell.
    ''' </summary>
    Structure datecollection
        Friend thedate As Date
        Friend thehour As Integer
    End Structure

    ''' <summary>
    ''' Filled from the grid by btn_Download_Click and read by DownloadWeather on the worker thread,
    ''' so it must not be changed while that thread runs.
    ''' </summary>
    Dim datestodownload() As datecollection
    ''' <summary>
    ''' Holds the enum default SINGLEDAY until a radio-button handler sets it.
    ''' </summary>
    Dim currentype As DateType
    ''' <summary>
    ''' True only while InitializeComponent runs, so that CheckedChanged events raised by the
    ''' designer do not clear or fill a grid whose columns do not exist yet.
    ''' </summary>
    Dim firsttime As Boolean
    Dim downloadthread As System.Threading.Thread
    Dim FinishedMessage As PeldaTo.HiFi_Util_Msg
    ''' <summary>
    ''' Set by the worker thread once all downloads and the completion dialog are done; Timer1_Tick
    ''' reads it on the UI thread and then re-enables the controls.
    ''' </summary>
    Dim HasCompletedDownloads As Boolean = False

    Dim LastDownload As Date = Nothing
    Dim skipcount As Integer = 0


#End Region

    Public Sub New()
        firsttime = True
        InitializeComponent()
        firsttime = False
    End Sub

#Region "Download Annotation Control"


    ''' <summary>
    ''' Rebuilds the grid from datestodownload, writing only the date into column 0; the hour column
    ''' is left empty.
    ''' </summary>
    Private Sub filldatagrid()
        dgDownload.Rows.Clear()
        If datestodownload IsNot Nothing Then
            For i = 0 To datestodownload.Length - 1
                dgDownload.Rows.Add()
                dgDownload.Item(0, i).Value = datestodownload(i).thedate.ToString
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns True when checkdate exactly equals, time of day included, the date of any element in
    ''' datestodownload; returns False when the array is Nothing or has no match.
    ''' </summary>
    Private Function adddown(ByVal checkdate As Date) As Boolean
        Dim canadd As Boolean = False
        If datestodownload IsNot Nothing Then
            For i = 0 To datestodownload.Length - 1
                If DateTime.Compare(datestodownload(i).thedate, checkdate) = 0 Then
                    canadd = True
                    Exit For
                End If
            Next
        End If
        Return canadd
    End Function

    ''' <summary>
    ''' Must be called before rows are added, because every other method indexes the columns created
    ''' here by position 0 and 1.
    ''' </summary>
    Public Sub ConfigureDownloadScreen()
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        configure_datagrid()
        configure_Atxtdescription()
        add_datagrid_rows(1)
    End Sub

    Private Sub configure_Atxtdescription()
        Dim texthehe As String = g.av(1018875738)
        texthehe += g.av(1018875618)
        lbl_description.Text = texthehe
    End Sub

    ''' <summary>
    ''' Column 0 holds the calendar date and column 1 the hour; the rest of the code depends on this
    ''' order. Widths scale with autoScaleSize, so a factor of 1.5 gives widths of 300 and 312.
    ''' </summary>
    Private Sub configure_datagrid()
        With dgDownload
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False


            Dim calendarcol As New HiFi_CalendarColumn
            With calendarcol
                .Name = g.av(1018874073)
                .HeaderText = g.av(1018873902)
                .Width = CInt(200 * ASA_Data.autoScaleSize)
            End With

            Dim hourcolumn As New DataGridViewComboBoxColumn
            With hourcolumn
                .Name = g.av(1018873864)
                .HeaderText = g.av(1018873885)
                .Width = CInt(208 * ASA_Data.autoScaleSize)
                PopulateComboBoxWithZuluTimes(hourcolumn)
            End With

            .Columns.Add(calendarcol)
            .Columns.Add(hourcolumn)
        End With
    End Sub

    ''' <summary>
    ''' Adds the 24 hour choices in order. The rest of the control reads the hour from the first two
    ''' characters of the chosen item, and the hour values written in code are built to match these
    ''' items.
    ''' </summary>
    Private Sub PopulateComboBoxWithZuluTimes(ByVal thecombobox As DataGridViewComboBoxColumn)
        With thecombobox
            .Items.Add(g.av(1018873983))
            .Items.Add(g.av(1018873931))
            .Items.Add(g.av(1018873943))
            .Items.Add(g.av(1018874787))
            .Items.Add(g.av(1018874799))
            .Items.Add(g.av(1018874811))
            .Items.Add(g.av(1018874759))
            .Items.Add(g.av(1018874771))
            .Items.Add(g.av(1018874783))
            .Items.Add(g.av(1018874859))
            .Items.Add(g.av(1018874871))
            .Items.Add(g.av(1018874819))
            .Items.Add(g.av(1018874831))
            .Items.Add(g.av(1018874843))
            .Items.Add(g.av(1018874663))
            .Items.Add(g.av(1018874675))
            .Items.Add(g.av(1018874687))
            .Items.Add(g.av(1018874635))
            .Items.Add(g.av(1018874647))
            .Items.Add(g.av(1018874723))
            .Items.Add(g.av(1018874735))
            .Items.Add(g.av(1018874747))
            .Items.Add(g.av(1018874695))
            .Items.Add(g.av(1018874707))
        End With
    End Sub

    ''' <summary>
    ''' Removes rows from the end until at most e remain; e = -1 means there is no limit. For
    ''' example, in RANGE mode with 3 rows and e = 2, the last row is removed.
    ''' </summary>
    Private Sub processdatagrid(ByVal e As Integer)
        If e <> -1 Then
            Do Until dgDownload.Rows.Count <= e
                dgDownload.Rows.RemoveAt(dgDownload.Rows.Count - 1)
            Loop
        End If
        checkbuttonstate()
    End Sub

    Private Sub btn_clear_rows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_clear_rows.Click
        clearprocessadd()
    End Sub

    ''' <summary>
    ''' Adds up to amount rows, re-checking the mode's limit before each one. Each new row gets
    ''' today's UTC date and the UTC hour before the current one.
    ''' </summary>
    Private Sub add_datagrid_rows(ByVal amount As Integer)
        Dim canadd As Boolean
        Dim amt As Integer
        ' Passing only one value fills column 0; the hour in column 1 is set separately below.
        Dim textarray() As String = New String() {FormatDateTime(Now.ToUniversalTime, DateFormat.ShortDate)}
        canadd = True
        For i = 1 To amount
            Select Case currentype
                Case DateType.SINGLEDAY
                    If dgDownload.Rows.Count > 0 Then canadd = False
                    amt = 1
                Case DateType.MULTIDAY
                    canadd = True
                    amt = -1
                Case DateType.RANGE
                    If dgDownload.Rows.Count < 2 Then
                        canadd = True
                    Else : canadd = False
                    End If
                    amt = 2
            End Select
            If canadd Then
                dgDownload.Rows.Add(textarray)
                ' This is one hour behind the current UTC hour, the same limit that
                ' dgDownload_CellValueChanged enforces, so the default is never reset. For
                ' example, at 14:xx UTC it gives 13, at 05:xx it gives 4 with the prefix added,
                ' and at 00:xx it gives -1, which is clamped to 0.
                Dim thehour As String = (Now.ToUniversalTime.Hour - 1).ToString
                If thehour < 0 Then thehour = 0
                If CInt(thehour) < 10 Then
                    thehour = g.av(1018823603) & thehour & g.av(1018859251)
                Else : thehour = thehour & g.av(1018859251)
                End If
                ' Rows are always appended, so the last row is the one just added.
                dgDownload.Item(1, dgDownload.Rows.Count - 1).Value = thehour
            End If
        Next
        ' amt comes from the last pass of the loop and trims the grid to the current mode's limit.
        processdatagrid(amt)
        checkbuttonstate()
    End Sub

    ''' <summary>
    ''' Mirrors the row limits of add_datagrid_rows: Add is enabled only while another row is
    ''' allowed, and Delete and Clear only while rows exist.
    ''' </summary>
    Private Sub checkbuttonstate()
        Dim add As Boolean
        Select Case currentype
            Case DateType.SINGLEDAY
                add = dgDownload.Rows.Count = 0
            Case DateType.MULTIDAY
                add = True
            Case DateType.RANGE
                add = dgDownload.Rows.Count < 2
        End Select
        btn_add_row.Enabled = IIf(add, True, False)
        btn_delete_row.Enabled = IIf(dgDownload.Rows.Count > 0, True, False)
        btn_clear_rows.Enabled = IIf(dgDownload.Rows.Count > 0, True, False)
    End Sub

    Private Sub rdb_single_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            ' In a single-line If, every statement after Then belongs to the If, so the grid is
            ' cleared and refilled only after construction.
            currentype = DateType.SINGLEDAY : If firsttime = False Then clearprocessadd() : add_datagrid_rows(1)
        End If
    End Sub

    Private Sub rdb_multiple_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            currentype = DateType.MULTIDAY : If firsttime = False Then clearprocessadd() : add_datagrid_rows(1)
        End If
    End Sub

    ''' <summary>
    ''' Commits any pending cell edit, validates every row, copies the grid into datestodownload,
    ''' locks the UI, shows a non-modal wait message, and starts the download thread.
    ''' </summary>
    Private Sub btn_Download_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Download.Click
        dgDownload.EndEdit()
        If dgDownload.Rows.Count = 0 Then Exit Sub
        Dim datetext As String
        ' Every row's date and hour are checked against the allowed window here. The hour
        ' is taken from the first two characters of the hour cell.
        Dim outofwindow As Boolean = False
        Dim thedat As Date
        Dim comparedat As Date
        ' Taken once, so every row is checked against the same instant.
        Dim compareagainst As Date = Now.ToUniversalTime
        For r = 0 To dgDownload.Rows.Count - 1
            ' Joins the long date text, a separator, the two-character hour and a suffix, then
            ' parses the result back into a Date using the current culture.
            datetext = CDate(dgDownload.Rows(r).Cells(0).Value).ToLongDateString
            datetext += g.av(1018828199) & Mid(dgDownload.Rows(r).Cells(1).Value, 1, 2) & g.av(1018874719)
            thedat = CDate(datetext)
            comparedat = thedat
            ' A row is out of the window if it is later than now in UTC or earlier than the fixed
            ' lower bound parsed from the string table. Because Or is used, both comparisons are
            ' always evaluated.
            If DateTime.Compare(comparedat, compareagainst) > 0 Or DateTime.Compare(comparedat, CDate(g.av(1018874538))) < 0 Then outofwindow = True
        Next

        If outofwindow Then
            Dim msg As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            msg.StartPosition = FormStartPosition.CenterScreen
            msg.Message = g.av(1018874502)
            msg.Title = g.av(1018874584)
            msg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
            msg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Info
            msg.ShowDialog()
            msg.Close()
            msg.Dispose()
            Exit Sub
        Else
            ' Starts with one element; MULTIDAY then grows the array row by row with ReDim
            ' Preserve. If the hour cell is empty, thehour keeps its default of 0.
            ReDim datestodownload(0)
            Select Case currentype
                Case DateType.SINGLEDAY
                    datestodownload(0).thedate = CDate(dgDownload.Rows(0).Cells(0).Value)
                    If Not (dgDownload.Rows(0).Cells(1).Value = Nothing) Then
                        datestodownload(0).thehour = CInt(Mid(dgDownload.Rows(0).Cells(1).Value, 1, 2))
                    End If
                Case DateType.MULTIDAY
                    For i = 0 To dgDownload.Rows.Count - 1
                        ReDim Preserve datestodownload(i)
                        datestodownload(i).thedate = CDate(dgDownload.Rows(i).Cells(0).Value)
                        If Not (dgDownload.Rows(i).Cells(1).Value = Nothing) Then
                            datestodownload(i).thehour = CInt(Mid(dgDownload.Rows(i).Cells(1).Value, 1, 2))
                        End If
                    Next
            End Select
            ' Reset before the thread starts, so that Timer1 does not act on the True left from an
            ' earlier run.
            HasCompletedDownloads = False
            DisableControls()
            FinishedMessage = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            FinishedMessage.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
            FinishedMessage.Message = g.av(1018874431)
            FinishedMessage.Title = g.av(1018885542)
            FinishedMessage.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.Cancel
            FinishedMessage.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Wait
            ' Shown without blocking, so the UI thread keeps pumping messages and Timer1 can tick.
            FinishedMessage.Show()

            Timer1.Enabled = True

            ' Live / Sim Time Wx doesn't work for Downloaded data
            ASA_Data.mMainUI.opt_SyncReal.Checked = False
            ASA_Data.mMainUI.opt_SyncSimTime.Checked = False

            ' Disable automatic downloads.
            ASA_Data.ASAOptions.SetOption(g.av(1018831407), False)

            ASA_Data.mOptions.chk_automatic_downloads.Checked = False


            ' A foreground thread by default, so the process keeps running until DownloadWeather
            ' returns.
            downloadthread = New System.Threading.Thread(AddressOf DownloadWeather)
            downloadthread.Start()
        End If
    End Sub

    ''' <summary>
    ''' Locks the main window's buttons and this screen's two action buttons while a download runs;
    ''' EnableControls reverses exactly the same set.
    ''' </summary>
    Private Sub DisableControls()
        With ASA_Data.mMainUI
            .btn_quick_start.Enabled = False
            .btn_report.Enabled = False
            .btn_map.Enabled = False
            .btn_briefing.Enabled = False
            .btn_wx_config.Enabled = False
            .btn_wx_finder.Enabled = False
            .btn_options.Enabled = False
            .btn_save.Enabled = False
            .btn_open.Enabled = False
            .btn_help.Enabled = False
            .btn_Sigmet.Enabled = False
            .btn_Graphics_App.Enabled = False
            .btn_Graphics_Capture.Enabled = False
            .btn_fsx_start.Enabled = False
            .btn_refresh.Enabled = False
        End With
        ASA_Data.mDownload.btn_Download.Enabled = False
        ASA_Data.mDownload.HiFiButton1.Enabled = False
    End Sub

    Private Sub EnableControls()
        With ASA_Data.mMainUI
            .btn_quick_start.Enabled = True
            .btn_report.Enabled = True
            .btn_map.Enabled = True
            .btn_briefing.Enabled = True
            .btn_wx_config.Enabled = True
            .btn_wx_finder.Enabled = True
            .btn_options.Enabled = True
            .btn_save.Enabled = True
            .btn_open.Enabled = True
            .btn_help.Enabled = True
            .btn_Sigmet.Enabled = True
            .btn_Graphics_App.Enabled = True
            .btn_Graphics_Capture.Enabled = True
            .btn_fsx_start.Enabled = True
            .btn_refresh.Enabled = True
        End With
        ASA_Data.mDownload.btn_Download.Enabled = True
        ASA_Data.mDownload.HiFiButton1.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. For each entry it rebuilds the requested UTC time and sets
    ''' ActiveDateTime_Modifier to minus the minutes between that time and now; for a request 3
    ''' hours back, DateDiff returns 180 and the modifier becomes -180. It then downloads and saves
    ''' that hour's data.
    ''' </summary>
    Private Sub DownloadWeather()
        CurrentThread.Priority = Threading.ThreadPriority.Highest
        ' If the shared progress value is above zero, raises the shared cancel flag; the flag is
        ' lowered again after the loop.
        If ASA_Data.mMainUI.progDownload > 0 Then
            ASA_WxDownload.CancelDownload = True
        End If
        For i = 0 To datestodownload.Length - 1
            Dim Astart As String = datestodownload(i).thedate.ToLongDateString
            Astart += g.av(1018828199) & datestodownload(i).thehour.ToString(g.av(1018842983)) & g.av(1018874719)
            Dim actstart As Date = CDate(Astart)
            Dim comparedat As Date = actstart
            Dim compareagainst As Date = Now.ToUniversalTime

            ' Reset before each download, so no value carries over from the previous entry.
            ASA_WxDownload.lastcomptime = Nothing
            ASA_Data.ActiveDateTime_Modifier = -(DateDiff(DateInterval.Minute, comparedat, compareagainst))

            ASA_Data.dlmonth = comparedat.Month
            ASA_WxDownload.Download_Global_Wx(datestodownload(i).thedate, CByte(datestodownload(i).thehour.ToString(g.av(1018823603))))

            ' The file path is built from the application data folder, the formatted date and the
            ' formatted hour.
            Dim infile As String = ASA_Data.ASAAppData & g.av(1018885556) & datestodownload(i).thedate.ToString(g.av(1018885508)) & g.av(1018844598) & datestodownload(i).thehour.ToString(g.av(1018842983)) & g.av(1018885531)
            ASA_FilesDB.Save_Weather_File(infile)
        Next
        Dim completed As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
        completed.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
        completed.Message = g.av(1018885600)
        completed.Title = g.av(1018885483)
        completed.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
        completed.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Information
        ' This modal dialog blocks the worker thread, so HasCompletedDownloads, and with it the
        ' restored UI, waits until the user closes the dialog.
        completed.ShowDialog()
        completed.Close()
        completed.Dispose()
        ASA_WxDownload.CancelDownload = False
        ASA_Synthesis.RefreshWx(False)
        HasCompletedDownloads = True
    End Sub

    Private Sub btn_delete_row_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete_row.Click
        If dgDownload.Rows.Count > 0 Then dgDownload.Rows.RemoveAt(dgDownload.CurrentRow.Index)
        ' Refreshes the button states so they follow the new row count.
        checkbuttonstate()
    End Sub

    Private Sub btn_add_row_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add_row.Click
        add_datagrid_rows(1)
    End Sub

    Private Sub clearprocessadd()
        dgDownload.Rows.Clear()
        checkbuttonstate()
    End Sub

    Private Sub dgDownload_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgDownload.CellValueChanged
        ' This code ensures only valid date or time values are entered into the date or time cells of the datagrid. It also ensures that if the current day is selected, that you cannot select a time on a future date.
        Dim rowselected As Integer, columnselected As Integer
        ' Writing a cell inside this handler raises it again; the second pass finds a valid value
        ' and changes nothing more.
        rowselected = e.RowIndex
        columnselected = e.ColumnIndex
        Dim downcheckdate As Date, downchecktime As String
        downcheckdate = dgDownload.Item(0, rowselected).Value : downchecktime = dgDownload.Item(1, rowselected).Value
        If columnselected = 0 Then 'This call is triggered if a date is selected (not a time). It double checks that the date entered is valid (i.e. no future dates)
            ' ******If the date selected for DOWNLOAD is in the future, reset it to the current day.
            If DateTime.Compare(downcheckdate, Now.ToUniversalTime) > 0 Then
                dgDownload.Item(0, rowselected).Value = FormatDateTime(Now.ToUniversalTime, DateFormat.ShortDate)
            End If
        Else
            ' ******If the current day is selected and a future hour is selected, reset it.
            Dim checkdate As Date = CDate(FormatDateTime(Now.ToUniversalTime, DateFormat.ShortDate))
            If DateTime.Compare(downcheckdate, checkdate) = 0 Then
                If CInt(Mid(downchecktime, 1, 2)) > (Now.ToUniversalTime.Hour - 1) Then
                    downchecktime = (Now.ToUniversalTime.Hour - 1).ToString
                    If downchecktime < 0 Then downchecktime = 0
                    If CInt(downchecktime) < 10 Then
                        downchecktime = g.av(1018823603) & downchecktime & g.av(1018859251)
                    Else : downchecktime = downchecktime & g.av(1018859251)
                    End If
                    dgDownload.Item(1, rowselected).Value = downchecktime
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread, where closing the wait message and re-enabling the controls happen
    ''' once the worker reports completion.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If HasCompletedDownloads = True Then
            Timer1.Enabled = False
            EnableControls()
            FinishedMessage.Close()
        End If
    End Sub

    ''' <summary>
    ''' Applies one date and time, taken from DateTimePicker1 and the two combo boxes, as the active
    ''' time offset, checks it against now and a separate lower bound, and turns automatic downloads
    ''' on. It starts no thread and saves no files.
    ''' </summary>
    Private Sub HiFiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HiFiButton1.Click
        If ASA_Data.mMainUI.progDownload > 0 Then ASA_WxDownload.CancelDownload = True

        ASA_Data.mMainUI.opt_SyncReal.Checked = False
        ASA_Data.mMainUI.opt_SyncSimTime.Checked = False

        ' Setup automatic downloads when applying downloaded weather.
        Dim comparedat1 As String = DateTimePicker1.Value.ToLongDateString & g.av(1018828199) & ComboBox1.SelectedItem.ToString & g.av(1018848074) & _
            ComboBox2.SelectedItem.ToString & g.av(1018859251)
        Dim comparedat As Date = CDate(comparedat1)
        ' The parsed value has no kind, so ToUniversalTime treats it as local time and converts it
        ' to UTC.
        If RadioButton4.Checked = True Then comparedat = comparedat.ToUniversalTime
        Dim compareagainst As Date = Now.ToUniversalTime
        If DateTime.Compare(comparedat, compareagainst) > 0 Or DateTime.Compare(comparedat, CDate(g.av(1018885454))) < 0 Then
            Dim msg As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            msg.StartPosition = FormStartPosition.CenterScreen
            msg.Message = g.av(1018874502)
            msg.Title = g.av(1018874584)
            msg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
            msg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Info
            msg.ShowDialog()
            msg.Close()
            msg.Dispose()
            Exit Sub
        Else
            ASA_Data.dlmonth = comparedat.Month
            ' Uses the same sign rule as DownloadWeather: a time 90 minutes in the past gives -90.
            ASA_Data.ActiveDateTime_Modifier = -(DateDiff(DateInterval.Minute, comparedat, compareagainst))
            ASA_Data.ASAOptions.SetOption(g.av(1018831407), True)

            ASA_Data.mOptions.chk_automatic_downloads.Checked = True

            Dim azz As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            azz.StartPosition = FormStartPosition.CenterScreen
            azz.Message = g.av(1018885290)
            azz.Title = g.av(1018885483)
            azz.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
            azz.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Information
            azz.ShowDialog()
            azz.Close()
            azz.Dispose()

            ASA_WxDownload.CancelDownload = False
            ASA_Synthesis.RefreshWx(False)

        End If

    End Sub

#End Region

End Class

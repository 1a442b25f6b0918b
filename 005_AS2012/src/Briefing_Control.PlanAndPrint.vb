' Holds the briefing control's printing, map and flight-plan button logic. Printing is driven by a
' PrintDocument's events: BeginPrint resets the shared page state and rebuilds the drawing
' templates, and each PrintPage call then draws grid rows from where the previous page stopped,
' calling PrintFooter at every page end. The fields between those handlers carry the state across
' pages, so BeginPrint must run before the first PrintPage of every job.
' btn_ChangeFlightPlan_Click stores the accepted plan in the fp field and builds route stations
' from it. PopulateMapWithFlightplan later centres the map on fp's departure and picks a winds
' level from fp's planned altitude.
Option Explicit On
Imports System.Drawing.Printing
Imports System.IO
Imports User_FlightPlan


Partial Public Class Briefing_Control
    Inherits UserControl

#Region " Flight Plan Variables "

    ''' <summary>
    ''' Flight plan copied from FlightPlan.FlightPlanData once the user accepts a plan; the map code
    ''' reads its departure coordinates and altitude.
    ''' </summary>
    Dim fp As FlightPlan.FPStruct

#End Region

    ''' <summary>
    ''' Near-aligned, vertically centred format that trims with an ellipsis, used for header and
    ''' text cells; recreated at the start of each print job.
    ''' </summary>
    Dim sfLeft As StringFormat

    ''' <summary>
    ''' No-wrap, vertically centred format for the value text drawn over combo box cells.
    ''' </summary>
    Dim sfCenter As StringFormat

    ''' <summary>
    ''' Off-screen control that is resized and drawn to a bitmap for each button cell, so printed
    ''' cells look like the real control.
    ''' </summary>
    Dim btnCell As Button

    Dim cbCell As CheckBox

    Dim cmbCell As ComboBox

    ''' <summary>
    ''' Sum of all grid column widths, used to scale each column to the page width; as a Short, the
    ''' total must stay within 32767.
    ''' </summary>
    Dim GridWidth As Short

    ''' <summary>
    ''' Index of the next grid row to print; it persists across PrintPage calls, so a page break
    ''' resumes at the row that did not fit.
    ''' </summary>
    Dim AS_BriefingDataGrid_Print_Row As Short

    ''' <summary>
    ''' True when the title and column headers must be drawn before the next row.
    ''' </summary>
    Dim NewPage As Boolean

    ''' <summary>
    ''' One-based number of the page being printed, shown in the footer and used to detect the first
    ''' page.
    ''' </summary>
    Dim CurPage As Short

    ''' <summary>
    ''' Bold title drawn just above the top margin on every page.
    ''' </summary>
    Dim BriefingTitle As String

    ''' <summary>
    ''' Text drawn right-aligned just below the bottom margin.
    ''' </summary>
    Dim BriefingFooter As String

    Dim BriefingTextReader As StringReader

    ''' <summary>
    ''' Draws the footer block inside the bottom margin: footer text and print time 7 units below
    ''' the margin, the page index 31 units below. j is the number of rows printed on the page and
    ''' must be above zero on every page but the final one.
    ''' </summary>
    Private Sub PrintFooter(ByVal e As PrintPageEventArgs, ByVal j As Integer)

        Dim PageIndex As String

        ' 50 rows at 20 per page gives Ceiling(2.5) = 3; the final page uses its own page number.
        Dim PageCount As Integer = CurPage

        ' A row index short of the count means the footer is being drawn at a page break, so the
        ' total is estimated from the rows on this page.
        If AS_BriefingDataGrid_Print_Row < AS_BriefingDataGrid.Rows.Count Then

            PageCount = CInt(Math.Ceiling(AS_BriefingDataGrid.Rows.Count / j))

        End If

        PageIndex = CurPage.ToString & " of " & PageCount.ToString

        ' Right-aligned: the measured text width is subtracted from the margin width to get the
        ' left offset.
        e.Graphics.DrawString(BriefingFooter, AS_BriefingDataGrid.Font, Brushes.Black, e.MarginBounds.Left + (e.MarginBounds.Width - e.Graphics.MeasureString(BriefingFooter, AS_BriefingDataGrid.Font, e.MarginBounds.Width).Width), e.MarginBounds.Top + e.MarginBounds.Height + 7)

        e.Graphics.DrawString(DateAndTime.Now.ToLongDateString & " " & DateAndTime.Now.ToShortTimeString, AS_BriefingDataGrid.Font, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top + e.MarginBounds.Height + 7)

        ' Centred: half of the width left over after measuring is added to the left margin.
        e.Graphics.DrawString(PageIndex, AS_BriefingDataGrid.Font, Brushes.Black, e.MarginBounds.Left + (e.MarginBounds.Width - e.Graphics.MeasureString(PageIndex, AS_BriefingDataGrid.Font, e.MarginBounds.Width).Width) / 2, e.MarginBounds.Top + e.MarginBounds.Height + 31)

    End Sub

    ''' <summary>
    ''' Replaces each form feed with one to eight spaces, padding to the next multiple of eight
    ''' characters; other characters are copied unchanged. An empty string returns Nothing because r
    ''' starts as Nothing.
    ''' </summary>
    Private Function ExpandFormFeeds(ByVal s As String) As String

        Dim l As Integer = 0, r As String = Nothing

        For i As Integer = 0 To s.Length - 1

            Select Case s.Substring(i, 1)

                Case ControlChars.FormFeed

                    Dim spaces As Integer = 0

                    Select Case l

                        ' For more than eight characters the loop reduces l modulo 8; for example
                        ' l = 11 leaves m = 3, giving 5 spaces, and l = 16 leaves 0, giving a full
                        ' 8.
                        Case Is > 8


                            Dim m As Integer = l

                            Do While m >= 8

                                m = m - 8


                            Loop

                            spaces = (8 - (m))

                        Case 8

                            spaces = 8

                        Case Else

                            ' Fewer than eight characters pad to eight; l = 0, as for two form
                            ' feeds in a row, gives 8 spaces.
                            spaces = 8 - l

                    End Select

                    ' l counts characters since the start or since the last form feed, so the
                    ' count restarts after each expansion.
                    l = 0

                    For x As Integer = 1 To spaces

                        r = r & " "

                    Next


                Case Else


                    l = l + 1

                    r = r & s.Substring(i, 1)

            End Select

        Next

        Return r

    End Function

    Private Sub CheckAvionicsState()

        ' Acts only when the write thread state is True; otherwise both buttons are left as they
        ' are.
        If ASA_Data.WriteThreadState = True Then

            Me.btn_ChangeFlightPlan.Enabled = True

            Me.btn_Refresh.Enabled = False

        End If

    End Sub

    Private Sub MapObjectCreated(ByVal sender As Object, ByVal e As System.EventArgs)

        ' VB And and Or do not short-circuit, so every operand is evaluated. The map is populated
        ' only when the main window is visible and not minimised or maximised, and either this
        ' control is visible or a map already exists.
        If ASA_Data.mMainUI.Visible = True And ASA_Data.mMainUI.WindowState = FormWindowState.Normal And (Me.Visible = True Or Not ASA_Data.mMap Is Nothing) Then

            PopulateMapWithFlightplan(sender, e)

        End If

    End Sub

    Private Sub EnableAvionicsTimer(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Same window checks as MapObjectCreated, but this control must itself be visible.
        If ASA_Data.mMainUI.Visible = True And ASA_Data.mMainUI.WindowState = FormWindowState.Normal And Me.Visible = True Then

            CheckAvionicsState()

        End If

    End Sub

    Public Sub btn_Refresh_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim mGeneralMessage As PeldaTo.DraroFen_Util_Msg

        Dim plan As FlightPlan.FPStruct = FlightPlan.FlightPlanData

        ' Comparing a string to Nothing with = is also True for an empty string, so a blank
        ' departure ICAO shows the error too.
        If plan.Departure.AirportICAO = Nothing Then

            mGeneralMessage = New PeldaTo.DraroFen_Util_Msg(ASA_Data.autoScaleSize)

            mGeneralMessage.Message = " No Flight Plan available "

            mGeneralMessage.Title = " Flight Plan Error "

            mGeneralMessage.ButtonStyle = PeldaTo.DraroFen_Util_Msg.eButtonStyle.OKOnly

            mGeneralMessage.MessageIcon = PeldaTo.DraroFen_Util_Msg.eMessageIcon.Exclamation

            mGeneralMessage.ShowDialog()

            mGeneralMessage.Dispose()

            Exit Sub

        End If

        ' Reached only with a departure airport set.
        Process_Route_Data()

    End Sub

    Private Sub PopulateMapWithFlightplan(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim plan As FlightPlan.FPStruct = FlightPlan.FlightPlanData

        ' Is Nothing tests only for a null reference, unlike the = Nothing test in
        ' btn_Refresh_Click.
        If Not plan.Departure.AirportICAO Is Nothing Then

            'This function loads and prepares the MapControl and any other extra Map Dependant objects
            ASA_Engine.LoadMapControl(False)

            ' The plan is read again after LoadMapControl, so SeekStation uses the data as it
            ' stands once the map is loaded.
            plan = FlightPlan.FlightPlanData

            ASA_Data.SeekStation = plan.Departure.AirportICAO

            'Set the radius for the new image loaded from the departure Airport

            ASA_Data.ASAMapImage.Range = 500
            ASA_Data.ASAMapImage.Toggle_Route = True

            ' The reference point and tracked station come from the fp field, which
            ' btn_ChangeFlightPlan_Click assigns, not from the local plan.
            ASA_Data.ASAMapImage.RefLat = fp.Departure.AirportDecimalLat

            ASA_Data.ASAMapImage.RefLon = fp.Departure.AirportDecimalLon

            ASA_Data.mMap.UserTrackBox.Text = fp.Departure.AirportICAO

            ASA_Data.mMap.FollowUserCheckBox.Checked = False

            Dim i As Integer = 0
            Dim s As String = "None"

            ' Maps the planned altitude to a winds level index 0–11 and its combo text. For
            ' example, FPAlt 8000 falls in 7501–10500, giving index 3 and "9000". Negative values
            ' and values above 99999 fall to Case Else, giving 0 and "None".
            Select Case fp.FPAlt


                Case 0 To 1500
                    i = 0
                    s = "None"
                Case 1501 To 4500
                    i = 1
                    s = "3000"
                Case 4501 To 7500
                    i = 2
                    s = "6000"
                Case 7501 To 10500
                    i = 3
                    s = "9000"
                Case 10501 To 15000
                    i = 4
                    s = "12000"
                Case 15001 To 21000
                    i = 5
                    s = "18000"
                Case 21001 To 26000
                    i = 6
                    s = "24000"
                Case 26001 To 32000
                    i = 7
                    s = "30000"
                Case 32001 To 36000
                    i = 8
                    s = "34000"
                Case 36001 To 40000
                    i = 9
                    s = "38000"
                Case 40001 To 46000
                    i = 10
                    s = "45000"
                Case 46001 To 99999
                    i = 11
                    s = "FL500"
                Case Else
                    i = 0
                    s = "None"

            End Select


            ' i is at most 11, so CByte cannot overflow.
            ASA_Data.ASAMapImage.WindsLevel = CByte(i)

            ASA_Data.mMap.ShowWindsAtCombo.Text = s

            ' The map is redrawn only after range, route, reference point and winds level are all
            ' set.
            ASA_Data.mMap.Refresh_Map()


            ASA_Engine.HideControls(2)

            ASA_Data.mMainUI.EnableButtons(2)


        Else

            Dim VMC_Error As New PeldaTo.DraroFen_Util_Msg(ASA_Data.autoScaleSize)

            VMC_Error.StartPosition = FormStartPosition.CenterScreen

            VMC_Error.Message = " No Flight Plan, No map "

            VMC_Error.Title = " Nothing to do "

            VMC_Error.ButtonStyle = PeldaTo.DraroFen_Util_Msg.eButtonStyle.OKOnly

            VMC_Error.MessageIcon = PeldaTo.DraroFen_Util_Msg.eMessageIcon.Error

            VMC_Error.ShowDialog()

            VMC_Error.Close()

            VMC_Error.Dispose()

            Exit Sub

        End If

    End Sub

    Public Sub btn_ChangeFlightPlan_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim fpUI As User_FlightPlan.Main_UI

        Dim mPath As String = vbNullString

        mPath = ASA_FilesClass.GetFSMyDocumentsPath(False, True)

        If mPath = vbNullString Then

            ' Used when the documents path lookup returns nothing. IIf evaluates both paths, and
            ' only an exact lowercase "fsx" selects the FSX path.
            mPath = CStr(IIf(ASA_Data.fsVersion = "fsx", ASA_Data.FSXMyDocsPath, ASA_Data.FS9MyDocsPath))

        End If

        fpUI = New User_FlightPlan.Main_UI(ASA_Data.autoScaleSize, ASA_Data.fsVersion, ASA_Data.ASAAppPath, mPath, ASA_Data.SimSelection, ASA_Data.PlanSpeed)

        fpUI.ShowDialog()

        ' The chosen speed is read back before the dialog is disposed, so later plans start from
        ' the same value.
        ASA_Data.PlanSpeed = fpUI.mPlanSpeed

        fpUI.Dispose()

        ' On cancel, fp and the route stations are left unchanged.
        If FlightPlan.FlightPlanCancelled = True Then

            Exit Sub

        End If

        fp = FlightPlan.FlightPlanData

        Dim plan As FlightPlan.FPStruct = FlightPlan.FlightPlanData

        ' Route stations are built only when the plan has a destination, and extra virtual
        ' stations are added before CreateRouteStations reads fp.
        If Not plan.Destination.AirportICAO Is Nothing Then

            'Add possible AI stations to the route.

            ASA_VirtualStations.Add_RouteExtraStations()

            ASA_Smoothing.CreateRouteStations(fp)

        End If


    End Sub

    Private Sub btn_DownloadXG_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim mGeneralMessage As PeldaTo.DraroFen_Util_Msg

        Dim plan As FlightPlan.FPStruct = FlightPlan.FlightPlanData

        If plan.Destination.AirportICAO Is Nothing Then

            mGeneralMessage = New PeldaTo.DraroFen_Util_Msg(ASA_Data.autoScaleSize)

            mGeneralMessage.StartPosition = FormStartPosition.CenterScreen

            mGeneralMessage.Message = " No Flight Plan, no download, Plan a Flight first "

            mGeneralMessage.Title = " Flight Plan Error "

            mGeneralMessage.ButtonStyle = PeldaTo.DraroFen_Util_Msg.eButtonStyle.OKOnly

            mGeneralMessage.MessageIcon = PeldaTo.DraroFen_Util_Msg.eMessageIcon.Exclamation

            mGeneralMessage.ShowDialog()


            ' The dialog is closed and disposed only if closing it has not already disposed it.
            If mGeneralMessage.IsDisposed = False Then

                mGeneralMessage.Close()

                mGeneralMessage.Dispose()

            End If

        Else

            ' With a destination present, graphics are installed using the route-average mode.
            ASA_WxInfluenced.AutoInstallXGraphics(ASA_WxInfluenced.InstallMode.RouteAverage)

        End If


    End Sub

    Private Sub PrintDocument_PrinterSettingsRead(ByVal sender As Object, ByVal e As EventArgs)

        Dim PrintDialog1 As New PrintDialog()
        PrintDialog1.Document = PrintDataGridDocument

        If PrintDialog1.ShowDialog() = DialogResult.OK Then

            ' Prints only the grid document; the text reader is created over the briefing text
            ' after the grid job is sent.
            Me.PrintDataGridDocument.Print()

            streamToPrint = New StringReader(Info_BriefingTextBox.Text)

            PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Print Briefing Requested by user", "Briefing_Control", False, True)

        End If


    End Sub

    Private Sub Print_DataGridViewToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim PrintDialog1 As New PrintDialog()
        PrintDialog1.Document = PrintDataGridDocument

        If PrintDialog1.ShowDialog() = DialogResult.OK Then

            PrintDataGridDocument.Print()

            streamToPrint = New StringReader(Info_BriefingTextBox.Text)

            ' The text document reuses the printer settings chosen in the dialog, so both
            ' documents go to the same printer.
            PrintBriefingTextDocument.PrinterSettings = PrintDataGridDocument.PrinterSettings

            ' streamToPrint is set to the start of the briefing text just before this second job
            ' prints.
            PrintBriefingTextDocument.Print()

            PeldaTo.DraroFen_Logging.LogMessage(ASA_Data.ASAAppData, "Print Briefing Requested by user", "Briefing_Control", False, True)

        End If

    End Sub

    Private Sub PrintDataGridDocument_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)

        'A left-justified StringFormat object
        'used for left-aligning data in the cells.

        If sfLeft IsNot Nothing Then sfLeft.Dispose()
        ' Templates from an earlier job are disposed before new ones are created, so repeated
        ' prints do not leave old controls or formats undisposed.
        If sfCenter IsNot Nothing Then sfCenter.Dispose()
        If btnCell IsNot Nothing Then btnCell.Dispose()
        If cbCell IsNot Nothing Then cbCell.Dispose()
        If cmbCell IsNot Nothing Then cmbCell.Dispose()

        sfLeft = New StringFormat()
        sfLeft.Alignment = StringAlignment.Near
        sfLeft.LineAlignment = StringAlignment.Center
        sfLeft.Trimming = StringTrimming.EllipsisCharacter

        sfCenter = New StringFormat()
        sfCenter.LineAlignment = StringAlignment.Center
        sfCenter.FormatFlags = StringFormatFlags.NoWrap
        sfCenter.Trimming = StringTrimming.EllipsisCharacter

        'A button used as a template for rendering button
        'cells.

        btnCell = New Button()

        'A check box used as a template for rendering
        'check box cells.

        cbCell = New CheckBox()

        'A combo box used as a template for rendering
        'combo box cells.

        cmbCell = New ComboBox()

        'The total width of all the GridViewColumn
        'columns to be printed.

        GridWidth = 0

        ' The sum is taken once per job, so column resizing during a job does not change the
        ' scaling.
        For Each GridColumn As DataGridViewColumn In AS_BriefingDataGrid.Columns

            GridWidth += GridColumn.Width

        Next GridColumn

        'The page number of the DataGridView page about
        ' to be printed.

        CurPage = 1

        'A flag that indicates whether the grid header
        ' needs printing or not.

        NewPage = True

        'The row index at which to start printing the
        'next DataGridView page.

        AS_BriefingDataGrid_Print_Row = 0

    End Sub

    Private Sub PrintDataGridDocument_Printpage(ByVal sender As Object,
ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim RowsOnPage As Short

        ' Static lists keep column positions, widths and types between PrintPage calls. They are
        ' rebuilt only when CurPage is 1, which happens once per job after BeginPrint.
        Static columnLefts As New ArrayList()
        Static columnWidths As New ArrayList()
        Static columnTypes As New ArrayList()
        Static CellHeight As Short

        Dim ColumnIndex As Short
        Dim ColumnLeft As Short
        Dim RowTop As Short
        Dim ColumnWidth As Short
        Dim GridRow As DataGridViewRow
        Dim ButtonBmp As Bitmap
        Dim CheckBoxBmp As Bitmap
        Dim CheckBoxGraphics As Graphics
        Dim ComboBoxBmp As Bitmap
        Dim CellRect As Rectangle
        Dim ImgSize As Size

        RowTop = CShort(e.MarginBounds.Top)

        ColumnLeft = CShort(e.MarginBounds.Left)

        If CurPage = 1 Then

            columnLefts.Clear()
            columnWidths.Clear()
            columnTypes.Clear()

            For Each GridColumn As DataGridViewColumn In AS_BriefingDataGrid.Columns

                ' This reduces to column width times margin width over total grid width, floored.
                ' For example, a 100-wide column in a 400-wide grid on a 650-wide margin gives
                ' Floor(162.5) = 162.
                ColumnWidth = CShort(Math.Floor(GridColumn.Width / GridWidth * GridWidth * (e.MarginBounds.Width / GridWidth)))

                ' Overwritten on each pass, so the row height for the whole job comes from the
                ' last column's header height plus 11.
                CellHeight = CShort(e.Graphics.MeasureString(GridColumn.HeaderText, GridColumn.InheritedStyle.Font, ColumnWidth).Height + 11)

                columnLefts.Add(ColumnLeft)
                columnWidths.Add(ColumnWidth)
                columnTypes.Add(GridColumn.GetType())

                ColumnLeft += ColumnWidth

            Next

        End If

        Do While AS_BriefingDataGrid_Print_Row <
           AS_BriefingDataGrid.Rows.Count

            GridRow = AS_BriefingDataGrid.Rows(AS_BriefingDataGrid_Print_Row)

            ' The next row is drawn one CellHeight below RowTop, so its bottom is RowTop + 2 ×
            ' CellHeight. If that passes the bottom margin, the page ends and the row is kept for
            ' the next page.
            If RowTop + CellHeight * 2 > e.MarginBounds.Height + e.MarginBounds.Top Then

                PrintFooter(e, RowsOnPage)

                NewPage = True

                CurPage += 1

                e.HasMorePages = True

                Exit Sub

            End If

            If NewPage = True Then

                Dim TitleFont As New Font(AS_BriefingDataGrid.Font, FontStyle.Bold)

                ' The title sits above the top margin, 13 units above its own measured height.
                e.Graphics.DrawString(BriefingTitle,
                TitleFont, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top -
                e.Graphics.MeasureString(BriefingTitle, TitleFont, e.MarginBounds.Width).Height - 13)

                TitleFont.Dispose()

                ' Headers always start at the top margin, and data rows follow one CellHeight
                ' below.
                RowTop = CShort(e.MarginBounds.Top)

                ColumnIndex = 0

                'These are the headers for the columns
                For Each GridColumn As DataGridViewColumn In AS_BriefingDataGrid.Columns

                    e.Graphics.FillRectangle(Brushes.LightGray,
                    New Rectangle(CInt(columnLefts(ColumnIndex)), RowTop, CInt(columnWidths(ColumnIndex)), CellHeight))

                    e.Graphics.DrawRectangle(Pens.Black,
                    New Rectangle(CInt(columnLefts(ColumnIndex)), RowTop, CInt(columnWidths(ColumnIndex)), CellHeight))

                    e.Graphics.DrawString(GridColumn.HeaderText, GridColumn.InheritedStyle.Font, Brushes.Black,
                    New RectangleF(CSng(columnLefts(ColumnIndex)), RowTop, CSng(columnWidths(ColumnIndex)), CellHeight), sfLeft)

                    ColumnIndex += 1

                Next

                NewPage = False

            End If

            RowTop += CellHeight

            ColumnIndex = 0

            For Each Cel As DataGridViewCell In GridRow.Cells

                ' Types are matched exactly with Is, so a subclass of a listed column type gets
                ' only the cell border. Cells are read in index order, the same order used to
                ' build the column lists.
                If columnTypes(ColumnIndex) Is GetType(DataGridViewTextBoxColumn) OrElse columnTypes(ColumnIndex) Is GetType(DataGridViewLinkColumn) Then

                    If Not Cel.Value Is Nothing Then

                        e.Graphics.DrawString(Cel.Value.ToString, Cel.InheritedStyle.Font, Brushes.Black,
                        New RectangleF(CSng(columnLefts(ColumnIndex)), RowTop, CSng(columnWidths(ColumnIndex)), CellHeight), sfLeft)

                    End If

                ElseIf columnTypes(ColumnIndex) Is GetType(DataGridViewButtonColumn) Then

                    btnCell.Text = Cel.Value.ToString

                    btnCell.Size = New Size(CInt(columnWidths(ColumnIndex)), CellHeight)

                    ButtonBmp = New Bitmap(btnCell.Width, btnCell.Height)

                    btnCell.DrawToBitmap(ButtonBmp, New Rectangle(0, 0, ButtonBmp.Width, ButtonBmp.Height))

                    e.Graphics.DrawImage(ButtonBmp, New Point(CInt(columnLefts(ColumnIndex)), RowTop))

                    ButtonBmp.Dispose()

                ElseIf columnTypes(ColumnIndex) Is GetType(DataGridViewCheckBoxColumn) Then

                    ' The check box template is 14 × 14 and is drawn centred in a white cell-sized
                    ' bitmap. For a 60 × 30 cell the offset is (23, 8).
                    cbCell.Size = New Size(14, 14)

                    cbCell.Checked = CBool(Cel.Value)

                    CheckBoxBmp = New Bitmap(CInt(columnWidths(ColumnIndex)), CellHeight)

                    CheckBoxGraphics = Graphics.FromImage(CheckBoxBmp)

                    CheckBoxGraphics.FillRectangle(Brushes.White, New Rectangle(0, 0, CheckBoxBmp.Width, CheckBoxBmp.Height))

                    cbCell.DrawToBitmap(CheckBoxBmp, New Rectangle(CInt((CheckBoxBmp.Width - cbCell.Width) / 2), CInt((CheckBoxBmp.Height - cbCell.Height) / 2), cbCell.Width, cbCell.Height))

                    e.Graphics.DrawImage(CheckBoxBmp, New Point(CInt(columnLefts(ColumnIndex)), RowTop))

                    CheckBoxGraphics.Dispose()

                    CheckBoxBmp.Dispose()

                ElseIf columnTypes(ColumnIndex) Is GetType(DataGridViewComboBoxColumn) Then

                    ' An empty combo box image is drawn first, then the value text is drawn over
                    ' it, inset 1 unit from the left and narrowed by 16 to clear the drop-down
                    ' arrow.
                    cmbCell.Size = New Size(CInt(columnWidths(ColumnIndex)), CellHeight)

                    ComboBoxBmp = New Bitmap(cmbCell.Width, cmbCell.Height)

                    cmbCell.DrawToBitmap(ComboBoxBmp, New Rectangle(0, 0, ComboBoxBmp.Width, ComboBoxBmp.Height))

                    e.Graphics.DrawImage(ComboBoxBmp, New Point(CInt(columnLefts(ColumnIndex)), RowTop))

                    ComboBoxBmp.Dispose()

                    e.Graphics.DrawString(Cel.Value.ToString, Cel.InheritedStyle.Font, Brushes.Black,
                    New RectangleF(CSng(columnLefts(ColumnIndex) + 1), RowTop, CSng(columnWidths(ColumnIndex) - 16), CellHeight), sfCenter)

                ElseIf columnTypes(ColumnIndex) Is GetType(DataGridViewImageColumn) Then

                    CellRect = New Rectangle(CInt(columnLefts(ColumnIndex)), RowTop, CInt(columnWidths(ColumnIndex)), CellHeight)

                    ' The image is centred at its natural size and is not scaled to fit the cell.
                    ImgSize = CType(Cel.Value, Image).Size

                    e.Graphics.DrawImage(Cel.Value,
                    New Rectangle(CInt(columnLefts(ColumnIndex) + CInt((CellRect.Width - ImgSize.Width) / 2)),
                    RowTop + CInt((CellRect.Height - ImgSize.Height) / 2),
                    CType(Cel.Value, Image).Width, CType(Cel.Value, Image).Height))

                End If

                ' Every cell gets a border whatever its type, including columns matched by no
                ' branch.
                e.Graphics.DrawRectangle(Pens.Black,
                New Rectangle(CInt(columnLefts(ColumnIndex)), RowTop, CInt(columnWidths(ColumnIndex)), CellHeight))

                ColumnIndex += 1

            Next

            AS_BriefingDataGrid_Print_Row += 1

            ' RowsOnPage is local, so it counts only rows on the current page and is what
            ' PrintFooter receives.
            RowsOnPage += 1

        Loop

        ' Reached only when every row has been printed, so PrintFooter reports CurPage as the
        ' total page count.
        PrintFooter(e, RowsOnPage)

        e.HasMorePages = False

    End Sub

End Class

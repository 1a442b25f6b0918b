' Layout of the Briefing panel. Briefing_Control.Designer.vb belongs to another control and stays
' out of the build; this file creates the controls declared in Briefing_Control.vb and points the
' other names the briefing's code files use for the same controls at them.
Partial Public Class Briefing_Control

    ' Other names of the controls declared in Briefing_Control.vb (set in InitializeComponent).
    Friend WithEvents FP_Route_Data_Grid, AS_BriefingDataGrid, ASA_WaypointGrid, WaypointListBox As System.Windows.Forms.DataGridView
    Friend WithEvents Public_Flight_Planning_Notes_RichTextBox, Info_BriefingTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents PrintDataGridDocument, PrintBriefingTextDocument As System.Drawing.Printing.PrintDocument
    ' Controls the code uses that Briefing_Control.vb does not declare.
    Friend WithEvents chkAverageTotalWindandTemp As System.Windows.Forms.CheckBox
    Friend WithEvents lb_calibri As System.Windows.Forms.Label

    ' The working copy of the flight plan that Process_Route_Data (Briefing_Control.RouteData) reads.
    Private gg As User_FlightPlan.FlightPlan.FPStruct
    ' Install question state (Briefing_Control.NewPlan DoFPMessageBox).
    Private ShowingInstallOption As Boolean
    Private AutoInstallThisPlan As Boolean
    ' Simulator process names are ASA_Constants' under other names; the log name of the nav data.
    Private Const fs9Process_Name As String = FS9_PROC
    Private Const fsxProcess_Name As String = FSX_PROC
    Private Const cNAVDATA As String = "NAVDATA"
    ' Sections of the exported flight plan around the waypoints (Briefing_Control.ExportPlan): each ends the
    ' section before it with a blank line.
    Private Const VFR_FP_Tmpl As String = vbCrLf
    Private Const VFR_window As String = vbCrLf

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()

        Me.BackColor = System.Drawing.Color.FromArgb(40, 50, 60)
        Me.ForeColor = System.Drawing.Color.White
        Me.Name = "Briefing_Control"
        Me.Size = New System.Drawing.Size(853, 599)

        Me.Label1 = AddLabel(3, 5, 75, "Departure")
        Me.Label_DepartureID = AddLabel(80, 5, 60, "")
        Me.Label2 = AddLabel(145, 5, 75, "Destination")
        Me.Label_DestinationID = AddLabel(222, 5, 60, "")
        Me.Label3 = AddLabel(287, 5, 65, "Alternate")
        Me.Label_AlternateID = AddLabel(355, 5, 60, "")
        Me.Label4 = AddLabel(3, 27, 75, "Cruise alt")
        Me.Label_CruiseAlt = AddLabel(80, 27, 60, "")
        Me.Label8 = AddLabel(145, 27, 75, "Speed")
        Me.Label_Speed = AddLabel(222, 27, 60, "")
        Me.Label9 = AddLabel(287, 27, 65, "Waypoints")
        Me.Label_Waypoints = AddLabel(355, 27, 60, "")

        Me.DataGridView1.Location = New System.Drawing.Point(3, 50)
        Me.DataGridView1.Size = New System.Drawing.Size(600, 300)
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.FromArgb(40, 50, 60)
        Me.DataGridView1.ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(50, 120, 215)
        Me.DataGridView1.EnableHeadersVisualStyles = False
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.RowHeadersVisible = False
        Me.Controls.Add(Me.DataGridView1)
        Me.RichTextBox1.Location = New System.Drawing.Point(3, 356)
        Me.RichTextBox1.Size = New System.Drawing.Size(600, 238)
        Me.RichTextBox1.ReadOnly = True
        Me.Controls.Add(Me.RichTextBox1)

        Me.btn_Refresh = AddButton(610, 50, "Refresh")
        Me.btn_change_flight_plan = AddButton(610, 80, "Change flight plan")
        Me.btn_add_waypoint = AddButton(610, 110, "Add waypoint")
        Me.btn_delete_waypoint = AddButton(610, 140, "Delete waypoint")
        Me.btn_Print = AddButton(610, 170, "Print")
        Me.btn_print_log = AddButton(610, 200, "Print nav log")
        Me.btn_Export_Plan = AddButton(610, 230, "Export plan")
        Me.btn_Summary = AddButton(610, 260, "Summary")
        Me.btn_InstallXGraphics = AddButton(610, 290, "Install weather")
        Me.btn_InstallGEPRO = AddButton(610, 320, "Install airports")
        Me.HiFiButton1 = AddButton(610, 350, "Refresh route")
        Me.chk_surfaceinfo = AddCheckBox(610, 385, "Surface info")
        Me.chkAverageTotalWindandTemp = AddCheckBox(610, 407, "Average wind and temperature")
        Me.lb_calibri = AddLabel(610, 432, 230, "")
        Me.lb_calibri.Font = New System.Drawing.Font("Calibri", 10.0!)

        Me.Timer1.Interval = 1000
        Me.Timer2.Interval = 1000

        ' The other names of the same controls.
        Me.FP_Route_Data_Grid = Me.DataGridView1 : Me.AS_BriefingDataGrid = Me.DataGridView1
        Me.ASA_WaypointGrid = Me.DataGridView1 : Me.WaypointListBox = Me.DataGridView1 : Me.dg_FlightPlan = Me.DataGridView1
        Me.Public_Flight_Planning_Notes_RichTextBox = Me.RichTextBox1 : Me.Info_BriefingTextBox = Me.RichTextBox1
        Me.PrintDataGridDocument = Me.PrintDocument1 : Me.pd_doc = Me.PrintDocument1
        Me.PrintBriefingTextDocument = Me.PrintDocument2 : Me.pgd_print = Me.PrintDocument2
        Me.lbl_DepartureICAO = Me.Label_DepartureID : Me.lbl_DestinationICAO = Me.Label_DestinationID
        Me.lbl_AlternateICAO = Me.Label_AlternateID : Me.lbl_FlightPlanAltitude = Me.Label_CruiseAlt
        Me.lbl_FlightPlanSpeed = Me.Label_Speed : Me.lbl_WaypointCount = Me.Label_Waypoints
        Me.btn_ChangeFlightPlan = Me.btn_change_flight_plan : Me.btn_RefreshGPWeather = Me.btn_InstallGEPRO
        Me.tmr_FlightPlan = Me.Timer1 : Me.tmr_FlightLevels = Me.Timer2

        ' The handlers the code files hold.
        AddHandler btn_Refresh.Click, AddressOf btn_Refresh_Click
        AddHandler btn_change_flight_plan.Click, AddressOf btn_ChangeFlightPlan_Click
        AddHandler btn_add_waypoint.Click, AddressOf btn_add_waypoint_Click
        AddHandler btn_delete_waypoint.Click, AddressOf btn_delete_waypoint_Click
        AddHandler btn_Print.Click, AddressOf Print_DataGridViewToolStripButton_Click
        AddHandler btn_print_log.Click, AddressOf PrintDocument_PrinterSettingsRead
        AddHandler btn_Export_Plan.Click, AddressOf Export_FP_Click
        AddHandler btn_Summary.Click, AddressOf Button4_click
        AddHandler btn_InstallXGraphics.Click, AddressOf btn_DownloadXG_Click
        AddHandler btn_InstallGEPRO.Click, AddressOf btnInstallAirports_Click
        AddHandler HiFiButton1.Click, AddressOf Refresh_btn_Click
        AddHandler DataGridView1.CellDoubleClick, AddressOf FPList_CellDBLClick
        AddHandler PrintDocument1.BeginPrint, AddressOf PrintDataGridDocument_BeginPrint
        AddHandler PrintDocument1.PrintPage, AddressOf PrintDataGridDocument_Printpage
        AddHandler PrintDocument2.PrintPage, AddressOf PrintPage
        AddHandler Timer1.Tick, AddressOf EnableAvionicsTimer
        AddHandler Me.VisibleChanged, AddressOf MapObjectCreated

        Me.ResumeLayout(False)
    End Sub

    Private Function AddButton(x As Integer, y As Integer, text As String) As HiFiSimControls.HiFiButton
        Dim b As New HiFiSimControls.HiFiButton()
        b.Location = New System.Drawing.Point(x, y) : b.Size = New System.Drawing.Size(235, 26) : b.Text = text
        Me.Controls.Add(b)
        Return b
    End Function
    Private Function AddLabel(x As Integer, y As Integer, w As Integer, text As String) As System.Windows.Forms.Label
        Dim l As New System.Windows.Forms.Label()
        l.Location = New System.Drawing.Point(x, y) : l.Size = New System.Drawing.Size(w, 18) : l.Text = text
        Me.Controls.Add(l)
        Return l
    End Function
    Private Function AddCheckBox(x As Integer, y As Integer, text As String) As System.Windows.Forms.CheckBox
        Dim c As New System.Windows.Forms.CheckBox()
        c.Location = New System.Drawing.Point(x, y) : c.Size = New System.Drawing.Size(235, 20) : c.Text = text
        Me.Controls.Add(c)
        Return c
    End Function

    ' --- Members the briefing's code calls and no file defines ---------------------------------

    ''' <summary>Refresh_AI_Code (Briefing_Control.ExportPlan) refreshes the route like the Refresh button.</summary>
    Private Sub Refresh_AI_Code()
        btn_Refresh_Click(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Prepares one line of the briefing text for the printer (Briefing_Control.Waypoints PrintPage):
    ''' DrawString has no tab stops here, so tabs become spaces.
    ''' </summary>
    Private Function CheckAddFingers(ByVal line As String) As String
        Return line.Replace(vbTab, "    ")
    End Function
End Class

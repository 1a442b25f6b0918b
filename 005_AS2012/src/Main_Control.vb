' Hosts a user control that combines a scrolling log box, a progress bar with status label, an
' embedded web browser and a tree-node menu. Other code sets NewProgPercentage and fills the
' PeldaTo.HiFi_Logging message queue, and Timer1 polls both once Init_Form_Items has enabled it.
' Each tick moves the progress bar; at 100 the timer stops itself, hides the bar and label, and
' enlarges the browser. Tree node clicks are matched by text to either browser navigation or
' handlers on ASA_Data.mMainUI and ASA_Data.mBriefing. CloseMe stops the polling.
Imports PeldaTo
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Math
Imports System.IO
Imports System.IO.Path
Public Class Main_Control

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.UpdateStyles()

    End Sub

    ''' <summary>
    ''' Written by other code and read only by Timer1_Tick, which clamps values above 100 before
    ''' giving them to the progress bar.
    ''' </summary>
    Public NewProgPercentage As Integer = 0
    Private myTreeNode As String()
    Private beenSelected As Boolean
    Private ToolTip_TreeView As ToolTip
    ''' <summary>
    ''' Marks when the log box last took in the message queue, so only queue updates newer than this
    ''' are appended.
    ''' </summary>
    Dim LastLogTime As DateTime = Now()

    Private Sub CreateMyToolTip()
        If Not ToolTip_TreeView Is Nothing Then
            ToolTip_TreeView.Dispose()
        End If

        ' Create the ToolTip.
        ToolTip_TreeView = New ToolTip()

        ' Set up the delays for the ToolTip.
        ToolTip_TreeView.AutoPopDelay = 10000
        ToolTip_TreeView.InitialDelay = 500
        ToolTip_TreeView.ReshowDelay = 500
        ToolTip_TreeView.ShowAlways = False

        ToolTip_TreeView.ShowAlways = True
        ToolTip_TreeView.Active = False
        ToolTip_TreeView.Active = True
        ToolTip_TreeView.ShowAlways = False
        ToolTip_TreeView.ShowAlways = True
    End Sub

    Public Sub SetUpTreeView()

    End Sub

    Private Function findindex(ByVal sname As String) As Integer
        Dim index As Integer
        Return index
    End Function

    ''' <summary>
    ''' Keeps the first occurrence of each string in its original order, comparing every item with
    ''' all kept items; for example {"a","b","a"} gives {"a","b"}. An empty input returns Nothing
    ''' rather than an empty array.
    ''' </summary>
    Private Function RemoveDuplicateItems(ByVal arrSource As String()) As String()
        Dim blnFound As Boolean
        Dim arrDest() As String = Nothing
        Dim intCounter, intCount, intDestIndex As Integer

        For intCounter = 0 To arrSource.Length - 1
            If intCounter = 0 Then
                ReDim arrDest(0)
                arrDest(0) = arrSource(0)
            Else
                blnFound = False
                For intCount = 0 To arrDest.Length - 1
                    If arrDest(intCount) = arrSource(intCounter) Then
                        blnFound = True
                        Exit For
                    End If
                Next
                If blnFound = False Then
                    intDestIndex += 1
                    ReDim Preserve arrDest(intDestIndex)
                    arrDest(intDestIndex) = arrSource(intCounter)
                    blnFound = False
                End If
            End If
        Next intCounter
        Return arrDest
    End Function

    Public Sub Update_Form_Items()
        If Not PeldaTo.HiFi_Logging.MessageQueue Is Nothing _
        AndAlso (PeldaTo.HiFi_Logging.LastUpdate <> Nothing _
        And PeldaTo.HiFi_Logging.LastUpdate > LastLogTime) Then
            ' Once the box holds more than 30000 characters it is emptied before appending, which
            ' bounds its size.
            If TextBox_ASLog.Text.Length > 30000 Then
                TextBox_ASLog.Text = Nothing
            End If
            LastLogTime = Now()
            TextBox_ASLog.Text += PeldaTo.HiFi_Logging.MessageQueue
            Dim totalstr As String = PeldaTo.HiFi_Logging.MessageQueue, tstart As Int64

            ' Assumes the queue ends in a two-character line break; dropping it lets LastIndexOf
            ' find the break before the last line. For a queue "A\r\nBC\r\n" appended to 10
            ' existing characters, the trimmed text "A\r\nBC" gives index 1, so 5 - 1 = 4 and 17 -
            ' 4 = 13, the position of "B".
            totalstr = totalstr.Substring(0, totalstr.Length - 2)
            tstart = totalstr.LastIndexOf(vbCrLf)
            If tstart < 0 Then
                ' With no inner line break, -2 makes the offset equal the full queue length, so
                ' the caret goes to the start of the appended text.
                tstart = -2
            End If
            tstart = totalstr.Length - tstart
            tstart = TextBox_ASLog.Text.Length - tstart

            ' The queue is cleared only after its text has been copied and measured, so no message
            ' is appended twice.
            PeldaTo.HiFi_Logging.ClearMessageQueue()

            TextBox_ASLog.SelectionStart = CInt(tstart)
            TextBox_ASLog.ScrollToCaret()
            TextBox_ASLog.Update()
        End If

    End Sub

    Public Sub Init_Form_Items()
        Timer1.Enabled = True
    End Sub

    Public Sub CloseMe()
        Timer1.Enabled = False
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If NewProgPercentage > 100 Then NewProgPercentage = 100
        ProgressBar_Status.Value = NewProgPercentage
        ProgressBar_Status.Update()
        If ProgressBar_Status.Value = 100 Then
            Label_Status.Text = "Complete"
            Label_Status.Update()
            Timer1.Enabled = False
            ' Sleeps one second on the UI thread so "Complete" stays visible before the bar and
            ' label are hidden.
            Threading.Thread.Sleep(1000)
            ProgressBar_Status.Visible = False
            Label_Status.Visible = False
            Label_Status.Update()
            ProgressBar_Status.Update()
            ' The freed space goes to the browser, whose height of 422 is multiplied by
            ' ASA_Data.autoScaleSize.
            WebBrowser1.Height = CInt(422 * ASA_Data.autoScaleSize)
            WebBrowser1.Refresh()
        End If
    End Sub

    Private Sub btn_back_Click(sender As Object, e As EventArgs)
        WebBrowser1.GoBack()
    End Sub

    Private Sub WebBrowser1_Navigated(sender As Object, e As WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        Dim sURL As String = WebBrowser1.Url.ToString()

    End Sub

    Private Sub btn_refresh_Click(sender As Object, e As EventArgs)
        WebBrowser1.Refresh()
    End Sub

    Private Sub btn_stop_Click(sender As Object, e As EventArgs)
        Dim TrueFLAG As Boolean
        TrueFLAG = beenSelected
    End Sub

    Private Sub btn_forward_Click(sender As Object, e As EventArgs)
        WebBrowser1.GoForward()
    End Sub

    Private Sub btn_go_Click(sender As Object, e As EventArgs)
        WebBrowser1.Navigate("http://www.startpage.example/")
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        If e.Node.Text Is Nothing Then Exit Sub
        ' Upper-casing the node text makes the match below case-insensitive; text that matches no
        ' case does nothing.
        Dim myNodeName As String = UCase(e.Node.Text)
        Select Case myNodeName
            Case "HOME"
                WebBrowser1.Navigate("http://www.startpage.example/")
            Case "HIFI_REPORT"
                ' Forwards the tree event's own sender and arguments to the main UI's button
                ' handlers.
                ASA_Data.mMainUI.btn_report_Click(sender, e)
            Case "REASON_BRIEFING"
                ASA_Data.mMainUI.btn_briefing_Click(sender, e)
                ASA_Data.mBriefing.btn_ChangeFlightPlan_Click(sender, e)
            Case "REASON_FLIGHTPLAN"
                ASA_Data.mMainUI.btn_wx_config_Click(sender, e)
            Case "REASON_LOAD"
                ASA_Data.mMainUI.btn_open_Click(sender, e)
            Case "REASON_SAVE"
                ASA_Data.mMainUI.btn_save_Click(sender, e)
            Case "HIFI_MANUALS"
                ' ASAAppPath is joined directly to the file name, so it must already end with a
                ' path separator.
                WebBrowser1.Navigate("file:///" & ASA_Data.ASAAppPath & "HiFi_SimManual.htm")
            Case "AEROSIM_MANUALS"
                WebBrowser1.Navigate("file:///" & ASA_Data.ASAAppPath & "AeroSIM_EditorManual.htm")
            Case "HIFI_ONLINE"
                WebBrowser1.Navigate("http://www.simvendor.example/manuals/")
            Case "ABOUT_HIFI_WSITE"
                ' Opens the site through the system's default handler instead of the embedded
                ' browser.
                System.Diagnostics.Process.Start("http://www.simvendor.example/")
        End Select
        Exit Sub

    End Sub

End Class

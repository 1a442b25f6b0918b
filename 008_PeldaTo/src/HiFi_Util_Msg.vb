''' <summary>
''' A message dialog whose title, text, icon, button style and optional textbox or combo box are set
''' through properties before it is shown. The Load handler loads an icon bitmap from the startup
''' folder and then calls Button_Layout, which reads those settings once to show, hide or relabel
''' the controls. In progress mode the OK button is hidden and a progress bar appears;
''' updateProgress advances it and closes the form when it reaches 100. The OK and Cancel handlers
''' record an eResult and copy the typed text or combo choice into NewName and SelectedItem. With
''' Delayed_Cancel set, Cancel leaves the form open and only raises the Canceled flag, which a
''' running loop can poll.
''' </summary>
Public Class HiFi_Util_Msg
    Private _Path As String
    Private _Msg As String
    Private _Title As String
    ''' <summary>
    ''' OkCancel is the layout used when the caller never sets ButtonStyle.
    ''' </summary>
    Private _ButtonStyle As eButtonStyle = eButtonStyle.OkCancel
    Private _ProgressStyle As Boolean = False
    Private _TextboxRequired As Boolean = False
    Private _ComboRequired As Boolean = False
    Private _Result As eResult
    Private _eIcon As eMessageIcon
    Private _CancelRequired As Boolean = False
    Private _CancelRequested As Boolean = False
    Private _DelayCancel As Boolean = False
    ''' <summary>
    ''' Multiplies the progress bar width in Button_Layout; Load turns a zero into 1 first, so the
    ''' bar is never sized to zero width.
    ''' </summary>
    Private _scale As Single = 1
    Private _ReturnText As String
    Private _selected_item As String

    ''' <summary>
    ''' The scale is kept for Button_Layout. For example, 1.25 makes the cancellable progress bar
    ''' 305 * 1.25 = 381.25 wide, which becomes 381 when assigned to the Integer width.
    ''' </summary>
    Public Sub New(ByVal autoScaleSize As Single)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _scale = autoScaleSize
    End Sub

    ''' <summary>
    ''' Filled from the trimmed textbox only when OK is pressed while TextboxRequired is True;
    ''' otherwise it keeps whatever was assigned before.
    ''' </summary>
    Public Property NewName() As String
        Get
            Return _ReturnText
        End Get
        Set(ByVal Value As String)
            _ReturnText = Value
        End Set
    End Property

    ''' <summary>
    ''' Set on every combo selection change, and again from the combo when OK is pressed with
    ''' ComboRequired set.
    ''' </summary>
    Public Property SelectedItem() As String
        Get
            Return _selected_item
        End Get
        Set(ByVal Value As String)
            _selected_item = Value
        End Set
    End Property
    Property Message() As String
        Get
            Return _Msg
        End Get
        Set(ByVal Value As String)
            _Msg = Value
        End Set
    End Property
    Property Title() As String
        Get
            Return _Title
        End Get
        Set(ByVal Value As String)
            _Title = Value
        End Set
    End Property

    Property ButtonStyle() As eButtonStyle
        Get
            Return _ButtonStyle
        End Get
        Set(ByVal Value As eButtonStyle)
            _ButtonStyle = Value
        End Set
    End Property

    Property ProgressStyle() As Boolean
        Get
            Return _ProgressStyle
        End Get
        Set(ByVal Value As Boolean)
            _ProgressStyle = Value
        End Set
    End Property

    Property TextboxRequired() As Boolean
        Get
            Return _TextboxRequired
        End Get
        Set(ByVal Value As Boolean)
            _TextboxRequired = Value
        End Set
    End Property
    Property ComboRequired() As Boolean
        Get
            Return _ComboRequired
        End Get
        Set(ByVal Value As Boolean)
            _ComboRequired = Value
        End Set
    End Property

    ''' <summary>
    ''' _Result is never initialised and the enum's zero value is OK, so closing the window without
    ''' pressing a button reports OK.
    ''' </summary>
    ReadOnly Property ButtonDialogResult() As eResult
        Get
            Return _Result
        End Get
    End Property
    Property MessageIcon() As eMessageIcon
        Get
            Return _eIcon
        End Get
        Set(ByVal Value As eMessageIcon)
            _eIcon = Value
        End Set
    End Property

    Property CancelRequired() As Boolean
        Get
            Return _CancelRequired
        End Get
        Set(ByVal Value As Boolean)
            _CancelRequired = Value
        End Set
    End Property
    'Will be used to determine whether the button was pressed or 
    'form destroyed to cause downstram loops to end
    Property Canceled() As Boolean
        Get
            Return _CancelRequested
        End Get
        Set(ByVal Value As Boolean)
            _CancelRequested = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, the Cancel button only sets Canceled and changes the message; the form stays open
    ''' until code closes it.
    ''' </summary>
    Property Delayed_Cancel() As Boolean
        Get
            Return _DelayCancel
        End Get
        Set(ByVal Value As Boolean)
            _DelayCancel = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing leaves the combo untouched. An array replaces all items and selects the first, which
    ''' raises SelectedIndexChanged and so sets SelectedItem. An empty array still sets
    ''' SelectedIndex to 0 on an empty list, which the ComboBox rejects with an exception.
    ''' </summary>
    Public Sub PopulateCombo(ByVal values() As String)
        If Not values Is Nothing Then
            Me.SelectionComboBox.Items.Clear()
            For i As Integer = 0 To values.Length - 1
                Me.SelectionComboBox.Items.Add(values(i))
            Next
            Me.SelectionComboBox.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The later names are aliases that share the five base values, so the Select Case in Load
    ''' matches them too: Warning (1) gets the exclamation image. None and Msg_NoIcon equal
    ''' msgInformation, so they still show the information icon.
    ''' </summary>
    Public Enum eMessageIcon
        msgInformation = 0
        msgExclamation = 1
        msgQuestion = 2
        msgError = 3
        msgProgress = 4
        ' Callers' other names for the same icons.
        Information = msgInformation : Info = msgInformation : eInformation = msgInformation : msgInfo = msgInformation
        None = msgInformation : eNone = msgInformation : Msg_NoIcon = msgInformation : OKOnly = msgInformation : Custom_Icon1 = msgInformation
        Exclamation = msgExclamation : Warning = msgExclamation : e_Warning = msgExclamation : HiFiWarn = msgExclamation : hifi_exclamation = msgExclamation : ibmMsgImportant = msgExclamation
        Question = msgQuestion : QuestionIcon = msgQuestion : eQuestion = msgQuestion
        [Error] = msgError : Er = msgError : Critical = msgError : eStop = msgError
        Wait = msgProgress : Report = msgProgress
    End Enum

    ''' <summary>
    ''' The aliases resolve to the four base layouts. RetryCancel gets OK/Cancel captions, and
    ''' eYesNoCancel gets only Yes and No.
    ''' </summary>
    Public Enum eButtonStyle
        OkOnly = 0
        OkCancel = 1
        YesNo = 2
        None = 3
        ' Callers' other names for the same styles.
        OK = OkOnly : OKButton = OkOnly : OK_Only = OkOnly : e_OK_Only = OkOnly : eOKOnly = OkOnly : btnOK = OkOnly : btnOKOnly = OkOnly
        ButtonCloseOnly = OkOnly : Custom_OK = OkOnly : AbortOnly = OkOnly
        eOKCancel = OkCancel : Cancel_OK = OkCancel : RetryCancel = OkCancel : Cancel = OkCancel
        ButtonYesNo_Style = YesNo : btnYesNo = YesNo : eYesNoCancel = YesNo
        NoButtons = None
    End Enum

    ''' <summary>
    ''' Cancel is 1. Yes is an alias of OK, so the Yes button of the YesNo style reports OK.
    ''' </summary>
    Public Enum eResult
        OK = 0
        Cancel
        ' Callers' other names for OK (the Yes button of YesNo).
        eOK = OK : hifi_ok = OK : Yes = OK : btnYes = OK
    End Enum

    ''' <summary>
    ''' Called only from Load, so property changes made after the form has loaded do not change the
    ''' layout.
    ''' </summary>
    Private Sub Button_Layout()
        'Configure the buttons based on selected style
        If Not _ProgressStyle Then
            Select Case _ButtonStyle
                ' Only this style hides Cancel; the other styles leave it as set in the designer
                ' and only change its caption.
                Case eButtonStyle.OkOnly
                    btn_OK.Text = "&OK"
                    pg_bar.Visible = False
                    btn_Cancel.Enabled = False
                    btn_Cancel.Visible = False
                    Me.NewNameTextBox.Visible = IIf(_TextboxRequired, True, False)
                    Me.SelectionComboBox.Visible = IIf(_ComboRequired, True, False)

                Case eButtonStyle.OkCancel
                    btn_OK.Text = "&OK"
                    btn_Cancel.Text = "&Cancel"
                    pg_bar.Visible = False
                    Me.NewNameTextBox.Visible = IIf(_TextboxRequired, True, False)
                    Me.SelectionComboBox.Visible = IIf(_ComboRequired, True, False)

                Case eButtonStyle.YesNo
                    btn_OK.Text = "&Yes"
                    btn_Cancel.Text = "&No"
                    pg_bar.Visible = False
                    Me.NewNameTextBox.Visible = IIf(_TextboxRequired, True, False)
                    Me.SelectionComboBox.Visible = IIf(_ComboRequired, True, False)

                ' Both buttons are hidden, so the form can only be closed by the window itself or
                ' by calling code.
                Case eButtonStyle.None
                    btn_OK.Visible = False
                    btn_Cancel.Visible = False
                    pg_bar.Visible = False
                    Me.NewNameTextBox.Visible = IIf(_TextboxRequired, True, False)
                    Me.SelectionComboBox.Visible = IIf(_ComboRequired, True, False)
            End Select
        Else
            'Progress Bar Active so..
            'Clear Buttons & prepare & Show Progress Bar
            btn_OK.Visible = False
            ' OK is hidden, so Cancel takes OK's position and the bar is widened by 305 units
            ' times the scale.
            If _CancelRequired Then
                btn_Cancel.Enabled = True
                btn_Cancel.Left = btn_OK.Left
                pg_bar.Width = 305 * _scale

            Else
                btn_Cancel.Visible = False
            End If
            pg_bar.Visible = True
            pg_bar.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' value must lie within the bar's Minimum and Maximum, or setting Value throws. For example,
    ''' (40, "Copying") shows "Copying - 40 %". Refresh repaints both controls at once instead of
    ''' waiting for the message loop, and a value of exactly 100 closes the form.
    ''' </summary>
    Public Sub updateProgress(ByVal value As Integer, ByVal msg As String)
        pg_bar.Value = value
        MessageLabel.Text = msg & " - " & CType(value, String) & " %"
        MessageLabel.Refresh()
        pg_bar.Refresh()
        If pg_bar.Value = 100 Then Me.Close()
    End Sub


    Private Sub HiFiH_Util_Msg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _Path = Application.StartupPath
        HeaderLabel.Text = _Title
        MessageLabel.Text = _Msg
        Select Case _eIcon
            Case eMessageIcon.msgInformation
                ' Images are read from the startup folder; if a file is missing, the Bitmap
                ' constructor throws and Load does not reach Button_Layout.
                IconPictureBox.Image = New Bitmap(_Path + "/images/misc/info_bars/information.Bmp")
            Case eMessageIcon.msgExclamation
                IconPictureBox.Image = New Bitmap(_Path + "/images/misc/info_bars/exclamation.Bmp")
            Case eMessageIcon.msgError
                IconPictureBox.Image = New Bitmap(_Path + "/images/misc/info_bars/error3.Bmp")
            Case eMessageIcon.msgProgress
                IconPictureBox.Image = New Bitmap(_Path + "/images/misc/info_bars/download.Bmp")
            Case eMessageIcon.msgQuestion
                IconPictureBox.Image = New Bitmap(_Path + "/images/misc/info_bars/question.Bmp")
            Case Else
                IconPictureBox.Image = New Bitmap(_Path + "/images/misc/info_bars/information.Bmp")
        End Select

        ' The scale must be corrected before Button_Layout uses it for the bar width.
        If _scale = 0 Then _scale = 1
        Button_Layout()

    End Sub


    ''' <summary>
    ''' Sets the result to OK first, then copies any input the caller asked for. Each Required flag
    ''' is cleared after its value is read.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        _Result = eResult.OK
        If _TextboxRequired Then
            Me.NewName = Me.NewNameTextBox.Text.Trim
            _TextboxRequired = False
        End If
        If _ComboRequired Then
            Me.SelectedItem = CType(Me.SelectionComboBox.SelectedItem, String)
            _ComboRequired = False
        End If
        Me.Close()
    End Sub

    Private Sub Btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        _Result = eResult.Cancel

        ' The flag is set before the branch, so both the immediate close and the delayed cancel
        ' expose Canceled = True to a polling loop.
        _CancelRequested = True
        'If delayed, just tell process to cancel
        'otherwise clost the form which equals cancel
        If _DelayCancel Then
            ' The two carriage returns leave a blank line. Update repaints the label now, while
            ' the form stays open for the clean-up.
            MessageLabel.Text = "Cancel Request Acknowledged" & Chr(13) & Chr(13) & "Awaiting Clean-Up Process...."
            MessageLabel.Update()
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Keeps SelectedItem current even if the form is closed without pressing OK.
    ''' </summary>
    Private Sub cbo_selection_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectionComboBox.SelectedIndexChanged
        Me.SelectedItem = CType(Me.SelectionComboBox.SelectedItem, String)
    End Sub

    Private Sub btn_OK_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn_OK.KeyUp
        ' Enter released on the OK button acts as a click in every style except None, in which the
        ' button is hidden anyway.
        If (_ButtonStyle = eButtonStyle.OkCancel Or _ButtonStyle = eButtonStyle.OkOnly Or _ButtonStyle = eButtonStyle.YesNo) AndAlso e.KeyCode = Keys.Enter Then
            btn_OK_Click(sender, e)
        End If
    End Sub

End Class

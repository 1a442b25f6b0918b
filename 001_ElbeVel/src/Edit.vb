' Lets the user recolor a texture variant by scaling hue, saturation and brightness, previewing
' the result on a screenshot and then generating the new variant in the background. Extern_Init
' loads the variant chosen in the selector each time the control becomes visible, resetting the
' sliders under the bLoading guard. Slider moves restart a half-second timer, and only its tick
' recomputes the preview, so dragging does not recolor on every step. Saving shows a progress box,
' runs Generate_Color_Variant on a BackgroundWorker with the current factors and name, then
' reports the outcome and returns to the selector.
Imports System.Drawing
Imports System.Resources
Imports System.ComponentModel


Public Class Recolor
    ''' <summary>
    ''' While True, the slider and name change handlers return at once, so values set in code
    ''' neither restart the preview timer nor overwrite mName.
    ''' </summary>
    Private bLoading As Boolean
    Private mVariant As String = Nothing
    Private mVarPath As String = Nothing
    Private mH As Double = 1.0
    Private mS As Double = 1.0
    Private mL As Double = 1.0
    Private mName As String = "My New Variant"
    ''' <summary>
    ''' The editor's own copy of the screenshot. When it is Nothing, Update_Items still refreshes
    ''' the label but builds no preview.
    ''' </summary>
    Private mSS As Bitmap = Nothing
    ''' <summary>
    ''' Holds the progress box first, then the result box that replaces it when the work completes.
    ''' </summary>
    Private mMsgBox As FSXE_Msg

#Region "Threads"
    Private WithEvents mColorThread As BackgroundWorker
#End Region

    Public Sub New()

        bLoading = True

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.UserPaint, True)

        UpdateStyles()

        bLoading = False

    End Sub

    Private Sub setTooltips()

        ' Disposing the earlier tooltip keeps repeated calls from piling up ToolTip instances.
        If Not mTooltip Is Nothing Then
            mTooltip.Dispose()
        End If

        mTooltip = New ToolTip
        mTooltip.AutoPopDelay = 5000
        mTooltip.InitialDelay = 500
        mTooltip.ReshowDelay = 500
        mTooltip.ShowAlways = False

        ' Force the ToolTip text to be displayed whether Or Not the form is active.
        mTooltip.ShowAlways = True

        mTooltip.Active = False
        mTooltip.Active = True
        mTooltip.ShowAlways = False
        mTooltip.ShowAlways = True

    End Sub

    Private Sub Update_Items(Optional ByVal ResetPagination As Boolean = True, Optional SkipBackUpdate As Boolean = False)
        ' Each slider runs 0 to 200 around 100, a factor of 0 to 2 on hue, saturation and value.
        mH = os_Hue.Value / 100 : mS = os_Saturation.Value / 100 : mL = os_Brightness.Value / 100
        ' For example, a hue slider at 150 gives mH = 1.5 and the label reads "Hue x1.50".
        Label4.Text = "Hue x" & mH.ToString("0.00") & "   Saturation x" & mS.ToString("0.00") & "   Brightness x" & mL.ToString("0.00")
        If mSS Is Nothing Then Exit Sub
        Dim old As Image = PictureBox1.Image
        PictureBox1.Image = FSImaging.Manipulate.Color_Image_By_HSV(mSS, mH, mS, mL)
        ' The old preview is disposed only after it is replaced, so the picture box never paints a
        ' disposed image.
        If old IsNot Nothing Then old.Dispose()
    End Sub

    Public Sub Extern_Init(ByVal thisVar As String, ByVal thisvarpath As String, ByVal thisSS As Bitmap)
        bLoading = True
        mVariant = thisVar
        mVarPath = thisvarpath
        ' Copying the bitmap means that disposing or changing the selector's screenshot does not
        ' affect the preview source.
        mSS = If(thisSS Is Nothing, Nothing, New Bitmap(thisSS))
        PictureBox2.Image = mSS
        lbl_Title.Text = "Texture Editor - " & thisVar
        txt_Name.Text = thisVar & " Recolored"
        mName = txt_Name.Text
        ' Setting the sliders here would normally restart the timer, but bLoading suppresses that;
        ' the direct Update_Items call below redraws the preview instead.
        os_Hue.Value = 100 : os_Saturation.Value = 100 : os_Brightness.Value = 100
        Me.Enabled = True
        btn_Save.Enabled = True
        bLoading = False
        Update_Items(True, False)
        Exit Sub
    End Sub

    ''' <summary>
    ''' The editor works on the variant highlighted in the selector, loaded each time it is shown.
    ''' </summary>
    Private Sub Recolor_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged, Me.ParentChanged
        ' Both events can fire, so the load runs only once the control is visible, has a parent
        ' and the selector has a variant. Each showing resets the sliders to 100.
        If Visible AndAlso Parent IsNot Nothing AndAlso mSelector IsNot Nothing AndAlso mSelector.SelectedVariant IsNot Nothing Then
            Extern_Init(mSelector.SelectedVariant, mSelector.SelectedVariantPath, mSelector.SelectedScreenshot)
        End If
    End Sub

    Private Sub Poke_Timer()
        ' Disabling and re-enabling restarts the countdown, so a run of changes produces a single
        ' update 500 ms after the last one.
        If Timer1.Enabled = True Then Timer1.Enabled = False
        Timer1.Interval = 500
        Timer1.Enabled = True
    End Sub

    Private Sub os_Hue_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles os_Hue.ValueChanged
        If bLoading = True Then Exit Sub
        Poke_Timer()

    End Sub

    Private Sub os_Saturation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles os_Saturation.ValueChanged
        If bLoading = True Then Exit Sub
        Poke_Timer()

    End Sub

    Private Sub os_Brightness_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles os_Brightness.ValueChanged
        If bLoading = True Then Exit Sub
        Poke_Timer()

    End Sub

    Private Sub txt_Name_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Name.TextChanged
        If bLoading = True Then Exit Sub

        ' An emptied box is ignored, and mName keeps the last non-empty name.
        If txt_Name.Text.Length > 0 Then mName = txt_Name.Text

        If btn_Save.Enabled = False Then btn_Save.Enabled = True


    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Update_Items(True, False)
        ' Disabling the timer makes each poke produce exactly one tick.
        Timer1.Enabled = False
    End Sub

    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click

        mMsgBox = New FSXE_Msg
        mMsgBox.Title = "Recoloring Variation"
        mMsgBox.MessageIcon = FSXE_Msg.eMessageIcon.msgProgress
        mMsgBox.ProgressStyle = True
        MsgBoxActive = True
        mMsgBox.Show()
        mMsgBox.Refresh()
        mMsgBox.updateProgress(0, "Recoloring...." & vbCrLf & "Please Wait.............")

        ' A new worker is made for every save. Because the field is declared WithEvents, the
        ' Handles clauses below attach to each new instance.
        mColorThread = New BackgroundWorker
        mColorThread.WorkerReportsProgress = True
        mColorThread.RunWorkerAsync()

    End Sub

    Private Sub BackgroundWorker_mColorThread(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles mColorThread.DoWork
        ' Runs off the UI thread and reads the factor and name fields as they stand when the save
        ' starts.
        FSXE_Texture_Set_Functions.Generate_Color_Variant(mVariant, mVarPath, mH, mS, mL, mName, mColorThread)
    End Sub

    Private Sub BackgroundWorker_mColorThread_Prog(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles mColorThread.ProgressChanged
        mMsgBox.updateProgress(e.ProgressPercentage, "Recoloring...." & vbCrLf & "Please Wait.............")
        mMsgBox.Refresh()
    End Sub

    Private Sub BackgroundWorker_mColorThread_Done(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles mColorThread.RunWorkerCompleted


        mMsgBox.Close()
        mMsgBox = New FSXE_Msg
        mMsgBox.Title = "Recoloring Variation"
        mMsgBox.MessageIcon = FSXE_Msg.eMessageIcon.msgInformation
        mMsgBox.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
        ' An exception thrown in DoWork arrives here as e.Error rather than being raised.
        If e.Error Is Nothing Then
            mMsgBox.Message = "Your new variation has been generated!"
        Else
            mMsgBox.Message = "The variation could not be generated." & vbCrLf & e.Error.Message
        End If
        currControl = "Selector"
        popControls(currControl)
        HideControls(9)
        mainForm.btn_Edit.Enabled = True
        mainForm.btn_Update_Wx_Influenced.Visible = False
        mSelector.Selector_Init()
        mMsgBox.ShowDialog()
        mMsgBox.Close()
        MsgBoxActive = False


    End Sub

End Class

''' <summary>
''' Sky colouring: six sliders (red, green, blue, brightness, contrast, saturation, -100 to 100)
''' fill imaging_structs.mySkyTextureSetSettings, whose index 10 FSImaging.sky_Colorize applies.
''' The preview recolours the first texture of the selected day sky; Save writes the whole variant
''' recoloured to FSXEAppData\Temp through SaveSkyTetxures.
''' </summary>
Public Class sky_edit
    ''' <summary>
    ''' Private copy of the first .bmp found in the selected day sky folder, used only as the
    ''' preview source; it stays Nothing when no .bmp exists or loading fails.
    ''' </summary>
    Private mSource As Bitmap

    Public Sub New()
        InitializeComponent()
        ' The settings arrays must exist before any slider event fires, because UpdatePreview
        ' writes slot 10 without checking.
        ReDim_Settings()
    End Sub

    Private Shared Sub ReDim_Settings()
        With FSImaging.imaging_structs.mySkyTextureSetSettings
            ' The arrays are shared, so they are allocated once and slider values from an earlier
            ' form survive; ReDim x(10) gives slots 0 to 10, which makes index 10 valid.
            If .red Is Nothing Then
                ReDim .red(10) : ReDim .green(10) : ReDim .blue(10)
                ReDim .brightness(10) : ReDim .contrast(10) : ReDim .saturation(10)
            End If
        End With
    End Sub

    ''' <summary>Loads the preview source from the day sky variant now selected.</summary>
    Public Sub PopSkyEdit()
        lbl_Variant.Text = "Day sky: " & FSXE_Texture_Set_Props.mSkyDay
        ' The old copy is disposed before reloading, so switching variants does not keep the
        ' previous bitmap alive.
        If mSource IsNot Nothing Then mSource.Dispose() : mSource = Nothing
        Try
            For Each f As String In IO.Directory.GetFiles(FSXE_Texture_Set_Props.mSkyDayPath & FSXE_Texture_Set_Props.mSkyDay)
                If f.ToLower.EndsWith(".bmp") Then
                    Using img As New Bitmap(FSImaging.FilePath.Local(f))
                        ' Copying into a new Bitmap lets the Using block dispose the bitmap read
                        ' from the file, so mSource does not depend on it.
                        mSource = New Bitmap(img)
                    End Using
                    Exit For
                End If
            Next
        Catch ex As Exception
            FSXE_Logging.LogMessage("Sky edit preview: " & ex.Message, "error_log.txt")
        End Try
        ' This runs even when nothing loaded, so the preview is cleared and the current slider
        ' values are still stored.
        UpdatePreview()
    End Sub

    Private Sub Slider_ValueChanged(sender As Object, e As EventArgs) Handles tb_Red.ValueChanged, tb_Green.ValueChanged, tb_Blue.ValueChanged, tb_Brightness.ValueChanged, tb_Contrast.ValueChanged, tb_Saturation.ValueChanged
        UpdatePreview()
    End Sub

    Private Sub UpdatePreview()
        With FSImaging.imaging_structs.mySkyTextureSetSettings
            ' Slot 10 is written before the source check, so Save uses the slider values even when
            ' no preview exists.
            .red(10) = tb_Red.Value : .green(10) = tb_Green.Value : .blue(10) = tb_Blue.Value
            .brightness(10) = tb_Brightness.Value : .contrast(10) = tb_Contrast.Value : .saturation(10) = tb_Saturation.Value
        End With
        If mSource Is Nothing Then pic_Preview.Image = Nothing : Return
        ' The old image is disposed only after the new one is assigned, so the PictureBox never
        ' holds a disposed image.
        Dim old As Image = pic_Preview.Image
        pic_Preview.Image = FSImaging.Manipulate.Resize_Sky(FSImaging.sky_Colorize.processSkyTexture(mSource))
        If old IsNot Nothing Then old.Dispose()
    End Sub

    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        Cursor.Current = Cursors.WaitCursor
        ' SaveSkyTetxures takes its colour values from the shared settings that UpdatePreview
        ' filled.
        FSXE_Texture_Set_Functions.SaveSkyTetxures()
        Cursor.Current = Cursors.Default
        Dim msg As New FSXE_Msg
        msg.Title = "Sky Colouring"
        msg.Message = "The recoloured sky textures have been saved to " & FSXE_Data_Class.FSXEAppData & "\Temp"
        msg.MessageIcon = FSXE_Msg.eMessageIcon.msgInformation
        msg.ButtonStyle = FSXE_Msg.eButtonStyle.OkOnly
        msg.ShowDialog()
    End Sub
End Class

''' <summary>
''' Borderless prompt for six weather-influence levels. The caller sets the level properties and
''' Title before showing it, then reads them and ButtonDialogResult once it closes. The values are
''' kept in fields, so they can still be read after Close.
''' </summary>
Public Class FSXE_Update_Wx_Influenced_Dialog

#Region " Module Level Data and Enumerations "

    Public Enum eResult
        OK
        Cancel
    End Enum

    Private sTitle As String

    ''' <summary>
    ''' Starts as OK, because OK is the first enum member. Closing the form by any path other than
    ''' the Cancel button therefore reports OK.
    ''' </summary>
    Private sResult As eResult

    ''' <summary>
    ''' Each level holds 0 when its box is empty and at most 10 after any text change. A value set
    ''' by the caller is only checked once Load copies it into its box.
    ''' </summary>
    Private avgClouds As Integer
    Private avgVis As Integer
    Private avgSuWind As Integer
    Private avgAloftWind As Integer
    Private avgRainIntensity As Integer
    Private avgSnowIntensity As Integer

    ' This Boolean flag is used to trap text change event recursions when
    ' we encounter an error condition.  An error condition occurs when the
    ' user enters a value above the allowable range.  In that case we reset
    ' the value to the allowed maximum prior to exiting the dialog.  This is
    ' most conveniently done in TextChanged events, but they are annoyingly
    ' recursive when you have to change the text to prepare for a do over.
    ' We use this flag to avoid that problem.
    Private bErrorTrapping As Boolean = False

#End Region

#Region " Exposed Properties and Events "

    Public Property CloudCover() As Integer
        Get
            Return avgClouds
        End Get
        Set(ByVal Value As Integer)
            avgClouds = Value
        End Set
    End Property

    Public Property Visibility() As Integer
        Get
            Return avgVis
        End Get
        Set(ByVal Value As Integer)
            avgVis = Value
        End Set
    End Property

    Public Property SurfaceWind() As Integer
        Get
            Return avgSuWind
        End Get
        Set(ByVal Value As Integer)
            avgSuWind = Value
        End Set
    End Property

    Public Property AloftWind() As Integer
        Get
            Return avgAloftWind
        End Get
        Set(ByVal Value As Integer)
            avgAloftWind = Value
        End Set
    End Property

    Public Property RainIntensity() As Integer
        Get
            Return avgRainIntensity
        End Get
        Set(ByVal Value As Integer)
            avgRainIntensity = Value
        End Set
    End Property

    Public Property SnowIntensity() As Integer
        Get
            Return avgSnowIntensity
        End Get
        Set(ByVal Value As Integer)
            avgSnowIntensity = Value
        End Set
    End Property

    ''' <summary>
    ''' Read only in Load, so changing it after the form is shown does not update the header.
    ''' </summary>
    Public Property Title() As String
        Get
            Return sTitle
        End Get
        Set(ByVal Value As String)
            sTitle = Value
        End Set
    End Property

    Public ReadOnly Property ButtonDialogResult() As eResult
        Get
            Return sResult
        End Get
    End Property

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' The result is stored before Close so it is already in place when the caller reads it after
    ''' the form closes.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        sResult = eResult.OK
        Close()

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        sResult = eResult.Cancel
        Close()

    End Sub

    'If the keypress character is not a number or the backspace key then beep and eat the key
    Private Sub txt_AvgCloudCover_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AvgCloudCover.KeyPress

        ' Digits pass because IsNumeric accepts them. Backspace, character 8, is not numeric, so
        ' it has to be let through by its own test.
        If Not IsNumeric(e.KeyChar) And Not CStr(e.KeyChar) = Microsoft.VisualBasic.ChrW(8) Then

            e.KeyChar = ""
            Beep()

        End If

    End Sub

    ''' <summary>
    ''' Keeps CloudCover in step with the box while the user types, so nothing needs to be read back
    ''' when OK is pressed. MaxLength 2 limits typed values to 99, and anything from 11 to 99 is
    ''' rewritten as 10. For example, typing "25" leaves "10" in the box and CloudCover at 10.
    ''' </summary>
    Private Sub txt_AvgCloudCover_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AvgCloudCover.TextChanged

        ' If we are already in an error condition (bErrorTrapping = True)
        ' then do not fire the event handler

        If Not bErrorTrapping Then

            ' Emptying the box with backspace sets the level to 0, which is below the 1 - 10 range
            ' named in the group box caption.
            If IsNumeric(txt_AvgCloudCover.Text.Trim) Then

                ' Setting the text to 10 raises TextChanged again, so the flag has to be raised
                ' before that assignment and lowered after it. The one flag is shared by all six
                ' boxes.
                If CInt(txt_AvgCloudCover.Text.Trim) <= 10 Then

                    CloudCover = CInt(txt_AvgCloudCover.Text.Trim)

                Else

                    ' Bad data, trap the error
                    bErrorTrapping = True

                    ' Reset the text - this will needlessly call the
                    ' event handler again, thats why we trap the event
                    ' we were already in and return it right away ;-)

                    txt_AvgCloudCover.Text = 10

                    ' Unset the Error Trapping Flag so subsequently
                    ' visits to this event handler do not fall throught
                    ' the error condition filter.

                    bErrorTrapping = False

                    ' Set the property
                    CloudCover = 10

                End If

            Else

                CloudCover = 0

            End If

        End If

    End Sub

    'If the keypress character is not a number or the backspace key then beep and eat the key
    Private Sub txt_AvgVisibility_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AvgVisibility.KeyPress

        If Not IsNumeric(e.KeyChar) And Not CStr(e.KeyChar) = Microsoft.VisualBasic.ChrW(8) Then

            e.KeyChar = ""
            Beep()

        End If

    End Sub

    ''' <summary>
    ''' Same rules as the cloud cover handler: an empty box gives 0, and 11 to 99 is capped to 10.
    ''' </summary>
    Private Sub txt_AvgVisibility_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AvgVisibility.TextChanged

        ' If we are already in an error condition (bErrorTrapping = True)
        ' then do not fire the event handler

        If Not bErrorTrapping Then

            If IsNumeric(txt_AvgVisibility.Text.Trim) Then

                If CInt(txt_AvgVisibility.Text.Trim) <= 10 Then

                    Visibility = CInt(txt_AvgVisibility.Text.Trim)

                Else

                    ' Bad data, trap the error
                    bErrorTrapping = True

                    ' Reset the text - this will needlessly call the
                    ' event handler again, thats why we trap the event
                    ' we were already in and return it right away ;-)

                    txt_AvgVisibility.Text = 10

                    ' Unset the Error Trapping Flag so subsequently
                    ' visits to this event handler do not fall throught
                    ' the error condition filter.

                    bErrorTrapping = False

                    ' Set the property
                    Visibility = 10

                End If

            Else

                Visibility = 0

            End If

        End If

    End Sub

    'If the keypress character is not a number or the backspace key then beep and eat the key
    Private Sub txt_AvgSurfaceWind_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AvgSurfaceWind.KeyPress

        If Not IsNumeric(e.KeyChar) And Not CStr(e.KeyChar) = Microsoft.VisualBasic.ChrW(8) Then

            e.KeyChar = ""
            Beep()

        End If

    End Sub

    ''' <summary>
    ''' Same rules as the cloud cover handler: an empty box gives 0, and 11 to 99 is capped to 10.
    ''' </summary>
    Private Sub txt_AvgSurfaceWind_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AvgSurfaceWind.TextChanged

        ' If we are already in an error condition (bErrorTrapping = True)
        ' then do not fire the event handler

        If Not bErrorTrapping Then

            If IsNumeric(txt_AvgSurfaceWind.Text.Trim) Then

                If CInt(txt_AvgSurfaceWind.Text.Trim) <= 10 Then

                    SurfaceWind = CInt(txt_AvgSurfaceWind.Text.Trim)

                Else

                    ' Bad data, trap the error
                    bErrorTrapping = True

                    ' Reset the text - this will needlessly call the
                    ' event handler again, thats why we trap the event
                    ' we were already in and return it right away ;-)

                    txt_AvgSurfaceWind.Text = 10

                    ' Unset the Error Trapping Flag so subsequently
                    ' visits to this event handler do not fall throught
                    ' the error condition filter.

                    bErrorTrapping = False

                    ' Set the property
                    SurfaceWind = 10

                End If

            Else

                SurfaceWind = 0

            End If

        End If

    End Sub

    'If the keypress character is not a number or the backspace key then beep and eat the key
    Private Sub txt_AvgAloftWind_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AvgAloftWind.KeyPress

        If Not IsNumeric(e.KeyChar) And Not CStr(e.KeyChar) = Microsoft.VisualBasic.ChrW(8) Then

            e.KeyChar = ""
            Beep()

        End If

    End Sub

    ''' <summary>
    ''' Same rules as the cloud cover handler: an empty box gives 0, and 11 to 99 is capped to 10.
    ''' </summary>
    Private Sub txt_AvgAloftWind_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AvgAloftWind.TextChanged

        ' If we are already in an error condition (bErrorTrapping = True)
        ' then do not fire the event handler

        If Not bErrorTrapping Then

            If IsNumeric(txt_AvgAloftWind.Text.Trim) Then

                If CInt(txt_AvgAloftWind.Text.Trim) <= 10 Then

                    AloftWind = CInt(txt_AvgAloftWind.Text.Trim)

                Else

                    ' Bad data, trap the error
                    bErrorTrapping = True

                    ' Reset the text - this will needlessly call the
                    ' event handler again, thats why we trap the event
                    ' we were already in and return it right away ;-)

                    txt_AvgAloftWind.Text = 10

                    ' Unset the Error Trapping Flag so subsequently
                    ' visits to this event handler do not fall throught
                    ' the error condition filter.

                    bErrorTrapping = False

                    ' Set the property
                    AloftWind = 10

                End If

            Else

                AloftWind = 0

            End If

        End If

    End Sub

    'If the keypress character is not a number or the backspace key then beep and eat the key
    Private Sub txt_AvgRainIntensity_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AvgRainIntensity.KeyPress

        If Not IsNumeric(e.KeyChar) And Not CStr(e.KeyChar) = Microsoft.VisualBasic.ChrW(8) Then

            e.KeyChar = ""
            Beep()

        End If

    End Sub

    ''' <summary>
    ''' Same rules as the cloud cover handler: an empty box gives 0, and 11 to 99 is capped to 10.
    ''' </summary>
    Private Sub txt_AvgRainIntensity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AvgRainIntensity.TextChanged

        ' If we are already in an error condition (bErrorTrapping = True)
        ' then do not fire the event handler

        If Not bErrorTrapping Then

            If IsNumeric(txt_AvgRainIntensity.Text.Trim) Then

                If CInt(txt_AvgRainIntensity.Text.Trim) <= 10 Then

                    RainIntensity = CInt(txt_AvgRainIntensity.Text.Trim)

                Else

                    ' Bad data, trap the error
                    bErrorTrapping = True

                    ' Reset the text - this will needlessly call the
                    ' event handler again, thats why we trap the event
                    ' we were already in and return it right away ;-)

                    txt_AvgRainIntensity.Text = 10

                    ' Unset the Error Trapping Flag so subsequently
                    ' visits to this event handler do not fall throught
                    ' the error condition filter.

                    bErrorTrapping = False

                    ' Set the property
                    RainIntensity = 10

                End If

            Else

                RainIntensity = 0

            End If

        End If

    End Sub

    'If the keypress character is not a number or the backspace key then beep and eat the key
    Private Sub txt_AvgSnowIntensity_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AvgSnowIntensity.KeyPress

        If Not IsNumeric(e.KeyChar) And Not CStr(e.KeyChar) = Microsoft.VisualBasic.ChrW(8) Then

            e.KeyChar = ""
            Beep()

        End If

    End Sub

    ''' <summary>
    ''' Same rules as the cloud cover handler: an empty box gives 0, and 11 to 99 is capped to 10.
    ''' </summary>
    Private Sub txt_AvgSnowIntensity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AvgSnowIntensity.TextChanged

        ' If we are already in an error condition (bErrorTrapping = True)
        ' then do not fire the event handler

        If Not bErrorTrapping Then

            If IsNumeric(txt_AvgSnowIntensity.Text.Trim) Then

                If CInt(txt_AvgSnowIntensity.Text.Trim) <= 10 Then

                    SnowIntensity = CInt(txt_AvgSnowIntensity.Text.Trim)

                Else

                    ' Bad data, trap the error
                    bErrorTrapping = True

                    ' Reset the text - this will needlessly call the
                    ' event handler again, thats why we trap the event
                    ' we were already in and return it right away ;-)

                    txt_AvgSnowIntensity.Text = 10

                    ' Unset the Error Trapping Flag so subsequently
                    ' visits to this event handler do not fall throught
                    ' the error condition filter.

                    bErrorTrapping = False

                    ' Set the property
                    SnowIntensity = 10

                End If

            Else

                SnowIntensity = 0

            End If

        End If

    End Sub

    ''' <summary>
    ''' Each assignment raises that box's TextChanged, which writes the property back through the
    ''' same rules. A caller value above 10 is therefore shown and kept as 10, e.g. 15 becomes 10. A
    ''' negative caller value passes through unchanged, since only the upper bound is checked.
    ''' </summary>
    Private Sub FSXE_Update_Wx_Influenced_Dialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lbl_Header.Text = sTitle
        txt_AvgCloudCover.Text = CloudCover
        txt_AvgVisibility.Text = Visibility
        txt_AvgSurfaceWind.Text = SurfaceWind
        txt_AvgAloftWind.Text = AloftWind
        txt_AvgSnowIntensity.Text = SnowIntensity
        txt_AvgRainIntensity.Text = RainIntensity

    End Sub

#End Region

End Class

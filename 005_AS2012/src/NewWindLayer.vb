' Runs a dialog for entering or editing one wind layer as seven strings held at indices 0 to 6 of
' an array: altitude, direction, speed, temperature, dewpoint, turbulence and shear. The caller
' hands that array in through initializeArray before the form loads. Each text box's TextChanged
' handler and each list's SelectedIndexChanged handler copy the control's value into a private
' field. Apply or OK then writes those fields back into the array, and OK also checks the array
' and closes only when the check passes.
Option Explicit On
Public Class NewWindLayer
    ''' <summary>
    ''' Working copies of the seven layer values. The control handlers keep them current, and
    ''' popArray writes them into layerArray.
    ''' </summary>
    Dim layerAlt, layerDirection, layerSpeed, layerTemp, layerDewpoint, layerTurbulence, layerShear As String
    ''' <summary>
    ''' Refers to the caller's array object, so writes made here are seen by the caller. It must
    ''' have indices 0 to 6.
    ''' </summary>
    Private layerArray() As String
    Dim isPopulated, blnLoading As Boolean
    Dim selectedAltitude As String
    Dim mAutoScaleSize As Single

    ''' <summary>
    ''' Must run before the form loads, because Load reads layerArray(0). mAutoScaleSize is later
    ''' passed to the warning box that OK shows.
    ''' </summary>
    Public Sub initializeArray(ByRef WindLayerArray() As String, ByVal altitude As String, ByVal autoScaleSize As Single)
        selectedAltitude = altitude
        layerArray = WindLayerArray
        mAutoScaleSize = autoScaleSize
    End Sub
    Private Sub NewWindLayer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        blnLoading = True
        txt_WindAlt.Text = String.Empty
        txt_WindDir.Text = String.Empty
        txt_WindSpd.Text = String.Empty
        txt_WindTemp.Text = String.Empty
        txt_WindDew.Text = String.Empty
        ' Clearing the lists before displayWindData leaves them with exactly the five turbulence
        ' and four shear entries it adds.
        cbo_WindTurb.Items.Clear()
        cbo_WindShear.Items.Clear()
        displayWindData()
        ' A set altitude entry marks an existing layer to edit. Otherwise the form starts a new
        ' layer with the first list entries selected. Setting the controls here raises their
        ' change handlers, which fill the private fields that popArray later copies.
        If layerArray(0) IsNot Nothing Then
            selectWindData()
        Else
            selectInitialData()
        End If
        blnLoading = False
    End Sub
    Private Sub displayWindData()
        For x As Integer = 0 To 4
            cbo_WindTurb.Items.Add(TurbulenceValue(x))
        Next
        For x As Integer = 0 To 3
            cbo_WindShear.Items.Add(ShearRate(x))
        Next
    End Sub
    ''' <summary>
    ''' Maps indices 0 to 4 to the turbulence list entries, and any other index gives the index 0
    ''' entry. Indices 3 and 4 use the same lookups as ShearRate indices 1 and 2.
    ''' </summary>
    Private Function TurbulenceValue(ByVal val As Integer) As String
        Select Case val
            Case 0
                Return g.av(1018881736)
            Case 1
                Return g.av(1018902639)
            Case 2
                Return g.av(1018902654)
            Case 3
                Return g.av(1018902602)
            Case 4
                Return g.av(1018902619)
            Case Else
                Return g.av(1018881736)
        End Select
    End Function
    ''' <summary>
    ''' Same pattern for the four shear entries, with an out-of-range index giving the index 0
    ''' entry.
    ''' </summary>
    Private Function ShearRate(ByVal val As Integer) As String
        Select Case val
            Case 0
                Return g.av(1018903485)
            Case 1
                Return g.av(1018902602)
            Case 2
                Return g.av(1018902619)
            Case 3
                Return g.av(1018903439)
            Case Else
                Return g.av(1018903485)
        End Select
    End Function
    Private Sub selectInitialData()
        ' Setting SelectedIndex raises SelectedIndexChanged, so layerTurbulence and layerShear get
        ' the first entries even if the user never opens the lists.
        cbo_WindTurb.SelectedIndex = 0
        cbo_WindShear.SelectedIndex = 0
    End Sub
    Private Sub selectWindData()
        selectWindAlt()
        selectWindDir()
        selectWindSpd()
        selectTemp()
        selectDewpoint()
        selectWindTurb()
        selectWindShear()
    End Sub
    Private Sub selectWindAlt()
        ' Each select helper skips a Nothing or empty entry and leaves the box empty, as Load
        ' cleared it. Assigning Text raises TextChanged, which copies the value into the matching
        ' field.
        If Not layerArray(0) Is Nothing And Not layerArray(0) = String.Empty Then
            txt_WindAlt.Text = layerArray(0)
        End If
    End Sub
    Private Sub selectWindDir()
        If Not layerArray(1) Is Nothing And Not layerArray(1) = String.Empty Then
            txt_WindDir.Text = layerArray(1)
        End If
    End Sub
    Private Sub selectWindSpd()
        If Not layerArray(2) Is Nothing And Not layerArray(2) = String.Empty Then
            txt_WindSpd.Text = layerArray(2)
        End If
    End Sub
    Private Sub selectTemp()
        If Not layerArray(3) Is Nothing And Not layerArray(3) = String.Empty Then
            txt_WindTemp.Text = layerArray(3)
        End If
    End Sub
    Private Sub selectDewpoint()
        If Not layerArray(4) Is Nothing And Not layerArray(4) = String.Empty Then
            txt_WindDew.Text = layerArray(4)
        End If
    End Sub
    Private Sub selectWindTurb()
        If Not layerArray(5) Is Nothing And Not layerArray(5) = String.Empty Then
            ' Searches for a list entry equal to the stored text. If none matches, no entry is
            ' selected and layerTurbulence keeps its previous value.
            For x As Integer = 0 To cbo_WindTurb.Items.Count - 1
                If cbo_WindTurb.Items(x) = CObj(layerArray(5)) Then
                    cbo_WindTurb.SelectedIndex = x
                    layerTurbulence = layerArray(5)
                    Exit For
                End If
            Next
        End If
    End Sub
    Private Sub selectWindShear()
        If Not layerArray(6) Is Nothing And Not layerArray(6) = String.Empty Then
            For x As Integer = 0 To cbo_WindShear.Items.Count - 1
                ' Same search for shear. An unmatched stored value leaves the shear list with no
                ' selection.
                If cbo_WindShear.Items(x) = CObj(layerArray(6)) Then
                    cbo_WindShear.SelectedIndex = x
                    layerShear = layerArray(6)
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub cbo_WindTurb_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbo_WindTurb.SelectedIndexChanged
        ' Keeps layerTurbulence in step with the list, so popArray writes the visible choice.
        layerTurbulence = CStr(cbo_WindTurb.Items(cbo_WindTurb.SelectedIndex))
    End Sub

    Private Sub cbo_WindShear_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbo_WindShear.SelectedIndexChanged
        layerShear = CStr(cbo_WindShear.Items(cbo_WindShear.SelectedIndex))
    End Sub

    Private Sub checkArray()
        ' Starts from True and clears it at the first failing entry. When the altitude entry
        ' equals one particular value, each entry only has to be set, non-empty and unequal to one
        ' other value. Otherwise the altitude must also be numeric and at least 3000, tested again
        ' on each pass. For example, 2500 fails at index 0, while 3000 lets the loop go on to the
        ' other entries.
        isPopulated = True
        For iLoop As Integer = 0 To 6
            If layerArray(0) = g.av(1018896674) Then
                If layerArray(iLoop) Is Nothing Or layerArray(iLoop) = String.Empty Or layerArray(iLoop) = g.av(1018824395) Then
                    isPopulated = False
                    Exit For
                End If
            Else
                ' OrElse stops at the first true test, so CDbl is reached only after IsNumeric has
                ' passed.
                If layerArray(iLoop) Is Nothing OrElse layerArray(iLoop) = String.Empty OrElse layerArray(iLoop) = g.av(1018824395) OrElse Not IsNumeric(layerArray(0)) OrElse CDbl(layerArray(0)) < 3000 Then
                    isPopulated = False
                    Exit For
                End If
            End If
        Next
    End Sub
    Private Sub btn_Apply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Apply.Click
        ' Copies the fields into the caller's array and keeps the dialog open. Unlike OK, it runs
        ' no check.
        popArray()
    End Sub
    Private Sub popArray()
        ' Overwrites all seven entries, so a field that no control ever set stores Nothing.
        layerArray(0) = layerAlt
        layerArray(1) = layerDirection
        layerArray(2) = layerSpeed
        layerArray(3) = layerTemp
        layerArray(4) = layerDewpoint
        layerArray(5) = layerTurbulence
        layerArray(6) = layerShear
    End Sub
    Private Sub btn_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ok.Click
        Dim updateMsg As New PeldaTo.HiFi_Util_Msg(mAutoScaleSize)
        ' The array is filled before checkArray because the check reads the array, not the fields.
        ' On failure a warning box is shown and the form stays open with its entries kept. The
        ' message box is disposed on both paths.
        popArray()
        checkArray()

        If isPopulated = True Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            With updateMsg
                .Message = g.av(1018896684)
                .Title = g.av(1018896607)
                .ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.e_OK_Only
                .MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.e_Warning
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                End If
            End With
        End If
        updateMsg.Dispose()
    End Sub
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub txt_WindTemp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_WindTemp.KeyPress
        Select Case txt_WindTemp.Text.Length
            Case 0
                ' With the box empty, a digit or either of two other characters is accepted. Once
                ' text exists, only digits and the first of those characters pass. Length measures
                ' the current text, not the caret position. Setting KeyChar to Chr(0) drops the
                ' key.
                If Not IsNumeric(e.KeyChar) And Not CStr(e.KeyChar) = g.av(1018903384) And Not CStr(e.KeyChar) = g.av(1018824395) Then
                    e.KeyChar = Chr(0)
                    Beep()
                End If
            Case Else
                If Not IsNumeric(e.KeyChar) And Not CStr(e.KeyChar) = g.av(1018903384) Then
                    e.KeyChar = Chr(0)
                    Beep()
                End If
        End Select
    End Sub

    Private Sub txt_WindTemp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_WindTemp.TextChanged
        layerTemp = txt_WindTemp.Text.Trim
    End Sub

    Private Sub txt_WindAlt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_WindAlt.KeyPress
        ' The altitude, direction and speed boxes accept digits plus one other character at any
        ' position.
        If Not IsNumeric(e.KeyChar) And Not CStr(e.KeyChar) = g.av(1018903384) Then
            e.KeyChar = Chr(0)
            Beep()
        End If
    End Sub

    Private Sub txt_WindAlt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_WindAlt.TextChanged
        layerAlt = txt_WindAlt.Text.Trim
    End Sub

    Private Sub txt_WindDir_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_WindDir.KeyPress
        If Not IsNumeric(e.KeyChar) And Not CStr(e.KeyChar) = g.av(1018903384) Then
            e.KeyChar = Chr(0)
            Beep()
        End If
    End Sub

    Private Sub txt_WindDir_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_WindDir.TextChanged
        layerDirection = txt_WindDir.Text.Trim
    End Sub

    Private Sub txt_WindSpd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_WindSpd.KeyPress
        If Not IsNumeric(e.KeyChar) And Not CStr(e.KeyChar) = g.av(1018903384) Then
            e.KeyChar = Chr(0)
            Beep()
        End If
    End Sub

    Private Sub txt_WindSpd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_WindSpd.TextChanged
        If Not txt_WindSpd.Text = String.Empty And Not txt_WindSpd.Text Is Nothing Then
            ' A speed over 200 replaces the text with a fixed value. That assignment raises
            ' TextChanged again, and the nested pass stores the new text before this pass stores
            ' it once more. For example, typing 250 leaves the box showing the fixed value. CInt
            ' runs only on non-empty text.
            If CInt(txt_WindSpd.Text.Trim) > 200 Then
                txt_WindSpd.Text = g.av(1018896445)
            End If
            ' Clearing the box skips this line, and the Else branch empties layerSpeed.
            layerSpeed = txt_WindSpd.Text.Trim
        Else
            layerSpeed = String.Empty
        End If
    End Sub

    Private Sub txt_WindDew_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_WindDew.KeyPress
        Select Case txt_WindDew.Text.Length
            Case 0
                ' Same rule as the temperature box: the extra character is allowed only while the
                ' box is empty.
                If Not IsNumeric(e.KeyChar) And Not CStr(e.KeyChar) = g.av(1018903384) And Not CStr(e.KeyChar) = g.av(1018824395) Then
                    e.KeyChar = Chr(0)
                    Beep()
                End If
            Case Else
                If Not IsNumeric(e.KeyChar) And Not CStr(e.KeyChar) = g.av(1018903384) Then
                    e.KeyChar = Chr(0)
                    Beep()
                End If
        End Select
    End Sub

    Private Sub txt_WindDew_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_WindDew.TextChanged
        layerDewpoint = txt_WindDew.Text.Trim
    End Sub
End Class

''' <summary>
''' Dialog for entering or editing one cloud layer held as a seven-slot string array: altitude,
''' thickness, turbulence, cover, type, shear and icing at indexes 0 to 6. The caller passes the
''' array through initializeArray before the form loads. Load fills the five combo boxes from the
''' lookup functions, then either shows the array's existing values or selects each list's first
''' entry. Control events copy every edit into the layer fields, and popArray writes those fields
''' back into the same array object the caller supplied. OK accepts only when checkArray finds all
''' seven slots filled, while Apply writes without checking.
''' </summary>
Public Class NewCloudLayer

    ''' <summary>
    ''' Working values for the seven slots; the text and combo change events keep them current, and
    ''' popArray copies them into layerArray.
    ''' </summary>
    Dim layerAlt As String
    Dim layerThickness As String
    Dim layerIcing As String
    Dim layerShear As String
    Dim layerTurbulence As String
    Dim layerCover As String
    Dim layerCloudType As String
    ''' <summary>
    ''' Refers to the caller's array object rather than a copy, and needs at least seven elements
    ''' because indexes 0 to 6 are read and written.
    ''' </summary>
    Dim layerArray() As String
    Dim blnLoading As Boolean
    Dim isPopulated As Boolean
    Dim selectedAltitude As String
    ''' <summary>
    ''' Passed to the warning message box built in btn_Ok_Click.
    ''' </summary>
    Dim mAutoscaleSize As Single

    ''' <summary>
    ''' Must run before the form is shown, because Load reads layerArray(0) and an unset array would
    ''' raise an exception there.
    ''' </summary>
    Public Sub initializeArray(ByRef cldLayerArray As String(), ByVal altitide As String, ByVal autoscalesize As Single)

        selectedAltitude = altitide
        layerArray = cldLayerArray
        mAutoscaleSize = autoscalesize

    End Sub

    Private Sub NewCloudLayer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        blnLoading = True

        txt_CloudAlt.Text = String.Empty
        txt_CloudThickness.Text = String.Empty
        ' The lists are emptied before refilling so each holds exactly the entries
        ' displayCloudData adds.
        cbo_CloudTurb.Items.Clear()
        cbo_CloudCover.Items.Clear()
        cbo_CloudType.Items.Clear()
        cbo_CloudShear.Items.Clear()
        cbo_CloudIcing.Items.Clear()

        displayCloudData()

        ' Only slot 0 decides the branch: a non-Nothing altitude restores every slot, otherwise
        ' all lists default to their first entry. An empty-string altitude still takes the restore
        ' branch, where selectCloudAlt skips it.
        If layerArray(0) IsNot Nothing Then
            selectCloudData()
        Else
            selectInitialData()
        End If

        blnLoading = False

    End Sub

    ''' <summary>
    ''' Loop bounds match each lookup's cases (five turbulence, five cover, four type, four shear
    ''' and five icing entries), so no entry here comes from a Case Else.
    ''' </summary>
    Private Sub displayCloudData()

        For iLoop As Integer = 0 To 4
            cbo_CloudTurb.Items.Add(TurbulenceValue(iLoop))
        Next

        For iLoop As Integer = 0 To 4
            cbo_CloudCover.Items.Add(CloudCoverage(iLoop))
        Next

        For iLoop As Integer = 0 To 3
            cbo_CloudType.Items.Add(CloudType(iLoop))
        Next

        For iLoop As Integer = 0 To 3
            cbo_CloudShear.Items.Add(ShearRate(iLoop))
        Next

        For iLoop As Integer = 0 To 4
            cbo_CloudIcing.Items.Add(IcingRate(iLoop))
        Next

    End Sub

    ''' <summary>
    ''' Maps an index to a list entry through g.av; an out-of-range index falls back to the index 0
    ''' entry.
    ''' </summary>
    Private Function CloudCoverage(ByVal Val As Integer) As String

        Select Case Val
            Case 0
                CloudCoverage = g.av(1018845100)
            Case 1
                CloudCoverage = g.av(1018902731)
            Case 2
                CloudCoverage = g.av(1018902737)
            Case 3
                CloudCoverage = g.av(1018902751)
            Case 4
                CloudCoverage = g.av(1018902565)
            Case Else
                CloudCoverage = g.av(1018845100)
        End Select
    End Function

    ''' <summary>
    ''' Unlike the other lookups, Case Else here falls back to the index 2 entry, not index 0.
    ''' </summary>
    Private Function CloudType(ByVal val As Integer) As String

        Select Case val
            Case 0
                CloudType = g.av(1018902579)
            Case 1
                CloudType = g.av(1018902590)
            Case 2
                CloudType = g.av(1018902536)
            Case 3
                CloudType = g.av(1018902554)
            Case Else
                CloudType = g.av(1018902536)
        End Select

    End Function

    Private Function TurbulenceValue(ByVal val As Integer) As String

        Select Case val
            Case 0
                TurbulenceValue = g.av(1018881736)
            Case 1
                TurbulenceValue = g.av(1018902639)
            Case 2
                TurbulenceValue = g.av(1018902654)
            Case 3
                TurbulenceValue = g.av(1018902602)
            Case 4
                TurbulenceValue = g.av(1018902619)
            Case Else
                TurbulenceValue = g.av(1018881736)
        End Select

    End Function


    Private Function IcingRate(ByVal val As Integer) As String

        Select Case val
            Case 0
                IcingRate = g.av(1018881736)
            Case 1
                IcingRate = g.av(1018903462)
            Case 2
                IcingRate = g.av(1018902654)
            Case 3
                IcingRate = g.av(1018903474)
            Case 4
                IcingRate = g.av(1018902619)
            Case Else
                IcingRate = g.av(1018881736)
        End Select

    End Function

    ''' <summary>
    ''' Four cases only, matching the 0 to 3 loop in displayCloudData.
    ''' </summary>
    Private Function ShearRate(ByVal val As Integer) As String

        Select Case val
            Case 0
                ShearRate = g.av(1018903485)
            Case 1
                ShearRate = g.av(1018902602)
            Case 2
                ShearRate = g.av(1018902619)
            Case 3
                ShearRate = g.av(1018903439)
            Case Else
                ShearRate = g.av(1018903485)
        End Select

    End Function

    ''' <summary>
    ''' Setting each SelectedIndex to 0 raises SelectedIndexChanged, which loads the first entry
    ''' into the matching field, so the five list fields start filled while altitude and thickness
    ''' stay Nothing.
    ''' </summary>
    Private Sub selectInitialData()

        txt_CloudAlt.Text = String.Empty
        txt_CloudThickness.Text = String.Empty

        cbo_CloudTurb.SelectedIndex = 0
        cbo_CloudCover.SelectedIndex = 0
        cbo_CloudType.SelectedIndex = 0
        cbo_CloudShear.SelectedIndex = 0
        cbo_CloudIcing.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Each helper skips a Nothing or empty slot, leaving its control as Load left it.
    ''' </summary>
    Private Sub selectCloudData()

        selectCloudAlt()
        selectCloudThickness()
        selectCloudTurb()
        selectCloudCover()
        selectCloudType()
        selectCloudShear()
        selectCloudIcing()

    End Sub

    Private Sub selectCloudAlt()

        ' Assigning Text raises txt_CloudAlt_TextChanged, which sets layerAlt, so no field
        ' assignment is needed here; a stored value above 99999 is replaced there as well.
        If Not layerArray(0) Is Nothing And Not layerArray(0) = String.Empty Then
            txt_CloudAlt.Text = layerArray(0)
        End If

    End Sub

    Private Sub selectCloudThickness()

        If Not layerArray(1) Is Nothing And Not layerArray(1) = String.Empty Then
            txt_CloudThickness.Text = layerArray(1)
        End If

    End Sub

    Private Sub selectCloudTurb()

        ' The stored string must equal an entry exactly; if none matches, the combo keeps no
        ' selection and layerTurbulence keeps its prior value, Nothing on a fresh dialog, so OK
        ' later reports the layer incomplete.
        If Not layerArray(2) Is Nothing And Not layerArray(2) = String.Empty Then

            For iLoop As Integer = 0 To cbo_CloudTurb.Items.Count - 1

                If cbo_CloudTurb.Items(iLoop) = layerArray(2) Then
                    cbo_CloudTurb.SelectedIndex = iLoop
                    layerTurbulence = layerArray(2)
                    Exit For
                End If
            Next

        End If

    End Sub

    Private Sub selectCloudCover()

        If Not layerArray(3) Is Nothing And Not layerArray(3) = String.Empty Then

            For iLoop As Integer = 0 To cbo_CloudCover.Items.Count - 1

                If cbo_CloudCover.Items(iLoop) = layerArray(3) Then
                    cbo_CloudCover.SelectedIndex = iLoop
                    layerCover = layerArray(3)
                    Exit For
                End If
            Next

        End If

    End Sub

    Private Sub selectCloudType()

        If Not layerArray(4) Is Nothing And Not layerArray(4) = String.Empty Then

            For iLoop As Integer = 0 To cbo_CloudType.Items.Count - 1

                If cbo_CloudType.Items(iLoop) = layerArray(4) Then
                    cbo_CloudType.SelectedIndex = iLoop
                    layerCloudType = layerArray(4)
                    Exit For
                End If
            Next

        End If

    End Sub

    Private Sub selectCloudShear()

        ' Same exact-match rule as selectCloudTurb, applied to slot 5.
        If Not layerArray(5) Is Nothing And Not layerArray(5) = String.Empty Then

            For iLoop As Integer = 0 To cbo_CloudShear.Items.Count - 1

                If cbo_CloudShear.Items(iLoop) = layerArray(5) Then
                    cbo_CloudShear.SelectedIndex = iLoop
                    layerShear = layerArray(5)
                    Exit For
                End If
            Next

        End If

    End Sub

    Private Sub selectCloudIcing()

        If Not layerArray(6) Is Nothing And Not layerArray(6) = String.Empty Then

            For iLoop As Integer = 0 To cbo_CloudIcing.Items.Count - 1

                If cbo_CloudIcing.Items(iLoop) = layerArray(6) Then
                    cbo_CloudIcing.SelectedIndex = iLoop
                    layerIcing = layerArray(6)

                    Exit For
                End If
            Next

        End If

    End Sub

    Private Sub cbo_CloudTurb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_CloudTurb.SelectedIndexChanged

        ' Items(SelectedIndex) needs a selection; every SelectedIndex assignment in this form sets
        ' an index inside the list.
        layerTurbulence = cbo_CloudTurb.Items(cbo_CloudTurb.SelectedIndex)

    End Sub

    Private Sub cbo_CloudCover_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_CloudCover.SelectedIndexChanged

        layerCover = cbo_CloudCover.Items(cbo_CloudCover.SelectedIndex)

    End Sub

    Private Sub cbo_CloudType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_CloudType.SelectedIndexChanged

        layerCloudType = cbo_CloudType.Items(cbo_CloudType.SelectedIndex)

    End Sub

    Private Sub cbo_CloudShear_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_CloudShear.SelectedIndexChanged

        layerShear = cbo_CloudShear.Items(cbo_CloudShear.SelectedIndex)

    End Sub

    Private Sub cbo_CloudIcing_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_CloudIcing.SelectedIndexChanged

        layerIcing = cbo_CloudIcing.Items(cbo_CloudIcing.SelectedIndex)

    End Sub

    Private Sub btn_Apply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Apply.Click

        ' Writes the current fields into the caller's array without validation and leaves the
        ' dialog open, so incomplete values can reach the caller.
        popArray()

    End Sub

    Private Sub checkArray()

        ' Starts true and turns false at the first of the seven slots that is Nothing, empty or
        ' equal to the g.av(1018824395) value; for example altitude "1200" with a blank thickness
        ' fails at slot 1.
        isPopulated = True

        For iLoop As Integer = 0 To 6
            If layerArray(iLoop) Is Nothing Or layerArray(iLoop) = String.Empty Or layerArray(iLoop) = g.av(1018824395) Then
                isPopulated = False
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Overwrites all seven slots, writing Nothing for any field never set, so even a failed OK
    ''' changes the caller's array.
    ''' </summary>
    Private Sub popArray()

        layerArray(0) = layerAlt
        layerArray(1) = layerThickness
        layerArray(2) = layerTurbulence
        layerArray(3) = layerCover
        layerArray(4) = layerCloudType
        layerArray(5) = layerShear
        layerArray(6) = layerIcing

    End Sub

    Private Sub btn_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ok.Click

        ' Created before the branch so the single Dispose below covers both paths.
        Dim msg As New PeldaTo.HiFi_Util_Msg(mAutoscaleSize)

        ' Order matters: checkArray inspects the array, so the fields must be written into it
        ' first.
        popArray()
        checkArray()

        ' On failure the warning is shown and the dialog stays open for correction.
        If isPopulated Then
            DialogResult = DialogResult.OK
            Me.Close()
        Else
            With msg
                .Message = g.av(1018903523)
                .Title = g.av(1018903365)
                .ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
                .MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.HiFiWarn
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    'do nothing
                End If
            End With
        End If

        msg.Dispose()

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        ' Cancel does not restore the array; values written by Apply or a failed OK remain with
        ' the caller.
        DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub txt_CloudAlt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CloudAlt.KeyPress

        ' Digits pass IsNumeric; the only other character let through is the one g.av(1018903384)
        ' returns.
        If Not IsNumeric(e.KeyChar) And Not e.KeyChar = g.av(1018903384) Then
            ' Replacing the key with Chr(0) discards it. Pasted text bypasses this handler, so
            ' TextChanged repeats the IsNumeric check before converting it.
            e.KeyChar = Chr(0)
            Beep()
        End If

    End Sub

    Private Sub txt_CloudAlt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CloudAlt.TextChanged

        ' Blank text clears layerAlt, so checkArray reports it as missing.
        If Not txt_CloudAlt.Text.Trim.Length = 0 Then
            ' Math.Round uses banker's rounding, so 99999.4 is kept while 99999.5 rounds to 100000
            ' and is replaced. Replacing Text raises this handler again, so layerAlt ends as the
            ' replacement text.
            If IsNumeric(txt_CloudAlt.Text.Trim) AndAlso Math.Round(CDbl(txt_CloudAlt.Text.Trim)) > 99999 Then
                txt_CloudAlt.Text = g.av(1018903200)
            End If
            ' Kept as trimmed text rather than a number, since the array holds strings.
            layerAlt = txt_CloudAlt.Text.Trim
        Else
            layerAlt = Nothing
        End If

    End Sub

    Private Sub txt_CloudThickness_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CloudThickness.KeyPress

        ' Same keystroke filter as the altitude box.
        If Not IsNumeric(e.KeyChar) And Not e.KeyChar = g.av(1018903384) Then
            e.KeyChar = Chr(0)
            Beep()
        End If

    End Sub

    Private Sub txt_CloudThickness_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CloudThickness.TextChanged

        If Not txt_CloudThickness.Text.Trim.Length = 0 Then
            ' The cap here is 90000: 90000.5 rounds to the even 90000 and is kept, while 90001 is
            ' replaced.
            If IsNumeric(txt_CloudThickness.Text.Trim) AndAlso Math.Round(CDbl(txt_CloudThickness.Text.Trim)) > 90000 Then
                txt_CloudThickness.Text = g.av(1018903212)
            End If
            layerThickness = txt_CloudThickness.Text.Trim
        Else
            ' A blank thickness becomes Nothing, which checkArray rejects.
            layerThickness = Nothing
        End If

    End Sub

End Class

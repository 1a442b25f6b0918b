' Keeps the pieces of a weather setup for a user control in the my*String fields and rebuilds them
' through ReassembleCloudString whenever an editing control changes. Wind layers live in
' myWorldWeather.Layers, which must stay parallel to cbo_Winds: item i is the altitude text of
' Layers(i), with index 0 as the 1500 base layer. The cloud and wind buttons pass a seven-slot
' string array (altitude, direction, speed, temperature, dewpoint, turbulence, shear) to a dialog
' and apply it after OK. The flags changingCloud, changingWind and loadingData stop selection and
' text handlers from acting while code is setting those controls itself.
Partial Public Class Wx_Config_Control
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Cached text pieces that ReassembleCloudString combines. Each is set by its own editing
    ''' handler, so a piece keeps its last value until its control changes again.
    ''' </summary>
    Private myDescString As String
    Private myWindString As String
    Private myVisString As String
    Private myCloudString As String
    Private myCloudTypeString As String
    Private myTempString As String
    Private myDewpointString As String
    Private myPressureString As String
    ''' <summary>
    ''' Holds the wind layer array. Every add, insert, change or remove here also updates cbo_Winds
    ''' at the same index, so the two stay in step.
    ''' </summary>
    Private myWorldWeather As WorldData.Weather.WeatherType
    ''' <summary>
    ''' changingCloud and changingWind are true while code sets a combo's SelectedIndex, so the
    ''' matching SelectedIndexChanged handler doesn't redraw the layer a second time.
    ''' </summary>
    Private changingCloud As Boolean
    Private changingWind As Boolean
    Private updatingSky As Boolean
    ''' <summary>
    ''' While true, the description, visibility, altimeter and sky handlers ignore changes, so
    ''' setting controls during a load or a forced selection doesn't rebuild the strings.
    ''' </summary>
    Private loadingData As Boolean


    ''' <summary>
    ''' Turns a sky cover code into its text. Codes 0 to 4 map to rising okta ranges, and any other
    ''' value falls back to "Clear skies", the same as 0.
    ''' </summary>
    Private Function SkyConDescription(ByVal e As Byte) As String
        Select Case e
            Case 0
                Return "Clear skies"
            Case 1
                Return "1 - 2 oktas"
            Case 2
                Return "3 - 4 oktas"
            Case 3
                Return "5 - 6 oktas"
            Case 4
                Return "7 - 8 oktas"
            Case Else
                Return "Clear skies"
        End Select
    End Function
    ''' <summary>
    ''' Groups haze codes into bands: 1–2 light haze, 3–4 haze, 5–7 light mist, 8 mist. Both 0 and
    ''' anything above 8 give "None".
    ''' </summary>
    Private Function HazeDescription(ByVal e As Byte) As String
        Select Case e

            Case 0
                Return "None"
            Case 1, 2
                Return "Light haze"
            Case 3, 4
                Return "Haze"
            Case 5, 6, 7
                Return "Light mist"
            Case 8
                Return "Mist"
            Case Else
                Return "None"
        End Select
    End Function
    ''' <summary>
    ''' The inverse of TurbulenceKey for its four names, so TurbulenceDesc(TurbulenceKey("Strong"))
    ''' gives "Strong" again. Codes outside 1, 8, 9 and 10 read back as "Light".
    ''' </summary>
    Private Function TurbulenceDesc(ByVal e As Byte) As String
        Select Case e
            'The weather engine offers a range of values for these settings, but it's a bit much for the average Joe. So we have them limited to a default few. 
            'Our values in this list needn't be anything particular, so long as we make sure that our KEY associated with the name is correct.
            'EG - "Light" = [1], does not mean 1 MUST be light, only that a text value of "Light" will translate to data value [1].
            Case 1
                Return "Light"
            Case 8
                Return "Moderate"
            Case 9
                Return "Strong"
            Case 10
                Return "Severe"
            Case Else
                Return "Light"
        End Select
    End Function
    Private Function TurbulenceKey(ByVal e As String) As Byte
        Dim s As String
        ' Matching ignores case, so "MODERATE" gives 8. Any text not listed, including an empty
        ' string, gets the same key as "Light".
        s = e.ToLower
        If s = "light" Then Return 1
        If s = "moderate" Then Return 8
        If s = "strong" Then Return 9
        If s = "severe" Then Return 10
        'Default case.
        Return 1
    End Function
    Private Function WindConKey(ByVal e As String) As Byte
        'The weather engine offers a range of values for these settings, but it's a bit much for the average Joe. So we have them limited to a default few. 
        'Our values in this list needn't be anything particular, so long as we make sure that our KEY associated with the name is correct.

        Dim s As String
        ' Matching is exact apart from case, so spacing has to match "light to moderate" to give
        ' 3. Unknown text returns 1, which is the same key as "light".
        s = e.ToLower
        If s = "light" Then Return 1
        If s = "light to moderate" Then Return 3
        If s = "light to strong" Then Return 5
        If s = "moderate to strong" Then Return 8

        'Default case.
        Return 1
    End Function
    Private Sub cmd_EditCloud_Click(sender As Object, e As EventArgs)
        'Edit the selected cloud layer.
        Dim wx As New NewCloudLayer
        ' Dim(6) makes seven slots, 0 to 6, one for each layer field that the dialog edits.
        Dim NewCloudArray(6) As String
        Dim layerIndex As Integer
        layerIndex = cbo_Clouds.SelectedIndex
        ' Needs a selected layer. With SelectedIndex at -1, reading Items(-1) throws before the
        ' dialog opens.
        NewCloudArray(0) = cbo_Clouds.Items(layerIndex)
        NewCloudArray(1) = txt_CloudDir.Text
        NewCloudArray(2) = txt_CloudSpeed.Text
        NewCloudArray(3) = txt_CloudTemp.Text
        NewCloudArray(4) = txt_CloudDP.Text
        NewCloudArray(5) = cbo_CloudTurb.Text
        NewCloudArray(6) = cbo_CloudShear.Text
        ' The same array object is read back after OK, so whatever the dialog stores in it reaches
        ' changeCloudLayer.
        wx.initializeArray(NewCloudArray, String.Empty, ASA_Data.autoScaleSize)
        wx.ShowDialog()
        If wx.DialogResult = System.Windows.Forms.DialogResult.OK Then
            If NewCloudArray Is Nothing = False Then
                changeCloudLayer(NewCloudArray, layerIndex)
                ' Redraws the edited layer so the text boxes show the stored values, not what was
                ' typed before.
                cloudLayerInfo(layerIndex)
            End If
            ' The strings are rebuilt only on OK. A cancelled dialog leaves the data and the
            ' display alone.
            Call ReassembleCloudString()
            RefreshDisplay()
        End If
        wx.Dispose()
    End Sub
    Private Sub cmd_RemoveCloud_Click(sender As Object, e As EventArgs)
        ' After removal the first remaining layer is selected, or nothing is selected when the
        ' list is empty.
        removeCloudLayer(cbo_Clouds.SelectedIndex)
        Call ReassembleCloudString()
        If Me.cbo_Clouds.Items.Count > 0 Then
            Me.cbo_Clouds.SelectedIndex = 0
        End If
        RefreshDisplay()
    End Sub
    Private Sub cmd_InsertCloud_Click(sender As Object, e As EventArgs)
        Dim defaultAlt As String
        Dim newCloudArray(6) As String
        Dim wx As New NewCloudLayer
        Dim layerIndex As Integer
        defaultAlt = String.Empty
        ' layerIndex is used here only to find the last combo entry, whose altitude text becomes
        ' the dialog's starting value. With no layers that value stays empty.
        layerIndex = 0
        If cbo_Clouds.Items.Count > 0 Then
            layerIndex = cbo_Clouds.Items.Count - 1
            defaultAlt = cbo_Clouds.Items.Item(layerIndex)
        End If
        wx.initializeArray(newCloudArray, defaultAlt, ASA_Data.autoScaleSize)
        wx.ShowDialog()
        If wx.DialogResult = System.Windows.Forms.DialogResult.OK Then
            If newCloudArray Is Nothing = False Then
                ' addNewCloudLayer returns the index where the layer landed, so the new layer is
                ' the one shown.
                cloudLayerInfo(addNewCloudLayer(newCloudArray))
            End If
            Call ReassembleCloudString()
            RefreshDisplay()
        End If
        wx.Dispose()
    End Sub
    Private Sub cbo_Clouds_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Skips redraws caused by code setting SelectedIndex while changingCloud is true.
        If changingCloud = False Then
            cloudLayerInfo(Me.cbo_Clouds.SelectedIndex())
        End If
    End Sub
    ''' <summary>
    ''' Keeps layers from index 1 up sorted by altitude by inserting before the first entry with a
    ''' higher altitude. Example: with entries 1500, 3000, 9000 and a new 6000, i=1 fails
    ''' (6000&lt;3000 is false), i=2 passes (6000&lt;9000), so it is inserted at 2 and 2 is
    ''' returned. An equal altitude goes after the existing one. CInt throws when the altitude isn't
    ''' numeric.
    ''' </summary>
    Private Function addNewWindLayer(e As String()) As Integer
        For i = 1 To cbo_Winds.Items.Count - 1 'Skip over position marker zero.
            If CInt(e(0)) < CInt(cbo_Winds.Items(i)) Then
                Call insertWindLayer(e, i)
                Return i
            End If
        Next
        'No insertions made. Put it in the back.
        Call addNewWindLayerAtEnd(e)
        ' Once appended, the new layer is the last combo item, so its index is Count-1.
        Return cbo_Winds.Items.Count - 1
    End Function
    Private Sub addNewWindLayerAtEnd(e As String())
        Dim n As Integer
        ' A Nothing array means there are no layers, so slot 0 is the first one.
        If myWorldWeather.Layers Is Nothing = False Then
            n = UBound(myWorldWeather.Layers) + 1
        Else
            n = 0
        End If
        ReDim Preserve myWorldWeather.Layers(n)
        ' An empty altitude, or one of exactly "1500", is stored as 1500 in both the combo and the
        ' layer. The combo item is added before the fields are set, and both land at index n.
        If e(0) Is Nothing = False And e(0) <> String.Empty And e(0) <> "1500" Then
            Me.cbo_Winds.Items.Add(e(0))
            myWorldWeather.Layers(n).AltitudeFT = CLng(e(0))
        Else
            Me.cbo_Winds.Items.Add("1500")
            myWorldWeather.Layers(n).AltitudeFT = 1500
        End If
        If e(1) Is Nothing = False And e(1) <> String.Empty Then
            myWorldWeather.Layers(n).DirectionT = CInt(e(1))
        Else
            myWorldWeather.Layers(n).DirectionT = 0
        End If
        If e(2) Is Nothing = False And e(2) <> String.Empty Then
            myWorldWeather.Layers(n).SpeedKT = CInt(e(2))
        Else
            myWorldWeather.Layers(n).SpeedKT = 0
        End If
        If e(3) Is Nothing = False And e(3) <> String.Empty Then
            myWorldWeather.Layers(n).Temperature = CSng(e(3))
        Else
            myWorldWeather.Layers(n).Temperature = 0
        End If
        If e(4) Is Nothing = False And e(4) <> String.Empty Then
            myWorldWeather.Layers(n).Dewpoint = CSng(e(4))
        Else
            myWorldWeather.Layers(n).Dewpoint = 0
        End If
        ' Empty fields fall back to 0, and empty turbulence or shear fall back to whatever
        ' WindTurbulenceKey("Clear skies") and ShearKey("") return.
        If e(5) Is Nothing = False And e(5) <> String.Empty Then
            myWorldWeather.Layers(n).Turbulence = WindTurbulenceKey(e(5))
        Else
            myWorldWeather.Layers(n).Turbulence = WindTurbulenceKey("Clear skies")
        End If
        If e(6) Is Nothing = False And e(6) <> String.Empty Then
            myWorldWeather.Layers(n).Shear = ShearKey(e(6))
        Else
            myWorldWeather.Layers(n).Shear = ShearKey("")
        End If
    End Sub
    Private Sub insertWindLayer(e As String(), m As Integer)
        'M is the index to insert into.
        'Move all data from this point down a single index, and make the specified index the position of the new layer.
        Dim newLayers(UBound(myWorldWeather.Layers) + 1) As WorldData.Weather.LayerType
        If e(0) Is Nothing = False And e(0) <> String.Empty Then
            ' Inserts into the combo at the same index m as the array, so the two lists stay in
            ' step.
            Me.cbo_Winds.Items.Insert(m, e(0))
        Else
            Me.cbo_Winds.Items.Insert(m, "1500")
        End If

        ' offset is 0 until the insertion point and 1 after it, so old layer i goes to i+offset.
        ' Example with three layers and m=1: new(0)=old0, new(1)=e, new(2)=old1, new(3)=old2.
        Dim offset As Integer = 0
        'Loop through the array from 0 to the last item.
        For i = 0 To UBound(myWorldWeather.Layers)
            ' m has to be between 0 and the old upper bound, or the new layer is never written.
            ' addNewWindLayer only passes indexes of existing combo items.
            If i <> m Then      'If this is the point for insertion, skip it.
                newLayers(i + offset).DirectionT = myWorldWeather.Layers(i).DirectionT
                newLayers(i + offset).SpeedKT = myWorldWeather.Layers(i).SpeedKT
                newLayers(i + offset).Temperature = myWorldWeather.Layers(i).Temperature
                newLayers(i + offset).Dewpoint = myWorldWeather.Layers(i).Dewpoint
                newLayers(i + offset).Turbulence = myWorldWeather.Layers(i).Turbulence
                newLayers(i + offset).Shear = myWorldWeather.Layers(i).Shear
                newLayers(i + offset).GustingToKT = myWorldWeather.Layers(i).GustingToKT
                newLayers(i + offset).IsVariable = myWorldWeather.Layers(i).IsVariable
                newLayers(i + offset).VariableTHigh = myWorldWeather.Layers(i).VariableTHigh
                newLayers(i + offset).VariableTLow = myWorldWeather.Layers(i).VariableTLow
                newLayers(i + offset).AltitudeFT = myWorldWeather.Layers(i).AltitudeFT
            Else
                'Insert the new data at this stage.
                newLayers(i).AltitudeFT = e(0)
                newLayers(i).DirectionT = e(1)
                newLayers(i).SpeedKT = e(2)
                newLayers(i).Temperature = e(3)
                newLayers(i).Dewpoint = e(4)
                newLayers(i).Turbulence = WindTurbulenceKey(e(5))
                newLayers(i).Shear = ShearKey(e(6))
                'The layer previously at this point moves down by one.
                newLayers(i + 1) = myWorldWeather.Layers(i)
                offset = 1      'All further conditions will move ahead by 1.
            End If
        Next
        ' The rebuilt array replaces the old one as a whole, which is why the loops above copy
        ' each field of every layer.
        myWorldWeather.Layers = Nothing
        myWorldWeather.Layers = newLayers
    End Sub
    Private Sub changeWindLayer(e As String(), m As Integer)
        'M is the index we need to modify.
        If e(0) Is Nothing = False And e(0) <> String.Empty And e(0) <> "1500" Then
            Me.cbo_Winds.Items(m) = e(0)
            myWorldWeather.Layers(m).AltitudeFT = CLng(e(0))
        ElseIf e(0) = "1500" Then
            Me.cbo_Winds.Items(m) = "1500"
            myWorldWeather.Layers(m).AltitudeFT = 1500
        End If
        If e(1) Is Nothing = False And e(1) <> String.Empty Then
            myWorldWeather.Layers(m).DirectionT = CInt(e(1))
        Else
            myWorldWeather.Layers(m).DirectionT = 0
        End If
        If e(2) Is Nothing = False And e(2) <> String.Empty Then
            myWorldWeather.Layers(m).SpeedKT = CInt(e(2))
        Else
            myWorldWeather.Layers(m).SpeedKT = 0
        End If
        If e(3) Is Nothing = False And e(3) <> String.Empty Then
            myWorldWeather.Layers(m).Temperature = CSng(e(3))
        Else
            myWorldWeather.Layers(m).Temperature = 0
        End If
        If e(4) Is Nothing = False And e(4) <> String.Empty Then
            myWorldWeather.Layers(m).Dewpoint = CSng(e(4))
        Else
            myWorldWeather.Layers(m).Dewpoint = 0
        End If
        ' "Clear skies" is handled the same way as an empty turbulence field.
        If e(5) Is Nothing = False And e(5) <> String.Empty And e(5) <> "Clear skies" Then
            myWorldWeather.Layers(m).Turbulence = WindTurbulenceKey(e(5))
        Else
            myWorldWeather.Layers(m).Turbulence = WindTurbulenceKey("Clear skies")
        End If
        If e(6) Is Nothing = False And e(6) <> String.Empty And e(6) <> "" Then
            myWorldWeather.Layers(m).Shear = ShearKey(e(6))
        Else
            myWorldWeather.Layers(m).Shear = ShearKey("")
        End If
    End Sub
    Private Sub removeWindLayer(e As Integer)
        Dim newLayers(0) As WorldData.Weather.LayerType
        ' Only removes data when at least two entries exist. With one entry or none, the branch
        ' below clears everything instead.
        If Me.cbo_Winds.Items.Count > 1 Then
            'There are at least two layers that remain.
            Me.cbo_Winds.Items.RemoveAt(e)

            'Shift all data up by one point, starting at the removed point.
            Dim j As Integer = 0
            ' j counts the kept layers, so newLayers grows one slot at a time and skips index e.
            ' Example: layers A,B,C with e=1 give A,C.
            For i = 0 To UBound(myWorldWeather.Layers)
                If i <> e Then
                    ReDim Preserve newLayers(j)
                    newLayers(j).DirectionT = myWorldWeather.Layers(i).DirectionT
                    newLayers(j).SpeedKT = myWorldWeather.Layers(i).SpeedKT
                    newLayers(j).Temperature = myWorldWeather.Layers(i).Temperature
                    newLayers(j).Dewpoint = myWorldWeather.Layers(i).Dewpoint
                    newLayers(j).Turbulence = myWorldWeather.Layers(i).Turbulence
                    newLayers(j).Shear = myWorldWeather.Layers(i).Shear
                    newLayers(j).GustingToKT = myWorldWeather.Layers(i).GustingToKT
                    newLayers(j).IsVariable = myWorldWeather.Layers(i).IsVariable
                    newLayers(j).VariableTHigh = myWorldWeather.Layers(i).VariableTHigh
                    newLayers(j).VariableTLow = myWorldWeather.Layers(i).VariableTLow
                    newLayers(j).AltitudeFT = myWorldWeather.Layers(i).AltitudeFT
                    j += 1
                End If
            Next
            myWorldWeather.Layers = Nothing
            myWorldWeather.Layers = newLayers
            ' Shows the layer above the removed one. When e is 0, no layer is reselected here.
            If e > 0 Then Call windLayerInfo(e - 1)
        Else
            'We have just the base layer. Since no removal must be done of actual data, just lock-out to avoid a crash.
            Call clearWindDisplay()
        End If
    End Sub
    Private Sub clearWindDisplay()
        Me.cbo_Winds.Items.Clear()
        Me.txt_WindDir.Text = String.Empty
        Me.txt_WindSpeed.Text = String.Empty
        Me.txt_WindTemp.Text = String.Empty
        Me.txt_WindDP.Text = String.Empty
        Me.cbo_WindTurb.Text = String.Empty
        Me.cbo_WindShear.Text = String.Empty
        ' Leaves Layers as Nothing, which addNewWindLayerAtEnd reads as "start again at slot 0".
        If myWorldWeather.Layers Is Nothing = False Then
            myWorldWeather.Layers = New WorldData.Weather.LayerType(0) {}
            myWorldWeather.Layers = Nothing
        End If

    End Sub
    Private Sub windLayerInfo(e As Integer)
        'There is a layer.  Show it.
        changingWind = True
        Me.cbo_Winds.SelectedIndex = e
        Me.txt_WindDir.Text = SkyWindDirDescription(myWorldWeather.Layers(e).DirectionT)
        Me.txt_WindSpeed.Text = SkyWindVelDescription(myWorldWeather.Layers(e).SpeedKT)
        ' Numeric values go into the text boxes through implicit conversion to text.
        Me.txt_WindTemp.Text = myWorldWeather.Layers(e).Temperature
        Me.txt_WindDP.Text = myWorldWeather.Layers(e).Dewpoint
        Me.cbo_WindTurb.Text = WindTurbulenceDesc(myWorldWeather.Layers(e).Turbulence)
        Me.cbo_WindShear.Text = ShearDesc(myWorldWeather.Layers(e).Shear)
        changingWind = False
    End Sub
    Private Sub toggleWindControl()
        ' The wind group can be edited only while at least one layer exists.
        If cbo_Winds.Items.Count > 0 Then
            grp_Winds.Enabled = True
        Else : grp_Winds.Enabled = False
        End If
    End Sub

    Private Sub resetWindLayers(e As String())
        'Basically a modification of the insert layer command.
        Dim i As Integer
        Dim newLayers(0) As WorldData.Weather.LayerType
        Dim tmp(6) As String
        If e Is Nothing = False Then
            ' Builds a new base layer from e, then copies over layers 1 and up from the current
            ' array.
            newLayers = New WorldData.Weather.LayerType(0) {}
            newLayers(0).DirectionT = e(1)
            newLayers(0).SpeedKT = e(2)
            newLayers(0).Temperature = e(3)
            newLayers(0).Dewpoint = e(4)
            newLayers(0).Turbulence = WindTurbulenceKey(e(5))
            newLayers(0).Shear = ShearKey(e(6))
            If myWorldWeather.Layers Is Nothing = False Then
                If myWorldWeather.Layers.Length > 1 Then
                    For i = 1 To myWorldWeather.Layers.Length - 1
                        ReDim Preserve newLayers(i)
                        newLayers(i).Dewpoint = myWorldWeather.Layers(i).Dewpoint
                        newLayers(i).SpeedKT = myWorldWeather.Layers(i).SpeedKT
                        newLayers(i).DirectionT = myWorldWeather.Layers(i).DirectionT
                        newLayers(i).GustingToKT = myWorldWeather.Layers(i).GustingToKT
                        newLayers(i).IsVariable = myWorldWeather.Layers(i).IsVariable
                        newLayers(i).Shear = myWorldWeather.Layers(i).Shear
                        newLayers(i).Temperature = myWorldWeather.Layers(i).Temperature
                        newLayers(i).Turbulence = myWorldWeather.Layers(i).Turbulence
                        newLayers(i).VariableTHigh = myWorldWeather.Layers(i).VariableTHigh
                        newLayers(i).VariableTLow = myWorldWeather.Layers(i).VariableTLow
                    Next
                End If
            End If
            ' Clears the combo and the array first so the loop below rebuilds both lists together
            ' through addNewWindLayerAtEnd.
            Call clearWindDisplay()
            If newLayers Is Nothing = False Then
                Dim iUBa As Integer = newLayers.Length - 1
                For i = 0 To iUBa
                    If i = 0 Then
                        ' The first entry is always re-added as the 1500 base layer.
                        tmp(0) = "1500"
                    Else
                        tmp(0) = newLayers(i).AltitudeFT
                    End If
                    tmp(1) = newLayers(0).DirectionT
                    tmp(2) = newLayers(0).SpeedKT
                    tmp(3) = newLayers(0).Temperature
                    tmp(4) = newLayers(0).Dewpoint
                    tmp(5) = WindTurbulenceDesc(newLayers(0).Turbulence)
                    tmp(6) = ShearDesc(newLayers(0).Shear)
                    Call addNewWindLayerAtEnd(tmp)
                Next
            End If
        End If
    End Sub
    Private Sub cmd_NewWind_Click(sender As Object, e As EventArgs)
        'Make a new wind layer. The 1500 layer defaults to calm.
        Dim defaultVel As String
        Dim layerIndex As Integer
        Dim newWindLayer As New NewWindLayer
        Dim newWinds(6) As String
        defaultVel = String.Empty
        layerIndex = 0
        If cbo_Winds.Items.Count > 0 Then
            layerIndex = cbo_Winds.Items.Count - 1
            defaultVel = cbo_Winds.Items.Item(layerIndex)
            ' When only the base layer exists, the dialog starts from "Calm" rather than the
            ' altitude text "1500".
            If defaultVel = "1500" Then
                defaultVel = "Calm"
            End If
        End If
        newWindLayer.initializeArray(newWinds, defaultVel, ASA_Data.autoScaleSize)
        newWindLayer.ShowDialog()
        If newWindLayer.DialogResult = System.Windows.Forms.DialogResult.OK Then
            If newWinds Is Nothing = False Then
                ' Shows the layer at the index where addNewWindLayer placed it after sorting.
                windLayerInfo(addNewWindLayer(newWinds))
            End If
            Call ReassembleCloudString()
            RefreshDisplay()
        End If
        newWindLayer.Dispose()
    End Sub
    Private Sub cmd_EditWind_Click(sender As Object, e As EventArgs)
        'Since the data structure is the same, we almost copy/pasted this code. Reset the index from Cloud to Windsock.
        Dim layerIndex As Integer
        Dim windsock As New NewWindLayer
        Dim newWinds(6) As String
        layerIndex = cbo_Winds.SelectedIndex
        ' Fills the array from what the wind controls show, so the dialog opens with the current
        ' values of the selected layer.
        newWinds(0) = cbo_Winds.Items(layerIndex)
        newWinds(1) = txt_WindDir.Text
        newWinds(2) = txt_WindSpeed.Text
        newWinds(3) = txt_WindTemp.Text
        newWinds(4) = txt_WindDP.Text
        newWinds(5) = cbo_WindTurb.Text
        newWinds(6) = cbo_WindShear.Text
        windsock.initializeArray(newWinds, String.Empty, ASA_Data.autoScaleSize)
        windsock.ShowDialog()
        If windsock.DialogResult = System.Windows.Forms.DialogResult.OK Then
            If newWinds Is Nothing = False Then
                If layerIndex = 0 And False Then
                    Call resetWindLayers(newWinds)
                Else
                    Call changeWindLayer(newWinds, layerIndex)
                End If
                Call windLayerInfo(layerIndex)
            End If
            ' The base layer also drives the summary strings. CInt needs numeric direction and
            ' speed, so empty or non-numeric values throw here.
            If layerIndex = 0 Then
                myWindString = SkyWindDirDescription(CInt(newWinds(1))) & SkyWindVelDescription(CInt(newWinds(2)))
                myTempString = newWinds(3)
                myDewpointString = newWinds(4)
            End If
            Call ReassembleCloudString()
            Call toggleWindControl()
        End If
        windsock.Dispose()
    End Sub


    Private Sub cbo_Winds_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Ignores the event while windLayerInfo is setting the selection itself.
        If changingWind = False Then
            windLayerInfo(Me.cbo_Winds.SelectedIndex())
        End If
    End Sub
    Private Sub cbo_Desc_SelectedIndexChanged(sender As Object, e As EventArgs)
        Call UpdateDescString()
    End Sub
    Private Sub txt_NumericOnly_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' Setting KeyChar to ChrW(0) cancels the keystroke. Only characters IsNumeric accepts, or
        ' the one listed exception, get through.
        If Not IsNumeric(e.KeyChar) And Not e.KeyChar = "" Then
            e.KeyChar = ChrW(0)
            Beep()
        End If
    End Sub
    Private Sub txt_Desc_TextChanged(sender As Object, e As EventArgs)
        Call UpdateDescString()
    End Sub
    Private Sub UpdateDescString()
        If loadingData = False Then
            ' Combines the chosen prefix item with the free text. Needs a selection, because
            ' Items(-1) throws.
            myDescString = CStr(cbo_Desc.Items(cbo_Desc.SelectedIndex) & txt_Desc.Text)
            Call ReassembleCloudString()
        End If
    End Sub
    Private Sub txt_SignedDecimal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' Same filter as txt_NumericOnly_KeyPress, with more characters allowed through.
        If Not IsNumeric(e.KeyChar) And Not e.KeyChar = "" And Not e.KeyChar = "" And Not e.KeyChar = "" Then
            e.KeyChar = ChrW(0)
            Beep()
        End If
    End Sub
    Private Sub txt_Visibility_TextChanged(sender As Object, e As EventArgs)
        ' Blank text is ignored, so clearing the box keeps the last visibility string.
        If loadingData = False AndAlso txt_Visibility.Text.Trim <> String.Empty Then
            If cbo_VisUnits.SelectedIndex = 0 Then
                myVisString = txt_Visibility.Text
            Else
                ' Val reads the leading number and ignores any trailing text, so "1600m" converts
                ' as 1600 before MetersToSM.
                myVisString = AvMath.Conversion.MetersToSM(CSng(Val(txt_Visibility.Text))).ToString
            End If
            Call ReassembleCloudString()
        End If
    End Sub
    Private Sub txt_Decimal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' Also lets "." through, so decimal values can be typed.
        If Not IsNumeric(e.KeyChar) And Not e.KeyChar = "" And Not e.KeyChar = "." Then
            e.KeyChar = ChrW(0)
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the altimeter value within fixed bounds as the user types. Setting txt_Altimeter.Text
    ''' inside this handler raises TextChanged again, so the handler re-enters with the corrected
    ''' text before this call goes on.
    ''' </summary>
    Private Sub txt_Altimeter_TextChanged(sender As Object, e As EventArgs)
        If loadingData = False Then
            Try
                If Me.cbo_AltimeterUnits.SelectedIndex = 0 Then
                    If txt_Altimeter.Text.Trim.Length > 1 Then
                        ' Example with units index 0: typing "2992" is above 33, so it becomes
                        ' "29.92". CInt rounds that to 30, so it is kept. "3500" becomes "35.00",
                        ' then is clamped to "33".
                        If CInt(txt_Altimeter.Text.Trim) < 28 Then
                            txt_Altimeter.Text = "-28"
                        ElseIf CInt(txt_Altimeter.Text.Trim) > 33 Then
                            'insert a decimal.
                            txt_Altimeter.Text = txt_Altimeter.Text.Substring(0, 2) & "." & txt_Altimeter.Text.Substring(2)
                            txt_Altimeter.SelectionStart = txt_Altimeter.Text.Length
                            txt_Altimeter.ScrollToCaret()
                            If CInt(txt_Altimeter.Text.Trim) > 33 Then txt_Altimeter.Text = "33"
                        End If
                    End If
                Else
                    ' In the other units the check starts at three digits, or four when there is a
                    ' leading "-", so short partial entries aren't clamped while being typed.
                    If txt_Altimeter.Text.Trim.Length > 3 Or (txt_Altimeter.Text.Trim.Length > 2 And txt_Altimeter.Text.StartsWith("-") = False) Then
                        If CInt(txt_Altimeter.Text.Trim) < 900 Then
                            txt_Altimeter.Text = "-020"
                        ElseIf CInt(txt_Altimeter.Text.Trim) > 1200 Then
                            txt_Altimeter.Text = "120"
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Text that CInt can't parse is replaced with a fixed value for the selected
                ' units.
                If Me.cbo_AltimeterUnits.SelectedIndex = 0 Then
                    txt_Altimeter.Text = "-28.0"
                Else
                    txt_Altimeter.Text = "-020"
                End If
            End Try
            ' The pressure string is rebuilt from whatever text the checks above leave in the box.
            myPressureString = WeatherPressureTranslate(txt_Altimeter.Text)
            Call ReassembleCloudString()
        End If
    End Sub
    Private Sub cbo_CloudType_SelectedIndexChanged(sender As Object, e As EventArgs)
        If loadingData = False Then
            ' updatingSky is true only while this handler's rebuild runs.
            updatingSky = True
            myCloudTypeString = cbo_CloudType.Items(cbo_CloudType.SelectedIndex)
            Call ReassembleCloudString()
            updatingSky = False
            If myCloudTypeString = "Clear skies" Then
                ' loadingData is raised so setting SkyCover to 0 doesn't run
                ' cbo_SkyCover_SelectedIndexChanged. myCloudString is set directly instead.
                loadingData = True
                myCloudString = "Clear skies"
                cbo_SkyCover.SelectedIndex = 0
                loadingData = False
            ElseIf cbo_SkyCover.SelectedIndex = 0 Then
                ' Choosing a real cloud type while the cover reads clear moves the cover to index
                ' 2. Its handler runs, because loadingData is false, and updates myCloudString.
                cbo_SkyCover.SelectedIndex = 2
            End If
        End If
    End Sub
    Private Sub cbo_SkyCover_SelectedIndexChanged(sender As Object, e As EventArgs)
        If loadingData = False Then
            updatingSky = True
            ' The cover text is the selected item itself, and it is passed straight on to the
            ' rebuild.
            myCloudString = cbo_SkyCover.Items(cbo_SkyCover.SelectedIndex)
            Call ReassembleCloudString()
            updatingSky = False
        End If
    End Sub
End Class

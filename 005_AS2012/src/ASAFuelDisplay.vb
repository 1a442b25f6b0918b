' Drives a fuel display panel. Load finds its labels and picture boxes by fixed names under
' mBaseClass, and the OffsetBroadcast handler then reacts to each offset by calling
' CombineBitmapWithBackground on the single Fuelcutoverlay picture box, setting g.isetmask flags,
' refreshing, and blanking or filling the KG, LBS, USG and IMP label text. The four Set*SubValues
' helpers share one shape. A first Select picks source coordinates by a unit flag and fills a
' position only while its sign label is blank, and a second Select fills any blanks left over. The
' handler and helpers use fields assigned in Load without null checks, so Load has to run first.
Imports System.Xml

Public Class ASAFuelDisplay
    ''' <summary>
    ''' The three unit flags copy FuelIncLBS, FuelIncUSG and FuelIncIMP once, when the instance is
    ''' constructed, so later changes to those values do not reach an existing panel. The &amp;H9C5
    ''' broadcast resets bIncLBS and bIncUSG, while no code in this class assigns bIncIMP again.
    ''' </summary>
    Private bIncLBS As Boolean = FuelIncLBS
    Private bIncUSG As Boolean = FuelIncUSG
    Private bIncIMP As Boolean = FuelIncIMP
    ''' <summary>
    ''' Unit texts read in Load. The helpers write them into the matching Num sign labels
    ''' (ofs2USGNum for IMP) when a position is first filled.
    ''' </summary>
    Private sKGSign As String
    Private sLBSSign As String
    Private sUSGSign As String
    Private sIMPSign As String

    ''' <summary>
    ''' ICTEXT starts as the InvertedChevronText value. The Value 1 branches of &amp;HE132,
    ''' &amp;HE134, &amp;HE136 and &amp;HE138 blank it, and it is replaced by the result of
    ''' g.CombineWords when a helper receives findvalue 16. These changes last only until the next
    ''' Load.
    ''' </summary>
    Private ICTEXT As String
    ''' <summary>
    ''' Value labels for eight KG positions. In the helpers each index is tied to one named target:
    ''' 1 LeftWing4Fuel, 2 RightWing4Fuel, 3 LeftWing2Fuel, 4 LeftWing5Fuel, 5 CenterWingZeroFuel, 6
    ''' RightWing5Fuel, 7 RightWing3Fuel, 8 RightWing1Fuel. The LBS labels below use the same
    ''' index-to-target mapping.
    ''' </summary>
    Private ofs2KG1 As Label
    Private ofs2KG2 As Label
    Private ofs2KG3 As Label
    Private ofs2KG4 As Label
    Private ofs2KG5 As Label
    Private ofs2KG6 As Label
    Private ofs2KG7 As Label
    Private ofs2KG8 As Label
    ''' <summary>
    ''' Sign labels paired with ofs2KG1 to ofs2KG8. A blank sign label is what lets the first Select
    ''' in SetKGSubValues draw and fill that position.
    ''' </summary>
    Private ofs2KGNum1 As Label
    Private ofs2KGNum2 As Label
    Private ofs2KGNum3 As Label
    Private ofs2KGNum4 As Label
    Private ofs2KGNum5 As Label
    Private ofs2KGNum6 As Label
    Private ofs2KGNum7 As Label
    Private ofs2KGNum8 As Label
    ''' <summary>
    ''' LBS value and sign labels follow the KG layout. SetLBSSubValues fills them and shifts its
    ''' mask indices by its cint argument.
    ''' </summary>
    Private ofs2LBS1 As Label
    Private ofs2LBS2 As Label
    Private ofs2LBS3 As Label
    Private ofs2LBS4 As Label
    Private ofs2LBS5 As Label
    Private ofs2LBS6 As Label
    Private ofs2LBS7 As Label
    Private ofs2LBS8 As Label
    Private ofs2LBSNum1 As Label
    Private ofs2LBSNum2 As Label
    Private ofs2LBSNum3 As Label
    Private ofs2LBSNum4 As Label
    Private ofs2LBSNum5 As Label
    Private ofs2LBSNum6 As Label
    Private ofs2LBSNum7 As Label
    Private ofs2LBSNum8 As Label
    ''' <summary>
    ''' The Text of ofs2USGNum is written only by SetIMPSubValues. That helper also writes ofs2USG1
    ''' to ofs2USG3, so the USG and IMP helpers share those three value labels.
    ''' </summary>
    Private ofs2USGNum As Label
    Private ofs2USG1 As Label
    Private ofs2USG2 As Label
    Private ofs2USG3 As Label
    ''' <summary>
    ''' Sign labels for the three USG positions: 1 LeftWing4Fuel, 2 LeftWing2Fuel, 3 RightWing5Fuel.
    ''' These are the same targets and source points as KG positions 1, 3 and 6.
    ''' </summary>
    Private ofs2USGNum1 As Label
    Private ofs2USGNum2 As Label
    Private ofs2USGNum3 As Label
    ''' <summary>
    ''' Wing picture boxes looked up in Load. In this class only the Enabled property of LeftWing1
    ''' to 4 and RightWing1 to 4 is changed, by the Value 1 branches of the even &amp;HE13x offsets.
    ''' The draw calls name their targets by string rather than through these fields.
    ''' </summary>
    Private ofsCenterWingZeros As Windows.Forms.PictureBox
    Private ofsLeftWing1 As Windows.Forms.PictureBox
    Private ofsLeftWing2 As Windows.Forms.PictureBox
    Private ofsLeftWing3 As Windows.Forms.PictureBox
    Private ofsLeftWing4 As Windows.Forms.PictureBox
    Private ofsLeftWing5 As Windows.Forms.PictureBox
    Private ofsLeftWingZero As Windows.Forms.PictureBox
    Private ofsRightWing1 As Windows.Forms.PictureBox
    Private ofsRightWing2 As Windows.Forms.PictureBox
    Private ofsRightWing3 As Windows.Forms.PictureBox
    Private ofsRightWing4 As Windows.Forms.PictureBox
    Private ofsRightWing5 As Windows.Forms.PictureBox
    Private ofsRightWingZero As Windows.Forms.PictureBox
    ''' <summary>
    ''' The picture box that every CombineBitmapWithBackground call in this class receives. Load may
    ''' also pass it to g.TurnImageSetIntoPictureBox.
    ''' </summary>
    Private Fuelcutoverlay As Windows.Forms.PictureBox
    ''' <summary>
    ''' Token string read from UpperCapChevronText. CapstringIndicates checks it for KG, LBS, USG,
    ''' IMP and TOP to decide which helpers and extra draws run. SetCapValues case 3 passes it
    ''' through g.CombineWords with UP and then with DOWN.
    ''' </summary>
    Private capstring As String

    ''' <summary>
    ''' Drops the panel's references to the looked-up controls by setting each field to Nothing; no
    ''' Dispose call is made on the controls themselves. A broadcast or helper call after this point
    ''' would dereference Nothing.
    ''' </summary>
    Private Sub ASAFuelDisplay_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ofs2KG1 = Nothing
        ofs2KG2 = Nothing
        ofs2KG3 = Nothing
        ofs2KG4 = Nothing
        ofs2KG5 = Nothing
        ofs2KG6 = Nothing
        ofs2KG7 = Nothing
        ofs2KG8 = Nothing
        ofs2KGNum1 = Nothing
        ofs2KGNum2 = Nothing
        ofs2KGNum3 = Nothing
        ofs2KGNum4 = Nothing
        ofs2KGNum5 = Nothing
        ofs2KGNum6 = Nothing
        ofs2KGNum7 = Nothing
        ofs2KGNum8 = Nothing
        ofs2LBS1 = Nothing
        ofs2LBS2 = Nothing
        ofs2LBS3 = Nothing
        ofs2LBS4 = Nothing
        ofs2LBS5 = Nothing
        ofs2LBS6 = Nothing
        ofs2LBS7 = Nothing
        ofs2LBS8 = Nothing
        ofs2LBSNum1 = Nothing
        ofs2LBSNum2 = Nothing
        ofs2LBSNum3 = Nothing
        ofs2LBSNum4 = Nothing
        ofs2LBSNum5 = Nothing
        ofs2LBSNum6 = Nothing
        ofs2LBSNum7 = Nothing
        ofs2LBSNum8 = Nothing
        ofs2USGNum = Nothing
        ofs2USG1 = Nothing
        ofs2USG2 = Nothing
        ofs2USG3 = Nothing
        ofs2USGNum1 = Nothing
        ofs2USGNum2 = Nothing
        ofs2USGNum3 = Nothing
        ofsCenterWingZeros = Nothing
        ofsLeftWing1 = Nothing
        ofsLeftWing2 = Nothing
        ofsLeftWing3 = Nothing
        ofsLeftWing4 = Nothing
        ofsLeftWing5 = Nothing
        ofsLeftWingZero = Nothing
        ofsRightWing1 = Nothing
        ofsRightWing2 = Nothing
        ofsRightWing3 = Nothing
        ofsRightWing4 = Nothing
        ofsRightWing5 = Nothing
        ofsRightWingZero = Nothing
        Fuelcutoverlay = Nothing
    End Sub

    ''' <summary>
    ''' Everything the broadcast handler reaches through fields is assigned here. The image-set step
    ''' at the end applies only to a FuelDisplay element.
    ''' </summary>
    Private Sub ASAFuelDisplay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Stops the shared ASAOffset_Timer, clears its started and running flags, marks it as
        ' needing a start and zeroes TotalTimerInterval. The GNS430 and KLN89 broadcast handlers
        ' run the same sequence.
        If ASAOffset_Timer IsNot Nothing Then
            If ASAOffset_Timer.Enabled = True Then ASAOffset_Timer.Enabled = False
            If ASAOffset_Timer.bStarted = True Then ASAOffset_Timer.bStarted = False
            ASAOffset_Timer.bRunning = False
            ASAOffset_Timer.bNeedsStarting = True
            ASAOffset_Timer.TotalTimerInterval = 0
        End If

        Dim CapGroup As XmlNodeList

        ' The unit texts, ICTEXT and capstring are read once here, so edits to those settings take
        ' effect only on the next Load.
        sKGSign = GetApString("FuelKGSign", "KG")
        sLBSSign = GetApString("FuelLBSSign", "LBS")
        sUSGSign = GetApString("FuelUSGSign", "USG")
        sIMPSign = GetApString("FuelIMPSign", "IMP")

        ICTEXT = GetApString("InvertedChevronText", "")
        capstring = GetApString("UpperCapChevronText", "")

        ' The overlay is resolved before the ImageSet check below because that branch passes
        ' Fuelcutoverlay to g.TurnImageSetIntoPictureBox.
        Fuelcutoverlay = GetApPictureBox("FuelCutOverlay", Me.mBaseClass)

        ' These string keys must match the control names in the panel definition. The draw calls
        ' name the same wing controls as strings, so a rename has to change both places.
        ofsCenterWingZeros = GetApPictureBox("CenterWingZeroFuel", Me.mBaseClass)
        ofsLeftWing1 = GetApPictureBox("LeftWing1Fuel", Me.mBaseClass)
        ofsLeftWing2 = GetApPictureBox("LeftWing2Fuel", Me.mBaseClass)
        ofsLeftWing3 = GetApPictureBox("LeftWing3Fuel", Me.mBaseClass)
        ofsLeftWing4 = GetApPictureBox("LeftWing4Fuel", Me.mBaseClass)
        ofsLeftWing5 = GetApPictureBox("LeftWing5Fuel", Me.mBaseClass)
        ofsLeftWingZero = GetApPictureBox("LeftWingZeroFuel", Me.mBaseClass)
        ofsRightWing1 = GetApPictureBox("RightWing1Fuel", Me.mBaseClass)
        ofsRightWing2 = GetApPictureBox("RightWing2Fuel", Me.mBaseClass)
        ofsRightWing3 = GetApPictureBox("RightWing3Fuel", Me.mBaseClass)
        ofsRightWing4 = GetApPictureBox("RightWing4Fuel", Me.mBaseClass)
        ofsRightWing5 = GetApPictureBox("RightWing5Fuel", Me.mBaseClass)
        ofsRightWingZero = GetApPictureBox("RightWingZeroFuel", Me.mBaseClass)
        ' Label keys follow the pattern OFS2Fuel, then the unit, then an index, with Num marking
        ' the sign label.
        ofs2KG1 = GetApLabel("OFS2FuelKG1", mBaseClass)
        ofs2KG2 = GetApLabel("OFS2FuelKG2", mBaseClass)
        ofs2KG3 = GetApLabel("OFS2FuelKG3", mBaseClass)
        ofs2KG4 = GetApLabel("OFS2FuelKG4", mBaseClass)
        ofs2KG5 = GetApLabel("OFS2FuelKG5", mBaseClass)
        ofs2KG6 = GetApLabel("OFS2FuelKG6", mBaseClass)
        ofs2KG7 = GetApLabel("OFS2FuelKG7", mBaseClass)
        ofs2KG8 = GetApLabel("OFS2FuelKG8", mBaseClass)
        ofs2KGNum1 = GetApLabel("OFS2FuelKGNum1", mBaseClass)
        ofs2KGNum2 = GetApLabel("OFS2FuelKGNum2", mBaseClass)
        ofs2KGNum3 = GetApLabel("OFS2FuelKGNum3", mBaseClass)
        ofs2KGNum4 = GetApLabel("OFS2FuelKGNum4", mBaseClass)
        ofs2KGNum5 = GetApLabel("OFS2FuelKGNum5", mBaseClass)
        ofs2KGNum6 = GetApLabel("OFS2FuelKGNum6", mBaseClass)
        ofs2KGNum7 = GetApLabel("OFS2FuelKGNum7", mBaseClass)
        ofs2KGNum8 = GetApLabel("OFS2FuelKGNum8", mBaseClass)
        ofs2LBS1 = GetApLabel("OFS2FuelLBS1", mBaseClass)
        ofs2LBS2 = GetApLabel("OFS2FuelLBS2", mBaseClass)
        ofs2LBS3 = GetApLabel("OFS2FuelLBS3", mBaseClass)
        ofs2LBS4 = GetApLabel("OFS2FuelLBS4", mBaseClass)
        ofs2LBS5 = GetApLabel("OFS2FuelLBS5", mBaseClass)
        ofs2LBS6 = GetApLabel("OFS2FuelLBS6", mBaseClass)
        ofs2LBS7 = GetApLabel("OFS2FuelLBS7", mBaseClass)
        ofs2LBS8 = GetApLabel("OFS2FuelLBS8", mBaseClass)
        ofs2LBSNum1 = GetApLabel("OFS2FuelLBSNum1", mBaseClass)
        ofs2LBSNum2 = GetApLabel("OFS2FuelLBSNum2", mBaseClass)
        ofs2LBSNum3 = GetApLabel("OFS2FuelLBSNum3", mBaseClass)
        ofs2LBSNum4 = GetApLabel("OFS2FuelLBSNum4", mBaseClass)
        ofs2LBSNum5 = GetApLabel("OFS2FuelLBSNum5", mBaseClass)
        ofs2LBSNum6 = GetApLabel("OFS2FuelLBSNum6", mBaseClass)
        ofs2LBSNum7 = GetApLabel("OFS2FuelLBSNum7", mBaseClass)
        ofs2LBSNum8 = GetApLabel("OFS2FuelLBSNum8", mBaseClass)
        ofs2USGNum = GetApLabel("OFS2FuelUSGNum", mBaseClass)
        ofs2USG1 = GetApLabel("OFS2FuelUSG1", mBaseClass)
        ofs2USG2 = GetApLabel("OFS2FuelUSG2", mBaseClass)
        ofs2USG3 = GetApLabel("OFS2FuelUSG3", mBaseClass)
        ofs2USGNum1 = GetApLabel("OFS2FuelUSGNum1", mBaseClass)
        ofs2USGNum2 = GetApLabel("OFS2FuelUSGNum2", mBaseClass)
        ofs2USGNum3 = GetApLabel("OFS2FuelUSGNum3", mBaseClass)

        ' Both sides go through LCase$, so the image-set step runs for a base element named
        ' FuelDisplay in any letter case and is skipped for every other element name.
        Select Case LCase$(mBaseClass.LocalName)
            Case LCase$("FuelDisplay")
                ' Only the first ImageSet descendant is considered, and only when its Name
                ' attribute is FuelCutOver. That element must carry a Name attribute: GetNamedItem
                ' returns Nothing when the attribute is absent, and reading Value then throws.
                capgroup = mBaseClass.GetElementsByTagName("ImageSet")

                If Not capgroup Is Nothing Then
                    If capgroup.Count > 0 Then
                        If capgroup(0).Attributes.GetNamedItem("Name").Value = "FuelCutOver" Then

                            g.TurnImageSetIntoPictureBox(capgroup(0), Fuelcutoverlay, RelPanels.PanelContH, RelPanels.PanelContV)
                        End If
                    End If
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Dispatches on the offset in LSVar. ValueToSet and cint are scratch values that branches set
    ''' to fixed numbers. They are passed as the last CombineBitmapWithBackground argument, or as
    ''' the findvalue, value and cint of the unit helpers. An LSVar of exactly &amp;H330 matches no
    ''' case, because the first case only takes values below it.
    ''' </summary>
    Private Sub ASAFuelDisplay_OffsetBroadcast(ByVal LSVar As Long, ByVal ASAPrms As AS2012.OffsetBroadcastData, ByVal bBase2 As Boolean) Handles Me.OffsetBroadcast
        Dim ValueToSet As Integer
        Dim [cint] As Integer

        ' ValueToSet starts at 0 on each call. The &HE13B to &HE142 branches keep that 0 when
        ' Value is 1 and change it only when Value is 2.
        ValueToSet = 0
        Select Case LSVar
            ' Value2 from 1 to 13 picks one target: left side first, centre at 7, right side from
            ' 8. Each case sets g.isetmask(28 - Value2), so Value2 1 sets flag 27 and Value2 13
            ' sets flag 15. The last argument is 1 when bBase2 is True and 0 otherwise. A Value2
            ' outside 1 to 13 does nothing.
            Case Is < &H330
                If bBase2 = True Then ValueToSet = 1
                Select Case ASAPrms.Value2
                    Case 1
                        CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing5Fuel", 17, 51, g.ASAFuelDisplay_bmp, 15, 25, ValueToSet)
                        g.isetmask(27) = True : fuelcutoverlay.Refresh()
                    Case 2
                        CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing4Fuel", 17, 45, g.ASAFuelDisplay_bmp, 15, 22, ValueToSet)
                        g.isetmask(26) = True : fuelcutoverlay.Refresh()
                    Case 3
                        CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing3Fuel", 17, 39, g.ASAFuelDisplay_bmp, 15, 19, ValueToSet)
                        g.isetmask(25) = True : fuelcutoverlay.Refresh()
                    Case 4
                        CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing2Fuel", 17, 33, g.ASAFuelDisplay_bmp, 15, 16, ValueToSet)
                        g.isetmask(24) = True : fuelcutoverlay.Refresh()
                    Case 5
                        CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing1Fuel", 17, 24, g.ASAFuelDisplay_bmp, 15, 12, ValueToSet)
                        g.isetmask(23) = True : fuelcutoverlay.Refresh()
                    Case 6
                        CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWingZeroFuel", 17, 18, g.ASAFuelDisplay_bmp, 15, 9, ValueToSet)
                        g.isetmask(22) = True : fuelcutoverlay.Refresh()
                    Case 7
                        CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 17, 12, g.ASAFuelDisplay_bmp, 36, 5, ValueToSet)
                        g.isetmask(21) = True : fuelcutoverlay.Refresh()
                    Case 8
                        CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWingZeroFuel", 17, 6, g.ASAFuelDisplay_bmp, 57, 9, ValueToSet)
                        g.isetmask(20) = True : fuelcutoverlay.Refresh()
                    Case 9
                        CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing1Fuel", 18, 2, g.ASAFuelDisplay_bmp, 78, 12, ValueToSet)
                        g.isetmask(19) = True : fuelcutoverlay.Refresh()
                    Case 10
                        CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing2Fuel", 36, 9, g.ASAFuelDisplay_bmp, 99, 16, ValueToSet)
                        g.isetmask(18) = True : fuelcutoverlay.Refresh()
                    Case 11
                        CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing3Fuel", 60, 11, g.ASAFuelDisplay_bmp, 120, 19, ValueToSet)
                        g.isetmask(17) = True : fuelcutoverlay.Refresh()
                    Case 12
                        CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing4Fuel", 78, 15, g.ASAFuelDisplay_bmp, 141, 22, ValueToSet)
                        g.isetmask(16) = True : fuelcutoverlay.Refresh()
                    Case 13
                        CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing5Fuel", 102, 23, g.ASAFuelDisplay_bmp, 161, 34, ValueToSet)
                        g.isetmask(15) = True : fuelcutoverlay.Refresh()
                End Select

            ' Uses the same thirteen targets and destination points as the branch above, with
            ' different source y values and a last argument of 16 or 0. This branch sets no
            ' g.isetmask flag and does not refresh the overlay.
            Case &H331
                If bBase2 = True Then ValueToSet = 16
                Select Case ASAPrms.Value2
                    Case 1 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing5Fuel", 17, 51, g.ASAFuelDisplay_bmp, 15, 55, ValueToSet)
                    Case 2 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing4Fuel", 17, 45, g.ASAFuelDisplay_bmp, 15, 49, ValueToSet)
                    Case 3 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing3Fuel", 17, 39, g.ASAFuelDisplay_bmp, 15, 43, ValueToSet)
                    Case 4 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing2Fuel", 17, 33, g.ASAFuelDisplay_bmp, 15, 37, ValueToSet)
                    Case 5 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing1Fuel", 17, 24, g.ASAFuelDisplay_bmp, 15, 28, ValueToSet)
                    Case 6 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWingZeroFuel", 17, 18, g.ASAFuelDisplay_bmp, 15, 21, ValueToSet)
                    Case 7 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 17, 12, g.ASAFuelDisplay_bmp, 36, 13, ValueToSet)
                    Case 8 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWingZeroFuel", 17, 6, g.ASAFuelDisplay_bmp, 57, 9, ValueToSet)
                    Case 9 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing1Fuel", 18, 2, g.ASAFuelDisplay_bmp, 78, 5, ValueToSet)
                    Case 10 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing2Fuel", 36, 9, g.ASAFuelDisplay_bmp, 99, 12, ValueToSet)
                    Case 11 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing3Fuel", 60, 11, g.ASAFuelDisplay_bmp, 120, 14, ValueToSet)
                    Case 12 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing4Fuel", 78, 15, g.ASAFuelDisplay_bmp, 141, 18, ValueToSet)
                    Case 13 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing5Fuel", 102, 23, g.ASAFuelDisplay_bmp, 161, 26, ValueToSet)
                End Select

            ' Stores a Value of 1 or 0 in g.ASAFuelDisplay_bmp.Tag; any other Value leaves Tag
            ' unchanged. The &H332 branch reads this Tag, so its result depends on which of the
            ' two values arrived last.
            Case &H386
                Select Case ASAPrms.Value
                    Case 1 : g.ASAFuelDisplay_bmp.Tag = 1
                    Case 0 : g.ASAFuelDisplay_bmp.Tag = 0
                End Select

            Case &H332
                ' A Tag of 1 gives cint 0, and any other Tag gives 32. The last arguments of the
                ' two draws below are therefore 1 and 2, or 33 and 34.
                If g.ASAFuelDisplay_bmp.Tag = 1 Then
                    [cint] = 0
                Else
                    [cint] = 32
                End If
                Select Case ASAPrms.Value
                    Case 1
                        ' Left Wing Rear Ignore 49
                        CombineBitmapWithBackground(Me.mBaseClass, Me.Fuelcutoverlay, "LeftWing4Fuel", 17, 33, g.ASAFuelDisplay_bmp, 15, 17, [cint] + 1)
                        g.isetmask(24) = True
                        Me.Fuelcutoverlay.Refresh()
                    Case 2
                        ' Right Wing Rear Ignore 91
                        CombineBitmapWithBackground(Me.mBaseClass, Me.Fuelcutoverlay, "RightWing4Fuel", 78, 15, g.ASAFuelDisplay_bmp, 141, 17, [cint] + 2)
                        g.isetmask(16) = True
                        Me.Fuelcutoverlay.Refresh()
                End Select

            ' Value 1 targets the left zero area with flag and last argument 22. Value 2 targets
            ' the right one with 20. Other values draw nothing.
            Case &H333
                Select Case ASAPrms.Value
                    Case 1 : g.isetmask(22) = True : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWingZeroFuel", 17, 18, g.ASAFuelDisplay_bmp, 15, 4, 22) : fuelcutoverlay.Refresh()
                    Case 2 : g.isetmask(20) = True : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWingZeroFuel", 17, 6, g.ASAFuelDisplay_bmp, 78, 4, 20) : fuelcutoverlay.Refresh()
                End Select

            Case &H334
                Select Case ASAPrms.Value
                    ' Only Value 1 acts, using 21 as both the flag and the last argument.
                    Case 1 : g.isetmask(21) = True : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 17, 12, g.ASAFuelDisplay_bmp, 15, 26, 21) : fuelcutoverlay.Refresh()
                End Select

            ' This offset is written in decimal, unlike its neighbours. It acts only when Value is
            ' exactly 0.0, drawing LeftWing5Fuel and setting flag 27, the same flag as Value2 1 in
            ' the first branch.
            Case 13152
                If ASAPrms.Value = 0.0 Then
                    CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing5Fuel", 17, 51, g.ASAFuelDisplay_bmp, 15, 51, 27) : g.isetmask(27) = True : fuelcutoverlay.Refresh()
                End If

            ' Calls ShowFuelDisplay twice in a row, and the second call passes False.
            Case 14046
                g.mForm.ShowFuelDisplay(True)
                g.mForm.ShowFuelDisplay(False)

            ' Both flags are cleared first, so each broadcast sets the unit choice from scratch.
            ' Value 1 or 2 sets only bIncLBS, 3 sets only bIncUSG, and any other value leaves both
            ' False. These flags choose between the two source y sets in the helpers; after Value
            ' 3, for example, SetKGSubValues takes its Case Else coordinates.
            Case &H9C5
                bIncLBS = False
                bIncUSG = False
                Select Case ASAPrms.Value
                    Case 1, 2 : bIncLBS = True
                    Case 3 : bIncUSG = True
                End Select

            ' &HE130, &HE132, &HE134, &HE136, &HE138 and &HE13A share one shape. cint is 0, 32,
            ' 48, 64, 80 or 96, and ValueToSet is 32 for &HE130 and 16 above cint for the rest.
            ' Value 1 blanks a set of labels and disables one wing picture-box pair. Value 2 draws
            ' from g.AS1000MFD_bmp. Afterwards each unit helper named in capstring runs.
            Case &HE130
                [cint] = 0 : ValueToSet = 32
                Select Case ASAPrms.Value
                    Case 1
                        ofs2KGNum4.Text = "" : ofs2KGNum6.Text = ""
                        ofs2LBSNum4.Text = "" : ofs2LBSNum6.Text = ""
                        ofs2USGNum1.Text = "" : ofs2USGNum3.Text = ""
                        ofs2KG4.Text = "" : ofs2KG6.Text = ""
                        ofs2LBS4.Text = "" : ofs2LBS6.Text = ""
                        ofs2USG1.Text = "" : ofs2USG3.Text = ""
                        ofsLeftWing4.Enabled = False : ofsRightWing4.Enabled = False
                    Case 2
                        CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing2Fuel", 76, 31, g.AS1000MFD_bmp, 111, 0, 5)
                        CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "RightWing2Fuel", 132, 31, g.AS1000MFD_bmp, 144, 0, 7)
                        ' With TOP in capstring, a second left and right pair is drawn from source
                        ' x 135 and 151, after the first pair from 111 and 144.
                        If CapstringIndicates(capstring, "TOP") Then
                            CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing2Fuel", 76, 31, g.AS1000MFD_bmp, 135, 0, 6)
                            CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "RightWing2Fuel", 132, 31, g.AS1000MFD_bmp, 151, 0, 8)
                        End If
                End Select
                ' The helpers run in KG, LBS, USG, IMP order, each only when its token appears in
                ' capstring. Here findvalue is 0, which matches no Case in any helper, so each
                ' call ends in a plain overlay refresh.
                If CapstringIndicates(capstring, "KG") Then SetKGSubValues(0, ValueToSet, [cint])
                If CapstringIndicates(capstring, "LBS") Then SetLBSSubValues(0, ValueToSet, [cint])
                If CapstringIndicates(capstring, "USG") Then SetUSGSubValues(0, ValueToSet, [cint])
                If CapstringIndicates(capstring, "IMP") Then SetIMPSubValues(0, ValueToSet, [cint])

            ' The odd offsets &HE131 to &HE139 draw LeftWing5Fuel from source x 143 (111 + 32) on
            ' Value 1. The last argument rises by 8 per offset: 1, 9, 17, 25, 33. Value 2 does
            ' nothing.
            Case &HE131
                Select Case ASAPrms.Value
                    Case 1 : CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing5Fuel", 76, 31, g.AS1000MFD_bmp, 111 + 32, 0, 1)
                    Case 2
                End Select

            ' Value 1 shows mBaseClass and Value 2 hides it; other values leave its visibility as
            ' it is.
            Case &HE166
                Select Case ASAPrms.Value
                    Case 1 : mBaseClass.Visible = True
                    Case 2 : mBaseClass.Visible = False
                End Select

            ' Value 1 also blanks ICTEXT and ofs2KG2. In the helper calls below, findvalue equals
            ' cint (32), which matches no Case, so they only refresh.
            Case &HE132
                [cint] = 32 : ValueToSet = 48
                Select Case ASAPrms.Value
                    Case 1
                        ofs2KGNum3.Text = "" : ofs2KGNum7.Text = ""
                        ofs2LBSNum3.Text = "" : ofs2LBSNum7.Text = ""
                        ofs2USGNum2.Text = "" : ICTEXT = ""
                        ofs2KG3.Text = "" : ofs2KG7.Text = ""
                        ofs2LBS3.Text = "" : ofs2LBS7.Text = ""
                        ofs2USG2.Text = "" : ofs2KG2.Text = ""
                        ofsLeftWing3.Enabled = False : ofsRightWing3.Enabled = False
                    Case 2
                        CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing1Fuel", 76, 23, g.AS1000MFD_bmp, 111, 0, 13)
                        CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "RightWing1Fuel", 134, 23, g.AS1000MFD_bmp, 144, 0, 14)
                        If CapstringIndicates(capstring, "TOP") Then
                            CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing2Fuel", 76, 31, g.AS1000MFD_bmp, 135, 0, 13)
                            CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "RightWing2Fuel", 132, 31, g.AS1000MFD_bmp, 151, 0, 14)
                        End If
                End Select
                If CapstringIndicates(capstring, "KG") Then SetKGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "LBS") Then SetLBSSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "USG") Then SetUSGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "IMP") Then SetIMPSubValues([cint], ValueToSet, [cint])

            Case &HE133
                Select Case ASAPrms.Value
                    Case 1 : CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing5Fuel", 76, 31, g.AS1000MFD_bmp, 111 + 32, 0, 9)
                    Case 2
                End Select

            ' cint is 48 and ValueToSet 64. Besides the 2 and 8 pair, Value 1 blanks ofs2KG1 and
            ' its sign label ofs2KGNum1.
            Case &HE134
                [cint] = 48 : ValueToSet = 64
                Select Case ASAPrms.Value
                    Case 1
                        ofs2KGNum2.Text = "" : ofs2KGNum8.Text = ""
                        ofs2LBSNum2.Text = "" : ofs2LBSNum8.Text = ""
                        ofs2USGNum3.Text = "" : ICTEXT = ""
                        ofs2KG2.Text = "" : ofs2KG8.Text = ""
                        ofs2LBS2.Text = "" : ofs2LBS8.Text = ""
                        ofs2USG3.Text = "" : ofs2KG1.Text = "" : ofs2KGNum1.Text = ""
                        ofsLeftWing2.Enabled = False : ofsRightWing2.Enabled = False
                    Case 2
                        CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing4Fuel", 76, 39, g.AS1000MFD_bmp, 111, 0, 21)
                        CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "RightWing4Fuel", 132, 39, g.AS1000MFD_bmp, 144, 0, 23)
                        If CapstringIndicates(capstring, "TOP") Then
                            CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing2Fuel", 76, 31, g.AS1000MFD_bmp, 135, 0, 22)
                            CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "RightWing2Fuel", 132, 31, g.AS1000MFD_bmp, 151, 0, 24)
                        End If
                End Select
                If CapstringIndicates(capstring, "KG") Then SetKGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "LBS") Then SetLBSSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "USG") Then SetUSGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "IMP") Then SetIMPSubValues([cint], ValueToSet, [cint])

            Case &HE135
                Select Case ASAPrms.Value
                    Case 1 : CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing5Fuel", 76, 31, g.AS1000MFD_bmp, 111 + 32, 0, 17)
                    Case 2
                End Select

            ' cint is 64 and ValueToSet 80. Value 1 blanks positions 1 and 5 and disables the
            ' first wing pair. Value 2 draws LeftWing5Fuel and RightWing5Fuel, and with TOP it
            ' repeats last arguments 1 and 7 on LeftWing1Fuel and RightWing1Fuel.
            Case &HE136
                [cint] = 64 : ValueToSet = 80
                Select Case ASAPrms.Value
                    Case 1
                        ofs2KGNum1.Text = "" : ofs2KGNum5.Text = ""
                        ofs2LBSNum1.Text = "" : ofs2LBSNum5.Text = ""
                        ofs2USGNum2.Text = "" : ICTEXT = ""
                        ofs2KG1.Text = "" : ofs2KG5.Text = ""
                        ofs2LBS1.Text = "" : ofs2LBS5.Text = ""
                        ofs2USG2.Text = "" : ofs2KG2.Text = ""
                        ofsLeftWing1.Enabled = False : ofsRightWing1.Enabled = False
                    Case 2
                        CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing5Fuel", 76, 51, g.AS1000MFD_bmp, 111, 0, 1)
                        CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "RightWing5Fuel", 135, 51, g.AS1000MFD_bmp, 144, 0, 7)
                        If CapstringIndicates(capstring, "TOP") Then
                            CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing1Fuel", 76, 23, g.AS1000MFD_bmp, 135, 0, 1)
                            CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "RightWing1Fuel", 134, 23, g.AS1000MFD_bmp, 151, 0, 7)
                        End If
                End Select
                If CapstringIndicates(capstring, "KG") Then SetKGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "LBS") Then SetLBSSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "USG") Then SetUSGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "IMP") Then SetIMPSubValues([cint], ValueToSet, [cint])

            Case &HE137
                Select Case ASAPrms.Value
                    Case 1 : CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing5Fuel", 76, 31, g.AS1000MFD_bmp, 111 + 32, 0, 25)
                    Case 2
                End Select

            ' Value 1 clears the same labels as &HE132 and disables the third wing pair.
            Case &HE138
                [cint] = 80 : ValueToSet = 96
                Select Case ASAPrms.Value
                    Case 1
                        ofs2KGNum3.Text = "" : ofs2KGNum7.Text = ""
                        ofs2LBSNum3.Text = "" : ofs2LBSNum7.Text = ""
                        ofs2USGNum2.Text = "" : ICTEXT = ""
                        ofs2KG3.Text = "" : ofs2KG7.Text = ""
                        ofs2LBS3.Text = "" : ofs2LBS7.Text = ""
                        ofs2USG2.Text = "" : ofs2KG2.Text = ""
                        ofsLeftWing3.Enabled = False : ofsRightWing3.Enabled = False
                    Case 2
                        CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing3Fuel", 76, 23, g.AS1000MFD_bmp, 111, 0, 29)
                        CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "RightWing3Fuel", 132, 23, g.AS1000MFD_bmp, 144, 0, 31)
                        If CapstringIndicates(capstring, "TOP") Then
                            CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing3Fuel", 76, 31, g.AS1000MFD_bmp, 135, 0, 30)
                            CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "RightWing3Fuel", 132, 31, g.AS1000MFD_bmp, 151, 0, 32)
                        End If
                End Select
                If CapstringIndicates(capstring, "KG") Then SetKGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "LBS") Then SetLBSSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "USG") Then SetUSGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "IMP") Then SetIMPSubValues([cint], ValueToSet, [cint])

            Case &HE139
                Select Case ASAPrms.Value
                    Case 1 : CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing5Fuel", 76, 31, g.AS1000MFD_bmp, 111 + 32, 0, 33)
                    Case 2
                End Select

            ' Value 1 clears the same labels as &HE130 and disables the fourth wing pair.
            Case &HE13A
                [cint] = 96 : ValueToSet = 112
                Select Case ASAPrms.Value
                    Case 1
                        ofs2KGNum4.Text = "" : ofs2KGNum6.Text = ""
                        ofs2LBSNum4.Text = "" : ofs2LBSNum6.Text = ""
                        ofs2USGNum1.Text = "" : ofs2USGNum3.Text = ""
                        ofs2KG4.Text = "" : ofs2KG6.Text = ""
                        ofs2LBS4.Text = "" : ofs2LBS6.Text = ""
                        ofs2USG1.Text = "" : ofs2USG3.Text = ""
                        ofsLeftWing4.Enabled = False : ofsRightWing4.Enabled = False
                    Case 2
                        CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing5Fuel", 76, 31, g.AS1000MFD_bmp, 111, 0, 35)
                        CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "RightWing5Fuel", 135, 31, g.AS1000MFD_bmp, 144, 0, 39)
                        If CapstringIndicates(capstring, "TOP") Then
                            CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "LeftWing3Fuel", 76, 31, g.AS1000MFD_bmp, 135, 0, 36)
                            CombineBitmapWithBackground(mBaseClass, Fuelcutoverlay, "RightWing3Fuel", 132, 31, g.AS1000MFD_bmp, 151, 0, 40)
                        End If
                End Select
                If CapstringIndicates(capstring, "KG") Then SetKGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "LBS") Then SetLBSSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "USG") Then SetUSGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "IMP") Then SetIMPSubValues([cint], ValueToSet, [cint])

            ' &HE13B to &HE142 come in pairs that share a cint (0, 0, 16, 16, 48, 48, 64, 64);
            ' only Value 2 sets ValueToSet, to 1, 2, 5, 6, 11, 12, 15 or 16. cint is passed as
            ' findvalue. &HE13D and &HE13E (cint 16) therefore reach Case 16 in each helper, which
            ' updates ICTEXT through g.CombineWords. &HE13B, &HE13C, &HE13F, &HE140 and &HE141
            ' pass 0, 48 or 64 and only refresh.
            Case &HE13B
                [cint] = 0
                Select Case ASAPrms.Value
                    Case 1
                    Case 2 : ValueToSet = 1
                End Select
                If CapstringIndicates(capstring, "KG") Then SetKGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "LBS") Then SetLBSSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "USG") Then SetUSGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "IMP") Then SetIMPSubValues([cint], ValueToSet, [cint])

            Case &HE13C
                [cint] = 0
                Select Case ASAPrms.Value
                    Case 1
                    Case 2 : ValueToSet = 2
                End Select
                If CapstringIndicates(capstring, "KG") Then SetKGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "LBS") Then SetLBSSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "USG") Then SetUSGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "IMP") Then SetIMPSubValues([cint], ValueToSet, [cint])

            Case &HE13D
                [cint] = 16
                Select Case ASAPrms.Value
                    Case 1
                    Case 2 : ValueToSet = 5
                End Select
                If CapstringIndicates(capstring, "KG") Then SetKGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "LBS") Then SetLBSSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "USG") Then SetUSGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "IMP") Then SetIMPSubValues([cint], ValueToSet, [cint])

            Case &HE13E
                [cint] = 16
                Select Case ASAPrms.Value
                    Case 1
                    Case 2 : ValueToSet = 6
                End Select
                If CapstringIndicates(capstring, "KG") Then SetKGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "LBS") Then SetLBSSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "USG") Then SetUSGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "IMP") Then SetIMPSubValues([cint], ValueToSet, [cint])

            Case &HE13F
                [cint] = 48
                Select Case ASAPrms.Value
                    Case 1
                    Case 2 : ValueToSet = 11
                End Select
                If CapstringIndicates(capstring, "KG") Then SetKGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "LBS") Then SetLBSSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "USG") Then SetUSGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "IMP") Then SetIMPSubValues([cint], ValueToSet, [cint])

            Case &HE140
                [cint] = 48
                Select Case ASAPrms.Value
                    Case 1
                    Case 2 : ValueToSet = 12
                End Select
                If CapstringIndicates(capstring, "KG") Then SetKGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "LBS") Then SetLBSSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "USG") Then SetUSGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "IMP") Then SetIMPSubValues([cint], ValueToSet, [cint])

            Case &HE141
                [cint] = 64
                Select Case ASAPrms.Value
                    Case 1
                    Case 2 : ValueToSet = 15
                End Select
                If CapstringIndicates(capstring, "KG") Then SetKGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "LBS") Then SetLBSSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "USG") Then SetUSGSubValues([cint], ValueToSet, [cint])
                If CapstringIndicates(capstring, "IMP") Then SetIMPSubValues([cint], ValueToSet, [cint])

            Case &HE142
                [cint] = 64
                Select Case ASAPrms.Value
                    Case 1
                    Case 2 : ValueToSet = 16
                End Select
                ' Unlike its neighbours, this branch passes findvalue 1, so each selected helper
                ' works on position 1. Traced with cint 64, and provided the sign labels are
                ' blank: SetKGSubValues sets its fixed flag 38, SetLBSSubValues sets flag 14 + 64
                ' = 78, and SetUSGSubValues sets 2 + 64 = 66. SetIMPSubValues writes sIMPSign and
                ' 0 unconditionally.
                If CapstringIndicates(capstring, "KG") Then SetKGSubValues(1, ValueToSet, [cint])
                If CapstringIndicates(capstring, "LBS") Then SetLBSSubValues(1, ValueToSet, [cint])
                If CapstringIndicates(capstring, "USG") Then SetUSGSubValues(1, ValueToSet, [cint])
                If CapstringIndicates(capstring, "IMP") Then SetIMPSubValues(1, ValueToSet, [cint])
        End Select
    End Sub
    ''' <summary>
    ''' Draws the same four targets every time (LeftWingZeroFuel, RightWingZeroFuel, LeftWing1Fuel
    ''' and RightWing1Fuel), with last arguments and g.isetmask flags 40 to 43. The mask only
    ''' chooses the source y values: 1 uses 2, 2, 11, 11; 2 uses 7, 7, 16, 16; 3 uses 16, 16, 7, 7.
    ''' Case 3 also passes capstring through g.CombineWords. Any other mask does nothing.
    ''' </summary>
    Private Sub SetCapValues(ByVal mSetCompMask As Integer)
        ' Inverted Chevrons always get set regardless
        ' All others get set from a passed value
        Select Case mSetCompMask
            Case &H1 'UP
                CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWingZeroFuel", 17, 18, g.ASAFuelDisplay_bmp, 15, 2, 40)
                g.isetmask(40) = True
                CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWingZeroFuel", 17, 6, g.ASAFuelDisplay_bmp, 78, 2, 41)
                g.isetmask(41) = True
                CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing1Fuel", 17, 24, g.ASAFuelDisplay_bmp, 15, 11, 42)
                g.isetmask(42) = True
                CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing1Fuel", 17, 24, g.ASAFuelDisplay_bmp, 78, 11, 43)
                g.isetmask(43) = True
                fuelcutoverlay.Refresh()
            Case &H2 'DOWN
                CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWingZeroFuel", 17, 18, g.ASAFuelDisplay_bmp, 15, 7, 40)
                g.isetmask(40) = True
                CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWingZeroFuel", 17, 6, g.ASAFuelDisplay_bmp, 78, 7, 41)
                g.isetmask(41) = True
                CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing1Fuel", 17, 24, g.ASAFuelDisplay_bmp, 15, 16, 42)
                g.isetmask(42) = True
                CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing1Fuel", 17, 24, g.ASAFuelDisplay_bmp, 78, 16, 43)
                g.isetmask(43) = True
                fuelcutoverlay.Refresh()
            Case &H3 'TOTAL
                capstring = g.CombineWords(capstring, "UP")
                capstring = g.CombineWords(capstring, "DOWN")
                CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWingZeroFuel", 17, 18, g.ASAFuelDisplay_bmp, 15, 16, 40)
                g.isetmask(40) = True
                CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWingZeroFuel", 17, 6, g.ASAFuelDisplay_bmp, 78, 16, 41)
                g.isetmask(41) = True
                CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing1Fuel", 17, 24, g.ASAFuelDisplay_bmp, 15, 7, 42)
                g.isetmask(42) = True
                CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing1Fuel", 17, 24, g.ASAFuelDisplay_bmp, 78, 7, 43)
                g.isetmask(43) = True
                fuelcutoverlay.Refresh()
        End Select
    End Sub
    ''' <summary>
    ''' Works in two passes. The first picks source y values by bIncLBS: True gives 42, 42, 30, 48,
    ''' 10, 48, 36, 21 for positions 1 to 8, otherwise 25, 25, 13, 31, 38, 31, 13, 4. For findvalue
    ''' 1 to 8 it writes sKGSign and 0, draws the position and sets its flag (38, 39, 36, 37, 35,
    ''' 34, 33, 31). The second pass fills blanks, and findvalue 9 to 12 handle groups. The overlay
    ''' is refreshed whatever findvalue is.
    ''' </summary>
    Private Sub SetKGSubValues(ByVal findvalue As Integer, ByVal Value As Integer, ByVal [cint] As Integer)
        Select Case bIncLBS
            Case True
                Select Case findvalue
                    ' A single-line If covers every colon-separated statement after Then. The sign
                    ' text, value text, draw and flag therefore all wait on ofs2KGNum1 being
                    ' blank, and a repeated call for the same position does nothing once that
                    ' label has text. Assigning 0 to Text stores the string 0.
                    Case 1 : If ofs2KGNum1.Text = "" Then ofs2KGNum1.Text = sKGSign : ofs2KG1.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing4Fuel", 17, 45, g.ASAFuelDisplay_bmp, 15, 42, 38) : g.isetmask(38) = True
                    Case 2 : If ofs2KGNum2.Text = "" Then ofs2KGNum2.Text = sKGSign : ofs2KG2.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing4Fuel", 78, 45, g.ASAFuelDisplay_bmp, 141, 42, 39) : g.isetmask(39) = True
                    Case 3 : If ofs2KGNum3.Text = "" Then ofs2KGNum3.Text = sKGSign : ofs2KG3.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing2Fuel", 17, 33, g.ASAFuelDisplay_bmp, 15, 30, 36) : g.isetmask(36) = True
                    Case 4 : If ofs2KGNum4.Text = "" Then ofs2KGNum4.Text = sKGSign : ofs2KG4.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing5Fuel", 17, 51, g.ASAFuelDisplay_bmp, 15, 48, 37) : g.isetmask(37) = True
                    Case 5 : If ofs2KGNum5.Text = "" Then ofs2KGNum5.Text = sKGSign : ofs2KG5.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 17, 12, g.ASAFuelDisplay_bmp, 36, 10, 35) : g.isetmask(35) = True
                    Case 6 : If ofs2KGNum6.Text = "" Then ofs2KGNum6.Text = sKGSign : ofs2KG6.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing5Fuel", 102, 51, g.ASAFuelDisplay_bmp, 162, 48, 34) : g.isetmask(34) = True
                    Case 7 : If ofs2KGNum7.Text = "" Then ofs2KGNum7.Text = sKGSign : ofs2KG7.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing3Fuel", 60, 39, g.ASAFuelDisplay_bmp, 121, 36, 33) : g.isetmask(33) = True
                    Case 8 : If ofs2KGNum8.Text = "" Then ofs2KGNum8.Text = sKGSign : ofs2KG8.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing1Fuel", 18, 24, g.ASAFuelDisplay_bmp, 79, 21, 31) : g.isetmask(31) = True
                    ' findvalue 16 only replaces ICTEXT with the result of g.CombineWords for KG;
                    ' no label, draw or flag changes.
                    Case 16 : ICTEXT = g.CombineWords(ICTEXT, "KG")
                End Select

            Case Else
                Select Case findvalue
                    ' Same positions, flags and destinations as the True branch, with the other
                    ' set of source y values.
                    Case 1 : If ofs2KGNum1.Text = "" Then ofs2KGNum1.Text = sKGSign : ofs2KG1.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing4Fuel", 17, 45, g.ASAFuelDisplay_bmp, 15, 25, 38) : g.isetmask(38) = True
                    Case 2 : If ofs2KGNum2.Text = "" Then ofs2KGNum2.Text = sKGSign : ofs2KG2.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing4Fuel", 78, 45, g.ASAFuelDisplay_bmp, 141, 25, 39) : g.isetmask(39) = True
                    Case 3 : If ofs2KGNum3.Text = "" Then ofs2KGNum3.Text = sKGSign : ofs2KG3.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing2Fuel", 17, 33, g.ASAFuelDisplay_bmp, 15, 13, 36) : g.isetmask(36) = True
                    Case 4 : If ofs2KGNum4.Text = "" Then ofs2KGNum4.Text = sKGSign : ofs2KG4.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing5Fuel", 17, 51, g.ASAFuelDisplay_bmp, 15, 31, 37) : g.isetmask(37) = True
                    Case 5 : If ofs2KGNum5.Text = "" Then ofs2KGNum5.Text = sKGSign : ofs2KG5.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 17, 12, g.ASAFuelDisplay_bmp, 36, 38, 35) : g.isetmask(35) = True
                    Case 6 : If ofs2KGNum6.Text = "" Then ofs2KGNum6.Text = sKGSign : ofs2KG6.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing5Fuel", 102, 51, g.ASAFuelDisplay_bmp, 162, 31, 34) : g.isetmask(34) = True
                    Case 7 : If ofs2KGNum7.Text = "" Then ofs2KGNum7.Text = sKGSign : ofs2KG7.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing3Fuel", 60, 39, g.ASAFuelDisplay_bmp, 121, 13, 33) : g.isetmask(33) = True
                    Case 8 : If ofs2KGNum8.Text = "" Then ofs2KGNum8.Text = sKGSign : ofs2KG8.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing1Fuel", 18, 24, g.ASAFuelDisplay_bmp, 79, 4, 31) : g.isetmask(31) = True
                    Case 16 : ICTEXT = g.CombineWords(ICTEXT, "KG")
                End Select

        End Select

        ' Because the Ifs are nested, a sign label is filled only when its value label was also
        ' blank. After the first pass has filled a position, this pass does nothing. It acts when
        ' the sign label already had text but the value label was blank. For example, &HE132 and
        ' &HE136 blank ofs2KG2 but not ofs2KGNum2, so findvalue 2 skips the first pass and this
        ' pass writes 0 without drawing.
        Select Case findvalue
            Case 1 : If ofs2KG1.Text = "" Then ofs2KG1.Text = 0 : If ofs2KGNum1.Text = "" Then ofs2KGNum1.Text = sKGSign
            Case 2 : If ofs2KG2.Text = "" Then ofs2KG2.Text = 0 : If ofs2KGNum2.Text = "" Then ofs2KGNum2.Text = sKGSign
            Case 3 : If ofs2KG3.Text = "" Then ofs2KG3.Text = 0 : If ofs2KGNum3.Text = "" Then ofs2KGNum3.Text = sKGSign
            Case 4 : If ofs2KG4.Text = "" Then ofs2KG4.Text = 0 : If ofs2KGNum4.Text = "" Then ofs2KGNum4.Text = sKGSign
            Case 5 : If ofs2KG5.Text = "" Then ofs2KG5.Text = 0 : If ofs2KGNum5.Text = "" Then ofs2KGNum5.Text = sKGSign
            Case 6 : If ofs2KG6.Text = "" Then ofs2KG6.Text = 0 : If ofs2KGNum6.Text = "" Then ofs2KGNum6.Text = sKGSign
            Case 7 : If ofs2KG7.Text = "" Then ofs2KG7.Text = 0 : If ofs2KGNum7.Text = "" Then ofs2KGNum7.Text = sKGSign
            Case 8 : If ofs2KG8.Text = "" Then ofs2KG8.Text = 0 : If ofs2KGNum8.Text = "" Then ofs2KGNum8.Text = sKGSign
            ' findvalue 9 fills every blank value label with 0, and also each sign label whose
            ' value label was blank. It draws nothing.
            Case 9
                If ofs2KG1.Text = "" Then ofs2KG1.Text = 0 : If ofs2KGNum1.Text = "" Then ofs2KGNum1.Text = sKGSign
                If ofs2KG2.Text = "" Then ofs2KG2.Text = 0 : If ofs2KGNum2.Text = "" Then ofs2KGNum2.Text = sKGSign
                If ofs2KG3.Text = "" Then ofs2KG3.Text = 0 : If ofs2KGNum3.Text = "" Then ofs2KGNum3.Text = sKGSign
                If ofs2KG4.Text = "" Then ofs2KG4.Text = 0 : If ofs2KGNum4.Text = "" Then ofs2KGNum4.Text = sKGSign
                If ofs2KG5.Text = "" Then ofs2KG5.Text = 0 : If ofs2KGNum5.Text = "" Then ofs2KGNum5.Text = sKGSign
                If ofs2KG6.Text = "" Then ofs2KG6.Text = 0 : If ofs2KGNum6.Text = "" Then ofs2KGNum6.Text = sKGSign
                If ofs2KG7.Text = "" Then ofs2KG7.Text = 0 : If ofs2KGNum7.Text = "" Then ofs2KGNum7.Text = sKGSign
                If ofs2KG8.Text = "" Then ofs2KG8.Text = 0 : If ofs2KGNum8.Text = "" Then ofs2KGNum8.Text = sKGSign
            ' findvalue 10 gives positions 1, 5 and 8 the full first-pass treatment. Here bIncUSG,
            ' not bIncLBS, chooses between the same two sets of source y values.
            Case 10
                Select Case bIncUSG
                    Case True
                        If ofs2KGNum1.Text = "" Then ofs2KGNum1.Text = sKGSign : ofs2KG1.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing4Fuel", 17, 45, g.ASAFuelDisplay_bmp, 15, 42, 38) : g.isetmask(38) = True
                        If ofs2KGNum5.Text = "" Then ofs2KGNum5.Text = sKGSign : ofs2KG5.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 17, 12, g.ASAFuelDisplay_bmp, 36, 10, 35) : g.isetmask(35) = True
                        If ofs2KGNum8.Text = "" Then ofs2KGNum8.Text = sKGSign : ofs2KG8.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing1Fuel", 18, 24, g.ASAFuelDisplay_bmp, 79, 21, 31) : g.isetmask(31) = True
                    Case Else
                        If ofs2KGNum1.Text = "" Then ofs2KGNum1.Text = sKGSign : ofs2KG1.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing4Fuel", 17, 45, g.ASAFuelDisplay_bmp, 15, 25, 38) : g.isetmask(38) = True
                        If ofs2KGNum5.Text = "" Then ofs2KGNum5.Text = sKGSign : ofs2KG5.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 17, 12, g.ASAFuelDisplay_bmp, 36, 38, 35) : g.isetmask(35) = True
                        If ofs2KGNum8.Text = "" Then ofs2KGNum8.Text = sKGSign : ofs2KG8.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing1Fuel", 18, 24, g.ASAFuelDisplay_bmp, 79, 4, 31) : g.isetmask(31) = True
                End Select
            ' findvalue 11 gives positions 3, 4, 6 and 7 the full first-pass treatment, using the
            ' bIncLBS-True source y values whatever either flag holds.
            Case 11
                If ofs2KGNum3.Text = "" Then ofs2KGNum3.Text = sKGSign : ofs2KG3.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing2Fuel", 17, 33, g.ASAFuelDisplay_bmp, 15, 30, 36) : g.isetmask(36) = True
                If ofs2KGNum4.Text = "" Then ofs2KGNum4.Text = sKGSign : ofs2KG4.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing5Fuel", 17, 51, g.ASAFuelDisplay_bmp, 15, 48, 37) : g.isetmask(37) = True
                If ofs2KGNum6.Text = "" Then ofs2KGNum6.Text = sKGSign : ofs2KG6.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing5Fuel", 102, 51, g.ASAFuelDisplay_bmp, 162, 48, 34) : g.isetmask(34) = True
                If ofs2KGNum7.Text = "" Then ofs2KGNum7.Text = sKGSign : ofs2KG7.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing3Fuel", 60, 39, g.ASAFuelDisplay_bmp, 121, 36, 33) : g.isetmask(33) = True
            ' findvalue 12 covers positions 2, 5 and 7, with bIncUSG choosing the source y set.
            Case 12
                Select Case bIncUSG
                    Case True
                        If ofs2KGNum2.Text = "" Then ofs2KGNum2.Text = sKGSign : ofs2KG2.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing4Fuel", 78, 45, g.ASAFuelDisplay_bmp, 141, 42, 39) : g.isetmask(39) = True
                        If ofs2KGNum5.Text = "" Then ofs2KGNum5.Text = sKGSign : ofs2KG5.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 17, 12, g.ASAFuelDisplay_bmp, 36, 10, 35) : g.isetmask(35) = True
                        If ofs2KGNum7.Text = "" Then ofs2KGNum7.Text = sKGSign : ofs2KG7.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing3Fuel", 60, 39, g.ASAFuelDisplay_bmp, 121, 36, 33) : g.isetmask(33) = True
                    Case Else
                        If ofs2KGNum2.Text = "" Then ofs2KGNum2.Text = sKGSign : ofs2KG2.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing4Fuel", 78, 45, g.ASAFuelDisplay_bmp, 141, 25, 39) : g.isetmask(39) = True
                        If ofs2KGNum5.Text = "" Then ofs2KGNum5.Text = sKGSign : ofs2KG5.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 17, 12, g.ASAFuelDisplay_bmp, 36, 38, 35) : g.isetmask(35) = True
                        If ofs2KGNum7.Text = "" Then ofs2KGNum7.Text = sKGSign : ofs2KG7.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing3Fuel", 60, 39, g.ASAFuelDisplay_bmp, 121, 13, 33) : g.isetmask(33) = True
                End Select
        End Select
        fuelcutoverlay.Refresh()
    End Sub
    ''' <summary>
    ''' Mirrors SetKGSubValues, positions and source points included, but writes sLBSSign into the
    ''' LBS labels and offsets each mask index and last argument by cint. The base for each position
    ''' is the KG flag minus 24: 14, 15, 12, 13, 11, 10, 9, 7. For example, findvalue 1 with cint 64
    ''' sets flag 78, while cint 0 sets flag 14. bIncLBS still picks the first-pass source y set.
    ''' </summary>
    Private Sub SetLBSSubValues(ByVal findvalue As Integer, ByVal Value As Integer, ByVal [cint] As Integer)
        Select Case bIncLBS
            Case True
                Select Case findvalue
                    ' As in the KG helper, everything after Then waits on a blank ofs2LBSNum1, so
                    ' a position is drawn at most once until its sign label is cleared.
                    Case 1 : If ofs2LBSNum1.Text = "" Then ofs2LBSNum1.Text = sLBSSign : ofs2LBS1.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing4Fuel", 17, 45, g.ASAFuelDisplay_bmp, 15, 42, 14 + [cint]) : g.isetmask(14 + [cint]) = True
                    Case 2 : If ofs2LBSNum2.Text = "" Then ofs2LBSNum2.Text = sLBSSign : ofs2LBS2.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing4Fuel", 78, 45, g.ASAFuelDisplay_bmp, 141, 42, 15 + [cint]) : g.isetmask(15 + [cint]) = True
                    Case 3 : If ofs2LBSNum3.Text = "" Then ofs2LBSNum3.Text = sLBSSign : ofs2LBS3.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing2Fuel", 17, 33, g.ASAFuelDisplay_bmp, 15, 30, 12 + [cint]) : g.isetmask(12 + [cint]) = True
                    Case 4 : If ofs2LBSNum4.Text = "" Then ofs2LBSNum4.Text = sLBSSign : ofs2LBS4.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing5Fuel", 17, 51, g.ASAFuelDisplay_bmp, 15, 48, 13 + [cint]) : g.isetmask(13 + [cint]) = True
                    Case 5 : If ofs2LBSNum5.Text = "" Then ofs2LBSNum5.Text = sLBSSign : ofs2LBS5.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 17, 12, g.ASAFuelDisplay_bmp, 36, 10, 11 + [cint]) : g.isetmask(11 + [cint]) = True
                    Case 6 : If ofs2LBSNum6.Text = "" Then ofs2LBSNum6.Text = sLBSSign : ofs2LBS6.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing5Fuel", 102, 51, g.ASAFuelDisplay_bmp, 162, 48, 10 + [cint]) : g.isetmask(10 + [cint]) = True
                    Case 7 : If ofs2LBSNum7.Text = "" Then ofs2LBSNum7.Text = sLBSSign : ofs2LBS7.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing3Fuel", 60, 39, g.ASAFuelDisplay_bmp, 121, 36, 9 + [cint]) : g.isetmask(9 + [cint]) = True
                    Case 8 : If ofs2LBSNum8.Text = "" Then ofs2LBSNum8.Text = sLBSSign : ofs2LBS8.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing1Fuel", 18, 24, g.ASAFuelDisplay_bmp, 79, 21, 7 + [cint]) : g.isetmask(7 + [cint]) = True
                    ' findvalue 16 only replaces ICTEXT with the result of g.CombineWords for LBS.
                    Case 16 : ICTEXT = g.CombineWords(ICTEXT, "LBS")
                End Select

            Case Else
                Select Case findvalue
                    Case 1 : If ofs2LBSNum1.Text = "" Then ofs2LBSNum1.Text = sLBSSign : ofs2LBS1.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing4Fuel", 17, 45, g.ASAFuelDisplay_bmp, 15, 25, 14 + [cint]) : g.isetmask(14 + [cint]) = True
                    Case 2 : If ofs2LBSNum2.Text = "" Then ofs2LBSNum2.Text = sLBSSign : ofs2LBS2.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing4Fuel", 78, 45, g.ASAFuelDisplay_bmp, 141, 25, 15 + [cint]) : g.isetmask(15 + [cint]) = True
                    Case 3 : If ofs2LBSNum3.Text = "" Then ofs2LBSNum3.Text = sLBSSign : ofs2LBS3.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing2Fuel", 17, 33, g.ASAFuelDisplay_bmp, 15, 13, 12 + [cint]) : g.isetmask(12 + [cint]) = True
                    Case 4 : If ofs2LBSNum4.Text = "" Then ofs2LBSNum4.Text = sLBSSign : ofs2LBS4.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing5Fuel", 17, 51, g.ASAFuelDisplay_bmp, 15, 31, 13 + [cint]) : g.isetmask(13 + [cint]) = True
                    Case 5 : If ofs2LBSNum5.Text = "" Then ofs2LBSNum5.Text = sLBSSign : ofs2LBS5.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 17, 12, g.ASAFuelDisplay_bmp, 36, 38, 11 + [cint]) : g.isetmask(11 + [cint]) = True
                    Case 6 : If ofs2LBSNum6.Text = "" Then ofs2LBSNum6.Text = sLBSSign : ofs2LBS6.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing5Fuel", 102, 51, g.ASAFuelDisplay_bmp, 162, 31, 10 + [cint]) : g.isetmask(10 + [cint]) = True
                    Case 7 : If ofs2LBSNum7.Text = "" Then ofs2LBSNum7.Text = sLBSSign : ofs2LBS7.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing3Fuel", 60, 39, g.ASAFuelDisplay_bmp, 121, 13, 9 + [cint]) : g.isetmask(9 + [cint]) = True
                    Case 8 : If ofs2LBSNum8.Text = "" Then ofs2LBSNum8.Text = sLBSSign : ofs2LBS8.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing1Fuel", 18, 24, g.ASAFuelDisplay_bmp, 79, 4, 7 + [cint]) : g.isetmask(7 + [cint]) = True
                    Case 16 : ICTEXT = g.CombineWords(ICTEXT, "LBS")
                End Select

        End Select

        ' Second pass: fills a blank value label with 0 and, only in that case, a blank sign
        ' label. It does no drawing and sets no flags.
        Select Case findvalue
            Case 1 : If ofs2LBS1.Text = "" Then ofs2LBS1.Text = 0 : If ofs2LBSNum1.Text = "" Then ofs2LBSNum1.Text = sLBSSign
            Case 2 : If ofs2LBS2.Text = "" Then ofs2LBS2.Text = 0 : If ofs2LBSNum2.Text = "" Then ofs2LBSNum2.Text = sLBSSign
            Case 3 : If ofs2LBS3.Text = "" Then ofs2LBS3.Text = 0 : If ofs2LBSNum3.Text = "" Then ofs2LBSNum3.Text = sLBSSign
            Case 4 : If ofs2LBS4.Text = "" Then ofs2LBS4.Text = 0 : If ofs2LBSNum4.Text = "" Then ofs2LBSNum4.Text = sLBSSign
            Case 5 : If ofs2LBS5.Text = "" Then ofs2LBS5.Text = 0 : If ofs2LBSNum5.Text = "" Then ofs2LBSNum5.Text = sLBSSign
            Case 6 : If ofs2LBS6.Text = "" Then ofs2LBS6.Text = 0 : If ofs2LBSNum6.Text = "" Then ofs2LBSNum6.Text = sLBSSign
            Case 7 : If ofs2LBS7.Text = "" Then ofs2LBS7.Text = 0 : If ofs2LBSNum7.Text = "" Then ofs2LBSNum7.Text = sLBSSign
            Case 8 : If ofs2LBS8.Text = "" Then ofs2LBS8.Text = 0 : If ofs2LBSNum8.Text = "" Then ofs2LBSNum8.Text = sLBSSign
            Case 9
                If ofs2LBS1.Text = "" Then ofs2LBS1.Text = 0 : If ofs2LBSNum1.Text = "" Then ofs2LBSNum1.Text = sLBSSign
                If ofs2LBS2.Text = "" Then ofs2LBS2.Text = 0 : If ofs2LBSNum2.Text = "" Then ofs2LBSNum2.Text = sLBSSign
                If ofs2LBS3.Text = "" Then ofs2LBS3.Text = 0 : If ofs2LBSNum3.Text = "" Then ofs2LBSNum3.Text = sLBSSign
                If ofs2LBS4.Text = "" Then ofs2LBS4.Text = 0 : If ofs2LBSNum4.Text = "" Then ofs2LBSNum4.Text = sLBSSign
                If ofs2LBS5.Text = "" Then ofs2LBS5.Text = 0 : If ofs2LBSNum5.Text = "" Then ofs2LBSNum5.Text = sLBSSign
                If ofs2LBS6.Text = "" Then ofs2LBS6.Text = 0 : If ofs2LBSNum6.Text = "" Then ofs2LBSNum6.Text = sLBSSign
                If ofs2LBS7.Text = "" Then ofs2LBS7.Text = 0 : If ofs2LBSNum7.Text = "" Then ofs2LBSNum7.Text = sLBSSign
                If ofs2LBS8.Text = "" Then ofs2LBS8.Text = 0 : If ofs2LBSNum8.Text = "" Then ofs2LBSNum8.Text = sLBSSign
            ' As in SetKGSubValues, groups 10 and 12 let bIncUSG pick the source y values; the
            ' cint offset on the flags still applies.
            Case 10
                Select Case bIncUSG
                    Case True
                        If ofs2LBSNum1.Text = "" Then ofs2LBSNum1.Text = sLBSSign : ofs2LBS1.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing4Fuel", 17, 45, g.ASAFuelDisplay_bmp, 15, 42, 14 + [cint]) : g.isetmask(14 + [cint]) = True
                        If ofs2LBSNum5.Text = "" Then ofs2LBSNum5.Text = sLBSSign : ofs2LBS5.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 17, 12, g.ASAFuelDisplay_bmp, 36, 10, 11 + [cint]) : g.isetmask(11 + [cint]) = True
                        If ofs2LBSNum8.Text = "" Then ofs2LBSNum8.Text = sLBSSign : ofs2LBS8.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing1Fuel", 18, 24, g.ASAFuelDisplay_bmp, 79, 21, 7 + [cint]) : g.isetmask(7 + [cint]) = True
                    Case Else
                        If ofs2LBSNum1.Text = "" Then ofs2LBSNum1.Text = sLBSSign : ofs2LBS1.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing4Fuel", 17, 45, g.ASAFuelDisplay_bmp, 15, 25, 14 + [cint]) : g.isetmask(14 + [cint]) = True
                        If ofs2LBSNum5.Text = "" Then ofs2LBSNum5.Text = sLBSSign : ofs2LBS5.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 17, 12, g.ASAFuelDisplay_bmp, 36, 38, 11 + [cint]) : g.isetmask(11 + [cint]) = True
                        If ofs2LBSNum8.Text = "" Then ofs2LBSNum8.Text = sLBSSign : ofs2LBS8.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing1Fuel", 18, 24, g.ASAFuelDisplay_bmp, 79, 4, 7 + [cint]) : g.isetmask(7 + [cint]) = True
                End Select
            Case 11
                If ofs2LBSNum3.Text = "" Then ofs2LBSNum3.Text = sLBSSign : ofs2LBS3.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing2Fuel", 17, 33, g.ASAFuelDisplay_bmp, 15, 30, 12 + [cint]) : g.isetmask(12 + [cint]) = True
                If ofs2LBSNum4.Text = "" Then ofs2LBSNum4.Text = sLBSSign : ofs2LBS4.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing5Fuel", 17, 51, g.ASAFuelDisplay_bmp, 15, 48, 13 + [cint]) : g.isetmask(13 + [cint]) = True
                If ofs2LBSNum6.Text = "" Then ofs2LBSNum6.Text = sLBSSign : ofs2LBS6.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing5Fuel", 102, 51, g.ASAFuelDisplay_bmp, 162, 48, 10 + [cint]) : g.isetmask(10 + [cint]) = True
                If ofs2LBSNum7.Text = "" Then ofs2LBSNum7.Text = sLBSSign : ofs2LBS7.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing3Fuel", 60, 39, g.ASAFuelDisplay_bmp, 121, 36, 9 + [cint]) : g.isetmask(9 + [cint]) = True
            Case 12
                Select Case bIncUSG
                    Case True
                        If ofs2LBSNum2.Text = "" Then ofs2LBSNum2.Text = sLBSSign : ofs2LBS2.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing4Fuel", 78, 45, g.ASAFuelDisplay_bmp, 141, 42, 15 + [cint]) : g.isetmask(15 + [cint]) = True
                        If ofs2LBSNum5.Text = "" Then ofs2LBSNum5.Text = sLBSSign : ofs2LBS5.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 17, 12, g.ASAFuelDisplay_bmp, 36, 10, 11 + [cint]) : g.isetmask(11 + [cint]) = True
                        If ofs2LBSNum7.Text = "" Then ofs2LBSNum7.Text = sLBSSign : ofs2LBS7.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing3Fuel", 60, 39, g.ASAFuelDisplay_bmp, 121, 36, 9 + [cint]) : g.isetmask(9 + [cint]) = True
                    Case Else
                        If ofs2LBSNum2.Text = "" Then ofs2LBSNum2.Text = sLBSSign : ofs2LBS2.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing4Fuel", 78, 45, g.ASAFuelDisplay_bmp, 141, 25, 15 + [cint]) : g.isetmask(15 + [cint]) = True
                        If ofs2LBSNum5.Text = "" Then ofs2LBSNum5.Text = sLBSSign : ofs2LBS5.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 17, 12, g.ASAFuelDisplay_bmp, 36, 38, 11 + [cint]) : g.isetmask(11 + [cint]) = True
                        If ofs2LBSNum7.Text = "" Then ofs2LBSNum7.Text = sLBSSign : ofs2LBS7.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing3Fuel", 60, 39, g.ASAFuelDisplay_bmp, 121, 13, 9 + [cint]) : g.isetmask(9 + [cint]) = True
                End Select
        End Select
        ' Refresh runs even when findvalue matched no Case.
        fuelcutoverlay.Refresh()
    End Sub
    ''' <summary>
    ''' Handles three positions and lets bIncUSG, not bIncLBS, pick the coordinates. Position 1
    ''' draws LeftWing4Fuel with flag 2 + cint, 2 draws LeftWing2Fuel with 0 + cint, and 3 draws
    ''' RightWing5Fuel with 3 + cint, using the destinations and source points of KG positions 1, 3
    ''' and 6. As in the other helpers, the first pass acts only while the sign label is blank;
    ''' findvalue 2 with cint 32, for example, sets flag 32.
    ''' </summary>
    Private Sub SetUSGSubValues(ByVal findvalue As Integer, ByVal Value As Integer, ByVal [cint] As Integer)
        Select Case bIncUSG
            Case True
                Select Case findvalue
                    Case 1 : If ofs2USGNum1.Text = "" Then ofs2USGNum1.Text = sUSGSign : ofs2USG1.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing4Fuel", 17, 45, g.ASAFuelDisplay_bmp, 15, 42, 2 + [cint]) : g.isetmask(2 + [cint]) = True
                    Case 2 : If ofs2USGNum2.Text = "" Then ofs2USGNum2.Text = sUSGSign : ofs2USG2.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing2Fuel", 17, 33, g.ASAFuelDisplay_bmp, 15, 30, 0 + [cint]) : g.isetmask(0 + [cint]) = True
                    Case 3 : If ofs2USGNum3.Text = "" Then ofs2USGNum3.Text = sUSGSign : ofs2USG3.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing5Fuel", 102, 51, g.ASAFuelDisplay_bmp, 162, 48, 3 + [cint]) : g.isetmask(3 + [cint]) = True
                    ' findvalue 16 only replaces ICTEXT with the result of g.CombineWords for USG.
                    Case 16 : ICTEXT = g.CombineWords(ICTEXT, "USG")
                End Select

            Case Else
                Select Case findvalue
                    Case 1 : If ofs2USGNum1.Text = "" Then ofs2USGNum1.Text = sUSGSign : ofs2USG1.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing4Fuel", 17, 45, g.ASAFuelDisplay_bmp, 15, 25, 2 + [cint]) : g.isetmask(2 + [cint]) = True
                    Case 2 : If ofs2USGNum2.Text = "" Then ofs2USGNum2.Text = sUSGSign : ofs2USG2.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing2Fuel", 17, 33, g.ASAFuelDisplay_bmp, 15, 13, 0 + [cint]) : g.isetmask(0 + [cint]) = True
                    Case 3 : If ofs2USGNum3.Text = "" Then ofs2USGNum3.Text = sUSGSign : ofs2USG3.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing5Fuel", 102, 51, g.ASAFuelDisplay_bmp, 162, 31, 3 + [cint]) : g.isetmask(3 + [cint]) = True
                    Case 16 : ICTEXT = g.CombineWords(ICTEXT, "USG")
                End Select

        End Select

        ' Second pass for positions 1 to 3. findvalue 4 fills all three sets of blanks, but only
        ' when bIncUSG is True.
        Select Case findvalue
            Case 1 : If ofs2USG1.Text = "" Then ofs2USG1.Text = 0 : If ofs2USGNum1.Text = "" Then ofs2USGNum1.Text = sUSGSign
            Case 2 : If ofs2USG2.Text = "" Then ofs2USG2.Text = 0 : If ofs2USGNum2.Text = "" Then ofs2USGNum2.Text = sUSGSign
            Case 3 : If ofs2USG3.Text = "" Then ofs2USG3.Text = 0 : If ofs2USGNum3.Text = "" Then ofs2USGNum3.Text = sUSGSign
            Case 4
                Select Case bIncUSG
                    Case True
                        If ofs2USG1.Text = "" Then ofs2USG1.Text = 0 : If ofs2USGNum1.Text = "" Then ofs2USGNum1.Text = sUSGSign
                        If ofs2USG2.Text = "" Then ofs2USG2.Text = 0 : If ofs2USGNum2.Text = "" Then ofs2USGNum2.Text = sUSGSign
                        If ofs2USG3.Text = "" Then ofs2USG3.Text = 0 : If ofs2USGNum3.Text = "" Then ofs2USGNum3.Text = sUSGSign
                End Select
        End Select
        fuelcutoverlay.Refresh()
    End Sub
    ''' <summary>
    ''' Governed by bIncIMP, which keeps the value copied at construction. Unlike the other helpers,
    ''' nothing here waits on a blank label. findvalue 1 to 3 overwrite ofs2USGNum with sIMPSign and
    ''' the matching USG value label with 0, then draw with fixed last arguments 4, 5 and 6 and set
    ''' no g.isetmask flag. When USG and IMP both run with findvalue 1 to 3, this helper runs last
    ''' and overwrites the shared labels.
    ''' </summary>
    Private Sub SetIMPSubValues(ByVal findvalue As Integer, ByVal Value As Integer, ByVal [cint] As Integer)
        Select Case bIncIMP
            Case True
                Select Case findvalue
                    ' With bIncIMP True the source y is 16 for all three positions; the Case Else
                    ' branch uses 20, 22 and 24.
                    Case 1 : ofs2USGNum.Text = sIMPSign : ofs2USG1.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing5Fuel", 96, 7, g.ASAFuelDisplay_bmp, 119, 16, 4)
                    Case 2 : ofs2USGNum.Text = sIMPSign : ofs2USG2.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 84, 11, g.ASAFuelDisplay_bmp, 107, 16, 5)
                    Case 3 : ofs2USGNum.Text = sIMPSign : ofs2USG3.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing5Fuel", 71, 7, g.ASAFuelDisplay_bmp, 94, 16, 6)
                    Case 16 : ICTEXT = g.CombineWords(ICTEXT, "IMP")
                End Select

            Case Else
                Select Case findvalue
                    Case 1 : ofs2USGNum.Text = sIMPSign : ofs2USG1.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "LeftWing5Fuel", 96, 7, g.ASAFuelDisplay_bmp, 119, 20, 4)
                    Case 2 : ofs2USGNum.Text = sIMPSign : ofs2USG2.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "CenterWingZeroFuel", 84, 11, g.ASAFuelDisplay_bmp, 107, 22, 5)
                    Case 3 : ofs2USGNum.Text = sIMPSign : ofs2USG3.Text = 0 : CombineBitmapWithBackground(mBaseClass, fuelcutoverlay, "RightWing5Fuel", 71, 7, g.ASAFuelDisplay_bmp, 94, 24, 6)
                    Case 16 : ICTEXT = g.CombineWords(ICTEXT, "IMP")
                End Select

        End Select

        ' findvalue 1 and 4 both fill a blank ofs2USG1 and then, only in that case, a blank
        ' ofs2USGNum. Positions 2 and 3 have no second-pass entry.
        Select Case findvalue
            Case 1 : If ofs2USG1.Text = "" Then ofs2USG1.Text = 0 : If ofs2USGNum.Text = "" Then ofs2USGNum.Text = sIMPSign
            Case 4 : If ofs2USG1.Text = "" Then ofs2USG1.Text = 0 : If ofs2USGNum.Text = "" Then ofs2USGNum.Text = sIMPSign
        End Select

        ' Refresh runs for every findvalue.
        fuelcutoverlay.Refresh()
    End Sub
End Class

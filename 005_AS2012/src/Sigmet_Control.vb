' Shows downloaded SIGMETs and pilot reports in two grids and lets the user jump to either one on
' the map. Timer1 refills both grids from ASA_Air_and_Sigmets whenever its SIGMET update stamp
' moves past the one last seen, and each fill method builds its grid's columns only on the first
' call. A double-click reads the coordinates back out of the row's text cells, so the handlers
' depend on the column names and number formats the fill methods use, then centres the map there
' and switches to it. The add-row button opens a new PIREP form only while its connection checks
' pass.
Imports PeldaTo

Public Class Sigmet_Control

#Region "Declares"
    ''' <summary>
    ''' One polygon vertex parsed back from the position cell; the double-click handler compares
    ''' these exactly to skip repeats.
    ''' </summary>
    Public Structure SigmetBounderies
        Friend Latitude As Single
        Friend Longitude As Single
    End Structure
#End Region
    ''' <summary>
    ''' Vertices of the row being double-clicked: filled in that handler, averaged by
    ''' GetIndicaterCoords and set back to Nothing before the handler ends.
    ''' </summary>
    Private Distarray() As SigmetBounderies
    ''' <summary>
    ''' Stamp of the last data shown; Nothing here is the default Date, which Timer1_Tick treats as
    ''' nothing shown yet.
    ''' </summary>
    Private laststampDate As Date = Nothing
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    Public Sub PopulateDataGrid()
        ' Rows are cleared on every call, so each refresh rebuilds the SIGMET list from scratch.
        DataGridView1.Rows.Clear()
        ' Columns are added only when the grid has none, so later refreshes keep them; each is
        ' named by its language header, which is how the double-click handler finds the position
        ' column.
        If DataGridView1.ColumnCount < 1 Then
            DataGridView1.Columns.Clear()
            DataGridView1.Columns.Add(ASA_Language.Language.Header_MetName, ASA_Language.Language.Header_MetName)
            DataGridView1.Columns.Add(ASA_Language.Language.Header_MetText, ASA_Language.Language.Header_MetText)
            DataGridView1.Columns.Add(ASA_Language.Language.Header_Position, ASA_Language.Language.Header_Position)
            DataGridView1.Columns.Add(ASA_Language.Language.Header_IssueZ, ASA_Language.Language.Header_IssueZ)
            DataGridView1.Columns.Add(ASA_Language.Language.Header_ValidZ, ASA_Language.Language.Header_ValidZ)

            ' Widths scale with autoScaleSize, e.g. a factor of 1.5 turns 100 into 150.
            DataGridView1.Columns(ASA_Language.Language.Header_MetName).Width = CInt(100.0F * ASA_Data.autoScaleSize)
            DataGridView1.Columns(ASA_Language.Language.Header_MetText).Width = CInt(200.0F * ASA_Data.autoScaleSize)
            DataGridView1.Columns(ASA_Language.Language.Header_Position).Width = CInt(200.0F * ASA_Data.autoScaleSize)
            DataGridView1.Columns(ASA_Language.Language.Header_IssueZ).Width = CInt(180.0F * ASA_Data.autoScaleSize)
            DataGridView1.Columns(ASA_Language.Language.Header_ValidZ).Width = CInt(180.0F * ASA_Data.autoScaleSize)
        End If
        If Not ASA_Air_and_Sigmets.MetsList Is Nothing Then
            For Each mMetSig In ASA_Air_and_Sigmets.MetsList
                Dim TimeIS As String = mMetSig.IssuedTime.ToString & "Z"
                Dim ValidUntilS As String = mMetSig.ValidUntilTime.ToString & "Z"
                ' A SIGMET whose area the download could not read has no vertices and an empty position.
                Dim boundaryString As String = String.Empty
                If Not mMetSig.Boundaries Is Nothing Then
                    For Each mBound In mMetSig.Boundaries
                        ' Each vertex is prefixed with a comma, e.g. A at 10,20 and B at 12,24
                        ' give ",(A 10.00 20.00),(B 12.00 24.00)"; only two decimals are kept, so
                        ' the map centre is worked out from rounded values.
                        boundaryString &= ",(" & mBound.RefString & " " & mBound.Latitude.ToString("###0.00") & " " & mBound.Longitude.ToString("###0.00") & ")"
                    Next
                    ' Drops the leading comma added before the first vertex.
                    boundaryString = boundaryString.Substring(1)
                End If
                DataGridView1.Rows.Add(mMetSig.MetName, mMetSig.MetText, boundaryString, TimeIS, ValidUntilS)
            Next
        End If
        DataGridView1.Update()
    End Sub
    Public Sub PopulatePirepGrid()
        DataGridView2.Rows.Clear()
        If DataGridView2.ColumnCount < 1 Then
            DataGridView2.Columns.Clear()
            DataGridView2.Columns.Add(ASA_Language.Language.Header_IssueZ, ASA_Language.Language.Header_IssueZ)
            ' The type column is named by Header_Aiport_Type but captioned with Header_Type, so
            ' the width lookup below must use the name.
            DataGridView2.Columns.Add(ASA_Language.Language.Header_Aiport_Type, ASA_Language.Language.Header_Type)
            DataGridView2.Columns.Add(ASA_Language.Language.Header_Location_Text, ASA_Language.Language.Header_Location_Text)
            DataGridView2.Columns.Add(ASA_Language.Language.Header_Report, ASA_Language.Language.Header_Report)
            DataGridView2.Columns.Add(ASA_Language.Language.Header_Latitiude, ASA_Language.Language.Header_Latitiude)
            DataGridView2.Columns.Add(ASA_Language.Language.Header_Longitude, ASA_Language.Language.Header_Longitude)

            DataGridView2.Columns(ASA_Language.Language.Header_IssueZ).Width = CInt(180.0F * ASA_Data.autoScaleSize)
            DataGridView2.Columns(ASA_Language.Language.Header_Aiport_Type).Width = CInt(50.0F * ASA_Data.autoScaleSize)
            DataGridView2.Columns(ASA_Language.Language.Header_Location_Text).Width = CInt(200.0F * ASA_Data.autoScaleSize)
            DataGridView2.Columns(ASA_Language.Language.Header_Report).Width = CInt(328.0F * ASA_Data.autoScaleSize)
            DataGridView2.Columns(ASA_Language.Language.Header_Latitiude).Width = CInt(60.0F * ASA_Data.autoScaleSize)
            DataGridView2.Columns(ASA_Language.Language.Header_Longitude).Width = CInt(60.0F * ASA_Data.autoScaleSize)
        End If

        If Not ASA_Air_and_Sigmets.PirepsList Is Nothing Then
            For Each mPIREp In ASA_Air_and_Sigmets.PirepsList
                Dim UpdateS As String = mPIREp.UpdateDate.ToString & "Z"
                ' Latitude and longitude go in as text with four decimals; the PIREP double-click
                ' converts these strings back to Single.
                DataGridView2.Rows.Add(UpdateS, mPIREp.AicraftType, mPIREp.LocationText, mPIREp.PirepString, mPIREp.Latitude.ToString("###0.0000"), mPIREp.Longitude.ToString("###0.0000"))
            Next
        End If
        DataGridView2.Update()
    End Sub

    ''' <summary>
    ''' Averages the stored vertices. For example, (10,20) and (12,24) give the centre (11,22). With
    ''' none stored, refLat and refLong are left as they are.
    ''' </summary>
    Private Sub GetIndicaterCoords(ByRef refLat As Single, ByRef refLong As Single)
        Dim refLatF As Single
        Dim refLonF As Single
        If Not Distarray Is Nothing Then
            For X As Integer = 0 To Distarray.Length - 1
                refLatF += Distarray(X).Latitude
                refLonF += Distarray(X).Longitude
            Next
            ' Length is at least one here, because the handler creates the array only when it adds
            ' a vertex.
            refLat = refLatF / Distarray.Length
            refLong = refLonF / Distarray.Length
        End If
    End Sub

    ''' <summary>
    ''' Reads the position text as PopulateDataGrid writes it, "(REF lat lon),(REF lat lon)": only
    ''' the parts that start with "(" are read, and their last two words are the latitude and
    ''' longitude (a reference may hold a space).
    ''' </summary>
    Private Sub DataGridView1_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentDoubleClick

        ' The current row is read rather than e.RowIndex; an empty position cell yields no
        ' vertices, so the centre stays at 0,0.
        Dim ID As String = DataGridView1.Item(ASA_Language.Language.Header_Position, DataGridView1.CurrentRow.Index).Value
        Dim PositionText As String = ID
        ' Splitting the example on ")," gives "(A 10.00 20.00" and "(B 12.00 24.00)"; only the
        ' last part keeps its closing bracket.
        Dim WORDS As String() = PositionText.Split(New String() {"),"}, StringSplitOptions.None)
        Dim IndVL As Boolean = False
        Dim mCI As Integer = 0
        Dim ToVanLatF As Single
        Dim ToVanLonF As Single
        If Not WORDS Is Nothing Then
            For X As Integer = 0 To WORDS.Length - 1
                If WORDS(X).StartsWith("(") Then
                    IndVL = False
                    Dim VV2 As String() = WORDS(X).Split(New Char() {" "c})
                    ' Implicit String-to-Single conversion; the second-last word is the latitude.
                    Dim Tolat As Single = VV2(VV2.Length - 2)
                    ' The last word may end in ")", which is removed before it is converted.
                    Dim Tolong As Single = HiFi_String_Methods.removeCharactor(VV2(VV2.Length - 1), ")")
                    If Not Distarray Is Nothing Then
                        For Y As Integer = 0 To Distarray.Length - 1
                            ' A vertex exactly equal to a stored one is skipped, so a ring that
                            ' repeats its first point at the end counts that point once in the
                            ' average.
                            If Distarray(Y).Latitude = Tolat And Distarray(Y).Longitude = Tolong Then
                                IndVL = True
                                Exit For
                            End If
                        Next
                    End If
                    If Not IndVL Then
                        ' Grows the array by one while keeping earlier vertices; mCI is both the
                        ' count and the next free index.
                        ReDim Preserve Distarray(mCI)
                        Distarray(mCI).Latitude = Tolat
                        Distarray(mCI).Longitude = Tolong
                        mCI += 1
                    End If
                End If
            Next
        End If
        GetIndicaterCoords(ToVanLatF, ToVanLonF)

        ' Cleared so the next double-click starts with no old vertices to match against or
        ' average.
        If Not Distarray Is Nothing Then
            Distarray = Nothing
        End If
        ' Map state is set before LoadMapControl and the centre is set again after it, so whatever
        ' that call leaves in RefLat and RefLon is replaced by this row's centre.
        ASA_Data.ASAMapImage.Toggle_METREPs = True
        ASA_Data.ASAMapImage.DrawAirplane = False
        ASA_Data.ASAMapImage.RefLat = ToVanLatF
        ASA_Data.ASAMapImage.RefLon = ToVanLonF
        ASA_Engine.LoadMapControl(True)
        ASA_Data.ASAMapImage.RefLat = ToVanLatF
        ASA_Data.ASAMapImage.RefLon = ToVanLonF
        ' Same hand-over to the map view as in the PIREP handler.
        ASA_Data.mMap.btn_Load_Map.Checked = True
        ASA_Engine.HideControls(2)
        ASA_Data.mMainUI.EnableButtons(2)
    End Sub
    ''' <summary>
    ''' Centres the map on the pilot report's own position, with the same steps as the SIGMET
    ''' handler.
    ''' </summary>
    Private Sub DataGridView2_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentDoubleClick
        ' Columns are looked up by the language headers that PopulatePirepGrid names them with.
        Dim ToVanLatF As Single = DataGridView2.Item(ASA_Language.Language.Header_Latitiude, DataGridView2.CurrentRow.Index).Value
        Dim ToVanLonF As Single = DataGridView2.Item(ASA_Language.Language.Header_Longitude, DataGridView2.CurrentRow.Index).Value
        ASA_Data.ASAMapImage.DrawAirplane = False
        ASA_Data.ASAMapImage.RefLat = ToVanLatF
        ASA_Data.ASAMapImage.RefLon = ToVanLonF
        ASA_Data.ASAMapImage.Toggle_METREPs = True
        ASA_Engine.LoadMapControl(True)
        ASA_Data.ASAMapImage.RefLat = ToVanLatF
        ASA_Data.ASAMapImage.RefLon = ToVanLonF
        ASA_Data.mMap.btn_Load_Map.Checked = True
        ASA_Engine.HideControls(2)
        ASA_Data.mMainUI.EnableButtons(2)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Refreshes only while this control is visible and the main window is not minimized; since
        ' the stamp is not advanced meanwhile, an update that arrives while hidden is shown on the
        ' first tick after it becomes visible again.
        If Me.Visible = True And ASA_Data.mMainUI.WindowState <> FormWindowState.Minimized Then
            Dim Upd As Boolean = False
            ' Once a stamp is held, only a later one triggers a refill; before that, any stamp
            ' other than the default triggers the first fill.
            If laststampDate <> Nothing Then
                If ASA_Air_and_Sigmets.sigmetLastupdatetime > laststampDate Then
                    laststampDate = ASA_Air_and_Sigmets.sigmetLastupdatetime
                    Upd = True
                End If
            Else
                If ASA_Air_and_Sigmets.sigmetLastupdatetime <> Nothing Then
                    laststampDate = ASA_Air_and_Sigmets.sigmetLastupdatetime
                    Upd = True
                End If
            End If
            If Upd = True Then
                ' The PIREP grid is refilled on the same SIGMET stamp.
                Call PopulateDataGrid()
                Call PopulatePirepGrid()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the new-PIREP form only when all four checks pass: the online-connection option, an
    ''' existing mConnect, FS_Connected, and StoreActiveTime within 30 minutes of the current UTC
    ''' time.
    ''' </summary>
    Private Sub btn_pirep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_add_row.Click
        Dim ISEnabled As Boolean = False
        If CBool(ASA_Data.ASAOptions(ASA_Options.ASAOptionOrder.AddOnlineConnection)) = True Then
            If Not ASA_SimEvents.mConnect Is Nothing Then
                If ASA_Data.FS_Connected = True Then
                    ' Math.Abs makes the window two-sided: 20 minutes before or after passes, 45
                    ' does not. DateDiff counts minute boundaries crossed.
                    If Math.Abs(DateDiff(DateInterval.Minute, Now.ToUniversalTime, ASA_Data.StoreActiveTime)) < 30 Then
                        ISEnabled = True
                    End If
                End If
            End If
        End If

        ' When a check fails, a modal message is shown instead, then closed and disposed.
        If ISEnabled = False Then
            Dim mmsg As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
            mmsg.StartPosition = FormStartPosition.CenterScreen
            mmsg.Message = ASA_Language.Language.Microsoft_Network_Check_2
            mmsg.Title = ASA_Language.Language.AS_Option_MessageCaption3
            mmsg.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OKButton
            mmsg.MessageIcon = HiFi_Util_Msg.eMessageIcon.Msg_NoIcon
            mmsg.ShowDialog()
            mmsg.Close()
            mmsg.Dispose()
        Else
            Dim mNewPirepForm As New NewPirep
            Dim LocText As String
            ' Range to the closest station with one decimal, e.g. 12.34 gives "12.3 NM".
            LocText = WorldData.Station.ClosestStations.Closest.RangeNM.ToString("##0.0") & " NM"
            ' Bearing is computed from that station's position to the aircraft's, with at most one
            ' decimal, followed by a degree sign.
            LocText &= " @ " & AvMath.LLFuncs.Calculate_Bearing(WorldData.Station.IndexedStationData(WorldData.Station.ClosestStations.Closest.StationLIndex).StationData(WorldData.Station.ClosestStations.Closest.StationDataIndex).Latitude, WorldData.Station.IndexedStationData(WorldData.Station.ClosestStations.Closest.StationLIndex).StationData(WorldData.Station.ClosestStations.Closest.StationDataIndex).Longitude, ASA_Data.FS_Latitude, ASA_Data.FS_Longitude).ToString("###.#") & ChrW(176)
            LocText &= " From " & WorldData.Station.ClosestStations.Closest.ICAOID & ChrW(176)
            ' Altitude is divided by 100, e.g. 12550 becomes "125.5".
            LocText &= " " & (ASA_Data.FS_Altitude / 100).ToString("###.#")
            ' The form opens with this text already in its location box, and is closed and
            ' disposed once the modal dialog returns.
            mNewPirepForm.txt_Location.Text = LocText
            mNewPirepForm.ShowDialog()
            mNewPirepForm.Close()
            mNewPirepForm.Dispose()
        End If


    End Sub

End Class

' Waypoint editing, printing and two button handlers for the briefing control, all working on the
' shared flight plan held in FlightPlan.FlightPlanData. The add and delete handlers check the
' selected row in this control's grid, or in the map's grid when a map exists, and turn it into an
' index. Insertion then resolves the typed ident to an airport or the nearest VOR/NDB and calls
' Insert_Waypoint, while deletion calls del_waypoint. Both rebuild the waypoint array and write
' the whole plan back, then rerun Process_Route_Data and refresh the map unless silent. PrintPage
' draws the text in streamToPrint page by page, so that reader must be filled before printing
' starts.
Imports AvMath.LLFuncs
Imports User_FlightPlan
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Net.Mail
Imports System.Net.NetworkInformation
Imports System.Globalization.CultureInfo

Partial Public Class Briefing_Control
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Plan whose destination decides whether Button4_click refreshes; it is separate from
    ''' FlightPlan.FlightPlanData, which the waypoint routines edit.
    ''' </summary>
    Private currentPlan As FlightPlan.FPStruct
    ''' <summary>
    ''' Reassigned from lb_calibri.Font at the start of every printed page, so any earlier value is
    ''' ignored.
    ''' </summary>
    Private printFont As Font
    ''' <summary>
    ''' Read one line at a time by PrintPage; its position carries over between page events, so each
    ''' page resumes where the previous one stopped.
    ''' </summary>
    Private streamToPrint As System.IO.StringReader

#Region "Insert Waypoint"


    ''' <summary>
    ''' Asks for a waypoint ident and inserts it before the selected row, with "&lt;end&gt;" meaning
    ''' before the final waypoint. Each invalid state shows a message and returns without changing
    ''' the plan.
    ''' </summary>
    Public Sub btn_add_waypoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' A list with fewer than two rows is treated as having no usable route to insert into.
        Dim abort As Boolean = False

        If Me.WaypointListBox Is Nothing Then abort = True
        If Me.WaypointListBox.Rows Is Nothing Then abort = True
        If Me.WaypointListBox.Rows.Count < 2 Then abort = True

        If abort Then
            Dim msg0 As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            msg0.Title = "Add waypoint aborted"
            msg0.Message = "To insert a new Waypoint either select a line in the " & vbCrLf & _
                           "Waypoint List and press ""Add"" to insert a new " & vbCrLf & _
                           "Waypoint before the selected Waypoint or select " & vbCrLf & _
                           "a Waypoint on the map and press ""Add to list"" to" & vbCrLf & _
                           "add the new Waypoint before the second last."
            msg0.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OKOnly
            msg0.ShowDialog()
            msg0.Close()
            msg0.Dispose()
            msg0 = Nothing

            Exit Sub
        End If

        ' isMapBox is False only when a map exists and its grid has no SelectedRows collection;
        ' with no map it stays True, so the block below is always entered.
        Dim isMapBox As Boolean = True
        If ASA_Data.mMap IsNot Nothing AndAlso ASA_Data.mMap.WaypointListBox.SelectedRows Is Nothing Then
            isMapBox = False
        End If

        If Not Me.WaypointListBox.SelectedRows Is Nothing And Me.Visible Or isMapBox Then
            Using newwaypoint As New NewWaypoint

            ' Without a map, this control's grid supplies the selection; once a map exists, the
            ' map's grid is used instead, even if this grid has a selection.
            If ASA_Data.mMap Is Nothing Then
                If Me.WaypointListBox.SelectedRows.Count = 0 Then
                    ShowErrorWindow()
                    Exit Sub
                End If
                If Me.WaypointListBox.SelectedRows(0).Cells(1).Value Is Nothing Or Me.WaypointListBox.SelectedRows(0).Cells(0).Value Is Nothing Then
                    ShowErrorWindow()
                    Exit Sub
                End If
                ' The cell value is an Object compared late-bound against strings; any conversion
                ' exception is caught and reported as an invalid selection.
                Try
                    If Not IsNumeric(Me.WaypointListBox.SelectedRows(0).Cells(0).Value) Then
                        ' "<end>" is the only non-numeric value let through; every other
                        ' non-numeric cell is rejected.
                        If Me.WaypointListBox.SelectedRows(0).Cells(0).Value = "<end>" Then
                        Else
                            ShowErrorWindow()
                            Exit Sub
                        End If
                    End If
                    If Me.WaypointListBox.SelectedRows(0).Cells(0).Value = String.Empty Or Me.WaypointListBox.SelectedRows(0).Cells(0).Value = "<new>" Then
                        ShowErrorWindow()
                        Exit Sub
                    End If
                Catch ex As Exception
                    ShowErrorWindow()
                    Exit Sub
                End Try
            Else
                If ASA_Data.mMap.WaypointListBox.SelectedRows.Count = 0 Then
                    ShowErrorWindow()
                    Exit Sub
                End If
                If ASA_Data.mMap.WaypointListBox.SelectedRows(0).Cells(1).Value Is Nothing Or ASA_Data.mMap.WaypointListBox.SelectedRows(0).Cells(0).Value Is Nothing Then
                    ShowErrorWindow()
                    Exit Sub
                End If
                Try
                    ' The map branch accepts "<end>" the same way, but only rejects an empty
                    ' string, not "<new>".
                    If Not IsNumeric(ASA_Data.mMap.WaypointListBox.SelectedRows(0).Cells(0).Value) Then
                        If ASA_Data.mMap.WaypointListBox.SelectedRows(0).Cells(0).Value = "<end>" Then
                        Else
                            ShowErrorWindow()
                            Exit Sub
                        End If
                    End If
                    If ASA_Data.mMap.WaypointListBox.SelectedRows(0).Cells(0).Value.ToString = String.Empty Then
                        ShowErrorWindow()
                        Exit Sub
                    End If
                Catch ex As Exception
                    ShowErrorWindow()
                    Exit Sub
                End Try
            End If

            ' Example: with four waypoints (indices 0..3), "<end>" gives UBound = 3, so the new
            ' waypoint lands at index 3 and the old last one moves to index 4.
            Dim wIndex As Integer = 0
            If ASA_Data.mMap Is Nothing Then
                If Me.WaypointListBox.SelectedRows(0).Cells(0).Value = "<end>" Then
                    wIndex = UBound(FlightPlan.FlightPlanData.Waypoints)
                Else
                    wIndex = CInt(Me.WaypointListBox.SelectedRows(0).Cells(0).Value)
                End If
            Else
                If ASA_Data.mMap.WaypointListBox.SelectedRows(0).Cells(0).Value = "<end>" Then
                    wIndex = UBound(FlightPlan.FlightPlanData.Waypoints)
                Else
                    wIndex = CInt(ASA_Data.mMap.WaypointListBox.SelectedRows(0).Cells(0).Value)
                End If
            End If

            newwaypoint.StartPosition = FormStartPosition.CenterScreen

            ' A station last hovered on the map pre-fills the ident box.
            If ASA_Data.mMap IsNot Nothing Then
                If ASA_Data.mMap.lasthoveredid IsNot Nothing Then newwaypoint.txt_ID.Text = ASA_Data.mMap.lasthoveredid
            End If

            ' An ident longer than one character, such as one pre-filled from the map, skips the
            ' dialog and is used directly; otherwise the dialog is shown with focus in the ident
            ' box.
            If Not newwaypoint.txt_ID.Text Is Nothing And newwaypoint.txt_ID.Text.Length > 1 Then
            Else
                newwaypoint.txt_ID.Select()
                newwaypoint.ShowDialog()
            End If

            ' No ident from the dialog ends the insert; leaving the Using block disposes the form.
            If newwaypoint.mID Is Nothing Then Exit Sub

            Dim newwp As WorldData.Station.StationStruct

            ' Airports are looked up first; only when no airport matches (ICAOID is Nothing) are
            ' VORs and NDBs searched.
            newwp = WorldData.Station.AirportLookup(newwaypoint.mID.ToUpper)

            Dim wpNewWaypoint As New FlightPlan.Waypoint

            If newwp.ICAOID Is Nothing Then

                ' Collects all matching beacons into one array, VORs first and then NDBs, growing
                ' it one slot at a time; it stays Nothing when neither lookup finds anything.
                Dim vorNAvlist As WorldData.Station.VORNDBStruct() = Nothing
                Dim Ids() As WorldData.Station.VORNDBStruct = WorldData.Station.VORLookupMultiple(newwaypoint.mID.ToUpper, False, 0.0F, 0.0F)
                If Ids IsNot Nothing Then
                    For Each vorNav As WorldData.Station.VORNDBStruct In Ids
                        If vorNAvlist Is Nothing Then
                            ReDim vorNAvlist(0)
                        Else
                            ReDim Preserve vorNAvlist(UBound(vorNAvlist) + 1)
                        End If
                        vorNAvlist(UBound(vorNAvlist)) = vorNav
                    Next
                End If

                Dim nDBs() As WorldData.Station.VORNDBStruct = WorldData.Station.NDBLookupMultiple(newwaypoint.mID.ToUpper, False, 0.0F, 0.0F)
                If nDBs IsNot Nothing Then
                    For Each vorNav As WorldData.Station.VORNDBStruct In nDBs
                        If vorNAvlist Is Nothing Then
                            ReDim vorNAvlist(0)
                        Else
                            ReDim Preserve vorNAvlist(UBound(vorNAvlist) + 1)
                        End If
                        vorNAvlist(UBound(vorNAvlist)) = vorNav
                    Next
                End If

                If vorNAvlist Is Nothing Then
                    Dim msg0 As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                    msg0.Title = "Non existing waypoint"
                    msg0.Message = "The entered waypoint does not exist."
                    msg0.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OKOnly
                    msg0.ShowDialog()
                    msg0.Close()
                    msg0.Dispose()
                    msg0 = Nothing

                    Exit Sub
                Else
                    Dim wpIdent As Integer = 0
                    ' When several beacons share the ident, the one nearest the waypoint before
                    ' the insertion point (or the first waypoint when inserting at the start) is
                    ' taken. Because the test is strictly less-than, a tie
                    ' goes to the earlier entry, so a VOR beats an NDB at equal distance.
                    If vorNAvlist.Length > 1 Then
                        Dim tlat As Single = FlightPlan.FlightPlanData.Waypoints(Math.Max(wIndex - 1, 0)).DecLat
                        Dim tlon As Single = FlightPlan.FlightPlanData.Waypoints(Math.Max(wIndex - 1, 0)).DecLon
                        ' Starting value larger than any expected distance, so the first candidate
                        ' always becomes the current best.
                        Dim bestdist As Single = 9999999

                        For ii As Integer = 0 To vorNAvlist.Length - 1
                            Dim templat As Single = vorNAvlist(ii).Lat
                            Dim templon As Single = vorNAvlist(ii).Lon
                            Dim dist As Single = Calculate_Distance(tlat, tlon, templat, templon)
                            If dist < bestdist Then
                                bestdist = dist
                                wpIdent = ii
                            End If
                        Next
                    End If

                    ' wpIdent stays 0 when only one beacon matched, so that single match is used
                    ' without any distance test.
                    wpNewWaypoint.DecLat = vorNAvlist(wpIdent).Lat
                    wpNewWaypoint.DecLon = vorNAvlist(wpIdent).Lon
                    wpNewWaypoint.ICAO = vorNAvlist(wpIdent).Ident
                    ' Any type other than "VOR" is stored as an NDB waypoint.
                    If vorNAvlist(wpIdent).Type = "VOR" Then
                        wpNewWaypoint.wpType = FlightPlan.WPTypes.NAV
                    Else
                        wpNewWaypoint.wpType = FlightPlan.WPTypes.NDB
                    End If
                    wpNewWaypoint.wpRouteType = FlightPlan.WPRouteTypes.High_Airway

                End If

            Else
                ' Airport matches take their position and ident straight from the station lookup;
                ' both paths give the new waypoint the High_Airway route type.
                wpNewWaypoint.DecLat = newwp.Latitude
                wpNewWaypoint.DecLon = newwp.Longitude
                wpNewWaypoint.ICAO = newwp.ICAOID
                wpNewWaypoint.wpType = FlightPlan.WPTypes.AIRPORT
                wpNewWaypoint.wpRouteType = FlightPlan.WPRouteTypes.High_Airway
            End If

            ' Runs inside the Using block, so the dialog is disposed only after the insert and
            ' refresh finish.
            Insert_Waypoint(wpNewWaypoint, wIndex)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Places newwaypoint at selectedindex and shifts later waypoints back by one. Valid indices
    ''' run from 0 (new first) to the array length (appended last). With silent True the plan is
    ''' changed but route data and map are not refreshed.
    ''' </summary>
    Public Sub Insert_Waypoint(ByVal newwaypoint As FlightPlan.Waypoint, ByVal selectedindex As Integer, Optional ByVal silent As Boolean = False)
        Dim fplan As FlightPlan.Waypoint() = Nothing
        Dim bwp As FlightPlan.Waypoint() = Nothing

        Dim start As Integer = 0

        ' An ident already anywhere in the plan makes the call return with no change and no
        ' message, so a station can appear only once.
        For ii = start To UBound(FlightPlan.FlightPlanData.Waypoints)
            If FlightPlan.FlightPlanData.Waypoints(ii).ICAO = newwaypoint.ICAO Then Exit Sub
        Next

        ' Example: plan A,B,C with selectedindex 1 copies A, appends the new X, then copies B and
        ' C, giving A,X,B,C.
        For ii = 0 To selectedindex - 1
            If fplan Is Nothing Then
                ReDim fplan(0)
            Else
                ReDim Preserve fplan(UBound(fplan) + 1)
            End If
            fplan(UBound(fplan)) = FlightPlan.FlightPlanData.Waypoints(ii)
        Next

        If fplan Is Nothing Then
            ReDim fplan(0)
        Else
            ReDim Preserve fplan(UBound(fplan) + 1)
        End If
        fplan(UBound(fplan)) = newwaypoint

        For ii = selectedindex To FlightPlan.FlightPlanData.Waypoints.Length - 1
            If fplan Is Nothing Then
                ReDim fplan(0)
            Else
                ReDim Preserve fplan(UBound(fplan) + 1)
            End If

            fplan(UBound(fplan)) = FlightPlan.FlightPlanData.Waypoints(ii)
        Next

        ' The plan is copied to a local, its Waypoints replaced, and the whole value assigned
        ' back, so the stored plan picks up the new array.
        Dim newfp As FlightPlan.FPStruct
        newfp = FlightPlan.FlightPlanData
        newfp.Waypoints = fplan
        FlightPlan.FlightPlanData = newfp


        If silent = False Then
            Process_Route_Data()

            If ASA_Data.mMap IsNot Nothing Then ASA_Data.mMap.Refresh_Map()
        End If
    End Sub

    ''' <summary>
    ''' Shared modal notice for an unusable selection, used by the add and delete handlers. It is
    ''' disposed before returning.
    ''' </summary>
    Private Sub ShowErrorWindow()
        Dim msg As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
        msg.Title = "Add waypoint aborted"
        msg.Message = "To insert a new Waypoint either make sure you have " & vbCrLf & _
                       "selected an existing Waypoint in the box above, or" & vbCrLf & _
                       "select a waypoint in the map and press ""Add Waypoint""" & vbCrLf & _
                       "while the mouse is over the desired location."
        msg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OKOnly
        msg.ShowDialog()
        msg.Close()
        msg.Dispose()
        msg = Nothing
    End Sub
#End Region

#Region "Delete Waypoint"
    ''' <summary>
    ''' Removes the selected waypoint after the same selection checks as the add handler, except
    ''' that only numeric row values are accepted here.
    ''' </summary>
    Public Sub btn_delete_waypoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim abort As Boolean = False

        If Me.WaypointListBox Is Nothing Then abort = True
        If Me.WaypointListBox.Rows Is Nothing Then abort = True
        If Me.WaypointListBox.Rows.Count < 2 Then abort = True

        If abort Then
            Dim msg0 As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            msg0.Title = "Add waypoint aborted"
            msg0.Message = "To insert a new Waypoint either select a line in the " & vbCrLf & _
                           "Waypoint List and press ""Add"" to insert a new " & vbCrLf & _
                           "Waypoint before the selected Waypoint or select " & vbCrLf & _
                           "a Waypoint on the map and press ""Add to list"" to" & vbCrLf & _
                           "add the new Waypoint before the second last."
            msg0.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OKOnly
            msg0.ShowDialog()
            msg0.Close()
            msg0.Dispose()
            msg0 = Nothing

            Exit Sub
        End If

        Dim isMapBox As Boolean = True
        If ASA_Data.mMap IsNot Nothing AndAlso ASA_Data.mMap.WaypointListBox.SelectedRows Is Nothing Then
            isMapBox = False
        End If

        If Not Me.WaypointListBox.SelectedRows Is Nothing And Me.Visible Or isMapBox Then
            '###################################
            'Check for possible errors
            If ASA_Data.mMap Is Nothing Then
                If Me.WaypointListBox.SelectedRows.Count = 0 Then
                    ShowErrorWindow()
                    Exit Sub
                End If
                If Me.WaypointListBox.SelectedRows(0).Cells(1).Value Is Nothing Or Me.WaypointListBox.SelectedRows(0).Cells(0).Value Is Nothing Then
                    ShowErrorWindow()
                    Exit Sub
                End If
                Try
                    ' "<end>" and other non-numeric rows are rejected outright here, unlike in the
                    ' add handler.
                    If Not IsNumeric(Me.WaypointListBox.SelectedRows(0).Cells(0).Value) Then
                        ShowErrorWindow()
                        Exit Sub
                    End If
                    If Me.WaypointListBox.SelectedRows(0).Cells(0).Value = String.Empty Or Me.WaypointListBox.SelectedRows(0).Cells(0).Value = "<new>" Then
                        ShowErrorWindow()
                        Exit Sub
                    End If
                Catch ex As Exception
                    ShowErrorWindow()
                    Exit Sub
                End Try
            Else
                If ASA_Data.mMap.WaypointListBox.SelectedRows.Count = 0 Then
                    ShowErrorWindow()
                    Exit Sub
                End If
                If ASA_Data.mMap.WaypointListBox.SelectedRows(0).Cells(1).Value Is Nothing Or ASA_Data.mMap.WaypointListBox.SelectedRows(0).Cells(0).Value Is Nothing Then
                    ShowErrorWindow()
                    Exit Sub
                End If
                Try
                    If Not IsNumeric(ASA_Data.mMap.WaypointListBox.SelectedRows(0).Cells(0).Value) Then
                        ShowErrorWindow()
                        Exit Sub
                    End If
                    If ASA_Data.mMap.WaypointListBox.SelectedRows(0).Cells(0).Value = String.Empty Then
                        ShowErrorWindow()
                        Exit Sub
                    End If
                Catch ex As Exception
                    ShowErrorWindow()
                    Exit Sub
                End Try
            End If
            '###################################
            Dim wpIndex As Integer = 0
            If ASA_Data.mMap Is Nothing Then
                wpIndex = CInt(Me.WaypointListBox.SelectedRows(0).Cells(0).Value)
            Else
                wpIndex = CInt(ASA_Data.mMap.WaypointListBox.SelectedRows(0).Cells(0).Value)
            End If

            ' The final waypoint is protected; any other numeric index goes to del_waypoint.
            If wpIndex = FlightPlan.FlightPlanData.Waypoints.Length - 1 Then
                Dim msg0 As New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                msg0.Title = "Delete waypoint aborted"
                msg0.Message = "You can not delete the last waypoint."
                msg0.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OKOnly
                msg0.ShowDialog()
                msg0.Close()
                msg0.Dispose()
                msg0 = Nothing

                Exit Sub
            End If


            del_waypoint(wpIndex)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the waypoint array without the entry at selectedindex. When that entry was the only
    ''' one, neww stays Nothing and Nothing becomes the plan's waypoint list.
    ''' </summary>
    Public Sub del_waypoint(ByVal selectedindex As Integer, Optional ByVal silent As Boolean = False)

        ' Numbered custom points release their count. Example: "DCT07" has length 5 and
        ' Substring(3, 2) = "07" is numeric, so CustomWaypointCounter drops by one; "DCTAB" or
        ' "DCT7" leave it unchanged.
        If FlightPlan.FlightPlanData.Waypoints(selectedindex).ICAO.StartsWith("DCT") Then
            Dim tmpCustIndex As String = FlightPlan.FlightPlanData.Waypoints(selectedindex).ICAO
            If tmpCustIndex.Length = 5 Then
                tmpCustIndex = tmpCustIndex.Substring(3, 2)
                If IsNumeric(tmpCustIndex) Then
                    FlightPlan.CustomWaypointCounter -= 1
                End If
            End If
        End If

        Dim neww As FlightPlan.Waypoint() = Nothing

        ' Copies the waypoints before the removed one, then (below) those after it, skipping
        ' selectedindex itself.
        For ii = 0 To selectedindex - 1
            If neww Is Nothing Then
                ReDim neww(0)
            Else
                ReDim Preserve neww(UBound(neww) + 1)
            End If
            neww(UBound(neww)) = FlightPlan.FlightPlanData.Waypoints(ii)
        Next

        For ii = selectedindex + 1 To FlightPlan.FlightPlanData.Waypoints.Length - 1
            If neww Is Nothing Then
                ReDim neww(0)
            Else
                ReDim Preserve neww(UBound(neww) + 1)
            End If
            neww(UBound(neww)) = FlightPlan.FlightPlanData.Waypoints(ii)
        Next

        Dim newfp As FlightPlan.FPStruct
        newfp = FlightPlan.FlightPlanData
        newfp.Waypoints = neww
        FlightPlan.FlightPlanData = newfp

        ' With silent True the caller is left to run Process_Route_Data and refresh the map
        ' itself.
        If silent = False Then
            Process_Route_Data()
            If ASA_Data.mMap IsNot Nothing Then ASA_Data.mMap.Refresh_Map()
        End If
    End Sub

#Region "Printing Routines"
    '################################################
    'Called with every page, parse m.MarginBounds.Height number of lines to the page and move the printfont position
    'Text blocks that are longer than a single line are broken into seperate lines
    '################################################
    Private Sub PrintPage(ByVal e As System.Object, ByVal m As System.Drawing.Printing.PrintPageEventArgs)

        Dim num As Integer
        Dim Leftmargin As Single
        Dim TopMargin As Single
        Dim linein As String
        Dim ttext As String
        Dim maxlines As Single = 0.0F
        Dim thepos As Single = 0.0F

        num = 0
        Leftmargin = m.MarginBounds.Left
        TopMargin = m.MarginBounds.Top
        linein = Nothing

        ttext = "Flight Plan Briefing"

        printFont = lb_calibri.Font

        ' Example: a 900-unit-high margin area with an 18-unit line height gives maxlines = 50,
        ' counting the two header lines.
        maxlines = m.MarginBounds.Height / printFont.GetHeight(m.Graphics)

        '-----------------------------------------------------------
        'Ititially print a headline and 1 line
        '-----------------------------------------------------------
        Dim MyBoldFont As Font = New Font(lb_calibri.Font, FontStyle.Bold)
        ' Header lines are spaced by the bold font's height, body lines by printFont's height, and
        ' both count toward num.
        thepos = TopMargin + (num * MyBoldFont.GetHeight(m.Graphics))
        m.Graphics.DrawString(ttext, MyBoldFont, Brushes.Black, Leftmargin, thepos, New StringFormat())
        num += 1

        thepos = TopMargin + (num * MyBoldFont.GetHeight(m.Graphics))
        ' An empty line leaves a gap between the title and the body, so body text starts at num =
        ' 2.
        m.Graphics.DrawString(String.Empty, MyBoldFont, Brushes.Black, Leftmargin, thepos, New StringFormat())
        num += 1
        ' The bold font is created on each page and disposed once the header is drawn.
        MyBoldFont.Dispose()
        '-----------------------------------------------------------

        While num < maxlines
            linein = streamToPrint.ReadLine()
            If (linein Is Nothing) Then Exit While

            Dim templine As String = linein
            Dim maxlength As Integer = 80

            ' Wraps text at 80 characters; this inner loop does not test maxlines, so every piece
            ' of one long input line is drawn on the current page.
            Do Until templine.Length <= maxlength
                Dim spacepos As Integer = InStr(templine, " ")

                ' With a space inside the first 80 characters, the loop strips up to each space in
                ' turn until part holds only the text after the last one. Example: last space at
                ' 0-based index 74 leaves part 5 characters long, so spacepos = 75 and the cut
                ' falls just after that space.
                If spacepos > 0 And spacepos < maxlength Then
                    Dim part As String = templine.Substring(0, maxlength)
                    Do While InStr(part, " ") > 0
                        part = part.Substring(InStr(part, " "))
                        spacepos = maxlength - part.Length
                    Loop
                Else
                    ' No early space: the line is cut hard at 80 characters.
                    spacepos = maxlength
                End If

                Dim tmpline As String = templine.Substring(0, spacepos)
                templine = templine.Substring(spacepos)
                thepos = TopMargin + (num * printFont.GetHeight(m.Graphics))
                tmpline = CheckAddFingers(tmpline)
                m.Graphics.DrawString(tmpline, printFont, Brushes.Black, Leftmargin, thepos, New StringFormat())
                num += 1
            Loop

            ' Draws whatever is left after wrapping, which is 80 characters or fewer.
            If templine IsNot Nothing Then
                thepos = TopMargin + (num * printFont.GetHeight(m.Graphics))
                templine = CheckAddFingers(templine)
                m.Graphics.DrawString(templine, printFont, Brushes.Black, Leftmargin, thepos, New StringFormat())
                num += 1
            End If
        End While
        '################################################
        ' Check for More Pages
        '################################################
        If Not (linein Is Nothing) Then
            m.HasMorePages = True
        Else
            m.HasMorePages = False
        End If


    End Sub

#End Region

    ''' <summary>
    ''' Delegates to ASA_WxInfluenced.InstallGEPROTextures with the argument 1.
    ''' </summary>
    Private Sub btnInstallAirports_Click(ByVal e As System.Object, ByVal m As System.EventArgs)
        ASA_WxInfluenced.InstallGEPROTextures(1)
    End Sub

    Private Sub Button4_click(ByVal e As System.Object, ByVal m As System.EventArgs)
        ' Refreshes only when currentPlan has a destination ident, passing on the same sender and
        ' event arguments.
        If currentPlan.Destination.AirportICAO IsNot Nothing Then
            btn_Refresh_Click(e, m)
        Else
            Exit Sub
        End If
    End Sub

End Class

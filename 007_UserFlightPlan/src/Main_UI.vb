' Collects a departure, destination and optional alternate, plus cruise speed, cruise altitude and
' climb/descent rates. It builds a FlightPlan.FPStruct from them and hands it to the FlightPlan
' module as FlightPlan.FlightPlanData. The radio buttons choose one of three ways to build it:
' import a PLN file through PresetForm, make a two-point direct route, or search VOR/NDB stations
' along the course from departure toward destination as enroute waypoints. The working plan lives
' in shared fields, so it survives between openings of the form, and Load_Main uses that to show a
' plan built earlier. Closing or clearing sets FlightPlan.FlightPlanCancelled, while a successful
' Process sets FlightPlan.ForceRefresh and closes the form.
Imports HiFiSimControls
Public Class Main_UI

    ''' <summary>
    ''' Shared working plan. PresetForm or btn_Process_Click fills it, FlightPlanData exposes it,
    ''' and Load_Main tests its departure ICAO to decide whether to show a plan built earlier.
    ''' Because it is shared it outlives each form instance.
    ''' </summary>
    Private Shared currFirstPlan As FlightPlan.FPStruct
    ''' <summary>
    ''' Shared scratch copies of the looked-up departure, destination and alternate, which are
    ''' copied into currFirstPlan. The route search reads currDestInfo for every bearing and
    ''' distance test.
    ''' </summary>
    Private Shared currDepInfo As FlightPlan.GenericStruct
    Private Shared currDestInfo As FlightPlan.GenericStruct
    Private Shared currAlt As FlightPlan.GenericStruct
    ''' <summary>
    ''' Scratch waypoint refilled before each append to currFirstPlan.Waypoints. Fields not set on a
    ''' given append keep what the previous use left; enroute stations, for instance, never set
    ''' wpType.
    ''' </summary>
    Private Shared thisWPT As FlightPlan.Waypoint

    ''' <summary>
    ''' Trimmed identifiers read from the three ID text boxes at the start of btn_Process_Click and
    ''' reused by each branch.
    ''' </summary>
    Private depID As String
    Private preDeptLat As Single
    Private preDeptLon As Single
    Private destID As String
    Private preDestLat As Single
    Private preDestLon As Single
    Private altID As String
    Private preAltLat As Single
    Private preAltLon As Single

    ''' <summary>
    ''' Scale factor handed to every message dialog this form creates.
    ''' </summary>
    Private Shared FormScaleFactor As Single
    Private Shared AppPath As String
    Private Shared MyDocsPath As String
    Private Shared FS_Ver As String
    ''' <summary>
    ''' Selects the registry subkey name when an import folder is saved: 0 gives one name and any
    ''' other value gives the other.
    ''' </summary>
    Private Shared SimSelect As Integer
    ''' <summary>
    ''' Plan speed from the caller. Process clamps a typed speed into it, PresetForm writes it over
    ''' an imported plan's speed, and Load_Main shows it in the speed box.
    ''' </summary>
    Public mPlanSpeed As Integer
    ''' <summary>
    ''' Values copied into the plan at the end of Process. The branches fill them early, but the
    ''' conversions after the branches overwrite them from the text boxes on every path.
    ''' </summary>
    Private finalSpd As Integer
    Private finalAlt As Integer

    ''' <summary>
    ''' Scale factor, paths, version text and simulator choice go into shared fields, so a newly
    ''' constructed form replaces them for every instance; only the plan speed is kept per instance.
    ''' </summary>
    Public Sub New(autoscaleSize As Single, fsversion As String, AppPath As String, MyDocsPath As String, SimSel As Integer, planSpeed As Integer)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        FormScaleFactor = autoscaleSize
        Main_UI.AppPath = AppPath
        Main_UI.MyDocsPath = MyDocsPath
        Main_UI.FS_Ver = fsversion
        SimSelect = SimSel
        Me.mPlanSpeed = planSpeed
    End Sub
    ''' <summary>
    ''' The form closes without publishing anything, and currFirstPlan keeps whatever it last held.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        'Must run this first to ensure to set the cancel flag
        'so the main program knows the flight plan wasn't accepted
        FlightPlan.FlightPlanCancelled = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' Lets the user pick a PLN file, loads it into the form through PresetForm, saves the file's
    ''' folder in the registry and switches the form to imported mode, where only the alternate can
    ''' still be edited.
    ''' </summary>
    Private Sub btn_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportButton.Click
        Dim FName As String
        Dim strPath As String
        Dim TmpPath As String
        Dim sReg As String

        ' The ID boxes are locked before the dialog opens, so they stay locked even if the user
        ' cancels the dialog.
        DeptIdTextBox.Enabled = False
        DestIdTextBox.Enabled = False
        AltIdTextBox.Enabled = True

        'Set the dialog paramaters
        ImportFileDialog.InitialDirectory = MyDocsPath
        ' Only .PLN files are listed, starting in the documents folder passed to the constructor.
        ImportFileDialog.Filter = "PLN Files (*.PLN)|*.PLN"
        ImportFileDialog.FileName = vbNullString
        ' Any result other than OK returns before currFirstPlan or the registry is touched.
        If Not (ImportFileDialog.ShowDialog() = DialogResult.OK) Then
            Exit Sub
        End If

        FName = ImportFileDialog.FileName
        'Process the file here
        PresetForm(FName)

        'Remember the path
        TmpPath = CStr(IIf(SimSelect = 0, "FS9", "FSX"))
        ' The subkey lies under the current user's hive, and the value name at the SetValue call
        ' is the same tag used in this path.
        sReg = "Software\Microsoft\" & TmpPath & "\FS-Planner"
        strPath = System.IO.Path.GetDirectoryName(FName)
        ' A double-quote character is appended unless the folder already ends in one, so a folder
        ' C:\Plans is stored as C:\Plans".
        If (Not strPath.EndsWith("""")) Then
            strPath = strPath & """"
        End If

        Dim regKey As Microsoft.Win32.RegistryKey
        ' Precondition: the subkey must already exist. OpenSubKey opens it for writing with True
        ' but does not create it.
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sReg, True)
        regKey.SetValue(TmpPath, strPath, Microsoft.Win32.RegistryValueKind.String)
        regKey.Close()

        ' Only imported mode stays selectable, so Process takes the branch that keeps the imported
        ' waypoints and at most adds an alternate.
        DirectGpsRadio.Enabled = False
        VorRadio.Enabled = False
        NdbRadio.Enabled = False

        ImportedRadio.Enabled = True
        ImportedRadio.Checked = True

        AltIdTextBox.Focus()

    End Sub

    ''' <summary>
    ''' Validates the inputs and builds currFirstPlan for the selected mode. It fills blank fields
    ''' with defaults, copies speed, altitude and rates into the plan and publishes the plan to
    ''' FlightPlan.FlightPlanData. The form closes only if departure and destination are both set;
    ''' every failed check returns with the form still open.
    ''' </summary>
    Private Sub btn_Process_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcessButton.Click
        Dim depInfo As WorldData.Station.StationStruct = Nothing
        Dim destInfo As WorldData.Station.StationStruct = Nothing
        Dim altInfo As WorldData.Station.StationStruct = Nothing
        Dim climbRate As Boolean

        Try
            ' A numeric speed is clamped into mPlanSpeed, so "7000" becomes 5000. Non-numeric text
            ' leaves mPlanSpeed unchanged. The plan's FPSpd is taken later from the text box
            ' itself, not from this clamped value.
            If IsNumeric(SpeedTextBox.Text) Then
                Dim tmpSpd As Integer = CInt(Val(SpeedTextBox.Text))
                If tmpSpd > 5000 Then tmpSpd = 5000
                If tmpSpd < 0 Then tmpSpd = 0
                Me.mPlanSpeed = tmpSpd
            End If

        Catch ex As Exception

        End Try

        depID = DeptIdTextBox.Text.Trim()
        destID = DestIdTextBox.Text.Trim()
        altID = AltIdTextBox.Text.Trim()

        'Error on nothing selected for departure so abort
        If depID.Trim.Length = 0 Then
            ' Both early checks run before any station lookup, so an empty departure or
            ' destination ID never reaches StationLookup.
            Dim tmpmsg As New PeldaTo.HiFi_Util_Msg(FormScaleFactor)
            tmpmsg.Message = "No Departure Location has been Selected for Flight Plan"
            tmpmsg.Title = "Flight Plan Error"
            tmpmsg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OKButton
            tmpmsg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Er
            tmpmsg.ShowDialog()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If
        'Error on nothing selected for destination so abort
        If destID.Trim.Length = 0 Then
            Dim tmpmsg As New PeldaTo.HiFi_Util_Msg(FormScaleFactor)
            tmpmsg.Message = "No Destination Location has been Selected for Flight Plan"
            tmpmsg.Title = "Flight Plan Error"
            tmpmsg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OKButton
            tmpmsg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Er
            tmpmsg.ShowDialog()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        ' climbRate True means the rates are unusable. If both boxes are filled, the set is
        ' invalid when the climb text is not numeric or either value falls outside 500..10000,
        ' e.g. 400 or 12000. An empty climb box is filled with 1500; otherwise an empty descent
        ' box is filled with 1500. A box holding only spaces fails the String.Empty tests and ends
        ' in the final Else as invalid.
        climbRate = False
        If txtClimbRate.Text Is Nothing Or txtDescentRate.Text Is Nothing Then
            climbRate = True
        ElseIf Not (txtClimbRate.Text.Trim.Length = 0) And Not (txtDescentRate.Text.Trim.Length = 0) Then
            If Not IsNumeric(txtClimbRate.Text) Then
                climbRate = True
            ElseIf Val(txtClimbRate.Text) < 500 Or Val(txtClimbRate.Text) > 10000 Or Val(txtDescentRate.Text) < 500 Or Val(txtDescentRate.Text) > 10000 Then
                climbRate = True
            End If
        ElseIf txtClimbRate.Text = String.Empty Or txtClimbRate.Text = vbNullString Then
            ' When both boxes are empty only the climb rate is filled here; the descent default
            ' comes from the defaults applied after the branches.
            txtClimbRate.Text = "1500"
        ElseIf txtDescentRate.Text = String.Empty Or txtDescentRate.Text = vbNullString Then
            txtDescentRate.Text = "1500"
        Else
            climbRate = True
        End If

        ' Unusable rates only block processing when top-of-climb/descent calculation is requested;
        ' otherwise they go on to the CInt conversions at the end of Process.
        If climbRate And TocTodCheckBox.Checked Then
            Dim tmpmsg As New PeldaTo.HiFi_Util_Msg(FormScaleFactor)
            tmpmsg.Message = "You cannot Calculate the Top/Bottom of Descent with an Invalid Climb/Descent Rate"
            tmpmsg.Title = "Flight Plan Warning"
            tmpmsg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OKButton
            tmpmsg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Er
            tmpmsg.ShowDialog()
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        'This is the last step.  We're going to save everything to an object we can pass.
        'First the generic departure/destination/alternate are done, then, do the VOR lookup stuff
        If VorRadio.Checked Or NdbRadio.Checked Then
            ' VOR/NDB route mode. The plan is cleared and rebuilt from lookups, which discards any
            ' waypoints from an import.
            currFirstPlan = Nothing
            'Capture cruise speed
            If SpeedTextBox.Text.Trim.Length > 0 Then
                ' Speed is converted without range limits here; the final conversion after the
                ' branches overwrites it anyway.
                finalSpd = CInt(SpeedTextBox.Text.Trim)
            Else
                finalSpd = 0
            End If
            'Capture cruise altitude
            Try
                ' Flight-level input is rewritten, so "FL350" becomes "35000" and "FL35" becomes
                ' "3500". A bare three-digit entry such as "350" also becomes "35000". The
                ' rewritten text stays in the box, so repeating these steps at the end of Process
                ' leaves it unchanged.
                If CruiseAltTextBox.Text.Trim.Length > 0 Then
                    If CruiseAltTextBox.Text.ToUpper.StartsWith("FL") Then
                        CruiseAltTextBox.Text = CruiseAltTextBox.Text.Replace("FL", String.Empty) & "00"
                    End If
                    If CruiseAltTextBox.Text.Length = 3 Then CruiseAltTextBox.Text = CruiseAltTextBox.Text & "00"
                    finalAlt = CInt(CruiseAltTextBox.Text.Trim)
                Else
                    finalAlt = 0
                End If
            Catch ex As Exception
                ' Any conversion failure gives an altitude of 0 for this branch.
                finalAlt = 0
            End Try

            'Get departure location
            depInfo = WorldData.Station.StationLookup(depID.Trim.ToUpper, True)
            ' The departure becomes Waypoints(0) with route type Departure. The array starts with
            ' that single element so that each accepted station, and then the destination, can be
            ' appended with ReDim Preserve.
            currDepInfo.AirportICAO = depInfo.ICAOID
            currDepInfo.AirportDecimalLat = depInfo.Latitude
            currDepInfo.AirportDecimalLon = depInfo.Longitude
            currDepInfo.AirportElev = depInfo.ElevationM
            currDepInfo.AirportName = depInfo.Name
            currFirstPlan.Departure = currDepInfo
            thisWPT.ICAO = currDepInfo.AirportICAO
            thisWPT.DecLat = currDepInfo.AirportDecimalLat
            thisWPT.DecLon = currDepInfo.AirportDecimalLon
            thisWPT.wpRouteType = FlightPlan.WPRouteTypes.Departure
            thisWPT.wpType = depInfo.StationType
            currFirstPlan.Waypoints = New FlightPlan.Waypoint(0) {}
            currFirstPlan.Waypoints(0) = thisWPT

            'Get destination location
            If destID.Trim.Length > 0 Then
                ' destID cannot be empty here because of the earlier check, so currDestInfo holds
                ' this run's destination before the course and distance below use it.
                destInfo = WorldData.Station.StationLookup(destID.Trim.ToUpper, True)
                currDestInfo.AirportICAO = destInfo.ICAOID
                currDestInfo.AirportDecimalLat = destInfo.Latitude
                currDestInfo.AirportDecimalLon = destInfo.Longitude
                currDestInfo.AirportName = destInfo.Name
                currDestInfo.AirportElev = destInfo.ElevationM
            End If

            ' Course and distance from departure to destination, rounded to integers. The course
            ' is the direction along which RNAV probe points are projected until a station is
            ' accepted.
            Dim currBearing As Integer = CInt(AvMath.LLFuncs.Calculate_Bearing(currDepInfo.AirportDecimalLat, currDepInfo.AirportDecimalLon, currDestInfo.AirportDecimalLat, currDestInfo.AirportDecimalLon))
            Dim currDistance As Integer = CInt(AvMath.LLFuncs.Calculate_Distance(currDepInfo.AirportDecimalLat, currDepInfo.AirportDecimalLon, currDestInfo.AirportDecimalLat, currDestInfo.AirportDecimalLon))

            ' Routes of 50 or less get no enroute stations; the destination is appended directly
            ' after the departure.
            If currDistance > 50 Then
                'Get ALL VOR/NDB stations as a list
                Dim stnList As New List(Of WorldData.Station.VORNDBStruct)
                'Get need data
                If WorldData.Station.VORData Is Nothing Then WorldData.Station.Populate_VOR_Data()
                ' The station tables are loaded only when still empty. VOR and NDB entries are
                ' merged into one list, and the indices chosen below refer to that list.
                If WorldData.Station.NDBData Is Nothing Then WorldData.Station.Populate_NDB_Data()
                'add to the holding list
                For Each stVOR As WorldData.Station.VORNDBStruct In WorldData.Station.VORData
                    stnList.Add(stVOR)
                Next
                For Each stnNDB As WorldData.Station.VORNDBStruct In WorldData.Station.NDBData
                    stnList.Add(stnNDB)
                Next

                If stnList IsNot Nothing Then
                    'All is setup so now we can calculate based on the departure heading a reference
                    'and push RNAV values out from it to find a location for a VOR/NDB which is within
                    'certain constraints for course, distance (Dep-Dest, and distance from the departure)
                    'And is close to a RNAV calc point.  This will continue until we reach a distance equal
                    'To the destination point

                    Dim currPt As New AvMath.LLFuncs.LLCoords
                    ' currPt is the position of the last accepted waypoint; every probe is
                    ' projected from it.
                    currPt.latitude = currDepInfo.AirportDecimalLat
                    currPt.longitude = currDepInfo.AirportDecimalLon

                    ' tmpDist is the farthest probe distance, loopCount the step between probes
                    ' and MinDst the nearest one. With 150, 10 and 0 the inner loop probes at 150,
                    ' 140, … down to 10, which is 15 points; it stops before 0 because of the
                    ' tmpDist > 0 test.
                    Dim tstLeg As Boolean = True
                    Dim newDepBrg As Boolean = False
                    Dim tmpDist As Single = 150
                    Dim loopCount As Integer = 10
                    Dim MinDst As Single = 0

                    ' Each pass tries to add one enroute station. The search ends only when the
                    ' distance from currPt to the destination is 60 or less, or is not greater
                    ' than the distance to the chosen station.
                    Do While tstLeg
                        Dim aList As New List(Of WorldData.Station.VORNDBStruct)
                        Dim rnavList As New List(Of AvMath.LLFuncs.LLCoords)
                        ' The starting probe distance is saved so that the acceptance test can
                        ' project a point from that same distance after the inner loop has counted
                        ' tmpDist down.
                        Dim pntDist As Single = tmpDist
                        'Loop thru possible leg extensions
                        While tmpDist >= MinDst And tmpDist > 0
                            'Clear this var so it's reset for the new leg
                            Dim tmpLegPos As Integer = 0
                            ' lowDist starts high so the first qualifying station wins. If none
                            ' qualifies, tmpLegPos stays 0 and stnList(0) is recorded for this
                            ' probe, which keeps aList and rnavList the same length and
                            ' index-aligned.
                            Dim lowDist As Single = 999999
                            'Calc thiRngCoord
                            Dim rngCoord As AvMath.LLFuncs.LLCoords = AvMath.LLFuncs.Calculate_RNAVCoords(currPt.latitude, currPt.longitude, tmpDist, currBearing)
                            ' rnavList(i) is the probe point whose best station is stored in
                            ' aList(i).
                            rnavList.Add(rngCoord)
                            'Lookup closest VOR/NDB numerical
                            For idx As Integer = 0 To stnList.Count - 1
                                ' A VOR qualifies in both VOR and NDB modes; an NDB qualifies only
                                ' when NdbRadio is checked.
                                Dim vnnStn As WorldData.Station.VORNDBStruct = stnList(idx)
                                'Verify it's a VOR/NDB based on user select
                                If (vnnStn.Type = "VOR" And (VorRadio.Checked Or NdbRadio.Checked)) Or (vnnStn.Type = "NDB" And NdbRadio.Checked) Then
                                    'Is the closes to this leg/dist
                                    Dim tmpDistFromDestCoords As Single = AvMath.LLFuncs.Calculate_Distance(
                                    currDestInfo.AirportDecimalLat, currDestInfo.AirportDecimalLon,
                                    vnnStn.Lat, vnnStn.Lon)
                                    Dim latLastWpt, lonLastWpt As Single
                                    ' Last appended waypoint and the one before it; while only the
                                    ' departure exists, both pairs hold the departure.
                                    latLastWpt = currFirstPlan.Waypoints(UBound(currFirstPlan.Waypoints)).DecLat
                                    lonLastWpt = currFirstPlan.Waypoints(UBound(currFirstPlan.Waypoints)).DecLon
                                    Dim latprevLastWpt As Single = currFirstPlan.Waypoints(UBound(currFirstPlan.Waypoints)).DecLat
                                    Dim lonprevLastWpt As Single = currFirstPlan.Waypoints(UBound(currFirstPlan.Waypoints)).DecLon
                                    If currFirstPlan.Waypoints.Length > 1 Then
                                        latprevLastWpt = currFirstPlan.Waypoints(UBound(currFirstPlan.Waypoints) - 1).DecLat
                                        lonprevLastWpt = currFirstPlan.Waypoints(UBound(currFirstPlan.Waypoints) - 1).DecLon
                                    End If

                                    'Check distance against the current final plan distance total hasn't been reached
                                    Dim tmpDistFromDeptWPT As Single = AvMath.LLFuncs.Calculate_Distance(
                                    currDestInfo.AirportDecimalLat, currDestInfo.AirportDecimalLon, latLastWpt, lonLastWpt)

                                    ' Only stations closer to the destination than the last
                                    ' waypoint are considered, so each added station moves the
                                    ' route toward it.
                                    If tmpDistFromDestCoords < tmpDistFromDeptWPT Then
                                        'Check course from rngCoord to VOR/NDB lat/long, compare against course from current departure ID to destination ID
                                        'Add closest to list
                                        Dim tmpDistToArpt As Single = AvMath.LLFuncs.Calculate_Distance(
                                            rngCoord.latitude, rngCoord.longitude, vnnStn.Lat, vnnStn.Lon)
                                        Dim tmpLegBrg As Integer = CInt(AvMath.LLFuncs.Calculate_Bearing(
                                            latLastWpt, lonLastWpt, vnnStn.Lat, vnnStn.Lon))
                                        Dim tmpLastLegBrg As Integer = CInt(AvMath.LLFuncs.Calculate_Bearing(
                                            latprevLastWpt, lonprevLastWpt, latLastWpt, lonLastWpt))
                                        Dim tmpLegToDestBrg As Integer = CInt(AvMath.LLFuncs.Calculate_Bearing(
                                            latLastWpt, lonLastWpt, currDestInfo.AirportDecimalLat, currDestInfo.AirportDecimalLon))
                                        ' The heading test compares, through HeadingDiff, the
                                        ' course from the last waypoint to the station with the
                                        ' course from the last waypoint to the destination, and
                                        ' requires a result under 45. It is passed regardless when
                                        ' the station is within 50 of the destination, when the
                                        ' probe point sits exactly on the destination, or when the
                                        ' plan holds fewer than three waypoints (UBound < 2).
                                        If AvMath.DirectionFuncs.HeadingDiff(tmpLegBrg, tmpLegToDestBrg) < 45 Or tmpDistFromDestCoords < 50 Or (rngCoord.latitude = currDestInfo.AirportDecimalLat And rngCoord.longitude = currDestInfo.AirportDecimalLon) Or UBound(currFirstPlan.Waypoints) < 2 Then
                                            'Check distance if it's > 5 between last WPT and current leg then add the stn
                                            Dim tmpDistBtwWPTs As Single = AvMath.LLFuncs.Calculate_Distance(
                                                latLastWpt, lonLastWpt, vnnStn.Lat, vnnStn.Lon)
                                            ' A station 5 or less from the last waypoint is
                                            ' skipped unless one of the same early-plan or
                                            ' on-destination exceptions applies. Among the
                                            ' survivors, the one nearest this probe point is kept.
                                            If tmpDistBtwWPTs > 5 Or UBound(currFirstPlan.Waypoints) < 2 Or (rngCoord.latitude = currDestInfo.AirportDecimalLat And rngCoord.longitude = currDestInfo.AirportDecimalLon) Then
                                                If tmpDistToArpt < lowDist Then
                                                    tmpLegPos = idx
                                                    lowDist = tmpDistToArpt
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                            'add to the leg list
                            aList.Add(stnList(tmpLegPos))
                            'set up for the next step
                            tmpDist = tmpDist - loopCount
                        End While
                        'Reset temp control variable
                        tmpDist = pntDist
                        'Loop thru the possible legs and find the one that is closest to its RNAV point
                        Dim lstPos As Integer = 0
                        ' Second pass: among the per-probe winners, pick the station that lies
                        ' closest to its own probe point.
                        Dim lowestDist As Single = 99999
                        For idx As Integer = 0 To aList.Count - 1
                            Dim tmpCoord As AvMath.LLFuncs.LLCoords = rnavList(idx)
                            'Lookup closest VOR/NDB numeric
                            Dim tmpDistFromRNAV As Single = AvMath.LLFuncs.Calculate_Distance(
                                tmpCoord.latitude, rnavList(idx).longitude,
                                aList(idx).Lat, aList(idx).Lon)
                            If tmpDistFromRNAV < lowestDist Then
                                lstPos = idx
                                lowestDist = tmpDistFromRNAV
                            End If
                        Next

                        'Check for first run and force the use of the definitive last leg based on the last value
                        If currPt.latitude = currDepInfo.AirportDecimalLat And currPt.longitude = currDepInfo.AirportDecimalLon Then
                            'Is that the first run, so the last one is the final leg
                            lstPos = aList.Count - 1
                        End If

                        ' On the first pass currPt is still the departure, and the choice above is
                        ' overridden by the last aList entry. That entry is the winner for the
                        ' nearest probe, at 10 with the starting values.
                        Dim stnToAdd As WorldData.Station.VORNDBStruct = aList(lstPos)
                        ' Despite its name, this is the distance from currPt to the destination;
                        ' tmpStnFromLastWP is the distance from currPt to the chosen station.
                        Dim tmpLegFromDeptArpt As Single = AvMath.LLFuncs.Calculate_Distance(
                            currDestInfo.AirportDecimalLat, currDestInfo.AirportDecimalLon,
                            currPt.latitude, currPt.longitude)
                        Dim tmpStnFromLastWP As Single = AvMath.LLFuncs.Calculate_Distance(
                            currPt.latitude, currPt.longitude, stnToAdd.Lat, stnToAdd.Lon)

                        'Add to the final array and re-loop
                        If tmpStnFromLastWP > 160 And tmpLegFromDeptArpt > tmpStnFromLastWP And tmpLegFromDeptArpt > 60 Then
                            ' A far station passes the first test when it is over 160 away, closer
                            ' than the destination, and the destination is over 60 away. It must
                            ' also lie within 150 of the point projected at the saved starting
                            ' distance; with a start of 150, that means within 150 of the point
                            ' 150 along the course.
                            Dim tmpNextRNAV As AvMath.LLFuncs.LLCoords = AvMath.LLFuncs.Calculate_RNAVCoords(currPt.latitude, currPt.longitude, tmpDist, currBearing)
                            Dim dstFromDestStnNxtRNAV As Single = AvMath.LLFuncs.Calculate_Distance(tmpNextRNAV.latitude, tmpNextRNAV.longitude, stnToAdd.Lat, stnToAdd.Lon)

                            If dstFromDestStnNxtRNAV < 150 Then
                                thisWPT.ICAO = stnToAdd.Ident
                                thisWPT.DecLat = stnToAdd.Lat
                                thisWPT.DecLon = stnToAdd.Lon
                                thisWPT.wpRouteType = FlightPlan.WPRouteTypes.Enroute
                                'Resize the array and add the waypoint
                                ReDim Preserve currFirstPlan.Waypoints(UBound(currFirstPlan.Waypoints) + 1)
                                ' The accepted station is appended and becomes currPt. The course
                                ' is recomputed toward the destination and the probe window
                                ' returns to 150 down to 0.
                                currFirstPlan.Waypoints(UBound(currFirstPlan.Waypoints)) = thisWPT
                                currPt.latitude = stnToAdd.Lat
                                currPt.longitude = stnToAdd.Lon
                                'reset bearing for next leg
                                currBearing = CInt(AvMath.LLFuncs.Calculate_Bearing(
                                    currPt.latitude, currPt.longitude, currDestInfo.AirportDecimalLat, currDestInfo.AirportDecimalLon))
                                tmpDist = 150
                                loopCount = 10
                                MinDst = 0
                            Else
                                ' A rejected far station widens the window and pushes it out. From
                                ' a start of 150, the next sweep runs 300 down to 100 (150 - 50)
                                ' in steps of 10, and the outer loop tries again.
                                MinDst = tmpDist - 50
                                tmpDist += 150
                                loopCount = 10
                            End If
                        Else
                            ' A nearer station is accepted with only the progress tests; when
                            ' those fail, the search ends.
                            If tmpLegFromDeptArpt > tmpStnFromLastWP And tmpLegFromDeptArpt > 60 Then
                                thisWPT.ICAO = stnToAdd.Ident
                                thisWPT.DecLat = stnToAdd.Lat
                                thisWPT.DecLon = stnToAdd.Lon
                                thisWPT.wpRouteType = FlightPlan.WPRouteTypes.Enroute
                                'Resize the array and add the waypoint
                                ReDim Preserve currFirstPlan.Waypoints(UBound(currFirstPlan.Waypoints) + 1)
                                currFirstPlan.Waypoints(UBound(currFirstPlan.Waypoints)) = thisWPT
                                currPt.latitude = stnToAdd.Lat
                                currPt.longitude = stnToAdd.Lon
                                'reset bearing for next leg
                                currBearing = CInt(AvMath.LLFuncs.Calculate_Bearing(
                                    currPt.latitude, currPt.longitude, currDestInfo.AirportDecimalLat, currDestInfo.AirportDecimalLon))
                                tmpDist = 150
                                loopCount = 10
                                MinDst = 0
                            Else
                                tstLeg = False
                            End If
                        End If
                    Loop
                End If
            End If
            If destID.Trim.Length > 0 Then
                'Add the destination as the final waypoint
                destInfo = WorldData.Station.StationLookup(destID.Trim.ToUpper, True)
                ' The destination is appended last with route type Destination. The lookup is
                ' repeated here only to supply StationType.
                currFirstPlan.Destination = currDestInfo
                thisWPT.ICAO = currDestInfo.AirportICAO
                thisWPT.DecLat = currDestInfo.AirportDecimalLat
                thisWPT.DecLon = currDestInfo.AirportDecimalLon
                thisWPT.wpRouteType = FlightPlan.WPRouteTypes.Destination
                thisWPT.wpType = destInfo.StationType
                ReDim Preserve currFirstPlan.Waypoints(UBound(currFirstPlan.Waypoints) + 1)
                currFirstPlan.Waypoints(UBound(currFirstPlan.Waypoints)) = thisWPT
            End If
            ' The alternate is stored only in the plan's Alternate field, not as a waypoint, and
            ' its elevation is not copied.
            If altID.Trim.Length > 0 Then
                altInfo = WorldData.Station.StationLookup(altID.Trim.ToUpper, True)
                currAlt.AirportICAO = altInfo.ICAOID
                currAlt.AirportDecimalLat = altInfo.Latitude
                currAlt.AirportDecimalLon = altInfo.Longitude
                currAlt.AirportName = altInfo.Name
                currFirstPlan.Alternate = currAlt
            End If

        Else

            ' Outside VOR/NDB mode, any mode other than imported discards the waypoints; imported
            ' mode keeps those set by PresetForm.
            If ImportedRadio.Checked = False Then
                'Replace the current array with a blank one if the imported option is not selected
                currFirstPlan.Waypoints = Nothing
            End If

            ' Enabled ID boxes mean no plan was imported or preloaded, since btn_Import_Click and
            ' Load_Main both disable them, so a direct two-point plan is built.
            If DeptIdTextBox.Enabled Then
                'This is the part where you process plans that are direct GPS given plans not needing GPS by air way
                '=====================================================================================================================================================

                currFirstPlan = Nothing
                ' The departure is re-read and checked again; this check reports through a plain
                ' message box.
                depID = DeptIdTextBox.Text.Trim()
                If depID.Trim.Length = 0 Then
                    MsgBox("Missing Departure ID", vbOKOnly)
                    Exit Sub
                End If
                destID = DestIdTextBox.Text.Trim()
                altID = AltIdTextBox.Text.Trim()

                'Capture cruise speed
                If SpeedTextBox.Text.Trim.Length > 0 Then
                    ' Speed and altitude are converted as in the VOR branch, without the Try
                    ' around the altitude, and both are replaced by the final conversions after
                    ' the branches.
                    finalSpd = CInt(SpeedTextBox.Text.Trim)
                Else
                    finalSpd = 0
                End If
                'Capture cruise altitude
                If CruiseAltTextBox.Text.Trim.Length > 0 Then
                    If CruiseAltTextBox.Text.ToUpper.StartsWith("FL") Then
                        CruiseAltTextBox.Text = CruiseAltTextBox.Text.Replace("FL", String.Empty) & "00"
                    End If
                    If CruiseAltTextBox.Text.Length = 3 Then CruiseAltTextBox.Text = CruiseAltTextBox.Text & "00"
                    finalAlt = CInt(CruiseAltTextBox.Text.Trim)
                Else
                    finalAlt = 0
                End If

                'Get departure location
                depInfo = WorldData.Station.StationLookup(depID.Trim.ToUpper, True)
                currDepInfo.AirportICAO = depInfo.ICAOID
                currDepInfo.AirportDecimalLat = depInfo.Latitude
                currDepInfo.AirportDecimalLon = depInfo.Longitude
                currDepInfo.AirportName = depInfo.Name
                currFirstPlan.Departure = currDepInfo
                thisWPT.ICAO = currDepInfo.AirportICAO
                thisWPT.DecLat = currDepInfo.AirportDecimalLat
                thisWPT.DecLon = currDepInfo.AirportDecimalLon
                thisWPT.wpRouteType = FlightPlan.WPRouteTypes.Departure
                thisWPT.wpType = depInfo.StationType
                ' Two slots from the start: index 0 for the departure and index 1 for the
                ' destination. If no destination ID is given, slot 1 keeps default values.
                currFirstPlan.Waypoints = New FlightPlan.Waypoint(1) {}
                currFirstPlan.Waypoints(0) = thisWPT

                'Get destination location
                If destID.Trim.Length > 0 Then
                    destInfo = WorldData.Station.StationLookup(destID.Trim.ToUpper, True)
                    currDestInfo.AirportICAO = destInfo.ICAOID
                    currDestInfo.AirportDecimalLat = destInfo.Latitude
                    currDestInfo.AirportDecimalLon = destInfo.Longitude
                    currDestInfo.AirportName = destInfo.Name
                    currFirstPlan.Destination = currDestInfo

                    thisWPT.ICAO = currDestInfo.AirportICAO
                    thisWPT.DecLat = currDestInfo.AirportDecimalLat
                    thisWPT.DecLon = currDestInfo.AirportDecimalLon
                    thisWPT.wpRouteType = FlightPlan.WPRouteTypes.Destination
                    thisWPT.wpType = destInfo.StationType
                    currFirstPlan.Waypoints(1) = thisWPT
                End If

                'Get alternate location
                If altID.Trim.Length > 0 Then
                    altInfo = WorldData.Station.StationLookup(altID.Trim.ToUpper, True)
                    currAlt.AirportICAO = altInfo.ICAOID
                    currAlt.AirportDecimalLat = altInfo.Latitude
                    currAlt.AirportDecimalLon = altInfo.Longitude
                    currAlt.AirportName = altInfo.Name
                    currFirstPlan.Alternate = currAlt
                End If

            Else
                'This handles the case where the radio_imported option is selected and the plan has already been imported
                altID = AltIdTextBox.Text.Trim()
                ' Imported mode: the alternate is looked up only when it isn't already one of the
                ' imported waypoint ICAO codes. That comparison is exact and case-sensitive, while
                ' the lookup uses the upper-cased ID.
                Dim FndWP As Boolean = False
                If Not currFirstPlan.Waypoints Is Nothing Then
                    For idx As Integer = 0 To UBound(currFirstPlan.Waypoints)
                        If currFirstPlan.Waypoints(idx).ICAO = altID Then
                            FndWP = True
                            Exit For
                        End If
                    Next
                End If
                If altID.Trim.Length > 0 And FndWP = False Then
                    altInfo = WorldData.Station.StationLookup(altID.Trim.ToUpper, True)
                    currAlt.AirportICAO = altInfo.ICAOID
                    currAlt.AirportDecimalLat = altInfo.Latitude
                    currAlt.AirportDecimalLon = altInfo.Longitude
                    currAlt.AirportName = altInfo.Name
                    currFirstPlan.Alternate = currAlt
                End If
            End If
        End If

        ' Blank fields get defaults before conversion: speed 500, cruise altitude 10000, climb and
        ' descent 1500 each. A plan preloaded by Load_Main, which cleared the altitude and rate
        ' boxes, therefore gets 10000, 1500 and 1500 here.
        If SpeedTextBox.Text Is Nothing Or SpeedTextBox.Text = String.Empty Or SpeedTextBox.Text = vbNullString Then SpeedTextBox.Text = "500"
        If CruiseAltTextBox.Text Is Nothing Or CruiseAltTextBox.Text = String.Empty Or CruiseAltTextBox.Text = vbNullString Then CruiseAltTextBox.Text = "10000"
        If txtClimbRate.Text Is Nothing Or txtClimbRate.Text = String.Empty Or txtClimbRate.Text = vbNullString Then txtClimbRate.Text = "1500"
        If txtDescentRate.Text Is Nothing Or txtDescentRate.Text = String.Empty Or txtDescentRate.Text = vbNullString Then txtDescentRate.Text = "1500"

        ' The checkbox state is stored in the plan on every path, whichever mode built it.
        If TocTodCheckBox.Checked Then currFirstPlan.CalcTOCTOD = True Else currFirstPlan.CalcTOCTOD = False

        ' Final values come from the text boxes on every path. The flight-level rewrite is
        ' repeated because the imported path never ran it, so "FL080" becomes "08000" and then
        ' 8000.
        finalSpd = CInt(SpeedTextBox.Text.Trim)
        If CruiseAltTextBox.Text.ToUpper.StartsWith("FL") Then
            CruiseAltTextBox.Text = CruiseAltTextBox.Text.Replace("FL", String.Empty) & "00"
        End If
        If CruiseAltTextBox.Text.Length = 3 Then CruiseAltTextBox.Text = CruiseAltTextBox.Text & "00"
        finalAlt = CInt(CruiseAltTextBox.Text.Trim)
        currFirstPlan.FPSpd = finalSpd
        currFirstPlan.FPAlt = finalAlt
        ' The rates are converted here whether or not they passed the earlier range test, since
        ' that test only blocks when TocTodCheckBox is checked.
        currFirstPlan.FPClimbRate = CInt(txtClimbRate.Text.Trim)
        currFirstPlan.FPDescentRate = CInt(txtDescentRate.Text.Trim)

        ' The plan is published before the checks below. A plan rejected there still sits in
        ' FlightPlan.FlightPlanData, but ForceRefresh stays unset and the form stays open.
        FlightPlan.FlightPlanData = currFirstPlan

        Me.Cursor = System.Windows.Forms.Cursors.Default

        'Make sure everything is in order and it can be written out to a flight plan file
        If FlightPlan.FlightPlanData.Departure.AirportICAO Is Nothing Then
            Dim tmpmsg As New PeldaTo.HiFi_Util_Msg(FormScaleFactor)
            tmpmsg.Message = "No Departure Location has been Selected for Flight Plan"
            tmpmsg.Title = "Flight Plan Error"
            tmpmsg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OKButton
            tmpmsg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Er
            tmpmsg.ShowDialog()
            Exit Sub
        End If
        If FlightPlan.FlightPlanData.Destination.AirportICAO Is Nothing Then
            Dim tmpmsg As New PeldaTo.HiFi_Util_Msg(FormScaleFactor)
            tmpmsg.Message = "No Destination Location has been Selected for Flight Plan"
            tmpmsg.Title = "Flight Plan Error"
            tmpmsg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OKButton
            tmpmsg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Er
            tmpmsg.ShowDialog()
            Exit Sub
        End If
        ' Success is signalled only through ForceRefresh; FlightPlanCancelled is left as it was,
        ' for example True after Clear.
        FlightPlan.ForceRefresh = True

        Me.Close()

    End Sub

    ''' <summary>
    ''' Fills currFirstPlan and the form fields from a PLN file when a path is given, or from the
    ''' plan kept from an earlier run when the argument is Nothing.
    ''' </summary>
    Private Sub PresetForm(ByVal FPpath As String)

        If Not FPpath Is Nothing Then
            currFirstPlan = FlightPlan.importFlightPlan(FPpath, AppPath)
        Else
            ' The unqualified FlightPlanData resolves to this class's shared property, which
            ' returns currFirstPlan, so the kept plan is reused as it stands.
            currFirstPlan = FlightPlanData
        End If

        ' The caller's speed replaces the speed read from the file, both in currFirstPlan and in
        ' the speed box below.
        currFirstPlan.FPSpd = mPlanSpeed

        DeptIdTextBox.Text = currFirstPlan.Departure.AirportICAO
        DestIdTextBox.Text = currFirstPlan.Destination.AirportICAO
        AltIdTextBox.Text = currFirstPlan.Alternate.AirportICAO
        ' ToString with vbNullString uses the general format, so a cruise altitude of 35000 is
        ' shown as "35000".
        SpeedTextBox.Text = currFirstPlan.FPSpd.ToString(vbNullString)
        CruiseAltTextBox.Text = currFirstPlan.FPAlt.ToString(vbNullString)
        txtClimbRate.Text = currFirstPlan.FPClimbRate.ToString(vbNullString)
        txtDescentRate.Text = currFirstPlan.FPDescentRate.ToString(vbNullString)
        TocTodCheckBox.Checked = currFirstPlan.CalcTOCTOD

    End Sub
    ''' <summary>
    ''' Exposes the shared plan as Object; it reflects the last import or Process even after the
    ''' form has closed.
    ''' </summary>
    Public Shared ReadOnly Property FlightPlanData As Object
        Get
            Return currFirstPlan
        End Get
    End Property
    ''' <summary>
    ''' Speed box: only digits and Backspace get through. Any other key is replaced with the null
    ''' character, which drops it, and a beep sounds.
    ''' </summary>
    Private Sub KeyBoard_DisAllow(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SpeedTextBox.KeyPress
        If (Not (IsNumeric(e.KeyChar))) And (Not (CStr(e.KeyChar) = Chr(Keys.Back))) Then
            e.KeyChar = vbNullChar
            Beep()
        End If
    End Sub
    Private Sub KeyBoard_OnlyNumberic(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CruiseAltTextBox.KeyPress
        ' Cruise altitude also accepts upper-case F and L, so a flight level such as FL350 can be
        ' typed; the Replace in Process matches only that upper-case form.
        If (Not (IsNumeric(e.KeyChar))) And (Not (CStr(e.KeyChar) = Chr(Keys.Back))) AndAlso (Not (CStr(e.KeyChar) = "F")) And (Not (CStr(e.KeyChar) = "L")) Then
            e.KeyChar = vbNullChar
            Beep()
        End If
    End Sub
    Private Sub Load_Main(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'There are two loads, one that has no previous FlightPlan Data and needs to be refreshed and
        'One that has and is being held until the UpDate button on the initial form is pressed
        'This is for the first launch of a reprocess plan

        If Not currFirstPlan.Departure.AirportICAO Is Nothing Then
            'If data exists from earlier steps in FS Planner, then use it.
            PresetForm(Nothing)
            ' A preloaded plan locks the form into imported mode as btn_Import_Click does, but
            ' with the alternate locked too.
            DeptIdTextBox.Enabled = False
            DestIdTextBox.Enabled = False
            AltIdTextBox.Enabled = False

            ImportedRadio.Enabled = True
            ImportedRadio.Checked = True
            DirectGpsRadio.Enabled = False
            VorRadio.Enabled = False
            NdbRadio.Enabled = False
            ' The rates and cruise altitude that PresetForm just filled are cleared, so Process
            ' applies its defaults of 1500, 1500 and 10000 unless the user types new values.
            txtClimbRate.Text = String.Empty
            txtDescentRate.Text = String.Empty
            CruiseAltTextBox.Text = String.Empty
        End If

        ' Runs on every load, so the speed box always starts with the caller's speed, whether or
        ' not a plan was preloaded.
        SpeedTextBox.Text = Me.mPlanSpeed.ToString()
    End Sub
    ''' <summary>
    ''' Returns the form to direct mode with every field empty and every option selectable again.
    ''' </summary>
    Private Sub btn_Clear_Click(sender As System.Object, e As System.EventArgs) Handles ClearButton.Click
        ' Resets the shared custom-waypoint counter in the FlightPlan module.
        FlightPlan.CustomWaypointCounter = 0
        DeptIdTextBox.Text = vbNullString
        DestIdTextBox.Text = vbNullString
        AltIdTextBox.Text = vbNullString
        SpeedTextBox.Text = vbNullString
        CruiseAltTextBox.Text = vbNullString
        txtClimbRate.Text = vbNullString
        txtDescentRate.Text = vbNullString
        TocTodCheckBox.Checked = False
        DeptIdTextBox.Enabled = True
        DestIdTextBox.Enabled = True
        AltIdTextBox.Enabled = True
        ' Marks the plan as cancelled. currFirstPlan itself is not reset here, so a later
        ' Load_Main still finds its departure and preloads that plan again.
        FlightPlan.FlightPlanCancelled = True
        DirectGpsRadio.Enabled = True
        VorRadio.Enabled = True
        NdbRadio.Enabled = True
        ImportedRadio.Enabled = True
        DirectGpsRadio.Checked = True
    End Sub

End Class

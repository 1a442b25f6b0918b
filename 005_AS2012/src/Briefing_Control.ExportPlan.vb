' Builds a flight plan as one INI-style text string and writes it where the user chooses. The
' export handler reads the shared FlightPlanData, stops with a message if there is no departure,
' then appends fixed sections, the departure and destination airport data, the VFR_FP_Tmpl block,
' two sections per waypoint and the VFR_window block. After the file is saved, its folder is
' written to the current user's registry under a value chosen by SimSelection, and a confirmation
' is shown. Cancelling the save dialog writes nothing.
Imports AvMath.LLFuncs

Partial Public Class Briefing_Control
    Inherits System.Windows.Forms.UserControl

#Region ":: Export_FP_Click"
    ''' <summary>
    ''' There is no Handles clause, so this runs only when attached with AddHandler.
    ''' </summary>
    Private Sub Export_FP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim FP As User_FlightPlan.FlightPlan.FPStruct = User_FlightPlan.FlightPlan.FlightPlanData

        ' A VB String compared with = Nothing is also true for an empty string, so a blank
        ' departure ident ends the export here as well.
        If FP.Departure.AirportICAO = Nothing Then
            Dim msg As New PeldaTo.HiFi_Util_Msg(autoScaleSize) With {
                .Title = g.av(1018879760), .Message = g.av(1018879855), .ButtonStyle = 0}
            msg.ShowDialog()
            msg.Close()
            msg.Dispose()
            msg = Nothing
            Exit Sub
        End If

        Dim OutStr As String = Nothing
        Dim Chr34 As String = Chr(34)
        ' Three fixed characters are placed before the first section header.
        OutStr = Chr(239) & Chr(187) & Chr(191) & "[flightplan]" & vbCrLf
        OutStr = OutStr & "AppVersion=10.0.61637" & vbCrLf
        OutStr = OutStr & "[General]" & vbCrLf
        OutStr = OutStr & "Type=VFR" & vbCrLf
        OutStr = OutStr & "RouteType=Low Altitude Enroute" & vbCrLf
        ' The "#0" format rounds to a whole number, so 4500.6 is written as 4501.
        OutStr = OutStr & "CruisingAlt=" & FP.FPAlt.ToString("#0") & vbCrLf

        OutStr = OutStr & "[Departure]" & vbCrLf
        OutStr = OutStr & "DepartureID=" & FP.Departure.AirportICAO & vbCrLf
        ' Latitude and longitude are converted by ConvertFromDecimal. Both airport entries use a
        ' fixed altitude suffix rather than a field of the plan.
        OutStr = OutStr & "DepartureLLA=" & ConvertFromDecimal(FP.Departure.AirportDecimalLat, g.av(1018878253), True) & "," & ConvertFromDecimal(FP.Departure.AirportDecimalLon, g.av(1018878267), True) & ",+000100.00" & vbCrLf
        OutStr = OutStr & "[Destination]" & vbCrLf
        OutStr = OutStr & "DestinationID=" & FP.Destination.AirportICAO & vbCrLf
        OutStr = OutStr & "DestinationLLA=" & ConvertFromDecimal(FP.Destination.AirportDecimalLat, g.av(1018878253), True) & "," & ConvertFromDecimal(FP.Destination.AirportDecimalLon, g.av(1018878267), True) & ",+000100.00" & vbCrLf
        OutStr = OutStr & "[Departure_Data]" & vbCrLf
        OutStr = OutStr & "ICAO=" & "A      " & FP.Departure.AirportICAO & vbCrLf
        OutStr = OutStr & "Ident=" & FP.Departure.AirportICAO & vbCrLf
        OutStr = OutStr & "Region=" & vbCrLf
        OutStr = OutStr & "Name=" & FP.Departure.AirportName & vbCrLf

        OutStr = OutStr & "[Destination_Data]" & vbCrLf
        OutStr = OutStr & "ICAO=" & "A      " & FP.Destination.AirportICAO & vbCrLf
        OutStr = OutStr & "Ident=" & FP.Destination.AirportICAO & vbCrLf
        OutStr = OutStr & "Region=" & vbCrLf
        OutStr = OutStr & "Name=" & FP.Destination.AirportName & vbCrLf

        OutStr = OutStr & "[AppDefault_Data]" & vbCrLf
        OutStr = OutStr & "DepartureRunway=" & vbCrLf
        OutStr = OutStr & "DepartureType=VISUAL" & vbCrLf
        OutStr = OutStr & "ArrivalRunway=" & vbCrLf
        OutStr = OutStr & "ArrivalType=VISUAL" & vbCrLf

        ' The template block has to come after the airport sections and before the waypoint
        ' sections, because the output is built in file order.
        OutStr = OutStr & VFR_FP_Tmpl
        ' Each waypoint adds a LatLonWaypoint section and an ATCWaypoint section, both named by
        ' its ICAO. Two waypoints with the same ICAO therefore produce duplicate section names.
        For i As Integer = 0 To FP.Waypoints.Length - 1
            OutStr = OutStr & "[LatLonWaypoint_" & FP.Waypoints(i).ICAO & "]" & vbCrLf
            Dim tmpWtype As String = Nothing
            ' Route types 0 and 1 get the same type string. Any other route type writes the name
            ' of wpType.
            Select Case FP.Waypoints(i).wpRouteType
                Case 0                          ' Airport waypoint
                    tmpWtype = g.av(1018878764)
                Case 1                          ' Navaid waypoint
                    tmpWtype = g.av(1018878764)
                Case Else
                    tmpWtype = FP.Waypoints(i).wpType.ToString
            End Select

            OutStr = OutStr & "type=" & tmpWtype & vbCrLf
            OutStr = OutStr & "Operation=WPT_NULL" & vbCrLf
            ' Waypoints carry a fixed altitude suffix that differs from the one used for the
            ' airports.
            OutStr = OutStr & "LLA=" & ConvertFromDecimal(FP.Waypoints(i).DecLat, g.av(1018878253), True) & "," & ConvertFromDecimal(FP.Waypoints(i).DecLon, g.av(1018878267), True) & ",+000500.00" & vbCrLf + vbCrLf

            OutStr = OutStr & "[ATCWaypoint_" & FP.Waypoints(i).ICAO & "]" & vbCrLf
            OutStr = OutStr & "WaypointString=" & vbCrLf
            OutStr = OutStr & "Waypoint=" & FP.Waypoints(i).ICAO & vbCrLf
            OutStr = OutStr & "WaypointVisible=1" & vbCrLf + vbCrLf
        Next
        OutStr = OutStr & "[window]" & vbCrLf
        OutStr = OutStr & VFR_window

        ' Ask the user where to save the file
        Dim wxSaveFD As New SaveFileDialog()
        Dim SaveInFolder As String = ASA_FilesClass.GetFSMyDocumentsPath(False, True)
        wxSaveFD.InitialDirectory = SaveInFolder
        wxSaveFD.FileName = g.av(1018878471) & FP.Departure.AirportICAO & "-" & FP.Destination.AirportICAO & g.av(1018878481)
        wxSaveFD.OverwritePrompt = True
        Dim Result As DialogResult = wxSaveFD.ShowDialog
        If Result = Windows.Forms.DialogResult.OK Then
            Dim SaveFilePath As String = wxSaveFD.FileName
            Dim outFile As Integer
            ' Output mode creates or truncates the file. PrintLine adds one more line terminator
            ' after the text.
            outFile = FreeFile()
            ' Open file 
            FileOpen(outFile, SaveFilePath, OpenMode.Output, OpenAccess.Write)
            PrintLine(outFile, OutStr)                ' Print text to file.
            FileClose(outFile)                         ' Close file

            ' Save to registry
            Dim regKey As String = "Software\Microsoft\Microsoft Games\Flight Simulator\10.0"
            Dim regVar As String = Nothing
            If SimSelection = 0 Then
                regVar = "FPLNDirectory"
            Else
                regVar = "SourceDir"
            End If
            Dim regVal As String = System.IO.Path.GetDirectoryName(wxSaveFD.FileName)
            ' GetDirectoryName drops the trailing separator except at a drive root. For example,
            ' "C:\Plans\x" gives "C:\Plans", which is stored as "C:\Plans\".
            If Not regVal.EndsWith("\") Then
                regVal = regVal & "\"
            End If
            ' OpenSubKey returns Nothing when the key does not exist, and in that case the
            ' registry step is skipped without any message.
            Dim rkFPLNdir As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(regKey, True)
            If rkFPLNdir IsNot Nothing Then
                rkFPLNdir.SetValue(regVar, regVal, Microsoft.Win32.RegistryValueKind.String)
                rkFPLNdir.Close()
            End If
            Dim msg As New PeldaTo.HiFi_Util_Msg(autoScaleSize) With {
                .Title = g.av(1018878494), .Message = g.av(1018878578), .ButtonStyle = 0}
            msg.ShowDialog()
            msg.Close()
            msg.Dispose()
            msg = Nothing
            wxSaveFD.Dispose()
        Else
            wxSaveFD.Dispose()
        End If

    End Sub
#End Region

#Region ":: FPList_CellDBLClick"
    Private Sub FPList_CellDBLClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    End Sub
#End Region

#Region ":: Refresh_btn_Click"
    ''' <summary>
    ''' There is no Handles clause, so this handler only forwards to Refresh_AI_Code once it is
    ''' attached.
    ''' </summary>
    Private Sub Refresh_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Refresh_AI_Code()

    End Sub
#End Region


End Class

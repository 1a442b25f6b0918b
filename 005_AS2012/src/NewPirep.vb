' Gathers a pilot report from the form's text boxes and the current position, sends it to a web
' service, and on confirmation appends it to the shared in-memory report list. btn_Ok_Click fills
' the report and calls PostPirep, then closes the form. PostPirep trims and cleans the fields and
' builds a request string. It shows a wait box, retries the download until the reply is confirmed
' or five attempts fail, then shows a success or warning dialog.
Imports System.Threading


Public Class NewPirep
    Const postPirepURL As String = "http://was2.example/awas/as2012/pirep/post_pirep.php"

    Private Function PostPirep(ByVal pirep As ASA_Air_and_Sigmets.PirepStruct) As Boolean


        Dim str As String = g.av(1018897635) & NorroVia.HiFi_License.Licensekey
        Dim dl As String
        Dim confirmed As Boolean
        Dim timeout As Integer
        Dim InfoDisplay As PeldaTo.HiFi_Util_Msg

        ' The caps of 45, 10 and 512 characters are applied before the removal below, so a stored
        ' field can end up shorter than its cap.
        If (pirep.LocationText.Length > 45) Then
            pirep.LocationText = pirep.LocationText.Substring(0, 45)
        End If

        If (pirep.AicraftType.Length > 10) Then
            pirep.AicraftType = pirep.AicraftType.Substring(0, 10)
        End If

        If (pirep.PirepString.Length > 512) Then
            pirep.PirepString = pirep.PirepString.Substring(0, 512)
        End If


        ' The same g.av value is removed from all three free-text fields before they are escaped
        ' and added to the request.
        pirep.LocationText = Replace(pirep.LocationText, g.av(1018897448), String.Empty)
        pirep.AicraftType = Replace(pirep.AicraftType, g.av(1018897448), String.Empty)
        pirep.PirepString = Replace(pirep.PirepString, g.av(1018897448), String.Empty)

        str = str & g.av(1018857799) & NorroVia.HiFi_License.LC.Generate_MachineCode(ASA_Data.ASAAppData)
        ' Each step appends a g.av fragment and then a value. Coordinates use a format string from
        ' g.av, and text fields go through Uri.EscapeDataString so reserved characters are
        ' percent-encoded.
        str = str & g.av(1018897456) & pirep.Latitude.ToString(g.av(1018897415))
        str = str & g.av(1018897425) & pirep.Longitude.ToString(g.av(1018897415))
        str = str & g.av(1018897511) & Uri.EscapeDataString(pirep.LocationText)
        str = str & g.av(1018897530) & Uri.EscapeDataString(pirep.AicraftType)
        str = str & g.av(1018897485) & Uri.EscapeDataString(pirep.PirepString)

        dl = Nothing
        confirmed = False
        timeout = 0

        InfoDisplay = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
        InfoDisplay.StartPosition = FormStartPosition.CenterScreen
        InfoDisplay.Message = g.av(1018898337)
        InfoDisplay.Title = g.av(1018885542)
        InfoDisplay.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.NoButtons
        InfoDisplay.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Wait
        ' The box is shown non-modally, and Update and Refresh paint it at once because the loop
        ' below keeps this thread busy.
        InfoDisplay.Show()
        InfoDisplay.Update()
        InfoDisplay.Refresh()

        ' An attempt counts as confirmed only if the reply starts with a specific g.av prefix, and
        ' a Nothing or empty reply counts as failure. For example, two failures followed by a
        ' success leave timeout at 2 and end the loop on the third attempt. Five failures sleep 3
        ' s each, which is about 15 s plus download time.
        While (Not confirmed And timeout < 5)

            dl = ASA_WxDownload.DLFileText(str)

            If dl IsNot Nothing Then

                If dl.Length > 0 Then
                    If dl.StartsWith(g.av(1018823603)) Then
                        confirmed = True
                    End If
                End If

            End If

            If Not confirmed Then
                ' Not Confirmed yet
                Thread.Sleep(3000)
                timeout += 1
            End If

        End While

        InfoDisplay.Close()
        InfoDisplay.Dispose()

        If confirmed Then

            ' Add it to the Local DB
            pirep.UpdateDate = Now.ToUniversalTime
            ' A first report creates a one-element array. Otherwise the array grows by one, for
            ' example from UBound 3 to 4, and the report goes into the last slot.
            If ASA_Air_and_Sigmets.PirepsList Is Nothing Then
                ' New Record
                ReDim ASA_Air_and_Sigmets.PirepsList(0)
            Else

                ReDim Preserve ASA_Air_and_Sigmets.PirepsList(UBound(ASA_Air_and_Sigmets.PirepsList) + 1)
            End If

            ASA_Air_and_Sigmets.PirepsList(UBound(ASA_Air_and_Sigmets.PirepsList)) = pirep

            ' This is set from local Now, while UpdateDate above is in UTC.
            ASA_Air_and_Sigmets.sigmetLastupdatetime = Now

            ' Display the Success Message
            InfoDisplay = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            InfoDisplay.StartPosition = FormStartPosition.CenterScreen
            InfoDisplay.Message = g.av(1018898325)
            InfoDisplay.Title = g.av(1018898214)
            InfoDisplay.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
            InfoDisplay.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Information
            InfoDisplay.ShowDialog()
            InfoDisplay.Close()
            InfoDisplay.Dispose()
        Else

            ' Display the Error Message
            InfoDisplay = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
            InfoDisplay.StartPosition = FormStartPosition.CenterScreen
            InfoDisplay.Message = g.av(1018898233)
            InfoDisplay.Title = g.av(1018898252)
            InfoDisplay.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OK
            InfoDisplay.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Warning
            InfoDisplay.ShowDialog()
            InfoDisplay.Close()
            InfoDisplay.Dispose()

        End If

    End Function

    Private Sub btn_Ok_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ok.Click
        ' OK then Go Post

        Dim ntData As New ASA_Air_and_Sigmets.PirepStruct

        ntData.AicraftType = txt_AircraftType.Text
        ntData.LocationText = txt_Location.Text
        ntData.PirepString = txt_PirepString.Text
        ' Position values from ASA_Data are narrowed to Single with CSng.
        ntData.Latitude = CSng(ASA_Data.FS_Latitude)
        ntData.Longitude = CSng(ASA_Data.FS_Longitude)

        PostPirep(ntData)

        ' The form closes after PostPirep has shown its result dialog, whether or not the post was
        ' confirmed.
        Me.Close()

    End Sub

    Private Sub btn_Cancel_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancel.Click
        ' Cancel - back to Pirep with no action
        Me.Close()
    End Sub
End Class

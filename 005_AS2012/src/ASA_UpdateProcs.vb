' Keeps simulator-side state current. While a SimConnect link is up, it rebuilds
' WorldData.Station.ClosestStations around the aircraft. Under V9 it flags FS_LocationChanged when
' the aircraft jumps a long way. When no link is up yet, it queues an Open request. LastLat and
' LastLon carry the previous fix from one Update_ClosestStation call to the next.
Option Strict Off

Imports AvMath

Public Class ASA_UpdateProcs

    Shared LastLat As Single = 0
    Shared LastLon As Single = 0

    Public Shared Sub Update_ClosestStation()
        If Not mConnect Is Nothing Then
            If FS_Connected Then
                If FS_Latitude = 0 And FS_Longitude = 0 Then Exit Sub
                Dim minsize As Integer
                Dim totalscan As Integer

                Dim temp As WorldData.Station.ClosestStationStruct
                temp = New WorldData.Station.ClosestStationStruct

                ' The first pass doubles the radius, starting from ForcedScanRange, until any
                ' station is in range: for example 50, 100, 200.
                totalscan = ASA_Data.ForcedScanRange

                Do While temp.WithinRange Is Nothing
                    temp = WorldData.Station.ScanClosestStations(FS_Latitude, FS_Longitude, totalscan, 2000)
                    totalscan *= 2
                Loop

                minsize = 50

                ' The second pass restarts from ForcedScanRange and grows the radius by 1.5 before
                ' each scan until UBound reaches 50, meaning at least 51 stations. Because the
                ' radius is an Integer, 50 becomes 75, then 112 (112.5 rounds to even), then 168.
                totalscan = ASA_Data.ForcedScanRange
                Do Until UBound(temp.WithinRange) >= minsize
                    totalscan *= 1.5
                    temp = WorldData.Station.ScanClosestStations(FS_Latitude, FS_Longitude, totalscan, 2000)
                Loop

                WorldData.Station.ClosestStations = temp
            End If
        End If


        If FS_Latitude = 0 And FS_Longitude = 0 Then Exit Sub

        ' Seeds the last position from the first nonzero fix, so that call cannot set
        ' FS_LocationChanged.
        If LastLat = 0 And LastLon = 0 Then
            If FS_Latitude <> 0 Or FS_Longitude <> 0 Then
                LastLat = FS_Latitude
                LastLon = FS_Longitude
            End If
        End If

        If ASA_Data.fsVersion = AS2012_FS_Version.V9 Then
            If FS_Latitude <> LastLat Or FS_Longitude <> LastLon Then
                ' A flag needs both a changed position and a distance above 25 from the previous
                ' call's fix.
                If LLFuncs.Calculate_Distance(FS_Latitude, FS_Longitude, LastLat, LastLon) > 25 Then
                    FS_LocationChanged = True
                End If
            End If
        End If

        LastLat = FS_Latitude
        LastLon = FS_Longitude

    End Sub

    Public Shared Sub Attempt_SimConnect_Connection()
        If Not mConnect Is Nothing Then
            If Not FS_Connected Then
                Dim temp As ASA_SCAccess.SCQueueStruct
                temp = New ASA_SCAccess.SCQueueStruct
                temp.QType = ASA_SCAccess.Qtypes.Open
                ' Queues the Open request and then blocks the caller for one second.
                ASA_SCAccess.Add_To_Queue(temp, True)
                Threading.Thread.Sleep(1000)
            End If
        End If
    End Sub
End Class

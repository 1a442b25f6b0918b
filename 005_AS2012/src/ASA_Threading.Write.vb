Imports System.Threading
Imports WorldData

Partial Public Class ASA_Threading

    ''' <summary>
    ''' Writes the weather to the simulator once a second while connected and running (started by
    ''' the first completed synthesis run). The closest station goes out as global weather when ten
    ''' minutes have passed since LastGlobZeroSeconds, and on FS9 every station in range is
    ''' rewritten when an hour has passed since FS9WriteTimeMark; a new synthesis run pulls those
    ''' marks back so the next pass writes at once. PMDGWrite sends the closest in-range stations
    ''' on every 11th pass.
    ''' </summary>
    Public Shared Sub Write_Thread()

        Thread.CurrentThread.Priority = ThreadPriority.Normal

        While Not ForceShutDown

            If Not mConnect Is Nothing Then
                If FS_Connected = True And FS_SimIsRunning = True Then
                    Dim tempCC As Station.ClosestStationStruct = Station.ClosestStations

                    If tempCC.Closest.ICAOID IsNot Nothing AndAlso DateDiff(DateInterval.Minute, LastGlobZeroSeconds, Now) >= 10 Then
                        LastGlobZeroSeconds = Now
                        ASA_WeatherOutput.SendStation(tempCC.Closest.ICAOID, 0, True, False, False, False)
                    End If

                    If fsVersion = FS9 AndAlso tempCC.WithinRange IsNot Nothing AndAlso DateDiff(DateInterval.Minute, FS9WriteTimeMark, Now) >= 60 Then
                        FS9WriteTimeMark = Now
                        For k As Integer = 0 To UBound(tempCC.WithinRange)
                            ASA_WeatherOutput.SendStation(tempCC.WithinRange(k).ICAOID, 0, False, False, False, False)
                        Next
                    End If

                    PMDGWrite(tempCC)
                End If
            End If

            Thread.Sleep(1000)
        End While

    End Sub

End Class

''' <summary>
''' Plays the preview of a sound variant (preview\preview.wav from GetSoundFileNames). A missing or
''' unplayable file is logged and ignored.
''' </summary>
Public Class FSXE_Sound
    Private mPlayer As System.Media.SoundPlayer

    Public Sub Play(ByVal wavFile As String)
        StopPlay()
        Try
            If IO.File.Exists(wavFile) Then
                mPlayer = New System.Media.SoundPlayer(wavFile)
                mPlayer.Play()
            End If
        Catch ex As Exception
            FSXE_Logging.LogMessage("Sound preview failed: " & wavFile & " " & ex.Message, "error_log.txt")
        End Try
    End Sub

    Public Sub StopPlay()
        If mPlayer IsNot Nothing Then
            Try
                mPlayer.Stop()
            Catch
            End Try
            mPlayer.Dispose()
            mPlayer = Nothing
        End If
    End Sub
End Class

' Plays sound files through the Windows PlaySound API, logging instead of throwing when a file is
' missing or the call fails.
Imports System.IO
Imports PeldaTo.HiFi_Logging

Public Class ASA_Audio

    Private Declare Function PlaySound Lib "winmm.dll" (ByVal p0 As String, ByVal p1 As System.IntPtr, ByVal p2 As AS2012.ASA_Audio.PlaySoundFlags) As Integer

    Enum PlaySoundFlags

        SND_SYNC = &H0
        SND_ASYNC = &H1
        SND_FILENAME = &H20000
        SND_RESOURCE = &H40004

    End Enum

    Public Shared Sub Play(ByVal fileName As String)
        Try
            If (File.Exists(fileName)) Then

                ' SND_ASYNC makes PlaySound return at once while the sound plays, and SND_FILENAME
                ' makes it treat the first argument as a file path.
                PlaySound(fileName, IntPtr.Zero, ASA_Audio.PlaySoundFlags.SND_FILENAME Or ASA_Audio.PlaySoundFlags.SND_ASYNC)
            Else
                LogMessage(ASA_Data.ASAAppData, (fileName + " Could not be found"), "Audio Playback", True, True)
            End If
        Catch ex As Exception
            LogMessage(ASA_Data.ASAAppData, "Audio Playback failed for " + fileName + ": " + ex.Message, "Audio Playback", False, True)
        End Try

    End Sub


End Class

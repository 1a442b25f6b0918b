Imports AS2012.ASA_SimEvents
Imports ZalnoBex
Imports PeldaTo.HiFi_Logging
Imports PeldaTo.HiFi_FSPaths
Imports System.Windows.Forms

Public Class ASA_InitialiseFSInterface

    Friend Shared Sub InitialiseFSInterface()

        If ASA_Data.fsVersion = g.av(1018828011) Then

            If CheckSimConnectAvailability() = False Then

                LogMessage(ASA_Data.ASAAppData, g.av(1018841684), g.av(1018827939), True, True)
                ' RequiredSimConnectVersion holds the last entry tried here, because the loop
                ' overwrites it on every pass. The user sees this MsgBox after the dialog that
                ' CheckSimConnectAvailability has already shown.
                LogMessage(ASA_Data.ASAAppData, g.av(1018852754) & ASA_Data.RequiredSimConnectVersion & g.av(1018852811), g.av(1018827939), True, True)
                MsgBox(g.av(1018852826))

            End If

        Else

            If System.IO.File.Exists(ASA_Data.FS9Path & g.av(1018853365)) Then

                Dim ProblemFlag As Boolean = False
                Dim ModuleVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(ASA_Data.FS9Path & g.av(1018853365))

                ' Worked cases: 2.9.9 fails here; 3.6.0 fails on the minor part; 3.7.4 fails on
                ' the build; 3.7.5, 3.8.0 and 4.0.0 all pass.
                If ModuleVersion.FileMajorPart < 3 Then
                    ProblemFlag = True
                End If

                If ProblemFlag = False Then
                    ' At major part 3 the minor part must be at least 7, and at exactly 7 the
                    ' build must be at least 5.
                    If ModuleVersion.FileMajorPart = 3 AndAlso ModuleVersion.FileMinorPart < 7 Then
                        ProblemFlag = True
                    ElseIf ModuleVersion.FileMajorPart = 3 AndAlso ModuleVersion.FileMinorPart = 7 And ModuleVersion.FileBuildPart < 5 Then
                        ProblemFlag = True
                    End If
                End If

                If ProblemFlag = True Then
                    ShowFsuipcError()
                End If

                If ProblemFlag = False Then
                    ' Reached only when the file exists and its version passes every check above.
                    mConnect = New Sim_Main(ASA_Data.fsVersion, ASA_Data.ASAAppData)
                    LogMessage(ASA_Data.ASAAppData, g.av(1018853324) & ModuleVersion.FileMajorPart & g.av(1018822863) & ModuleVersion.FileMinorPart & g.av(1018822863) & ModuleVersion.FileBuildPart & g.av(1018853157), g.av(1018827939), True, True)
                End If

            Else

                ShowFsuipcError()

            End If

        End If

    End Sub

    Friend Shared Function CheckSimConnectAvailability() As Boolean
        Dim IsAvailable As Boolean = False
        Try
            ' The first version found wins. If the array is empty, the loop never runs, so the
            ' dialog below is shown and False is returned.
            For Rows As Integer = 0 To (ASA_Data.SimConnectVersions.Length - 1)
                ' This is set before the check so that Sim_Main and the caller's failure log both
                ' see the version being tried.
                ASA_Data.RequiredSimConnectVersion = ASA_Data.SimConnectVersions(Rows)

                If PeldaTo.HiFi_FSPaths.Verify_Assembly_Exists(g.av(1018853127), ASA_Data.RequiredSimConnectVersion, ASA_Data.ASAAppData, g.av(1018827939)) Then
                    mConnect = New Sim_Main(ASA_Data.fsVersion, ASA_Data.ASAAppData)
                    LogMessage(ASA_Data.ASAAppData, g.av(1018853228) & mConnect.SimConnectVersion, g.av(1018827939), True, True)
                    IsAvailable = True
                    Return IsAvailable
                End If
            Next

            ' This is always True when reached, since a successful check returns from inside the
            ' loop.
            If IsAvailable = False Then
                Dim SimConnectErrorMsg As PeldaTo.HiFi_Util_Msg = New PeldaTo.HiFi_Util_Msg(ASA_Data.autoScaleSize)
                SimConnectErrorMsg.StartPosition = FormStartPosition.CenterScreen
                SimConnectErrorMsg.Message = g.av(1018853205)
                SimConnectErrorMsg.Title = g.av(1018852869)
                SimConnectErrorMsg.ButtonStyle = PeldaTo.HiFi_Util_Msg.eButtonStyle.OKOnly
                SimConnectErrorMsg.MessageIcon = PeldaTo.HiFi_Util_Msg.eMessageIcon.Critical
                SimConnectErrorMsg.ShowDialog()
                SimConnectErrorMsg.Close()
                SimConnectErrorMsg.Dispose()
            End If

        Catch ex As Exception
            ' Any exception, including one from the Sim_Main constructor, lands here and returns
            ' False, even if mConnect was already assigned.
            LogMessage(ASA_Data.ASAAppData, g.av(1018852975), g.av(1018827939), True, True)
            MsgBox(g.av(1018851744))
            Return IsAvailable
        End Try

        Return IsAvailable
    End Function

    ''' <summary>
    ''' This only logs a message and shows no dialog, unlike the failure path of the other branch.
    ''' </summary>
    Private Shared Sub ShowFsuipcError()
        LogMessage(ASA_Data.ASAAppData, g.av(1018851705), g.av(1018827939), True, True)
    End Sub

End Class

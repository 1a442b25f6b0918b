''' <summary>
''' Preselects one of two radio buttons from a path in the current user's registry, then on continue
''' stores 0 or 1 in GlobalState.Index and closes.
''' </summary>
Public Class FSXOrP3D
    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_continue.Click
        ' Anything other than radio_FSX being checked, including neither button checked, yields 1.
        If radio_FSX.Checked = True Then
            GlobalState.Index = 0
        Else
            GlobalState.Index = 1
        End If
        Me.Close()
    End Sub

    Private Sub FSXOrP3D_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any exception during the lookup is swallowed, so the form still opens.
        Try
            Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(StringDecryptor.DecodeString(1256020890), False)
            If regKey IsNot Nothing Then
                Dim regPath As String = CStr(regKey.GetValue(StringDecryptor.DecodeString(1256029698), Nothing))
                If regPath IsNot Nothing Then
                    ' Try to figure out if its P3D or FSX by looking at the installation path...
                    If regPath.Contains("Prepar3D") = True Then
                        Me.radio_P3D.Checked = True
                    Else
                        Me.radio_FSX.Checked = True
                    End If
                End If
            End If
            regKey.Close()
        Catch ex As Exception

        End Try
    End Sub
End Class

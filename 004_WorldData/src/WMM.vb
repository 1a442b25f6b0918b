' Reads every line of a text file into LineArray, one element per line, then logs through
' LogMessage; any exception is caught and logged with its message rather than raised.
Imports PeldaTo.DraroFen_Logging

Public Class WMM
    Public LineArray() As String

    Sub New(WMMfilename As String, AppDataPath As String)
        Try
            ' A missing file makes Dir return an empty string, so LineArray stays Nothing and
            ' nothing is logged.
            If Dir(WMMfilename, FileAttribute.Normal) <> String.Empty Then
                Dim FF As Integer = FreeFile()
                FileOpen(FF, WMMfilename, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                Do Until EOF(FF) 'Reads the entire file
                    If LineArray Is Nothing Then
                        ' An empty file never enters this loop, so LineArray also stays Nothing in
                        ' that case.
                        ReDim Preserve LineArray(0)
                    Else
                        ReDim Preserve LineArray(UBound(LineArray) + 1)
                    End If

                    LineArray(UBound(LineArray)) = LineInput(FF)
                Loop
                FileClose(FF)
                LogMessage(AppDataPath, "LogMessageCaption", "OOPExceptionContext", True, True)
            End If
        Catch ex As Exception
            LogMessage(AppDataPath, "ErrorCreatingTemplateException" + ex.Message, "OOPExceptionContext", True, True)
        End Try

    End Sub

End Class

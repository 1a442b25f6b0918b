''' <summary>
''' Appends time-stamped lines to a log file in FSXE_Data_Class.FSXEAppData. LogMessage opens the
''' named file for appending, creating it if needed, and Log writes one line stamped with local
''' time, then flushes.
''' </summary>
<System.Reflection.Obfuscation(Feature:="renaming", ApplyToMembers:=True)> _
Public Class FSXE_Logging
    Public Shared Sub LogMessage(ByVal message As String, ByVal logname As String)
        Using w As IO.StreamWriter = IO.File.AppendText(FSXE_Data_Class.FSXEAppData + "\" + logname)
            Log(message, w)
            w.Close()
        End Using
    End Sub

    Public Shared Sub Log(ByVal logMessage As String, ByVal w As IO.TextWriter)
        Dim t As String = DateTime.Now.ToLongTimeString()
        t = t + " " + DateTime.Now.ToLongDateString()
        w.WriteLine((t + " - " + logMessage))
        w.Flush()
    End Sub
End Class

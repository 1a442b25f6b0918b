Option Explicit On
Option Strict On

Imports System
Imports System.IO

#Region "LOGGING DRAROFEN"
''' <summary>
''' The message queue and the last-update time are shared fields, common to every caller in the
''' process.
''' </summary>
Public Class DraroFen_Logging
    Public Shared MsgQueue() As String

    ''' <summary>
    ''' Log names that callers pass as a kind of message.
    ''' </summary>
    Public NotInheritable Class MessageType
        Public Const Warning As String = "Warning"
    End Class

#Region "Message Display Support"
    Public Shared LastUpdateTime As Date


    ''' <summary>
    ''' Wraps the public LastUpdateTime field, so writing either one changes both.
    ''' </summary>
    Public Shared Property LastUpdate() As Date
        Set(ByVal value As Date)
            LastUpdateTime = value
        End Set
        Get
            LastUpdate = LastUpdateTime
        End Get
    End Property

    ''' <summary>
    ''' Each queued message is followed by CrLf. An empty queue gives Nothing, not an empty string.
    ''' </summary>
    Public Shared ReadOnly Property MessageQueue() As String
        Get
            Dim MsgQueueText As String = Nothing
            Dim index As Integer
            If MsgQueue IsNot Nothing Then
                For index = 0 To UBound(MsgQueue)
                    MsgQueueText = MsgQueueText & MsgQueue(index)
                    MsgQueueText = MsgQueueText & ControlChars.CrLf
                Next
            End If
            MessageQueue = MsgQueueText
        End Get

    End Property
#End Region
    ''' <summary>
    ''' Appends a message to the log file
    ''' </summary>
    ''' <param name="path">path to file to store message</param>
    ''' <param name="message">information to add to log</param>
    ''' <param name="logname">name of log file ("ASA", the program's main log, when left out)</param>
    ''' <remarks></remarks>
    Public Shared Sub LogMessage(ByVal path As String, ByVal message As String, Optional ByVal logname As String = "ASA", Optional ByVal displaytoggle As Boolean = False, Optional ByVal logfiletoggle As Boolean = True)
        Dim writeOK As Boolean = False
        Dim attempt As Integer = 0

        ' A failed open or write, for example while another writer holds the file, is retried up
        ' to 100 times, 10 ms apart, about one second in all. After that the message is dropped
        ' without an error.
        While Not writeOK And attempt < 100
            Try
                ' path is the folder only, since the file name is joined to it with a backslash.
                Using w As StreamWriter = File.AppendText(path & "\" & logname)
                    'Write log data to the file
                    Log(message, w, displaytoggle, logfiletoggle)

                    ' Close the streamwriter object.
                    w.Close()
                End Using
                writeOK = True

            Catch ex As Exception
                writeOK = False
                attempt = attempt + 1

                Threading.Thread.Sleep(10)

            End Try
        End While


    End Sub

    Public Shared Sub Log(ByVal logMessage As String, ByVal w As TextWriter, ByVal displaytoggle As Boolean, ByVal logfiletoggle As Boolean)
        Dim tmpStr As String
        Dim logstr As String
        If logfiletoggle = True Then
            ' Time only, with no date: the long time string, a colon, then three-digit
            ' milliseconds, so 7 ms ends in ":007".
            tmpStr = DateTime.Now.ToLongTimeString + ":" + Now.Millisecond.ToString("000")
            logstr = tmpStr
            w.WriteLine(logstr + " " + logMessage)

            ' Update the underlying file.
            w.Flush()
            ' LastUpdateTime moves only when a line reaches the file, not for display-only
            ' messages.
            LastUpdateTime = Now
        End If

        If displaytoggle = True Then
            If MsgQueue Is Nothing Then
                ' The queue grows by one slot per message and is emptied only by
                ' ClearMessageQueue.
                ReDim MsgQueue(0)
            Else
                ReDim Preserve MsgQueue(UBound(MsgQueue) + 1)
            End If

            tmpStr = Now.ToLongTimeString
            MsgQueue(UBound(MsgQueue)) = tmpStr + " " + logMessage

        End If


    End Sub

    ''' <summary>
    ''' Clears the current message queue
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub ClearMessageQueue()
        MsgQueue = Nothing
    End Sub
End Class
#End Region

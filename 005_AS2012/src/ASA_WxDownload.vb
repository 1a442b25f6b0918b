Imports System
Imports System.Collections
Imports System.Math
Imports System.Diagnostics
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports AvMath
Imports PeldaTo
Imports NorroVia
Imports PeldaTo.HiFi_Logging
Imports PeldaTo.HiFi_Util_Msg
Imports NorroVia.HiFi_License
Imports User_FlightPlan
Imports System.Text.RegularExpressions
Imports WorldData
Imports WorldData.Weather


''' <summary>
''' Fetches weather, SIGMET/PIREP, station and navaid data from a rotating set of three server hosts
''' and turns it into the program's in-memory and on-disk weather stores. Download_Global_Wx drives
''' the main path: DLFileBinaryCompressed_ByteArr downloads and gunzips the global file,
''' Alternate_Split_String_to_Arraylist_ByteArr cuts it at each &lt;=&lt;= separator, and
''' Parse_and_Store_ByteArr hands each ICAO|METAR|TAF|aloft record to ProcessOnlineMetarData and
''' writes it to a text file. Shared fields carry state across calls: CancelDownload is polled
''' between steps, suppresserror mutes logging after a licence rejection, FirstWxDownload picks the
''' failure fallback, and pTimer advances the UI progress value while a download runs. The gzip save
''' and load helpers use the same record format, so a saved snapshot can be replayed through
''' Load_Global_Wx.
''' </summary>
Public Class ASA_WxDownload

    ''' <summary>
    ''' Fires every 500 ms while Download_Global_Wx runs; pTimer_Elapsed adds 5 to the progress
    ''' value on each tick, so the bar climbs about 10 per second until the method stops the timer
    ''' and sets its own value.
    ''' </summary>
    Private Shared WithEvents pTimer As New System.Timers.Timer(500)
    ''' <summary>
    ''' Reference time for METAR age when online weather is off. Its default value marks it as
    ''' unset; Get_METAR_Delay_Period_Minutes sets it once from the first METAR, SPECI or TAF
    ''' timestamp and reuses it for every later record.
    ''' </summary>
    Public Shared lastcomptime As DateTime = New DateTime
    ''' <summary>
    ''' Server address cached by Download_VATSIM after its first successful config lookup and kept
    ''' for the life of the process; while it is Nothing, each call repeats the lookup.
    ''' </summary>
    Private Shared vatsimmetarserver As String = Nothing
    ''' <summary>
    ''' Cancellation flag polled by Download_Global_Wx between its steps and by the
    ''' Parse_and_Store_ByteArr record loop; Download_Global_Wx clears it again on most of its exit
    ''' paths so the next download starts fresh.
    ''' </summary>
    Public Shared CancelDownload As Boolean = False
    ''' <summary>
    ''' Set when the server body carries the invalid-licence marker; it mutes the decompression
    ''' error log and the retry log lines that would follow. Download_Global_Wx resets it at the
    ''' start of each run.
    ''' </summary>
    Public Shared suppresserror As Boolean = False
    ''' <summary>
    ''' Latches once the old-METAR warning dialog has been shown, so later parses in this process
    ''' only log the count.
    ''' </summary>
    Public Shared PreventFutureMsg1 As Boolean = False
    ''' <summary>
    ''' True until a global download succeeds in this process. A failure while it is still True
    ''' switches the program to offline weather; a failure after an earlier success only sets the
    ''' GlobalWxMem option and keeps online mode.
    ''' </summary>
    Private Shared FirstWxDownload As Boolean = True


    ''' <summary>
    ''' Hashes the UTF-16 bytes of the text with MD5 and returns Base64; the 16 hash bytes always
    ''' encode to a 24-character string, and the same text always gives the same result.
    ''' </summary>
    Public Shared Function GenerateHash(ByVal SourceText As String) As String
        '-- Create a byte array from source data.
        Dim ByteSourceText() As Byte
        Dim Enc As System.Text.UnicodeEncoding = New UnicodeEncoding()
        ' Unicode here means UTF-16 little-endian, two bytes per character, so the hash differs
        ' from one taken over the ASCII or UTF-8 bytes of the same text.
        ByteSourceText = Enc.GetBytes(SourceText)

        Dim md5provider As MD5CryptoServiceProvider = New MD5CryptoServiceProvider()
        Dim ByteHash As Byte() = md5provider.ComputeHash(ByteSourceText)

        '-- Convert result to string.
        Return Convert.ToBase64String(ByteHash)
    End Function

    ''' <summary>
    ''' Downloads a URL as text, decoding every byte as ASCII, so bytes above 127 become ?. Any
    ''' network or HTTP error is swallowed and returns Nothing, which is the signal
    ''' Download_Sigmets, Download_Station_Data, Download_VORNDB_Data and Download_Local_Wx test
    ''' before retrying.
    ''' </summary>
    Public Shared Function DLFileText(ByVal uri As String) As String
        Dim mystring As String
        Dim myclient As New WebClient
        ' The same User-Agent header is sent by all three download helpers in this class, so the
        ' server sees one client identity for every request type.
        myclient.Headers.Add("User-Agent", "HiFi-WX-Request")
        Try
            ' DownloadData blocks the calling thread until the whole body has arrived or the
            ' transfer has failed.
            mystring = System.Text.Encoding.ASCII.GetString(myclient.DownloadData(uri))
        Catch ex As Exception
            mystring = Nothing
        End Try
        myclient.Dispose()
        ' In Visual Basic a string compared with = Nothing is also True for an empty string, so an
        ' empty response body comes back as Nothing and callers treat it like a failure.
        If mystring = Nothing Then Return Nothing
        Return mystring
    End Function

    ''' <summary>
    ''' Writes a string gzip-compressed to wxfile, replacing any existing file. Each character
    ''' becomes one byte, so the text is expected to be single-byte data; errors are logged rather
    ''' than thrown.
    ''' </summary>
    Public Shared Sub SaveFileBinaryCompressed_Old(ByVal wxfile As String, ByVal html As String)
        Try
            ' Now Zip Local File and save
            Dim bytedata(html.Length - 1) As Byte
            If html IsNot Nothing Then
                For l_z = 0 To html.Length - 1
                    ' Asc gives the character code in the system ANSI code page, and that code is
                    ' stored as the byte at the same index.
                    bytedata(l_z) = Asc(html.Substring(l_z, 1))
                Next
            End If

            Dim Stream1 As System.IO.FileStream
            Dim GzipStream1 As System.IO.Compression.GZipStream
            Stream1 = New FileStream(wxfile, FileMode.Create, FileAccess.Write, IO.FileShare.Write)
            ' leaveOpen True keeps Stream1 open after the gzip stream is closed, which is why
            ' Stream1 is closed separately afterwards. Closing the gzip stream first flushes its
            ' remaining data and trailer into the file; closing Stream1 first would leave the
            ' trailer unwritten.
            GzipStream1 = New GZipStream(Stream1, CompressionMode.Compress, True)
            GzipStream1.Write(bytedata, 0, bytedata.Length)
            GzipStream1.Close()
            GzipStream1.Dispose()
            Stream1.Close()
            Stream1.Dispose()

        Catch ex As Exception
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err: Saving Global Wx File Process: " & ex.Message, "Wx_DownloadLocal", False, True)
        End Try


    End Sub

    ''' <summary>
    ''' Same as SaveFileBinaryCompressed_Old but takes bytes directly, so no character conversion
    ''' happens; the gzip stream is again closed before the file stream so its trailer reaches the
    ''' file.
    ''' </summary>
    Public Shared Sub SaveFileBinaryCompressed_ByteArr(ByVal wxfile As String, ByVal bytearr() As Byte)
        Try
            Dim Stream1 As FileStream
            Dim GzipStream1 As System.IO.Compression.GZipStream
            Stream1 = New FileStream(wxfile, FileMode.Create, FileAccess.Write, FileShare.Write)
            GzipStream1 = New GZipStream(Stream1, CompressionMode.Compress, True)
            GzipStream1.Write(bytearr, 0, bytearr.Length)
            GzipStream1.Close()
            GzipStream1.Dispose()
            Stream1.Close()
            Stream1.Dispose()
        Catch ex As Exception
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err: Saving Global Wx File Process: " & ex.Message, "Wx_DownloadLocal", False, True)
        End Try
    End Sub


    ''' <summary>
    ''' Dumps the current in-memory weather into a gzip file using the same
    ''' ICAO|METAR|TAF|aloft&lt;=&lt;= record format the downloader produces, so Load_Global_Wx can
    ''' read the file back through Parse_and_Store_ByteArr.
    ''' </summary>
    Public Shared Sub SaveFileBinaryCompressed_ByteArr_CurrentWx(ByVal wxfile As String)
        'Direct Save current Wx into a compressed file
        Try
            Dim Stream1 As FileStream
            Dim GzipStream1 As System.IO.Compression.GZipStream
            Stream1 = New FileStream(wxfile, FileMode.Create, FileAccess.Write, FileShare.Write)
            GzipStream1 = New GZipStream(Stream1, CompressionMode.Compress, True)

            Dim readbyte1 As Integer = 0
            ' Walks buckets 0 through 146 of Weather.IndexedPointData inclusive; a bucket whose
            ' PointData is Nothing is skipped.
            While readbyte1 <= 146

                If Weather.IndexedPointData(readbyte1).PointData IsNot Nothing Then
                    For n = 0 To UBound(Weather.IndexedPointData(readbyte1).PointData)
                        Dim linestring As String = Weather.IndexedPointData(readbyte1).PointData(n).ICAOID & "|"
                        linestring = linestring & Weather.IndexedPointData(readbyte1).PointData(n).SourceStrings.METAR & "|"
                        linestring = linestring & Weather.IndexedPointData(readbyte1).PointData(n).SourceStrings.TAF & "|"
                        ' The <=<= terminator after every record, the last one included, is what
                        ' Alternate_Split_String_to_Arraylist_ByteArr searches for; any text after
                        ' the final separator would be dropped on load.
                        linestring = linestring & Weather.IndexedPointData(readbyte1).PointData(n).SourceStrings.Aloft & "<=<="

                        Dim myascii As ASCIIEncoding = New ASCIIEncoding()
                        ' ASCII encoding gives one byte per character, so linestring.Length equals
                        ' the byte count written; characters outside ASCII are written as ?.
                        GzipStream1.Write(myascii.GetBytes(linestring), 0, linestring.Length)

                    Next
                End If
                readbyte1 = readbyte1 + 1
            End While

            GzipStream1.Close()
            GzipStream1.Dispose()
            Stream1.Close()
            Stream1.Dispose()
        Catch ex As Exception
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err: Saving Global Wx File Process: " & ex.Message, "Wx_DownloadLocal", False, True)
        End Try

    End Sub

    ''' <summary>
    ''' Reads a gzip file back into a single ASCII string; returns Nothing when the file is missing
    ''' or on any error, which is also logged.
    ''' </summary>
    Public Shared Function LoadFileBinaryCompressed_Old(ByVal wxfile As String) As String
        ' Dir returns an empty string when no file matches, giving an existence check before the
        ' file is opened.
        If Dir(wxfile) = String.Empty Then Return Nothing
        Try
            ' uncompress file
            Dim Stream1 As FileStream
            Dim GzipStream1 As System.IO.Compression.GZipStream
            Dim text As String
            Stream1 = New FileStream(wxfile, FileMode.Open, FileAccess.Read, FileShare.Read)
            text = Nothing
            ' leaveOpen False means closing GzipStream1 also closes Stream1, so the file stream
            ' needs no separate close here.
            GzipStream1 = New GZipStream(Stream1, CompressionMode.Decompress, False)
            Dim intBufferSize As Integer = 2048 ' Size of test buffer
            If GzipStream1 IsNot Nothing Then
                Dim bytarr(intBufferSize - 1) As Byte

                Dim strPartText As String
                Dim longReadLengthActual As Long
                ' Read may return fewer than 2048 bytes before the end, so each chunk is decoded
                ' with its actual length; the loop ends on the first read that returns 0 bytes.
                Do
                    longReadLengthActual = GzipStream1.Read(bytarr, 0, intBufferSize)
                    strPartText = System.Text.Encoding.ASCII.GetString(bytarr, 0, longReadLengthActual)
                    ' text starts as Nothing; concatenating Nothing with a string yields that
                    ' string, so the first chunk needs no special case.
                    text = text & strPartText
                Loop Until longReadLengthActual < 1 ' continue until it reads no bytes
            End If
            GzipStream1.Close()
            GzipStream1.Dispose()

            Return text
        Catch ex As Exception
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err: Getting ASA Wx Storage: " & ex.Message, "Wx_DownloadLocal", False, True)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Decompresses a gzip file into a byte array and, when wxfile is not already the active
    ''' download path, copies the still-compressed file there as hifiwxdownload.dat so it becomes
    ''' the stored download. Returns Nothing when the file is missing or on error.
    ''' </summary>
    Public Shared Function LoadFileBinaryCompressed_Bytearr(ByVal wxfile As String) As Array
        If Dir(wxfile) = String.Empty Then Return Nothing
        Try
            ' uncompress file
            Dim Stream1 As FileStream
            Dim GzipStream1 As System.IO.Compression.GZipStream
            Dim text As Byte()
            Stream1 = New FileStream(wxfile, FileMode.Open, FileAccess.Read, FileShare.Read)
            text = Nothing
            GzipStream1 = New GZipStream(Stream1, CompressionMode.Decompress, False)
            Dim intBufferSize As Integer = 2048 ' Size of test buffer
            If GzipStream1 IsNot Nothing Then

                Dim partarraybuffer(intBufferSize - 1) As Byte

                Dim longReadLengthActual As Long
                Do
                    longReadLengthActual = GzipStream1.Read(partarraybuffer, 0, intBufferSize)

                    ' Grows the result by exactly the bytes just read. Example: reads of 2048, 700
                    ' and 0 give sizes 2048, then 2748, and the final 0-byte read changes nothing;
                    ' an empty stream leaves a zero-length array from ReDim text(-1).
                    If text Is Nothing Then
                        ReDim text(longReadLengthActual - 1)
                    Else
                        ReDim Preserve text(UBound(text) + longReadLengthActual)
                    End If
                    ' The destination index UBound - n + 1 is the first of the n slots just added:
                    ' after the 700-byte read UBound is 2747, so copying begins at 2048.
                    Array.Copy(partarraybuffer, 0, text, UBound(text) - longReadLengthActual + 1, longReadLengthActual)
                Loop Until longReadLengthActual < 1 ' continue until it reads no bytes
            End If
            GzipStream1.Close()
            GzipStream1.Dispose()
            Stream1.Close()


            'Also copy saved file into the Wx storage folder
            Dim wxactivedownloadfilepath As String
            wxactivedownloadfilepath = ASA_FilesDB.Get_ASA_Weather_Folder() & "hifiwxdownload.dat"
            ' When the file being loaded already is the active download file, no copy is made,
            ' since source and target are the same path.
            If wxactivedownloadfilepath <> wxfile Then
                Dim compresfilestr As FileStream = New FileStream(wxfile, FileMode.Open, FileAccess.Read, FileShare.Read)
                ' Reads the raw compressed bytes of the file, not the decompressed data, so the
                ' stored copy stays gzip-compressed.
                Dim filedatabyte(compresfilestr.Length - 1) As Byte
                compresfilestr.Read(filedatabyte, 0, compresfilestr.Length)
                compresfilestr.Close()


                If Not Directory.Exists(ASA_FilesDB.Get_ASA_Weather_Folder()) Then
                    Directory.CreateDirectory(ASA_FilesDB.Get_ASA_Weather_Folder())
                End If

                If Dir(wxactivedownloadfilepath) <> String.Empty Then
                    Kill(wxactivedownloadfilepath)
                End If

                Try
                    Dim wxdownloadfilestream As FileStream
                    Dim startwritetime As DateTime = VB.Now
                    HiFi_Logging.LogMessage(ASA_Data.ASAAppData, " Starting Aloft Wx file write ", "Wx_DownloadLocal", True, True)
                    If filedatabyte.Length > 2000 Then 'Dummy data error check,no real file should be less than 2000 bytes-prevent wx loss due to empty file saving
                        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, " Writing ACTual Wx File Data", "Wx_DownloadLocal", True, True)
                        wxdownloadfilestream = New FileStream(wxactivedownloadfilepath, FileMode.Create, FileAccess.Write, IO.FileShare.Write)
                        wxdownloadfilestream.Write(filedatabyte, 0, filedatabyte.Length)
                        wxdownloadfilestream.Close()
                    End If
                    ' The elapsed time is logged whether or not the write happened, so a near-zero
                    ' time can mean the size check skipped the write.
                    Dim writetime As TimeSpan = VB.Now - startwritetime
                    HiFi_Logging.LogMessage(ASA_Data.ASAAppData, " Wx file write completed " & writetime.TotalMilliseconds.ToString() & " msecs ", "Wx_DownloadLocal", True, True)
                Catch ex As Exception
                    HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err: Storing Aloft Wx: " & ex.Message, "Wx_DownloadLocal", True, True)
                End Try
            End If


            Return text
        Catch ex As Exception
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err: Getting ASA Wx Storage: " & ex.Message, "Wx_DownloadLocal", False, True)
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Downloads the gzip-compressed weather file, stores the compressed bytes as
    ''' hifiwxdownload.dat in the weather folder, then decompresses them in memory into an ASCII
    ''' string. Returns Nothing when the download fails or decompression throws.
    ''' </summary>
    Public Shared Function DLFileBinaryCompressed_Old(ByVal uri As String) As String
        Dim myclient As New WebClient
        myclient.Headers.Add("User-Agent", "HiFi-WX-Request")
        Dim rawdata As Byte()
        rawdata = Nothing
        Try
            rawdata = myclient.DownloadData(uri)
        Catch ex As Exception
            rawdata = Nothing
        End Try

        ' A download failure returns before the stored file is touched, so the previous
        ' hifiwxdownload.dat remains.
        If rawdata Is Nothing Then Return Nothing
        'Store Raw Data into wx file
        Dim wxactivedownloadfilepath As String
        wxactivedownloadfilepath = ASA_FilesDB.Get_ASA_Weather_Folder() & "hifiwxdownload.dat"

        ' The old file is removed before the FileMode.Create write; a failed write is only logged,
        ' and decompression still proceeds from the bytes in memory.
        If Dir(wxactivedownloadfilepath) <> String.Empty Then
            Kill(wxactivedownloadfilepath)
        End If

        Try
            Dim wxdownloadfilestream As FileStream
            wxdownloadfilestream = New FileStream(wxactivedownloadfilepath, FileMode.Create, FileAccess.Write, IO.FileShare.Write)
            wxdownloadfilestream.Write(rawdata, 0, rawdata.Length)
            wxdownloadfilestream.Close()
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, " Writing ACTual Wx File Data", "Wx_DownloadLocal", False, True)
        Catch ex As Exception
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err: Storing Aloft Wx: " & ex.Message, "Wx_DownloadLocal", False, True)

        End Try

        Try
            Dim newMemStream As MemoryStream
            Dim dlfDecompressStream As GZipStream
            Dim endresult As String = Nothing
            ' Decompressing from rawdata in memory avoids rereading the file just written and
            ' works even when that write failed.
            newMemStream = New MemoryStream(rawdata)
            dlfDecompressStream = New GZipStream(newMemStream, CompressionMode.Decompress, False)
            Dim intBufferSize As Integer = 2048 ' Size of test buffer
            If dlfDecompressStream IsNot Nothing Then
                Dim bytarr(intBufferSize - 1) As Byte
                Dim strPartText As String
                Dim longReadLengthActual As Long
                Do
                    ' Pauses before each 2048-byte chunk, 50 ms while ASA_Data.StartedInject is
                    ' set and 2 ms otherwise, spreading decompression out in time. Example: a 2 MB
                    ' decompressed file is about 1000 chunks, so roughly 50 s of sleeping while
                    ' injecting against about 2 s otherwise.
                    If ASA_Data.StartedInject Then
                        System.Threading.Thread.Sleep(50)
                    Else
                        System.Threading.Thread.Sleep(2)
                    End If

                    longReadLengthActual = dlfDecompressStream.Read(bytarr, 0, intBufferSize)
                    strPartText = System.Text.Encoding.ASCII.GetString(bytarr, 0, longReadLengthActual)
                    endresult = endresult & strPartText
                Loop Until longReadLengthActual < 1 ' continue until it reads no bytes
            End If

            myclient.Dispose()
            rawdata = Nothing
            dlfDecompressStream.Close()
            dlfDecompressStream.Dispose()
            Return endresult
        Catch ex As Exception
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err: Decompressing Aloft Wx: " & ex.Message, "Wx_DownloadLocal", False, True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Main download helper for Download_Global_Wx: fetches the gzip body, checks short bodies for
    ''' licence error text, stores bodies over 2000 bytes as the active hifiwxdownload.dat, and
    ''' returns the decompressed bytes. Returns Nothing on download failure or when decompression
    ''' throws, which includes a body that is not gzip data.
    ''' </summary>
    Public Shared Function DLFileBinaryCompressed_ByteArr(ByVal uri As String) As Array

        Dim tglobalstart As DateTime = VB.Now
        Dim myclient As New WebClient
        myclient.Headers.Add("User-Agent", "HiFi-WX-Request")
        Dim rawdata As Byte()
        rawdata = Nothing
        Try
            rawdata = myclient.DownloadData(uri)
        Catch ex As Exception
            rawdata = Nothing
        End Try
        ' The client is released right after the transfer; nothing below needs it.
        myclient.Dispose()

        If rawdata IsNot Nothing Then
            Dim tstartprocesb As DateTime = VB.Now
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, " Starting Wx file storage ", "Wx_DownloadLocal", True, True)

            'Check if the message is too short, if so check for special error messages from server
            'which might indicate a problem with the license or serial
            If rawdata.Length > 1000 And rawdata.Length < 2000 Then
                ' Only bodies of 1001 to 1999 bytes are scanned, and only from byte 1000 onward.
                ' Example: a 1500-byte body clamps maxcopybyte to 1499 and inspects bytes 1000
                ' through 1499; the clamp keeps the loop inside the array.
                Dim maxcopybyte As Integer = 1999
                If maxcopybyte > rawdata.Length - 1 Then maxcopybyte = rawdata.Length - 1
                Dim startcopybyte As Integer = 1000
                Dim tempstring1 As String = Nothing
                For icharbyte = startcopybyte To maxcopybyte
                    ' Chr maps each byte to one character, so the licence markers are matched as
                    ' plain text.
                    tempstring1 = tempstring1 & Chr(rawdata(icharbyte))
                Next
                ' The invalid-licence marker shows a blocking dialog, starts online activation and
                ' sets suppresserror, which then mutes the decompression failure log below and the
                ' retry log lines in Download_Global_Wx for this run.
                If tempstring1.Contains("Invalid License") Then
                    Dim msg1 As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
                    msg1.StartPosition = FormStartPosition.CenterScreen
                    msg1.Message = "AS Activation data has expired. Please update your ID and Lic number in ASActivation." & vbCrLf & vbCrLf &
                        "Your AS activation data is expired. Please fix the problem, or contact support in the " & vbCrLf &
                        "support forum at http://forum.wxsupport.example if you continue to experience problems."

                    msg1.Title = "AS Activation Invalid"
                    msg1.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OK
                    msg1.MessageIcon = HiFi_Util_Msg.eMessageIcon.Warning
                    msg1.TopMost = True
                    msg1.ShowDialog()
                    msg1.Close()
                    msg1.Dispose()
                    HiFi_License.Perform_Online_Activation(ASA_Data.autoScaleSize, ASA_Data.ASAAppData)
                    suppresserror = True
                End If
                ' The invalid-serial marker only informs the user; unlike the licence case it
                ' neither starts activation nor sets suppresserror. When both markers are present,
                ' both dialogs appear one after the other.
                If tempstring1.Contains("Invalid Serial") Then
                    Dim msg1 As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
                    msg1.StartPosition = FormStartPosition.CenterScreen
                    msg1.Message = "AS Activation Serial number invalid. Possible too many machines(5)." & vbCrLf & vbCrLf &
                        "Your AS activation data is invalid. Please fix the problem in the Support Forum if you continue to experience problems." & vbCrLf &
                        "Reset your machine and contact support in the support forum at http://forum.wxsupport.example "

                    msg1.Title = "AS Serial Invalid"
                    msg1.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OK
                    msg1.MessageIcon = HiFi_Util_Msg.eMessageIcon.Warning
                    msg1.TopMost = True
                    msg1.ShowDialog()
                    msg1.Close()
                    msg1.Dispose()

                End If
            End If

            Dim procetimediff As TimeSpan = VB.Now - tstartprocesb
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, " Wx file store same process completed " & procetimediff.TotalMilliseconds.ToString & " msecs ", "Wx_DownloadLocal", True, True)


            'Store Raw Data into wx file
            Dim wxactivedownloadfilepath As String
            wxactivedownloadfilepath = ASA_FilesDB.Get_ASA_Weather_Folder() & "hifiwxdownload.dat"
            ' The weather folder is created if missing before the delete and write below, so a
            ' first run has a target directory.
            If Not Directory.Exists(ASA_FilesDB.Get_ASA_Weather_Folder()) Then
                Directory.CreateDirectory(ASA_FilesDB.Get_ASA_Weather_Folder())
            End If

            If Dir(wxactivedownloadfilepath) <> String.Empty Then
                Kill(wxactivedownloadfilepath)
            End If


            'Store actual compressed Wx File in wxstorage !!
            Try
                Dim wxdownloadfilestream As FileStream
                Dim startwritetime As DateTime = VB.Now
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, " Starting Aloft Wx file write ", "Wx_DownloadLocal", True, True)
                ' Bodies of 2000 bytes or less, licence error bodies included, are never stored
                ' but still go on to decompression below.
                If rawdata.Length > 2000 Then 'Dummy data error check,no real file should be less than 2000 bytes-prevent wx loss due to empty file saving
                    HiFi_Logging.LogMessage(ASA_Data.ASAAppData, " Writing ACTual Wx File Data", "Wx_DownloadLocal", True, True)
                    wxdownloadfilestream = New FileStream(wxactivedownloadfilepath, FileMode.Create, FileAccess.Write, FileShare.Write)
                    wxdownloadfilestream.Write(rawdata, 0, rawdata.Length)
                    wxdownloadfilestream.Close()
                End If
                Dim writetime As TimeSpan = VB.Now - startwritetime
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, " Wx file write completed " & writetime.TotalMilliseconds.ToString() & " msecs ", "Wx_DownloadLocal", True, True)
            Catch ex As Exception
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err: Storing Aloft Wx: " & ex.Message, "Wx_DownloadLocal", True, True)
            End Try

            Try
                Dim startdecomprestime As DateTime = VB.Now
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, " Decompressing DL File ", "Wx_DownloadLocal", True, True)
                Dim decompressedbytearr As Byte() = Nothing
                Dim newMemStream As MemoryStream
                Dim dlfDecompressStream As GZipStream
                'Make rawdata.gz file in memory which normally resides on disk
                newMemStream = New MemoryStream(rawdata)
                'get compressed file into decompression stream using gzip stream
                dlfDecompressStream = New GZipStream(newMemStream, CompressionMode.Decompress, False)
                ' Bytes are collected in 2048-byte chunks with the same growth and copy arithmetic
                ' as LoadFileBinaryCompressed_Bytearr.
                Dim intBufferSize As Integer = 2048 ' Size of test buffer
                If dlfDecompressStream IsNot Nothing Then

                    Dim partarraybuffer(intBufferSize - 1) As Byte

                    Dim longReadLengthActual As Long
                    Do
                        ' Sleeps 20 ms per chunk during injection and 5 ms otherwise; the pause
                        ' comes before each read, the final empty read included.
                        If ASA_Data.StartedInject Then
                            System.Threading.Thread.Sleep(20)
                        Else
                            System.Threading.Thread.Sleep(5)
                        End If


                        longReadLengthActual = dlfDecompressStream.Read(partarraybuffer, 0, intBufferSize)

                        If decompressedbytearr Is Nothing Then
                            ReDim decompressedbytearr(longReadLengthActual - 1)
                        Else
                            ReDim Preserve decompressedbytearr(UBound(decompressedbytearr) + longReadLengthActual)
                        End If
                        Array.Copy(partarraybuffer, 0, decompressedbytearr, ((UBound(decompressedbytearr) - longReadLengthActual) + 1), longReadLengthActual)


                    Loop Until longReadLengthActual < 1 ' continue until it reads no bytes

                End If


                Dim decomprestime As TimeSpan = VB.Now - startdecomprestime
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, " Decompression completed " & decomprestime.TotalMilliseconds.ToString() & " msecs ", "Wx_DownloadLocal", True, True)


                'Release memory here
                myclient.Dispose()
                rawdata = Nothing

                ' Closing the gzip stream also closes newMemStream, because leaveOpen is False.
                dlfDecompressStream.Close()
                dlfDecompressStream.Dispose()
                Dim totaltime As TimeSpan = VB.Now - tglobalstart
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, " TOTAL DL COMPLETE " & totaltime.TotalMilliseconds.ToString() & " msecs ", "Wx_DownloadLocal", True, True)
                Return decompressedbytearr

            Catch ex As Exception
                ' After a licence error in this call, the short body is expected to fail
                ' decompression, so the log line is skipped.
                If suppresserror = False Then
                    HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err: Decompressing Aloft Wx: " & ex.Message, "Wx_DownloadLocal", True, True)
                End If
                Return Nothing
            End Try

        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Splits a string into records at every four-character &lt;=&lt;= separator, working on its
    ''' ASCII bytes. Inputs of 10 characters or fewer, or with no separator, give Nothing, and text
    ''' after the last separator is discarded. Example: A|1|2|3&lt;=&lt;=B|4|5|6&lt;=&lt;=tail gives
    ''' two records and drops tail.
    ''' </summary>
    Public Shared Function Alternate_Split_String_to_Arraylist_Old(ByVal instr As String) As Array
        Dim temparr As String() = Nothing
        If instr IsNot Nothing AndAlso instr.Length > 10 Then
            Dim myascii As ASCIIEncoding = New ASCIIEncoding()
            Dim byteArr As [Byte]() = myascii.GetBytes(instr)
            Dim lastasciistarture As Integer = 0
            Dim bytecount As Integer = 0
            Dim slowdownperiod As Integer = 1000
            Dim charpending As Integer = 0
            ' Throttle: charpending counts up to slowdownperiod, then one 1 ms sleep resets it, so
            ' with 1000 the loop sleeps once every 1001 bytes.
            While bytecount <= UBound(byteArr)
                If charpending >= slowdownperiod Then
                    charpending = 0
                    System.Threading.Thread.Sleep(1)
                Else
                    charpending += 1
                End If

                ' The bound check keeps the four-byte window inside the array; the last three
                ' bytes can never start a separator.
                If bytecount + 3 <= UBound(byteArr) Then
                    Dim Astring1 As String = Chr(byteArr(bytecount)) & Chr(byteArr(bytecount + 1)) & Chr(byteArr(bytecount + 2)) & Chr(byteArr(bytecount + 3))
                    If Astring1 = "<=<=" Then ' Found record separator, add substring to array and skip the separator

                        ' The record runs from the byte after the previous separator up to, not
                        ' including, this one; two adjacent separators give an empty record.
                        Dim substringdata As String = myascii.GetString(byteArr, lastasciistarture, bytecount - lastasciistarture)
                        If temparr Is Nothing Then
                            ReDim temparr(0)
                        Else
                            ReDim Preserve temparr(UBound(temparr) + 1)
                        End If

                        temparr(UBound(temparr)) = substringdata
                        ' The next record starts after the four separator bytes; the += 3 here
                        ' plus the += 1 below move bytecount past them, so overlapping text such
                        ' as <=<=<= matches only once, at its first position.
                        lastasciistarture = bytecount + 4
                        bytecount += 3
                    End If
                End If


                bytecount += 1
            End While
        End If

        Return temparr
    End Function

    ''' <summary>
    ''' Byte-array form of the separator split, used on the decompressed download; the rules match
    ''' the string version and only the throttle differs.
    ''' </summary>
    Public Shared Function Alternate_Split_String_to_Arraylist_ByteArr(ByVal inbytearr() As Byte) As Array
        Dim temparr As String() = Nothing
        If inbytearr IsNot Nothing AndAlso inbytearr.Length > 10 Then
            Dim myascii As ASCIIEncoding = New ASCIIEncoding()
            Dim lastasciistarture As Integer = 0

            Dim bytecount As Integer = 0
            Dim slowdownperiod As Integer = 1000
            Dim charpending As Integer = 0
            ' Sleeps once every 5001 bytes when not injecting and every 1001 bytes while
            ' injecting. Example: 10 MB of input gives about 2000 sleeps outside injection and
            ' about 10000 during it.
            If ASA_Data.StartedInject = False Then
                slowdownperiod = 5000
            Else
                slowdownperiod = 1000
            End If
            While bytecount <= UBound(inbytearr)
                If charpending >= slowdownperiod Then
                    charpending = 0
                    System.Threading.Thread.Sleep(1)
                Else
                    charpending += 1
                End If

                If bytecount + 3 <= UBound(inbytearr) Then
                    Dim Astring1 As String = Chr(inbytearr(bytecount)) & Chr(inbytearr(bytecount + 1)) & Chr(inbytearr(bytecount + 2)) & Chr(inbytearr(bytecount + 3))
                    If Astring1 = "<=<=" Then ' Found record separator, add substring to array and skip the separator

                        Dim substringdata As String = myascii.GetString(inbytearr, lastasciistarture, bytecount - lastasciistarture)
                        If temparr Is Nothing Then
                            ReDim temparr(0)
                        Else
                            ReDim Preserve temparr(UBound(temparr) + 1)
                        End If

                        temparr(UBound(temparr)) = substringdata
                        lastasciistarture = bytecount + 4
                        bytecount += 3
                    End If
                End If


                bytecount += 1
            End While
        End If

        Return temparr
    End Function

    ''' <summary>
    ''' Returns how many minutes old a METAR or TAF is against a reference time. Only words 1 to 3
    ''' are searched for a timestamp, the date is built in the year of ASA_Data.StoreActiveTime, and
    ''' 0 is returned when no usable word is found, the date is invalid, or the input is shorter
    ''' than two characters. Callers drop or count records above their own limits of 180 or 240
    ''' minutes.
    ''' </summary>
    Public Shared Function Get_METAR_Delay_Period_Minutes(ByVal inmetar As String) As Integer
        If inmetar IsNot Nothing AndAlso inmetar.Length > 1 Then
            Dim stoword As String = inmetar
            Dim words As String() = stoword.Split(New Char() {" "c})
            If words IsNot Nothing Then
                Dim mworditem As Integer = UBound(words)
                ' Caps the scan at index 4, and the p_c > 0 And p_c < 4 test below narrows it to
                ' words 1 through 3, so word 0 is never read as a time.
                If mworditem > 4 Then mworditem = 4
                For p_c = 0 To mworditem
                    Dim istimepresent As Boolean = False
                    If p_c > 0 And p_c < 4 Then
                        Dim tempstr1date As String = words(p_c)
                        If tempstr1date IsNot Nothing Then
                            ' A word ending in Z counts as a time if the rest is numeric; a
                            ' four-digit word counts if it reads as hour up to 24 and minute up to
                            ' 59.
                            If tempstr1date.EndsWith("Z") Then 'Ends with Z
                                If IsNumeric(tempstr1date.Substring(0, tempstr1date.Length - 1)) Then
                                    istimepresent = True
                                End If
                            ElseIf tempstr1date.Length = 4 AndAlso IsNumeric(tempstr1date) AndAlso Val(tempstr1date.Substring(0, 2)) <= 24 And Val(tempstr1date.Substring(2, 2)) <= 59 Then
                                istimepresent = True
                            End If
                            If istimepresent Then
                                ' And binds tighter than Or, so the forms accepted here are seven
                                ' characters ending in Z, or six characters. Other words that
                                ' passed the time test above, such as 1751Z, fall through and the
                                ' scan moves to the next word.
                                If tempstr1date.Length = 7 And tempstr1date.EndsWith("Z") Or tempstr1date.Length = 6 Then 'Correction for format change 021759Z to 021759
                                    Dim metarzuluday As Integer
                                    Dim metarzuluhour As Integer
                                    Dim metarzulumin As Integer
                                    Dim metarzulumon As Integer
                                    Dim metarzuluddate As DateTime = Now()
                                    Try
                                        If tempstr1date.Length = 7 Then tempstr1date = tempstr1date.Substring(0, 6)
                                        ' Example: 021751Z has its Z cut off and gives day 2, hour
                                        ' 17, minute 51.
                                        metarzuluday = CInt(Val(tempstr1date.Substring(0, 2)))
                                        metarzuluhour = CInt(Val(tempstr1date.Substring(2, 2)))
                                        metarzulumin = CInt(Val(tempstr1date.Substring(4, 2)))

                                        ' The month comes from StoreActiveTime unless
                                        ' ASA_Data.dlmonth is non-zero; a day beyond the length of
                                        ' StoreActiveTime's month forces January. Example: day 31
                                        ' while StoreActiveTime is in a 30-day month builds the
                                        ' date in January of that year.
                                        metarzulumon = ASA_Data.StoreActiveTime.Month
                                        If ASA_Data.dlmonth <> 0 Then metarzulumon = ASA_Data.dlmonth

                                        If metarzuluday > Date.DaysInMonth(ASA_Data.StoreActiveTime.Year, ASA_Data.StoreActiveTime.Month) Then metarzulumon = 1
                                        metarzuluddate = New DateTime(ASA_Data.StoreActiveTime.Year, metarzulumon, metarzuluday, metarzuluhour, metarzulumin, 0)
                                    Catch ex As Exception
                                        metarzuluddate = Now.ToUniversalTime
                                        Return 0
                                    End Try

                                    Dim requestedtime As DateTime = Nothing


                                    ' With online weather off, ages are measured against a fixed
                                    ' reference taken from the first timestamped METAR, SPECI or
                                    ' TAF; with it on, against ASA_Data.StoreActiveTime.
                                    If ASA_Data.ASAOptions("GlobalWxOnline") = False Then
                                        ' lastcomptime compared with Nothing is True while it
                                        ' still holds the default DateTime, that is, before the
                                        ' first fix in this process.
                                        If lastcomptime = Nothing And (inmetar.StartsWith("METAR") Or inmetar.StartsWith("SPECI") Or inmetar.StartsWith("TAF")) Then
                                            'Do a first time fix
                                            ASA_Data.disabletimecheckboxes = True
                                            ' This half-second pause happens once per process, on
                                            ' the first fix, and blocks the thread running the
                                            ' parse loop.
                                            System.Threading.Thread.Sleep(500) 'wait for sim to activate actual time
                                            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Metar wx changed- Current&used UTC " _
                                                                    & metarzuluddate.ToString(), "Wx_DownloadLocal", True, True)

                                            requestedtime = metarzuluddate
                                            lastcomptime = requestedtime
                                            ' Shifts the program clock by the METAR's offset from
                                            ' current UTC. Example: a METAR at 17:51 while UTC is
                                            ' 19:00 gives DateDiff 69 and a modifier of -69
                                            ' minutes, and that METAR's own age comes out as 0.
                                            ASA_Data.ActiveDateTime_Modifier = -DateDiff(DateInterval.Minute, requestedtime, Now.ToUniversalTime)
                                        Else
                                            requestedtime = lastcomptime
                                        End If
                                    Else
                                        requestedtime = ASA_Data.StoreActiveTime
                                    End If
                                    ' DateDiff(Minute, a, b) is b minus a, so a METAR older than
                                    ' the reference gives a positive age. Example: 021751Z against
                                    ' a reference of day 2 at 21:00 gives 189, above the
                                    ' 180-minute limit in Parse_and_Store_Old.
                                    Dim tempmetarage As Integer = DateDiff(DateInterval.Minute, metarzuluddate, requestedtime)


                                    Return tempmetarage
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        End If
        Return 0
    End Function


    ''' <summary>
    ''' Parses a text weather response: splits it at &lt;=&lt;=, hands each ICAO|METAR|TAF|aloft
    ''' record to ProcessOnlineMetarData unless its METAR is over 180 minutes old, and writes every
    ''' parsed record, too-old ones included, with a shortened aloft field to hifiwxdownloadtry.dat
    ''' in the weather folder. Used by Download_Local_Wx.
    ''' </summary>
    Public Shared Sub Parse_and_Store_Old(ByVal PStr As String)

        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Starting Wx file process ", "Wx_DownloadLocal", False, True)

        'Parse data separated by <=<= and store ICAO, METAR, TAF and aloft data into the storage file
        'Slow down this process by brief pauses
        Dim source As String() = Alternate_Split_String_to_Arraylist_Old(PStr)
        Dim hifidobj As Integer
        ' FreeFile hands out an unused Visual Basic file number; Output mode truncates any earlier
        ' try file, so each call rewrites it from scratch.
        hifidobj = FreeFile()
        Dim savetrywxfile As String = ASA_FilesDB.Get_ASA_Weather_Folder() & "hifiwxdownloadtry.dat"

        FileOpen(hifidobj, savetrywxfile, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
        Dim charpending As Integer = 0

        Dim slowdownperiod As Integer = 1
        For l_s = 0 To UBound(source)
            ' Progress is scaled against 12000 records: record 0 shows 15 and record 6000 shows
            ' 65.
            ASA_Data.mMain.NewProgPercentage = 15 + (l_s / 12000) * 100
            Dim curid As String = Nothing
            Try

                ' Records that begin with <= lose their first three characters before parsing; the
                ' existing comment calls this the beta format.
                If source(l_s).StartsWith("<=") Then 'Beta format
                    source(l_s) = source(l_s).Substring(3)
                End If

                If source(l_s).Length > 5 And InStr(source(l_s), "|") > 0 Then
                    Dim sourceline As String = source(l_s)


                    ' Takes exactly the first four characters as the station id, wherever the
                    ' first | is; Parse_and_Store_ByteArr instead cuts at the |.
                    Dim tempname As String = sourceline.Substring(0, 4)

                    curid = tempname

                    ' InStr is 1-based, so Substring(InStr(...)) starts just after the |. Example:
                    ' ABCD|M1|T1|A1 leaves M1|T1|A1, then M1 is cut off, then T1, and A1 remains
                    ' as aloft text. A record with fewer than three | gives Substring a length of
                    ' -1, which throws into the catch below.
                    sourceline = sourceline.Substring(InStr(sourceline, "|"))
                    Dim metarstr As String = sourceline.Substring(0, InStr(sourceline, "|") - 1)
                    sourceline = sourceline.Substring(InStr(sourceline, "|"))

                    Dim tafstr As String = sourceline.Substring(0, InStr(sourceline, "|") - 1)
                    sourceline = sourceline.Substring(InStr(sourceline, "|"))

                    Dim alofstr As String = sourceline

                    ' A METAR field of exactly METAR, or one starting with RMK, is processed
                    ' whatever its age. And does not short-circuit, so the age function still runs
                    ' for those records.
                    If metarstr <> "METAR" And Not metarstr.StartsWith("RMK") And Get_METAR_Delay_Period_Minutes(metarstr) > 180 Then
                        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "WX Skipped- Metar Time Invalid or too old:" & metarstr, "Wx_DownloadLocal", False, False)
                    Else
                        ProcessOnlineMetarData(tempname, metarstr, tafstr, alofstr)
                    End If

                    'Shorten the aloft string to its first 9 fields
                    Dim sigmetstring As String = alofstr
                    ' Keeps only the first nine /-separated fields when there are ten or more.
                    ' Example: a/b/c/d/e/f/g/h/i/j becomes a/b/c/d/e/f/g/h/i, while nine or fewer
                    ' fields, or no /, are kept whole. Only the file copy is shortened;
                    ' ProcessOnlineMetarData has already received the full text.
                    If InStr(alofstr, "/", CompareMethod.Binary) > 0 Then
                        Dim asigmetWordsArr As String() = sigmetstring.Split(New Char() {"/"c})
                        If asigmetWordsArr IsNot Nothing AndAlso asigmetWordsArr.Length > 9 Then
                            Dim sigmetcombinedstr As String = Nothing
                            For sigidx = 0 To 8
                                sigmetcombinedstr = sigmetcombinedstr & asigmetWordsArr(sigidx)
                                If sigidx <> 8 Then sigmetcombinedstr = sigmetcombinedstr & "/"
                            Next
                            If sigmetcombinedstr IsNot Nothing Then sigmetstring = sigmetcombinedstr
                        End If
                    End If
                    ' The seven parts join into ICAO|METAR|TAF|aloft, one line per record, with
                    ' PrintLine adding the line break.
                    Dim datacurrentarr1 As String() = New String(6) {}
                    datacurrentarr1(0) = tempname
                    datacurrentarr1(1) = "|"
                    datacurrentarr1(2) = metarstr
                    datacurrentarr1(3) = "|"
                    datacurrentarr1(4) = tafstr
                    datacurrentarr1(5) = "|"
                    datacurrentarr1(6) = sigmetstring
                    Dim wxstoresavefile0 As String = String.Concat(datacurrentarr1)

                    PrintLine(hifidobj, wxstoresavefile0)
                End If

            Catch ex As Exception
                ' A failure before the id was read is logged as BadID, and the loop goes on with
                ' the next record.
                If curid Is Nothing Then curid = "BadID"
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err ParseStoreLocal : icaoid " & curid & " Err:" & ex.Message, "Wx_DownloadLocal", False, True)
            End Try

            ' Sleeps 1 ms once every 6 records when not injecting and once every 2 while
            ' injecting.
            If ASA_Data.StartedInject = False Then
                slowdownperiod = 5
            Else
                slowdownperiod = 1
            End If

            If charpending >= slowdownperiod Then
                System.Threading.Thread.Sleep(1)
                charpending = 0
            Else
                charpending += 1
            End If

        Next
        ' FileClose takes an array of file numbers; closing flushes the last lines to disk.
        Dim filestoclose As Integer() = New Integer(0) {}
        filestoclose(0) = hifidobj
        FileClose(filestoclose)
    End Sub

    ''' <summary>
    ''' Parses a decompressed global download, sends each fresh record to ProcessOnlineMetarData,
    ''' and writes every record to hifiwxdownloadtry.dat in a folder chosen through the registry. It
    ''' then copies that file to hifiwxweb.dat, writes a METAR-only wxupdate.txt when fsVersion is
    ''' WithAS, and logs or warns about how many records were too old.
    ''' </summary>
    Public Shared Sub Parse_and_Store_ByteArr(ByVal PByteArr() As Byte)
        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Starting Wx file process ", "Wx_DownloadLocal", True, True)

        'Parse data separated by <=<= and store ICAO, METAR, TAF and aloft data into the storage file
        'Slow down this process by brief pauses
        Dim source As String() = Alternate_Split_String_to_Arraylist_ByteArr(PByteArr)

        'Add the currently active wx folder path as key in registry
        Dim registrykey As String = Nothing
        Dim registrykeyvar As String = Nothing
        registrykey = "SOFTWARE\WxDistribution\ASA"
        registrykeyvar = "WxFolder"
        Dim myasfolderstr As String = Nothing
        Try
            ' Reads the WxFolder value under the WxDistribution\ASA key in HKLM; a missing key or
            ' value ends in an exception here, which leaves the folder Nothing and sends control
            ' to the branch that creates the key.
            Dim regkey3 As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey(registrykey)
            myasfolderstr = CStr(regkey3.GetValue(registrykeyvar))
            regkey3.Close()

            If Not myasfolderstr.EndsWith("\") Then myasfolderstr = myasfolderstr & "\"
        Catch ex As Exception
            myasfolderstr = Nothing
        End Try

        If myasfolderstr IsNot Nothing Then
            Try
                ' When the registered folder lacks autosol.dll, WxFolder is pointed at this
                ' program's data folder and output goes there instead. A failure in this block is
                ' logged and leaves the registered folder in use.
                Dim asfolder2 As String = myasfolderstr & "autosol.dll" 'default main dll to test if AS is installed
                If File.Exists(asfolder2) = False Then
                    'AS not installed
                    Dim asala As String = ASA_Data.ASAAppData
                    If Not asala.EndsWith("\") Then asala = asala & "\"

                    Dim regkey3 As Microsoft.Win32.RegistryKey
                    regkey3 = Registry.LocalMachine.OpenSubKey(registrykey, True)
                    If regkey3 IsNot Nothing Then
                        regkey3.SetValue(registrykeyvar, asala, RegistryValueKind.String)   'Sets WX download to ASA instance
                        regkey3.Close()
                    End If
                    myasfolderstr = asala
                End If
            Catch ex As Exception
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err Check WX AS10 Install:" & ex.Message, "Wx_DownloadLocal", True, True)
            End Try
        Else
            ' No registered folder: use this program's data folder and try to create the parent
            ' and ASA keys, recording the folder and WxActive = 1. If key creation fails, the
            ' values are not written, but the files still go to the data folder.
            myasfolderstr = ASA_Data.ASAAppData
            Dim regkey As Microsoft.Win32.RegistryKey = Nothing
            If Not myasfolderstr.EndsWith("\") Then myasfolderstr = myasfolderstr & "\"

            Try
                regkey = Registry.LocalMachine.CreateSubKey("SOFTWARE\WxDistribution")
                regkey.Close()
            Catch ex1 As Exception
                regkey = Nothing
            End Try
            Try
                regkey = Registry.LocalMachine.CreateSubKey(registrykey)
            Catch ex1 As Exception
                regkey = Nothing
            End Try
            If regkey IsNot Nothing Then
                regkey.SetValue(registrykeyvar, myasfolderstr, RegistryValueKind.String)   'Sets WX download to ASA instance
                regkey.SetValue("WxActive", 1, RegistryValueKind.DWord)

                regkey.Close()
            End If
        End If


        ' Both output names join onto a folder that ends in a backslash by this point, on every
        ' branch above.
        Dim updatefilemetar As String = myasfolderstr & "hifiwxdownloadtry.dat"
        Dim updatefilestore As String = myasfolderstr & "wxupdate.txt"

        Dim delayedwx As Integer = 0

        ' With no records from the splitter the try file is not rewritten, but the copy to
        ' hifiwxweb.dat below still runs on whatever file exists.
        If source IsNot Nothing Then
            Dim hifidobj As Integer
            hifidobj = FreeFile()
            FileOpen(hifidobj, updatefilemetar, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)

            Dim charpending As Integer = 0

            Dim slowdownperiod As Integer = 1
            For souceitem = 0 To UBound(source)
                ' SynthResetForce stops before a record and CancelDownload after one; either way
                ' the try file is closed below with the lines written so far.
                If ASA_Data.SynthResetForce Then Exit For
                ASA_Data.mMain.NewProgPercentage = 15 + (souceitem / 12000) * 100
                Dim curid As String = Nothing
                Try

                    If source(souceitem).StartsWith("<=") Then 'Beta format
                        source(souceitem) = source(souceitem).Substring(3)
                    End If

                    If source(souceitem).Length > 5 And InStr(source(souceitem), "|") > 0 Then
                        Dim sourceline As String = source(souceitem)


                        ' The id is everything before the first |, so ids of any length are
                        ' accepted. Example: ABCD|M|T|A gives ABCD, and a leading | gives an empty
                        ' id.
                        Dim tempname As String = sourceline.Substring(0, InStr(sourceline, "|") - 1)

                        curid = tempname

                        sourceline = sourceline.Substring(InStr(sourceline, "|"))
                        Dim metarstr_saved As String = sourceline.Substring(0, InStr(sourceline, "|") - 1)

                        sourceline = sourceline.Substring(InStr(sourceline, "|"))

                        Dim tafstr_saved As String = sourceline.Substring(0, InStr(sourceline, "|") - 1)

                        sourceline = sourceline.Substring(InStr(sourceline, "|"))

                        Dim alofstr_saved As String = sourceline

                        ' Unlike Parse_and_Store_Old, the age is only computed for entries that
                        ' are not METAR or RMK. Records over 240 minutes are counted in delayedwx
                        ' and not sent on, yet are still written to the try file below. Example:
                        ' with the reference at 21:00, 021651Z is 249 minutes old and counted,
                        ' while 021701Z at 239 is processed.
                        If metarstr_saved <> "METAR" And Not metarstr_saved.StartsWith("RMK") Then
                            Dim metarage As Integer = Get_METAR_Delay_Period_Minutes(metarstr_saved)
                            If metarage > 240 Then
                                delayedwx += 1
                            Else
                                ProcessOnlineMetarData(tempname, metarstr_saved, tafstr_saved, alofstr_saved)
                            End If
                        Else
                            ProcessOnlineMetarData(tempname, metarstr_saved, tafstr_saved, alofstr_saved)
                        End If

                        'Shorten the aloft string to its first 9 fields
                        Dim sigmetstring As String = alofstr_saved
                        ' Same nine-field cut as in Parse_and_Store_Old; ProcessOnlineMetarData
                        ' has already received the full aloft text.
                        If InStr(alofstr_saved, "/", CompareMethod.Binary) > 0 Then
                            Dim asigmetWordsArr As String() = sigmetstring.Split(New Char() {"/"c})
                            If asigmetWordsArr IsNot Nothing AndAlso asigmetWordsArr.Length > 9 Then
                                Dim sigmetcombinedstr As String = Nothing
                                For sigidx = 0 To 8
                                    sigmetcombinedstr = sigmetcombinedstr & asigmetWordsArr(sigidx)
                                    If sigidx <> 8 Then sigmetcombinedstr = sigmetcombinedstr & "/"
                                Next
                                If sigmetcombinedstr IsNot Nothing Then sigmetstring = sigmetcombinedstr
                            End If
                        End If
                        Dim datacurrentarr1 As String() = New String(6) {}
                        datacurrentarr1(0) = tempname
                        datacurrentarr1(1) = "|"
                        datacurrentarr1(2) = metarstr_saved
                        datacurrentarr1(3) = "|"
                        datacurrentarr1(4) = tafstr_saved
                        datacurrentarr1(5) = "|"
                        datacurrentarr1(6) = sigmetstring
                        Dim wxstoresavefile0 As String = String.Concat(datacurrentarr1)

                        PrintLine(hifidobj, wxstoresavefile0)
                    End If

                Catch ex As Exception
                    If curid Is Nothing Then curid = "BadID"
                    ' Errors for a four-character id beginning with TAF are not logged; all others
                    ' are logged with the id, or BadID when none was read.
                    If Not (curid.Length = 4 And curid.StartsWith("TAF")) Then 'incorrect return string is not logged
                        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err ParseStoreLocal : icaoid " & curid & " Err:" & ex.Message, "Wx_DownloadLocal", False, True)
                    End If
                End Try

                ' Sleeps 1 ms once every 101 records when not injecting and once every 2 while
                ' injecting.
                If ASA_Data.StartedInject = False Then
                    slowdownperiod = 100
                Else
                    slowdownperiod = 1
                End If

                If charpending >= slowdownperiod Then
                    System.Threading.Thread.Sleep(1)
                    charpending = 0
                Else
                    charpending += 1
                End If
                ' Checked after the record is fully handled, so a cancel never leaves a
                ' half-written line in the try file.
                If CancelDownload Then Exit For
            Next

            Dim filestoclose2 As Integer() = New Integer(0) {}
            filestoclose2(0) = hifidobj
            FileClose(filestoclose2)


        End If
        Try
            ' The try file was closed just above; after a short wait it is copied, overwriting, to
            ' hifiwxweb.dat in the data folder. Copy failures are ignored.
            Threading.Thread.Sleep(10) 'wait for access to file to be free and try to copy file
            File.Copy(updatefilemetar, ASA_Data.ASAAppData & "hifiwxweb.dat", True)
        Catch ex As Exception
            'Dont show error here, if wx file is inaccessible when ASA closes
        End Try

        'Save METAR only file into update file
        If ASA_Data.fsVersion = "WithAS" Then
            ' For the WithAS setup a METAR-only list is built only when the InstallDir value can
            ' be read; that folder serves only as the test, and the list goes to wxupdate.txt
            ' beside the try file.
            Dim version As String = "SOFTWARE\WxDistribution\AS"  'Registry key for AS installation directory
            Dim value As String = "InstallDir"
            Dim asfolder As String = Nothing
            Try
                Dim regkey2 As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey(version)
                asfolder = CStr(regkey2.GetValue(value))
                If Not asfolder.EndsWith("\") Then asfolder = asfolder & "\"
                regkey2.Close()
            Catch ex As Exception
                asfolder = Nothing
            End Try
            If asfolder IsNot Nothing Then
                Try
                    Dim hifidobjread As Integer = FreeFile()
                    FileOpen(hifidobjread, updatefilemetar, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
                    Dim hifidobjwrite As Integer = FreeFile()
                    FileOpen(hifidobjwrite, updatefilestore, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
                    Dim tempstr2 As String = Nothing
                    Dim tempstr3 As String
                    Dim charpending As Integer = 0

                    ' Rereads the try file line by line. The counter is not reset after reaching
                    ' 45, so after the first 45 lines every further line sleeps 1 ms.
                    While FileSystem.EOF(hifidobjread) = False
                        tempstr2 = LineInput(hifidobjread)
                        If charpending >= 45 Then
                            System.Threading.Thread.Sleep(1)
                        Else
                            charpending += 1
                        End If
                        ' Lines of one character or less and lines starting with TAF are skipped.
                        ' Every other line loses its first six characters and is cut at the next
                        ' |, and a result of exactly METAR is not written. A line with no further
                        ' | throws and ends the whole conversion through the catch.
                        If Len(tempstr2) > 1 And Not tempstr2.StartsWith("TAF") Then
                            tempstr3 = Strings.Right(tempstr2, Len(tempstr2) - 6)
                            tempstr3 = Strings.Left(tempstr3, InStr(tempstr3, "|") - 1)
                            If tempstr3 <> "METAR" Then
                                PrintLine(hifidobjwrite, tempstr3)
                            End If
                        End If
                    End While
                    Dim filestoclose As Integer() = New Integer(0) {}
                    filestoclose(0) = hifidobjread
                    FileClose(filestoclose)
                    filestoclose = New Integer(0) {}
                    filestoclose(0) = hifidobjwrite
                    FileClose(filestoclose)
                Catch ex As Exception
                    HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Error - AS Update file Failed: " & ex.Message, "Wx_DownloadLocal", True, True)
                End Try
            End If
        End If


        ' UBound(source) is one less than the record count. Example: 9000 records with 3200 too
        ' old logs 8999 total and 3200 outdated and, being over 3000, shows the warning once per
        ' process.
        If delayedwx > 0 Then
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, UBound(source).ToString("n0") & " total cmp records, outdated wx:" & delayedwx.ToString("n0") & " records", "Wx_DownloadLocal", False, True)
            If delayedwx > 3000 Then
                If PreventFutureMsg1 = False Then
                    Dim msgbox1 As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
                    msgbox1.StartPosition = FormStartPosition.CenterParent
                    msgbox1.Message = "Many Old METARs received from the download server, please check the support forums for a fix!"
                    msgbox1.Title = "Old METARs"
                    msgbox1.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OK
                    msgbox1.MessageIcon = HiFi_Util_Msg.eMessageIcon.Information
                    msgbox1.ShowDialog()
                    PreventFutureMsg1 = True
                    msgbox1.Close()
                    msgbox1.Dispose()
                End If
            End If
        Else
            ' When nothing was too old, logs success with the same UBound count, or a no-METARs
            ' line when the split found no records.
            If source IsNot Nothing Then
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, UBound(source).ToString("n0") & " Wx File Parse process completed fine", "Wx_DownloadLocal", False, True)
            Else
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Wx File download issue - No METARs available to parse", "Wx_DownloadLocal", False, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Forwards one parsed record to the weather store through Weather.SetOnlyNewSourceStrings,
    ''' with a flag computed from the sim state. Stations in DownloadStationsDisabledList are
    ''' dropped by exact id match.
    ''' </summary>
    Private Shared Sub ProcessOnlineMetarData(ByVal tempname As String, ByVal metarstr_saved As String, ByVal tafstr_saved As String, ByVal alofstr_saved As String)

        'Skip stations that are disabled for download
        If ASA_Data.DownloadStationsDisabledList IsNot Nothing Then
            For Each disabledstation As String In ASA_Data.DownloadStationsDisabledList
                If disabledstation = tempname Then Exit Sub
            Next
        End If

        Dim SaveOnlyNewMetar As Boolean = False

        ' The flag can only become True for fsVersion WithAS, or Without with GlobalWxSourceFS set
        ' to Online, and only with Onlinewxdatasaveonly on; otherwise it stays False.
        If (ASA_Data.fsVersion = "WithAS" Or (ASA_Data.fsVersion = "Without" And ASA_Data.ASAOptions("GlobalWxSourceFS") = "Online")) And ASA_Data.ASAOptions("Onlinewxdatasaveonly") Then
            'For AS Placed System or online only data for external write
            Dim stationstruct As WorldData.Station.StationStruct = WorldData.Station.StationLookup(tempname, False)
            ' A station the lookup does not know, with no ICAOID, leaves the flag False.
            If stationstruct.ICAOID IsNot Nothing Then
                Dim stationlat As Single = stationstruct.Latitude
                Dim stationlon As Single = stationstruct.Longitude
                Dim origin_lat As Single = ASA_Data.FS_Latitude
                Dim origin_lon As Single = ASA_Data.FS_Longitude
                Dim sourcerangedegree As Single = WorldData.Station.GetRangeFromStation(stationlat, stationlon, origin_lat, origin_lon)
                Dim Optionradius As Single = ASA_Data.ASAOptions("FS_StationsediterSlider")
                ' The radius option is capped at 150 in the units GetRangeFromStation returns.
                ' Example: slider 200 acts as 150, so a station at range 120 is inside, while one
                ' at 160 is outside and leaves the flag False.
                If Optionradius > 150 Then Optionradius = 150
                If sourcerangedegree <= Optionradius Then
                    ' Inside the radius, being on the ground below ground speed 10 follows the
                    ' GlobalWxdatapause option; airborne or faster gives True. Example: on the
                    ' ground at speed 5 with the option off gives False, and at speed 12 gives
                    ' True.
                    If ASA_Data.FS_SimOnGround And ASA_Data.FS_GroundSpeed < 10 Then
                        If ASA_Data.ASAOptions("GlobalWxdatapause") Then
                            SaveOnlyNewMetar = True
                        Else
                            SaveOnlyNewMetar = False
                        End If
                    Else
                        SaveOnlyNewMetar = True

                    End If
                End If
            End If
        End If
        ' LastSourceUpdate takes local time from Now, not UTC.
        Dim TORecord_Saved1 As New WorldData.Weather.WeatherType
        TORecord_Saved1.SourceStrings.METAR = metarstr_saved
        TORecord_Saved1.SourceStrings.TAF = tafstr_saved
        TORecord_Saved1.SourceStrings.Aloft = alofstr_saved
        TORecord_Saved1.ICAOID = tempname
        TORecord_Saved1.LastSourceUpdate = Now
        Weather.SetOnlyNewSourceStrings(TORecord_Saved1, SaveOnlyNewMetar)

    End Sub

    ''' <summary>
    ''' Top-level global weather download. Builds a request for the given UTC date and hour,
    ''' downloads through DLFileBinaryCompressed_ByteArr with up to five retries across hosts,
    ''' parses a good result with Parse_and_Store_ByteArr, then advances the ATIS code and voice,
    ''' optionally fetches VATSIM METARs and SIGMETs, and drives the progress value and pTimer
    ''' throughout.
    ''' </summary>
    Public Shared Sub Download_Global_Wx(ByVal ReqDate As DateTime, ByVal ReqHour As Byte)
        suppresserror = False

        Dim decodingpriority As String = Nothing

        ASA_Data.mMainUI.progDownload = 1
        ' From here the timer adds 5 to progDownload every 500 ms until one of the exits below
        ' stops it.
        pTimer.Start()

        ' A request later than now UTC is clamped to the current UTC date and hour; second 59 of
        ' minute 0 of the requested hour is what gets compared, so past hours pass unchanged.
        Dim dt1 As DateTime = CDate(ReqDate.ToShortDateString() & " " & ReqHour.ToString("00") & ":00:59")
        If dt1 > Now.ToUniversalTime Then

            ReqDate = Now.ToUniversalTime
            ReqHour = CByte(Val(Now.ToUniversalTime.Hour.ToString("n0")))
        End If

        Dim timestrcode As String = Nothing
        ' The current UTC day and hour are sent as Now; any other hour as yyyyMMdd plus a
        ' two-digit hour, so hour 7 of a past day ends in 07.
        If ReqDate.ToString("yyyyMMdd") = Now.ToUniversalTime.ToString("yyyyMMdd") And ReqHour = Val(Now.ToUniversalTime.ToString("HH")) Then
            timestrcode = "Now"
        Else
            timestrcode = ReqDate.ToString("yyyyMMdd") & ReqHour.ToString("00")
        End If

        Dim hifisvr1 As String = Nothing
        ' Random.Next(1, 4) returns 1, 2 or 3, picking one of three hosts; decodingpriority only
        ' feeds the log line.
        Dim hifisvr As Integer = ASA_Synthesis.SynRand.Next(1, 4)
        Select Case hifisvr
            Case 1
                hifisvr1 = "http://io2.wxserver.example"
                decodingpriority = "/getcodesameorigin.php"
            Case 2
                hifisvr1 = "http://io3.wxserver.example"
                decodingpriority = "/getsigmetdecsvr.php"
            Case Else
                hifisvr1 = "http://io.wxserver.example"
                decodingpriority = "/getwxsigmetsquare.php"
        End Select

        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Initiate GET Priority Wx: Date:" & ReqDate.ToString() & " Hours:" & ReqHour.ToString("00") & " from server " & decodingpriority & "...", "Wx_DownloadLocal", True, True)

        ' The query carries the licence key and a machine code from HiFi_License; the same
        ' parameters are rebuilt for each retry host.
        Dim downloadstring As String = hifisvr1 & "/getwxglobal.php?time=" & timestrcode
        downloadstring = downloadstring & "&licpid=" & HiFi_License.Licensekey
        downloadstring = downloadstring & "&serialID=" & HiFi_License.LC.Generate_MachineCode(ASA_Data.ASAAppData)
        downloadstring = downloadstring & "&WXCOUNTNr=TEMP"
        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Requesting global Wx file from server", "Wx_DownloadLocal", False, True)

        Dim datatooshort_retrycount As Integer = 0
        Dim sucdl As Boolean = False

        If ASA_Data.mMain IsNot Nothing AndAlso Not ASA_Data.StartedInject Then
            ASA_Data.mMain.NewProgPercentage = ASA_Data.mMain.NewProgPercentage + 5
        End If

        ' Blocks until download, storage and decompression finish; the UI progress keeps moving
        ' only through pTimer meanwhile.
        Dim rawresultbytearr As Byte() = DLFileBinaryCompressed_ByteArr(downloadstring)

        If CancelDownload Then
            pTimer.Stop()
            ASA_Data.mMainUI.progDownload = 0
            CancelDownload = False
            Exit Sub
        End If

        sucdl = False

        ' Any body under 100000 bytes is treated as not a full weather file and triggers a retry.
        ' Here sucdl means a retry is needed, not success.
        If rawresultbytearr IsNot Nothing Then
            If rawresultbytearr.Length < 100000 Then 'Too small for a full wx file
                rawresultbytearr = Nothing
                sucdl = True
            End If
        End If
        ' Up to five retries after the first attempt, each after a 5 s wait, cycling through the
        ' three hosts in a fixed order. The log number is the retry count plus one, so the first
        ' retry logs 2.
        While (rawresultbytearr Is Nothing Or sucdl) And datatooshort_retrycount < 5

            datatooshort_retrycount += 1
            If Not suppresserror Then HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Retrying Download " & (datatooshort_retrycount + 1).ToString(), "Wx_DownloadLocal", True, True)

            System.Threading.Thread.Sleep(5000)

            Select Case hifisvr1
                Case "http://io2.wxserver.example"
                    hifisvr1 = "http://io3.wxserver.example"
                    If Not suppresserror Then HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Trying download3..", "Wx_DownloadLocal", True, True)
                Case "http://io3.wxserver.example"
                    hifisvr1 = "http://io.wxserver.example"
                    If Not suppresserror Then HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Trying download4..", "Wx_DownloadLocal", True, True)
                Case Else
                    hifisvr1 = "http://io2.wxserver.example"
                    If Not suppresserror Then HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Trying download6..", "Wx_DownloadLocal", True, True)
            End Select

            downloadstring = hifisvr1 & "/getwxglobal.php?time=" & timestrcode
            downloadstring = downloadstring & "&licpid=" & HiFi_License.Licensekey
            downloadstring = downloadstring & "&serialID=" & HiFi_License.LC.Generate_MachineCode(ASA_Data.ASAAppData)
            downloadstring = downloadstring & "&WXCOUNTNr=TEMP"
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Requesting global Wx file from server", "Wx_DownloadLocal", False, True)
            rawresultbytearr = DLFileBinaryCompressed_ByteArr(downloadstring)
            sucdl = False
            If rawresultbytearr IsNot Nothing Then
                If rawresultbytearr.Length < 100000 Then 'Too small for a full wx file
                    rawresultbytearr = Nothing
                    sucdl = True
                End If
            End If


            If CancelDownload Then
                pTimer.Stop()
                ASA_Data.mMainUI.progDownload = 0
                CancelDownload = False
                Exit Sub
            End If

        End While

        ' Outcome after the retries. If no global download has succeeded yet in this process,
        ' online weather is switched off and the user is told; after an earlier success the method
        ' returns with online mode still on.
        If rawresultbytearr Is Nothing Then

            If FirstWxDownload = False Then
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Download Error", "Wx_DownloadLocal", True, True)
                ' On this path the saved GlobalWxMem option becomes 30 and the method returns
                ' without parsing anything.
                ASA_Data.ASAOptions.SetOption("GlobalWxMem", 30)

                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Pause completed for Online mode, source active set as Offline Wx", "Wx_DownloadLocal", True, True)

                pTimer.Stop()
                ASA_Data.mMainUI.progDownload = 0
                CancelDownload = False

                Exit Sub
            Else
                'Switch to Offline Wx
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Download Error", "Wx_DownloadLocal", False, True)

                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Disabling online wx download until version update, Switching to compressed weather source until next version update or you change source manually.", "Wx_DownloadLocal", False, True)
                ' GlobalWxOnline is switched off in the options, so later age checks in
                ' Get_METAR_Delay_Period_Minutes use the fixed first-fix reference instead of
                ' StoreActiveTime.
                ASA_Data.ASAOptions.SetOption("GlobalWxOnline", False)

                Dim msg1 As New HiFi_Util_Msg(ASA_Data.autoScaleSize)
                msg1.StartPosition = FormStartPosition.CenterScreen
                msg1.Message = "Switched to Lowmem based Wx source(MSFS->Lowmem) mode. Aloft for low altitude only." & vbCrLf & vbCrLf &
                    "Make sure you have updated your purchases, you may have to change your source" & vbCrLf &
                    "and/or your ASA Download status to Online in the options as the low-mem Wx still has issues.." & vbCrLf &
                    "If the Wx does not work, send your ASA error log to support."
                msg1.Title = "Fault Wx Download"
                msg1.ButtonStyle = HiFi_Util_Msg.eButtonStyle.OK
                msg1.MessageIcon = HiFi_Util_Msg.eMessageIcon.Warning
                msg1.ShowDialog()
                msg1.Close()
                msg1.Dispose()
                pTimer.Stop()
                ASA_Data.mMainUI.progDownload = 0
                CancelDownload = False


                Exit Sub
            End If

        Else
            ' The first success clears FirstWxDownload, so later failures take the milder path
            ' above.
            FirstWxDownload = False

            If CancelDownload Then
                pTimer.Stop()
                ASA_Data.mMainUI.progDownload = 0
                CancelDownload = False
                Exit Sub
            End If

            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Parse Downloaded Wx file...", "Wx_DownloadLocal", True, True)
            If ASA_Data.StartedInject = False Then ASA_Data.mMain.NewProgPercentage = ASA_Data.mMain.NewProgPercentage + 5

            ' Parsing runs synchronously on this thread, including its own throttle sleeps.
            Parse_and_Store_ByteArr(rawresultbytearr)
            If ASA_Data.StartedInject = False Then ASA_Data.mMain.NewProgPercentage = ASA_Data.mMain.NewProgPercentage + 5

            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Wx Parsed into temporary files", "Wx_DownloadLocal", True, True)
            ' The completion note is handed to the ASA_SCAccess queue rather than delivered
            ' directly.
            ASA_SCAccess.Add_To_Queue(New ASA_SCAccess.SCQueueStruct With {.QType = ASA_SCAccess.Qtypes.SendMessage, .StringData1 = "Wx File: Parse data to Storage file completed"}, False)

        End If
        If CancelDownload Then
            pTimer.Stop()
            ASA_Data.mMainUI.progDownload = 0
            Exit Sub
        End If

        ' The ATIS code cycles 1 to 26: 26 wraps to 1, and anything else advances by one.
        If ASA_Data.ASAVoice.CurrentATISCODE = 26 Then
            ASA_Data.ASAVoice.CurrentATISCODE = 1
        Else
            ASA_Data.ASAVoice.CurrentATISCODE += 1
        End If
        Dim currentuservoiceid As Integer = 0
        ' Draws 0 to 9 until ASA_Data.vdvalid marks the index usable, then stores it 1-based as 1
        ' to 10.
        With ASA_Synthesis.SynRand
            currentuservoiceid = .Next(0, 10)
            While ASA_Data.vdvalid(currentuservoiceid) = False
                currentuservoiceid = .Next(0, 10) '0 to 9 is 10 integers
            End While
        End With
        ASA_Data.ASAVoice.CurrentVoice = currentuservoiceid + 1

        ' VATSIM METARs replace only the departure and destination entries and run after the
        ' global parse, so within this run the parse does not overwrite them.
        If ASA_Data.ASAOptions("VATSIMDLoption") Then Download_VATSIM()
        If CancelDownload Then
            pTimer.Stop()
            ASA_Data.mMainUI.progDownload = 0
            CancelDownload = False
            Exit Sub
        End If

        If CancelDownload Then
            pTimer.Stop()
            ASA_Data.mMainUI.progDownload = 0
            CancelDownload = False
            Exit Sub
        End If

        ' SIGMETs and PIREPs are fetched only with a sim connection, online weather on, and the
        ' stored active time within 30 minutes of now UTC.
        If ASA_SimEvents.mConnect IsNot Nothing AndAlso ASA_Data.ASAOptions("GlobalWxOnline") Then
            If Math.Abs(DateDiff(DateInterval.Minute, Now.ToUniversalTime, ASA_Data.StoreActiveTime)) < 30 Then
                Download_Sigmets(ReqDate, ReqHour)
            End If
        End If

        pTimer.Stop()
        ' Progress shows 100 for 600 ms, then returns to 0 as the idle state.
        ASA_Data.mMainUI.progDownload = 100
        If CancelDownload Then
            CancelDownload = False
            ASA_Data.mMainUI.progDownload = 0
            Exit Sub
        End If
        Threading.Thread.Sleep(600)
        ASA_Data.mMainUI.progDownload = 0
        CancelDownload = False

    End Sub

    ''' <summary>
    ''' Downloads SIGMET/AIRMET records and PIREPs from two endpoints, retrying through the host
    ''' cycle, then rebuilds ASA_Air_and_Sigmets.MetsList and PirepsList from scratch and calls
    ''' Decode_Positions. Any exception outside the per-record handlers is logged and ends the
    ''' refresh.
    ''' </summary>
    Public Shared Sub Download_Sigmets(ByVal ReqDate As DateTime, ByVal ReqHour As Byte)
        Dim decodingpriority As String = Nothing
        Try
            Dim timestrcode As String

            ' Same future-time clamp and time code as Download_Global_Wx.
            Dim dt1 As DateTime = CDate(ReqDate.ToShortDateString() & " " & ReqHour.ToString("00") & ":00:59")
            If dt1 > Now.ToUniversalTime Then

                ReqDate = Now.ToUniversalTime
                ReqHour = CByte(Val(Now.ToUniversalTime.Hour.ToString("n0")))
            End If

            If ReqDate.ToString("yyyyMMdd") = Now.ToUniversalTime.ToString("yyyyMMdd") And ReqHour = Val(Now.ToUniversalTime.ToString("HH")) Then
                timestrcode = "Now"
            Else
                timestrcode = ReqDate.ToString("yyyyMMdd") & ReqHour.ToString("00")
            End If

            Dim sigmetserver As String = Nothing
            Dim pirepserver As String = Nothing
            ' One of three SIGMET hosts is picked at random, PIREPs always come from the same
            ' host, and decodingpriority only reaches the log.
            Dim hifisvr As Integer = ASA_Synthesis.SynRand.Next(1, 4)
            Select Case hifisvr
                Case 1
                    sigmetserver = "http://io2.wxserver.example/getairsigmet.php"
                    pirepserver = "http://io.wxserver.example/getpireps.php"
                    decodingpriority = "/getcodesameorigin.php"
                Case 2
                    sigmetserver = "http://io3.wxserver.example/getairsigmet.php"
                    pirepserver = "http://io.wxserver.example/getpireps.php"
                    decodingpriority = "/getsigmetdecsvr.php"
                Case Else
                    sigmetserver = "http://io.wxserver.example/getairsigmet.php"
                    pirepserver = "http://io.wxserver.example/getpireps.php"
                    decodingpriority = "/getwxsigmetsquare.php"
            End Select

            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Initiating GET Sigmets from server " & decodingpriority & "...", "Wx_DownloadLocal", True, True)

            Dim downloadstring As String
            downloadstring = sigmetserver
            downloadstring = downloadstring & "?licpid=" & HiFi_License.Licensekey
            downloadstring = downloadstring & "&serialID=" & HiFi_License.LC.Generate_MachineCode(ASA_Data.ASAAppData)

            Dim datatooshort_retrycount As Integer = 0
            Dim scource1 As String
            Dim scource2 As String
            ' A failed fetch becomes the text timeoutreturn rather than Nothing, so the checks
            ' below can tell it apart from bad data.
            scource1 = DLFileText(downloadstring)
            If scource1 Is Nothing Then scource1 = "timeoutreturn"

            downloadstring = pirepserver
            downloadstring = downloadstring & "?licpid=" & HiFi_License.Licensekey
            downloadstring = downloadstring & "&serialID=" & HiFi_License.LC.Generate_MachineCode(ASA_Data.ASAAppData)
            scource2 = DLFileText(downloadstring)
            If scource2 Is Nothing Then scource2 = "timeoutreturnpirep"

            Dim sucdl As Boolean = False
            If scource1 IsNot Nothing Then
                ' And binds tighter than Or, so a body under 30 characters is always rejected,
                ' while a longer one is rejected when it has no | and is not the sentinel.
                ' Example: the 13-character timeoutreturn is rejected and forces a retry.
                If scource1.Length < 30 Or InStr(scource1, "|", CompareMethod.Binary) <= 0 And Not scource1 = "timeoutreturn" Then
                    scource1 = Nothing
                    sucdl = True
                End If
                ' Here the Or is grouped first: under 15 characters or no |, and not the sentinel.
                ' The 18-character timeoutreturnpirep is accepted, so a PIREP failure by itself
                ' does not force a retry.
                If scource2 IsNot Nothing AndAlso (scource2.Length < 15 Or InStr(scource2, "|", CompareMethod.Binary) <= 0) And Not scource2 = "timeoutreturnpirep" Then
                    scource2 = Nothing
                    sucdl = True
                End If
            End If

            ' Each retry fetches both endpoints again; only the SIGMET host rotates, and the PIREP
            ' host stays the same.
            While (scource1 Is Nothing Or scource2 Is Nothing Or sucdl) And datatooshort_retrycount < 5

                datatooshort_retrycount += 1

                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Retrying Sigmet Downloads " & (datatooshort_retrycount + 1).ToString(), "Wx_DownloadLocal", True, True)

                System.Threading.Thread.Sleep(5000)

                Select Case sigmetserver
                    Case "http://io2.wxserver.example/getairsigmet.php"
                        sigmetserver = "http://io3.wxserver.example/getairsigmet.php"
                        pirepserver = "http://io.wxserver.example/getpireps.php"
                        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Trying download3..", "Wx_DownloadLocal", True, True)
                    Case "http://io3.wxserver.example/getairsigmet.php"
                        sigmetserver = "http://io.wxserver.example/getairsigmet.php"
                        pirepserver = "http://io.wxserver.example/getpireps.php"
                        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Trying download4..", "Wx_DownloadLocal", True, True)
                    Case Else
                        sigmetserver = "http://io2.wxserver.example/getairsigmet.php"
                        pirepserver = "http://io.wxserver.example/getpireps.php"
                        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Trying download6..", "Wx_DownloadLocal", True, True)
                End Select

                downloadstring = sigmetserver
                downloadstring = downloadstring & "?licpid=" & HiFi_License.Licensekey
                downloadstring = downloadstring & "&serialID=" & HiFi_License.LC.Generate_MachineCode(ASA_Data.ASAAppData)
                scource1 = DLFileText(downloadstring)
                If scource1 Is Nothing Then scource1 = "timeoutreturn"

                downloadstring = pirepserver
                downloadstring = downloadstring & "?licpid=" & HiFi_License.Licensekey
                downloadstring = downloadstring & "&serialID=" & HiFi_License.LC.Generate_MachineCode(ASA_Data.ASAAppData)
                scource2 = DLFileText(downloadstring)
                If scource2 Is Nothing Then scource2 = "timeoutreturnpirep"

            End While

            System.Threading.Thread.Sleep(600)

            If scource1 Is Nothing Then
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Sigmet download exited. Error occured - nil result", "Wx_DownloadLocal", True, True)
                Exit Sub
            Else
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Sigmet download success! Good size Data received from server.. ", "Wx_DownloadLocal", True, True)
                ' Both lists are cleared before parsing, so the duplicate check below only catches
                ' repeats inside this one response.
                ASA_Air_and_Sigmets.MetsList = Nothing
                ASA_Air_and_Sigmets.PirepsList = Nothing
                Dim icount1 As Integer = 0
                ' Consumes scource1 one record at a time; text after the last <=<= is ignored.
                While InStr(scource1, "<=<=", CompareMethod.Binary) > 0
                    Dim sigmetPoly As String = Nothing

                    Try
                        Dim sigmetID As String = Nothing
                        Dim sigmetTimeStart As String = Nothing
                        Dim sigmetTimeEnd As String = Nothing
                        Dim sigmetType As String = Nothing
                        Dim sigmetName As String = Nothing
                        Dim sigmettext As String = Nothing

                        ' InStr is 1-based: with the separator at position p, Substring(0, p - 1)
                        ' is the record and Substring(p + 3) starts just past the four separator
                        ' characters. Example: ab<=<=cd gives p = 3, record ab and remainder cd.
                        Dim seperaterec As String = scource1.Substring(0, InStr(scource1, "<=<=") - 1)
                        If InStr(scource1, "<=<=") > 0 Then
                            scource1 = scource1.Substring(InStr(scource1, "<=<=") + 3)
                        End If

                        ' Fields in order are id, start, end, type, name, polygon and text; the
                        ' text is whatever follows the sixth |, so it may itself contain |.
                        sigmetID = seperaterec.Substring(0, InStr(seperaterec, "|") - 1)
                        seperaterec = seperaterec.Substring(InStr(seperaterec, "|"))

                        sigmetTimeStart = seperaterec.Substring(0, InStr(seperaterec, "|") - 1)
                        seperaterec = seperaterec.Substring(InStr(seperaterec, "|"))

                        sigmetTimeEnd = seperaterec.Substring(0, InStr(seperaterec, "|") - 1)
                        seperaterec = seperaterec.Substring(InStr(seperaterec, "|"))

                        sigmetType = seperaterec.Substring(0, InStr(seperaterec, "|") - 1)
                        seperaterec = seperaterec.Substring(InStr(seperaterec, "|"))

                        sigmetName = seperaterec.Substring(0, InStr(seperaterec, "|") - 1)
                        seperaterec = seperaterec.Substring(InStr(seperaterec, "|"))

                        sigmetPoly = seperaterec.Substring(0, InStr(seperaterec, "|") - 1)
                        seperaterec = seperaterec.Substring(InStr(seperaterec, "|"))

                        sigmettext = seperaterec

                        Dim isexisting As Boolean = False
                        If ASA_Air_and_Sigmets.MetsList IsNot Nothing Then
                            For Each Airsigmetitem As ASA_Air_and_Sigmets.MetsStruct In ASA_Air_and_Sigmets.MetsList
                                ' A record matching an earlier one on name, both times and text is
                                ' skipped. The start and end strings go through CDate in the
                                ' current culture, and a string it cannot parse sends the record
                                ' into the catch.
                                If Airsigmetitem.MetName = sigmetName AndAlso Airsigmetitem.IssuedTime = CDate(sigmetTimeStart) AndAlso Airsigmetitem.ValidUntilTime = CDate(sigmetTimeEnd) AndAlso Airsigmetitem.MetText = sigmettext Then
                                    'sigmet downloaded and decoded earlier
                                    isexisting = True
                                    Exit For
                                End If
                            Next
                        End If
                        If isexisting = False Then
                            'Decode and parse data into sigmets and airmets, 1 for each record

                            Dim currentdatarec As ASA_Air_and_Sigmets.MetsStruct = New ASA_Air_and_Sigmets.MetsStruct

                            ' The type field is compared with the number 1 through Visual Basic
                            ' conversion, so 1 marks an airmet and any other number a sigmet;
                            ' non-numeric text throws into the catch.
                            If sigmetType = 1 Then
                                currentdatarec.IsAirmet = True
                            Else
                                currentdatarec.IsAirmet = False
                            End If
                            currentdatarec.IssuedTime = CDate(sigmetTimeStart)
                            currentdatarec.ValidUntilTime = CDate(sigmetTimeEnd)
                            currentdatarec.MetName = sigmetName
                            currentdatarec.MetText = sigmettext

                            ' Builds Boundaries from the polygon words. Words of one character are
                            ' ignored, and a word starting with a digit is joined with the next
                            ' word into one point, after which the checks look at the second word
                            ' of the pair. Example: 20N 30W TO 21N 31W gives entries 20N 30W, TO
                            ' and 21N 31W.
                            Dim polyarr As String() = sigmetPoly.Split(New Char() {" "c})
                            If polyarr IsNot Nothing Then
                                Dim uniquepolyref As String = Nothing

                                For polyindex = 0 To UBound(polyarr)
                                    Dim polyrefitem As String = polyarr(polyindex)
                                    If polyarr(polyindex) IsNot Nothing AndAlso polyarr(polyindex).Length > 1 Then
                                        If IsNumeric(polyarr(polyindex).Substring(0, 1)) AndAlso polyindex <> UBound(polyarr) Then
                                            polyrefitem = polyarr(polyindex) & " " & polyarr(polyindex + 1) 'Join the point with the next word
                                            polyindex = polyindex + 1 'Skip the next word
                                        End If
                                        ' On AND, or on && once a first entry exists, the first
                                        ' entry is appended again and this polygon ends, so the
                                        ' list finishes where it began. Both tests share one line,
                                        ' where And binds before Or.
                                        If polyarr(polyindex) = "AND" Or polyarr(polyindex) = "&&" And uniquepolyref IsNot Nothing Then
                                            If currentdatarec.Boundaries Is Nothing Then
                                                ReDim currentdatarec.Boundaries(0)
                                            Else
                                                ReDim Preserve currentdatarec.Boundaries(UBound(currentdatarec.Boundaries) + 1)
                                            End If

                                            currentdatarec.Boundaries(UBound(currentdatarec.Boundaries)).RefString = uniquepolyref
                                            Exit For
                                        End If
                                        ' An OR followed by LTG stops the boundary list at that
                                        ' point.
                                        If polyindex < UBound(polyarr) AndAlso (polyarr(polyindex) = "OR" Or polyarr(polyindex) = "AND") AndAlso polyarr(polyindex + 1) = "LTG" Then
                                            Exit For 'cant extract boxes with this method so stop
                                        End If

                                        ' Every other word except NOT becomes a boundary entry,
                                        ' and the first one stored is kept for the closing entry
                                        ' above.
                                        If polyarr(polyindex) <> "NOT" Then
                                            If currentdatarec.Boundaries Is Nothing Then
                                                ReDim currentdatarec.Boundaries(0)
                                            Else
                                                ReDim Preserve currentdatarec.Boundaries(UBound(currentdatarec.Boundaries) + 1)
                                            End If
                                            currentdatarec.Boundaries(UBound(currentdatarec.Boundaries)).RefString = polyrefitem
                                            If uniquepolyref Is Nothing Then uniquepolyref = polyrefitem
                                        End If
                                    End If
                                Next
                            End If
                            ' Each new record grows MetsList by one with ReDim Preserve, so list
                            ' order follows the response.
                            If ASA_Air_and_Sigmets.MetsList Is Nothing Then
                                ReDim ASA_Air_and_Sigmets.MetsList(0)
                            Else
                                ReDim Preserve ASA_Air_and_Sigmets.MetsList(UBound(ASA_Air_and_Sigmets.MetsList) + 1)
                            End If
                            ASA_Air_and_Sigmets.MetsList(UBound(ASA_Air_and_Sigmets.MetsList)) = currentdatarec
                        End If

                    Catch ex As Exception
                        If Not suppresserror Then
                            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err- Sigmet add into Lib Idx:" & icount1.ToString() & " Str:" & sigmetPoly & " Err:" & ex.Message, "Wx_DownloadLocal", False, True)
                        End If
                    End Try
                    icount1 = icount1 + 1
                End While

                ' Decode_Positions runs once, after all SIGMETs are in and before the PIREPs are
                ' read.
                ASA_Air_and_Sigmets.Decode_Positions()
                icount1 = 0
                ' The PIREP sentinel is skipped outright. Each record is
                ' lat|lon|location|aircraft|report|time, with Val for the coordinates, so
                ' unparsable text gives 0, and CDate for the time, which throws on a bad value and
                ' drops only that record.
                While InStr(scource2, "<=<=", CompareMethod.Binary) > 0 And Not scource2.StartsWith("timeoutreturnpirep")

                    Try
                        Dim pirepsLatitude As String = Nothing
                        Dim pirepslongitude As String = Nothing
                        Dim pirepsLocationText As String = Nothing
                        Dim pirepAircraftType As String = Nothing
                        Dim pirepPirepstring As String = Nothing
                        Dim pirepTimeStamp As String = Nothing

                        Dim seperaterec As String = scource2.Substring(0, InStr(scource2, "<=<=") - 1)
                        If InStr(scource2, "<=<=") > 0 Then
                            scource2 = scource2.Substring(InStr(scource2, "<=<=") + 3)
                        End If

                        pirepsLatitude = seperaterec.Substring(0, InStr(seperaterec, "|") - 1)
                        seperaterec = seperaterec.Substring(InStr(seperaterec, "|"))

                        pirepslongitude = seperaterec.Substring(0, InStr(seperaterec, "|") - 1)
                        seperaterec = seperaterec.Substring(InStr(seperaterec, "|"))

                        pirepsLocationText = seperaterec.Substring(0, InStr(seperaterec, "|") - 1)
                        seperaterec = seperaterec.Substring(InStr(seperaterec, "|"))

                        pirepAircraftType = seperaterec.Substring(0, InStr(seperaterec, "|") - 1)
                        seperaterec = seperaterec.Substring(InStr(seperaterec, "|"))

                        pirepPirepstring = seperaterec.Substring(0, InStr(seperaterec, "|") - 1)
                        seperaterec = seperaterec.Substring(InStr(seperaterec, "|"))

                        pirepTimeStamp = seperaterec

                        Dim currentdatarec As ASA_Air_and_Sigmets.PirepStruct = New ASA_Air_and_Sigmets.PirepStruct

                        currentdatarec.Latitude = Val(pirepsLatitude)
                        currentdatarec.Longitude = Val(pirepslongitude)
                        currentdatarec.LocationText = pirepsLocationText
                        currentdatarec.AicraftType = pirepAircraftType
                        currentdatarec.PirepString = pirepPirepstring
                        currentdatarec.UpdateDate = CDate(pirepTimeStamp)


                        If ASA_Air_and_Sigmets.PirepsList Is Nothing Then
                            ReDim ASA_Air_and_Sigmets.PirepsList(0)
                        Else
                            ReDim Preserve ASA_Air_and_Sigmets.PirepsList(UBound(ASA_Air_and_Sigmets.PirepsList) + 1)
                        End If
                        ASA_Air_and_Sigmets.PirepsList(UBound(ASA_Air_and_Sigmets.PirepsList)) = currentdatarec
                    Catch ex As Exception
                        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Metars Processing Error1 " & ex.Message, "Wx_DownloadLocal", False, True)
                    End Try
                    icount1 = icount1 + 1
                End While


                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Active Sigmets Updated in ASASigmetLib", "Wx_DownloadLocal", True, True)
            End If

            ' The update time is set even when some records failed to parse, but not on the early
            ' exit above or after an outer exception.
            ASA_Air_and_Sigmets.sigmetLastupdatetime = Now
        Catch ex As Exception
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err- Sigmet Download Error:" & ex.Message, "Wx_DownloadLocal", False, True)

        End Try
    End Sub

    ''' <summary>
    ''' Downloads airport or navaid station records by stationtype 0 or 1 (any other value leaves
    ''' the path empty) and returns them as a StationStruct array, or Nothing when no response
    ''' arrived or on an outer exception. Records are name|lat|lon|elevation in feet|name text,
    ''' separated by &lt;=&lt;=.
    ''' </summary>
    Public Shared Function Download_Station_Data(ByVal stationtype As Byte) As WorldData.Station.StationStruct()
        Try
            Dim sucdl As Boolean = False
            Dim datatooshort_retrycount As Integer = 0
            Dim decodingpriority As String = Nothing
            Dim hifisvr As Integer
            Dim hifisvr1 As String = Nothing
            Dim downloadstring As String = Nothing
            Dim downloadserverendb As String = Nothing
            Dim licensequery As String = Nothing
            Dim rawresult As String
            hifisvr = ASA_Synthesis.SynRand.Next(1, 4)
            Select Case hifisvr
                Case 1
                    hifisvr1 = "http://db2.wxserver.example"
                    decodingpriority = "/getcodesameorigin.php"
                Case 2
                    hifisvr1 = "http://db3.wxserver.example"
                    decodingpriority = "/getsigmetdecsvr.php"
                Case Else
                    hifisvr1 = "http://db.wxserver.example"
                    decodingpriority = "/getwxsigmetsquare.php"
            End Select
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Initiating Get Station Data update from server " & decodingpriority & "...", "Wx_DownloadLocal", True, True)

            Select Case stationtype
                Case 0
                    downloadserverendb = "/getairportsasa.php"
                Case 1
                    downloadserverendb = "/getnavaidsasa.php"
            End Select


            ' The licence query is built once and reused unchanged for every host tried.
            licensequery = "?licpid=" & HiFi_License.Licensekey
            licensequery = licensequery & "&serialID=" & HiFi_License.LC.Generate_MachineCode(ASA_Data.ASAAppData)

            downloadstring = hifisvr1 & downloadserverendb & licensequery
            datatooshort_retrycount = 0
            rawresult = DLFileText(downloadstring)
            sucdl = False
            If rawresult IsNot Nothing Then
                ' A body under 30 characters or without any | is rejected and starts the retries.
                If rawresult.Length < 30 Or InStr(rawresult, "|", CompareMethod.Binary) <= 0 Then 'Must have many |
                    rawresult = Nothing
                    sucdl = True
                End If
            End If

            ' Up to five retries, 5 s apart, rotating through the three hosts in a fixed order.
            While (rawresult Is Nothing Or sucdl) And datatooshort_retrycount < 5

                datatooshort_retrycount += 1


                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Retrying Download " & (datatooshort_retrycount + 1).ToString(), "Wx_DownloadLocal", True, True)

                System.Threading.Thread.Sleep(5000)

                Select Case hifisvr1
                    Case "http://db2.wxserver.example"
                        hifisvr1 = "http://db3.wxserver.example"
                        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Trying download3..", "Wx_DownloadLocal", True, True)
                    Case "http://db3.wxserver.example"
                        hifisvr1 = "http://db.wxserver.example"
                        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Trying download4..", "Wx_DownloadLocal", True, True)
                    Case Else
                        hifisvr1 = "http://db2.wxserver.example"
                        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Trying download6..", "Wx_DownloadLocal", True, True)
                End Select
                downloadstring = hifisvr1 & downloadserverendb & licensequery
                rawresult = DLFileText(downloadstring)
            End While

            Threading.Thread.Sleep(600)

            If rawresult Is Nothing Then
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Get Station Data update from server exited. Error occured - nil result", "Wx_DownloadLocal", True, True)
                Return Nothing
            Else
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Get Station Data update from server: Parsing data", "Wx_DownloadLocal", True, True)

                Dim stationstructS() As WorldData.Station.StationStruct = Nothing
                Dim idx As Integer = 0
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Downloading Station Data received - Reading Records and populating storage", "Wx_DownloadLocal", True, True)
                ' Each pass removes one record from the front of rawresult; the loop ends when no
                ' separator remains, ignoring any trailing text.
                While InStr(rawresult, "<=<=", CompareMethod.Binary) > 0
                    Dim stationname As String = String.Empty
                    Dim stationstruct As New WorldData.Station.StationStruct
                    Try
                        Dim name1 As String = Nothing
                        Dim lat1 As String = Nothing
                        Dim lon1 As String = Nothing
                        Dim elev As String = Nothing
                        Dim metartext As String = Nothing


                        ' Same 1-based InStr slicing as the SIGMET parser: the record is the text
                        ' before the separator, and the remainder starts after its four
                        ' characters.
                        Dim sourceline1 As String = rawresult.Substring(0, InStr(rawresult, "<=<=") - 1)
                        rawresult = rawresult.Substring(InStr(rawresult, "<=<=") + 3)

                        name1 = sourceline1.Substring(0, InStr(sourceline1, "|") - 1)
                        stationname = name1
                        sourceline1 = sourceline1.Substring(InStr(sourceline1, "|"))

                        lat1 = sourceline1.Substring(0, InStr(sourceline1, "|") - 1)
                        sourceline1 = sourceline1.Substring(InStr(sourceline1, "|"))

                        lon1 = sourceline1.Substring(0, InStr(sourceline1, "|") - 1)
                        sourceline1 = sourceline1.Substring(InStr(sourceline1, "|"))

                        elev = sourceline1.Substring(0, InStr(sourceline1, "|") - 1)

                        ' Everything after the fourth | becomes the name text, | characters
                        ' included.
                        Try
                            sourceline1 = sourceline1.Substring(InStr(sourceline1, "|"))
                            metartext = sourceline1
                        Catch ex As Exception
                        End Try

                        If name1 IsNot Nothing Then
                            ' Example: abcd|1.5|-2.25|100|Some Field gives ICAOID ABCD, Latitude
                            ' 1.5, Longitude -2.25, ElevationM converted from 100 feet and Name
                            ' Some Field. Val reads leading numeric text and gives 0 when there is
                            ' none, so bad coordinates become 0 rather than an error.
                            stationstruct = New WorldData.Station.StationStruct With {
                                            .ICAOID = UCase(name1),
                                            .Latitude = Val(lat1),
                                            .Longitude = Val(lon1),
                                            .ElevationM = AvMath.Conversion.FeetToMeters(CInt(Val(elev)))
                                }
                            If metartext IsNot Nothing Then
                                stationstruct.Name = metartext
                            End If


                            If stationstructS Is Nothing Then
                                ReDim stationstructS(0)

                            Else
                                ReDim Preserve stationstructS(UBound(stationstructS) + 1)
                            End If

                            stationstructS(UBound(stationstructS)) = stationstruct
                        End If

                    Catch ex As Exception
                        ' A malformed record is logged with its index and name and skipped; idx
                        ' counts every record, kept or not.
                        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err- StationData Setup Idx:" & idx.ToString() & " Str:" & stationname & " Err:" & ex.Message, "Wx_DownloadLocal", False, True)
                    End Try
                    idx = idx + 1
                End While
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Downloading Stations Database - Update Completed", "Wx_DownloadLocal", True, True)
                Return stationstructS
            End If
        Catch ex As Exception
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Error- StationData: " & ex.Message, "Wx_DownloadLocal", False, True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same download, retry and slicing pattern as Download_Station_Data, for VOR (stationtype 0)
    ''' or NDB (1) records with one more field: name|lat|lon|elevation in feet|frequency|name text.
    ''' </summary>
    Public Shared Function Download_VORNDB_Data(ByVal stationtype As Byte) As WorldData.Station.VORNDBStruct()
        Try
            Dim sucdl As Boolean = False
            Dim datatooshort_retrycount As Integer = 0
            Dim decodingpriority As String = Nothing
            Dim hifisvr As Integer
            Dim hifisvr1 As String = Nothing
            Dim downloadstring As String = Nothing
            Dim downloadserverendb As String = Nothing
            Dim licensequery As String = Nothing
            Dim rawresult As String
            hifisvr = ASA_Synthesis.SynRand.Next(1, 4)
            Select Case hifisvr
                Case 1
                    hifisvr1 = "http://db2.wxserver.example"
                    decodingpriority = "/getcodesameorigin.php"
                Case 2
                    hifisvr1 = "http://db3.wxserver.example"
                    decodingpriority = "/getsigmetdecsvr.php"
                Case Else
                    hifisvr1 = "http://db.wxserver.example"
                    decodingpriority = "/getwxsigmetsquare.php"
            End Select
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Initiating Get Vor ndb Data update from server " & decodingpriority & "...", "Wx_DownloadLocal", True, True)

            Select Case stationtype
                Case 0
                    downloadserverendb = "/getniavds.php"
                Case 1
                    downloadserverendb = "/getndbds.php"
            End Select


            licensequery = "?licpid=" & HiFi_License.Licensekey
            licensequery = licensequery & "&serialID=" & HiFi_License.LC.Generate_MachineCode(ASA_Data.ASAAppData)

            downloadstring = hifisvr1 & downloadserverendb & licensequery
            datatooshort_retrycount = 0
            rawresult = DLFileText(downloadstring)
            sucdl = False
            If rawresult IsNot Nothing Then
                If rawresult.Length < 30 Or InStr(rawresult, "|", CompareMethod.Binary) <= 0 Then 'Must have many |
                    rawresult = Nothing
                    sucdl = True
                End If
            End If

            While (rawresult Is Nothing Or sucdl) And datatooshort_retrycount < 5

                datatooshort_retrycount += 1


                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Retrying Vor ndb Download " & (datatooshort_retrycount + 1).ToString(), "Wx_DownloadLocal", True, True)

                System.Threading.Thread.Sleep(5000)

                Select Case hifisvr1
                    Case "http://db2.wxserver.example"
                        hifisvr1 = "http://db3.wxserver.example"
                        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Trying download3..", "Wx_DownloadLocal", True, True)
                    Case "http://db3.wxserver.example"
                        hifisvr1 = "http://db.wxserver.example"
                        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Trying download4..", "Wx_DownloadLocal", True, True)
                    Case Else
                        hifisvr1 = "http://db2.wxserver.example"
                        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Trying download6..", "Wx_DownloadLocal", True, True)
                End Select
                downloadstring = hifisvr1 & downloadserverendb & licensequery
                rawresult = DLFileText(downloadstring)
            End While

            Threading.Thread.Sleep(600)

            If rawresult Is Nothing Then
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Get Vor ndb Data update from server exited. Error occured - nil result", "Wx_DownloadLocal", True, True)
                Return Nothing
            Else
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Get Vor ndb Data update from server: Parsing data", "Wx_DownloadLocal", True, True)

                Dim vorndbstructS() As WorldData.Station.VORNDBStruct = Nothing
                Dim idx As Integer = 0
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Downloading Vor ndb Data received - Reading Records and populating storage", "Wx_DownloadLocal", True, True)
                While InStr(rawresult, "<=<=", CompareMethod.Binary) > 0
                    Dim stationname As String = String.Empty
                    Dim vorndbstruct As New WorldData.Station.VORNDBStruct
                    Try
                        Dim name1 As String = Nothing
                        Dim lat1 As String = Nothing
                        Dim lon1 As String = Nothing
                        Dim elev As String = Nothing
                        Dim metartext As String = Nothing


                        Dim sourceline1 As String = rawresult.Substring(0, InStr(rawresult, "<=<=") - 1)
                        rawresult = rawresult.Substring(InStr(rawresult, "<=<=") + 3)

                        name1 = sourceline1.Substring(0, InStr(sourceline1, "|") - 1)
                        stationname = name1
                        sourceline1 = sourceline1.Substring(InStr(sourceline1, "|"))

                        lat1 = sourceline1.Substring(0, InStr(sourceline1, "|") - 1)
                        sourceline1 = sourceline1.Substring(InStr(sourceline1, "|"))

                        lon1 = sourceline1.Substring(0, InStr(sourceline1, "|") - 1)
                        sourceline1 = sourceline1.Substring(InStr(sourceline1, "|"))

                        elev = sourceline1.Substring(0, InStr(sourceline1, "|") - 1)
                        sourceline1 = sourceline1.Substring(InStr(sourceline1, "|"))

                        Dim freq As String = sourceline1.Substring(0, InStr(sourceline1, "|") - 1)

                        Try
                            sourceline1 = sourceline1.Substring(InStr(sourceline1, "|"))
                            metartext = sourceline1
                        Catch ex As Exception
                        End Try

                        If name1 IsNot Nothing Then
                            ' Example: abc|1.5|2.5|300|113.1|Some Name gives Ident ABC, Lat 1.5,
                            ' Lon 2.5, Freq 113.1 and Elev converted from 300 feet.
                            vorndbstruct = New WorldData.Station.VORNDBStruct With {
                                            .Ident = UCase(name1),
                                            .Lat = Val(lat1),
                                            .Lon = Val(lon1),
                                            .Elev = AvMath.Conversion.FeetToMeters(CInt(Val(elev))),
                                            .Freq = Val(freq)
                                }
                            If metartext IsNot Nothing Then
                                vorndbstruct.Name = metartext
                            End If

                            ' Type follows stationtype rather than the data: 0 gives VOR and any
                            ' other value NDB.
                            Select Case stationtype
                                Case 0
                                    vorndbstruct.Type = "VOR"
                                Case Else
                                    vorndbstruct.Type = "NDB"
                            End Select

                            If vorndbstructS Is Nothing Then
                                ReDim vorndbstructS(0)

                            Else
                                ReDim Preserve vorndbstructS(UBound(vorndbstructS) + 1)
                            End If

                            vorndbstructS(UBound(vorndbstructS)) = vorndbstruct
                        End If

                    Catch ex As Exception
                        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err- Vor ndb Data Setup Idx:" & idx.ToString() & " Str:" & stationname & " Err:" & ex.Message, "Wx_DownloadLocal", False, True)
                    End Try
                    idx = idx + 1
                End While
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Downloading Vor ndb Database - Update Completed", "Wx_DownloadLocal", True, True)
                Return vorndbstructS
            End If
        Catch ex As Exception
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Error- Vor ndb Data: " & ex.Message, "Wx_DownloadLocal", False, True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Replaces the departure and destination METARs with text from an online server named by a
    ''' config lookup. Runs only when the flight plan has a destination ICAO, and the server address
    ''' is looked up once and cached in vatsimmetarserver.
    ''' </summary>
    Public Shared Sub Download_VATSIM()
        Dim fphandledest As FlightPlan.FPStruct = FlightPlan.FlightPlanData 'get flightplan
        If fphandledest.Destination.AirportICAO IsNot Nothing Then
            Dim vatsimresult As String = Nothing
            Dim blueprinturl As String = Nothing

            'Look up the online METAR server once
            If vatsimmetarserver Is Nothing Then
                blueprinturl = "http://config.wxserver.example/catalog/asav1blueprint.php?v=vatsimdl_aca"
                vatsimresult = DLFileText(blueprinturl)
                If vatsimresult IsNot Nothing Then
                    ' The value starts right after vatsim=: InStr gives the 1-based position p of
                    ' the v, so the 0-based start is p - 1 + 7 = p + 6. Substring takes 100
                    ' characters from there, so the response needs at least that many after the
                    ' key.
                    Dim keyposition As Integer = InStr(vatsimresult, "vatsim=", CompareMethod.Binary)
                    If keyposition > 0 Then
                        Dim serverstr As String = vatsimresult.Substring(keyposition + 6, 100)
                        ' The value ends at the first ;, or otherwise keeps text up to the first 0
                        ' and three characters after it. Only a value beginning with http is
                        ' cached.
                        If InStr(serverstr, ";", CompareMethod.Binary) > 0 Then
                            serverstr = serverstr.Substring(0, InStr(serverstr, ";", CompareMethod.Binary) - 1)
                        Else
                            serverstr = serverstr.Substring(0, InStr(serverstr, "0", CompareMethod.Binary) + 3)
                        End If
                        If serverstr IsNot Nothing And serverstr.StartsWith("http") Then
                            vatsimmetarserver = serverstr
                        End If
                    End If
                End If
            End If

            If vatsimmetarserver IsNot Nothing Then
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Downloading online METARs for departure and destination", "Wx_DownloadLocal", True, True)

                vatsimresult = DLFileText(vatsimmetarserver & "?id=" & FlightPlan.FlightPlanData.Departure.AirportICAO)
                If vatsimresult IsNot Nothing Then
                    ' Only METAR and LastSourceUpdate are changed on the fetched record before it
                    ' is set back.
                    Dim departurewx As WorldData.Weather.WeatherType = Weather.GetPointData(FlightPlan.FlightPlanData.Departure.AirportICAO)
                    ' A multi-line reply is cut before its first line feed and one more character,
                    ' which removes the CR of a CR LF ending. Example: text followed by CR LF
                    ' keeps just the text. An = is then appended as the report terminator before
                    ' storing.
                    If InStr(vatsimresult, vbLf, CompareMethod.Binary) > 0 Then
                        vatsimresult = vatsimresult.Substring(0, InStr(vatsimresult, vbLf, CompareMethod.Binary) - 2)
                    End If
                    departurewx.SourceStrings.METAR = vatsimresult & "="
                    departurewx.LastSourceUpdate = Now
                    Weather.SetPointData(departurewx)
                End If

                ' The destination goes through the same trimming and storing as the departure;
                ' each side is updated only when its own fetch returned text.
                vatsimresult = DLFileText(vatsimmetarserver & "?id=" & FlightPlan.FlightPlanData.Destination.AirportICAO)
                If vatsimresult IsNot Nothing Then
                    Dim destinationwx As WorldData.Weather.WeatherType = Weather.GetPointData(FlightPlan.FlightPlanData.Destination.AirportICAO)
                    If InStr(vatsimresult, vbLf, CompareMethod.Binary) > 0 Then
                        vatsimresult = vatsimresult.Substring(0, InStr(vatsimresult, vbLf, CompareMethod.Binary) - 2)
                    End If
                    destinationwx.SourceStrings.METAR = vatsimresult & "="
                    destinationwx.LastSourceUpdate = Now
                    Weather.SetPointData(destinationwx)
                End If
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Online METARs for departure and destination updated", "Wx_DownloadLocal", False, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes a fixed ASCII string through Parse_and_Store_ByteArr, so it takes the same registry,
    ''' file and record path as a downloaded file.
    ''' </summary>
    Public Shared Sub PopHurricaneData()
        Dim hurricanesource As String = Nothing

        hurricanesource = "3XAB,Katrina,27.21.58.86,-89.02.02.249,1,2018-09-25 17:11:05.000|~|" &
            "5XAB,Hugo,26.21.58.86,-88.02.02.249,1,2018-09-25 17:11:05.000|~|"

        Dim msgby As New System.Text.ASCIIEncoding
        Parse_and_Store_ByteArr(msgby.GetBytes(hurricanesource))


    End Sub

    ''' <summary>
    ''' Replays a saved gzip weather file, such as one from
    ''' SaveFileBinaryCompressed_ByteArr_CurrentWx, through Parse_and_Store_ByteArr. A missing file
    ''' is logged and skipped; any error is logged and not thrown.
    ''' </summary>
    Public Shared Sub Load_Global_Wx(ByVal Wxfile As String)
        Try

            If Dir(Wxfile) = String.Empty Then
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Wx file not present, skip load wx file process" & Wxfile, "Wx_DownloadLocal", False, True)
                Exit Sub
            End If
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Starting Wx file load process with file: " & Wxfile, "Wx_DownloadLocal", False, True)

            Dim Stream1 As FileStream
            Dim BufferSize As Integer
            Dim Buffer As Byte()
            Dim MemoryStream1 As MemoryStream
            Dim GzipStream1 As System.IO.Compression.GZipStream
            Buffer = Nothing


            Stream1 = New FileStream(Wxfile, FileMode.Open)
            ' The whole compressed file is read into memory and the file closed before
            ' decompression starts, so the file stays open only briefly.
            ReDim Buffer(CInt(Stream1.Length) - 1)
            Stream1.Read(Buffer, 0, Stream1.Length)
            Stream1.Close()
            Stream1.Dispose()
            Dim uncompressbuffer As Byte()
            uncompressbuffer = Nothing
            MemoryStream1 = New MemoryStream(Buffer)
            GzipStream1 = New GZipStream(MemoryStream1, CompressionMode.Decompress, False)
            BufferSize = 2048
            If GzipStream1 IsNot Nothing Then
                Dim partarraybuffer(BufferSize - 1) As Byte
                Dim longReadLengthActual As Long
                Do
                    ' Chunked growth as in LoadFileBinaryCompressed_Bytearr; an empty archive
                    ' yields a zero-length array, which the splitter turns into no records.
                    longReadLengthActual = GzipStream1.Read(partarraybuffer, 0, BufferSize)
                    If uncompressbuffer Is Nothing Then
                        ReDim uncompressbuffer(longReadLengthActual - 1)
                    Else
                        ReDim Preserve uncompressbuffer(UBound(uncompressbuffer) + longReadLengthActual)
                    End If
                    Array.Copy(partarraybuffer, 0, uncompressbuffer, UBound(uncompressbuffer) - longReadLengthActual + 1, longReadLengthActual)
                Loop Until longReadLengthActual < 1 ' continue until it reads no bytes

            End If
            Buffer = Nothing
            GzipStream1.Close()
            GzipStream1.Dispose()

            Parse_and_Store_ByteArr(uncompressbuffer)

            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Saved Wx file read and parse completed.. ", "Wx_DownloadLocal", False, True)

        Catch ex As Exception
            HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Err: During Wx file load: " & ex.Message, "Wx_DownloadLocal", False, True)

        End Try
    End Sub


    ''' <summary>
    ''' Downloads weather for a station list in groups of up to 100 and parses each group's text
    ''' with Parse_and_Store_Old. A group that still fails after five retries is logged and skipped,
    ''' while a response containing ERROR stops the whole run.
    ''' </summary>
    Public Shared Sub Download_Local_Wx(ByVal ReqDate As DateTime, ByVal ReqHour As Byte)
        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Starting ASALocal Wx DL-" & ReqDate.ToString() & " Hours:" & ReqHour.ToString("00") & " UTC", "Wx_DownloadLocal", False, True)
        Dim timestrcode As String

        Dim localstationlist As ArrayList = GetDownloadStationList()
        Dim fbdat1 As New FetchBlockStruct
        ReDim fbdat1.Block(0)
        ReDim fbdat1.Block(0).Item(0)
        ' Packs stations into blocks of at most 100. Example: 250 stations give blocks of 100, 100
        ' and 50, because index 100 finds Item at upper bound 99 and opens a new block. An empty
        ' list still leaves one block with one empty slot, so one request is sent.
        For pidx = 0 To localstationlist.Count - 1
            If UBound(fbdat1.Block(UBound(fbdat1.Block)).Item) = 99 Then
                If pidx <> 0 Then
                    ReDim Preserve fbdat1.Block(UBound(fbdat1.Block) + 1)
                End If
                ReDim fbdat1.Block(UBound(fbdat1.Block)).Item(0)
            Else
                If pidx <> 0 Then
                    ReDim Preserve fbdat1.Block(UBound(fbdat1.Block)).Item(UBound(fbdat1.Block(UBound(fbdat1.Block)).Item) + 1)
                End If
            End If
            fbdat1.Block(UBound(fbdat1.Block)).Item(UBound(fbdat1.Block(UBound(fbdat1.Block)).Item)) = localstationlist.Item(pidx)
        Next

        If ReqDate.ToString("yyyyMMdd") = Now.ToUniversalTime.ToString("yyyyMMdd") And ReqHour = Val(Now.ToUniversalTime.ToString("HH")) Then
            timestrcode = "Now"
        Else
            timestrcode = ReqDate.ToString("yyyyMMdd") & ReqHour.ToString("00")
        End If

        Dim vscounter As Integer = 0
        Dim blockcount As Integer = UBound(fbdat1.Block) + 1

        Dim downloadstr1 As String = Nothing
        Dim rawresultwx As String = Nothing
        Dim connect_retry1 As Integer = 0
        For dlblockcount = 0 To UBound(fbdat1.Block)
            vscounter = dlblockcount + 1
            downloadstr1 = "http://io.wxserver.example/getwxdatasvr.php?time=" & timestrcode

            downloadstr1 = downloadstr1 & "&licpid=" & HiFi_License.Licensekey
            downloadstr1 = downloadstr1 & "&serialID=" & HiFi_License.LC.Generate_MachineCode(ASA_Data.ASAAppData)
            downloadstr1 = downloadstr1 & "&WXCOUNTNr=TEMP"
            ' Station ids are appended straight after the fixed parameters and joined by single
            ' spaces.
            For stationcount = 0 To UBound(fbdat1.Block(dlblockcount).Item)
                downloadstr1 = downloadstr1 & fbdat1.Block(dlblockcount).Item(stationcount)
                If stationcount <> UBound(fbdat1.Block(dlblockcount).Item) Then
                    downloadstr1 = downloadstr1 & " "
                End If
            Next

            connect_retry1 = 0
            rawresultwx = DLFileText(downloadstr1)
            ' = Nothing is also True for an empty body, so empty replies are retried too, up to
            ' five times 5 s apart.
            While rawresultwx = Nothing And connect_retry1 < 5
                connect_retry1 = connect_retry1 + 1
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Retrying Wx D/L No " & vscounter.ToString("n0") & "/" & blockcount.ToString("n0") & "...", "Wx_DownloadLocal", False, True)

                System.Threading.Thread.Sleep(5000)
                rawresultwx = DLFileText(downloadstr1)

            End While

            If rawresultwx = Nothing Then
                HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Error - Wx D/L failed for group " & vscounter.ToString("n0") & "/" & blockcount.ToString("n0") & "...", "Wx_DownloadLocal", False, True)
            Else
                ' InStr is case-sensitive here (Binary), so only uppercase ERROR stops the run;
                ' groups parsed before it stay stored.
                If InStr(rawresultwx, "ERROR", CompareMethod.Binary) <> 0 Then
                    HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "Wx server returned an error, local download stopped", "Wx_DownloadLocal", False, True)
                    Exit Sub
                End If
                Parse_and_Store_Old(rawresultwx)
            End If

        Next

        HiFi_Logging.LogMessage(ASA_Data.ASAAppData, "WxServerDL proc completed for this hour.. ", "Wx_DownloadLocal", False, True)
    End Sub


    Public Shared Function GetDownloadStationList() As ArrayList

        Dim charpending As Integer = 0
        Dim slowdownperiod As Integer = 15
        Dim tempstationlist As ArrayList = New ArrayList
        Dim idx1 As Integer = 0
        Do
            If charpending >= slowdownperiod Then
                charpending = 0
                System.Threading.Thread.Sleep(1)
            Else
                charpending += 1
            End If

            idx1 = idx1 + 1
        Loop Until idx1 > 0


        Return tempstationlist
    End Function

    ''' <summary>
    ''' Groups station ids for Download_Local_Wx: each Block holds up to 100 ids in its Item array.
    ''' </summary>
    Public Structure FetchBlockStruct
        Dim Block() As FBDataStruct
    End Structure

    Public Structure FBDataStruct
        Dim Item() As String
    End Structure

    ''' <summary>
    ''' System.Timers.Timer raises this on a thread-pool thread, not the UI thread; it only bumps
    ''' the shared progress value by 5.
    ''' </summary>
    Private Shared Sub pTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles pTimer.Elapsed
        ASA_Data.mMainUI.progDownload += 5

    End Sub

End Class

''' <summary>
''' Converts files between a plain form and a packed "gfx" form: the packed form is gzip output
''' whose first 21 bytes are shifted by 112 modulo 256. CryptFileProcess picks the direction from
''' the file-name suffix and calls Convert_Native_to_GFX or Convert_GFX_to_Native, each of which
''' reads the whole source into memory and writes its result beside it. LogMessage appends
''' timestamped lines to a file in a folder held in the shared _FSXEAppData, which it fills on first
''' use. The shared logging flag only governs success messages, while failures are logged
''' regardless.
''' </summary>
Public Class Crypt

    ''' <summary>
    ''' When True, successful conversions are logged as well as failures.
    ''' </summary>
    Public Shared logging As Boolean = False
    ''' <summary>
    ''' Log folder; LogMessage sets it under the user's application-data folder when it is still
    ''' Nothing, so assigning it beforehand redirects the logs.
    ''' </summary>
    Public Shared _FSXEAppData As String = Nothing

    Public Shared Sub Convert_GFX_to_Native(ByVal file As String)
        Try
            ' Drops the last three characters, e.g. a.bmpgfx → a.bmp; CryptFileProcess only calls
            ' this for names ending in "gfx".
            Dim outfile As String = file.Substring(0, file.Length - 3)
            Dim fsin As New System.IO.FileStream(file, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            Dim gzipData As Byte()
            Try
                ' New Byte(20) has 21 elements, and only its length is used; each header byte gets
                ' +112 modulo 256, undoing the −112 of Convert_Native_to_GFX, e.g. 175 + 112 = 287
                ' → 31.
                ReDim gzipData(fsin.Length - 1)
                Dim shiftedHeader As Byte()
                shiftedHeader = New Byte(20) {}
                fsin.Position = 0
                For i As Integer = 0 To shiftedHeader.Length - 1
                    Dim bb As Byte = fsin.ReadByte()
                    Dim rb As Integer = bb + 112
                    If rb > 255 Then rb -= 256
                    bb = CByte(rb)
                    gzipData(i) = bb
                Next
                ' The bytes after the header are copied unchanged in one Read.
                fsin.Position = shiftedHeader.Length
                fsin.Read(gzipData, shiftedHeader.Length, fsin.Length - shiftedHeader.Length)
            Finally
                fsin.Close()
            End Try
            Dim ms As IO.MemoryStream = New IO.MemoryStream(gzipData)
            Dim decstream As IO.Compression.GZipStream = New IO.Compression.GZipStream(ms, IO.Compression.CompressionMode.Decompress)
            Dim buffer As Integer = 1000
            Dim data(buffer - 1) As Byte
            ' FileMode.Create overwrites any existing file of the plain name.
            Dim fs As New System.IO.FileStream(outfile, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.Write)
            Try
                Dim bytes As Long
                Do
                    ' Copies in 1000-byte chunks until Read returns 0 at the end of the stream.
                    bytes = decstream.Read(data, 0, buffer)
                    fs.Write(data, 0, CInt(bytes))
                Loop While bytes >= 1
            Catch
                ' A corrupt or truncated packed file leaves no partial file under the plain name.
                fs.Close()
                IO.File.Delete(outfile)
                Throw
            Finally
                decstream.Close()
                fs.Close()
            End Try
            decstream = Nothing
            If Crypt.logging = True Then LogMessage("FGX -> Native: " & file, "Crypt")
        Catch ex As Exception
            ' The failure is logged and rethrown, so CryptFileProcess falls back to returning the
            ' packed path.
            LogMessage("FGX -> Native: " & file & " Errors follow: " & ex.Message, "Crypt")
            Throw
        End Try
    End Sub

    Public Shared Sub Convert_Native_to_GFX(ByVal file As String)
        Try
            Dim sourceStream As New System.IO.FileStream(file, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            Dim filedata(0 To sourceStream.Length - 1) As Byte
            sourceStream.Read(filedata, 0, filedata.Length)
            Dim ms As IO.MemoryStream = New IO.MemoryStream
            ' leaveOpen True lets closing ZipStream write the gzip trailer into ms while ms stays
            ' readable; reading ms before that Close would give incomplete data.
            Dim ZipStream As IO.Compression.GZipStream = New IO.Compression.GZipStream(ms, IO.Compression.CompressionMode.Compress, True)
            ZipStream.Write(filedata, 0, filedata.Length)
            ZipStream.Close()
            sourceStream.Close()
            ms.Position = 0
            Dim packedData() As Byte
            ReDim packedData(0 To ms.Length - 1)
            Dim shiftedHeader As Byte()
            shiftedHeader = New Byte(20) {}
            For i As Integer = 0 To shiftedHeader.Length - 1
                Dim bb As Byte = ms.ReadByte()
                Dim rb As Integer = bb - 112
                ' E.g. a byte of 31 gives 31 − 112 = −81, stored as 175.
                If rb < 0 Then rb += 256
                bb = CByte(rb)
                packedData(i) = bb
            Next
            ms.Position = shiftedHeader.Length
            ms.Read(packedData, shiftedHeader.Length, ms.Length - shiftedHeader.Length)
            ' The packed file is written beside the source, whose name gains "gfx" (a.bmp -> a.bmpgfx,
            ' which Convert_GFX_to_Native turns back into a.bmp); the source is left unchanged.
            Dim outfile As String = file & "gfx"
            Dim fs As New System.IO.FileStream(outfile, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.Write)
            Try
                fs.Write(packedData, 0, packedData.Length)
            Finally
                fs.Close()
            End Try
            ms.Close()
            filedata = Nothing
            packedData = Nothing
            If Crypt.logging = True Then LogMessage("Native -> FGX : " & file, "Crypt")
        Catch ex As Exception
            ' Here the error is logged but not rethrown, so CryptFileProcess returns procfile as
            ' on success.
            LogMessage("Native -> FGX: " & file & " Error: " & ex.Message, "Crypt")
        End Try
    End Sub

    ''' <summary>
    ''' Unpacking returns the produced file's path, or the packed path when the unpacking fails, but
    ''' packing returns the input path rather than the new "gfx" path.
    ''' </summary>
    Public Shared Function CryptFileProcess(ByVal procfile As String) As String
        Try
            ' The suffix test is case-sensitive, so a name ending in "GFX" is packed again rather
            ' than unpacked.
            If procfile.EndsWith("gfx") = True Then
                Convert_GFX_to_Native(procfile)
                Dim newfile As String = procfile.Substring(0, procfile.Length - 3)
                Return newfile
            Else
                Convert_Native_to_GFX(procfile)
                Return procfile
            End If
        Catch ex As Exception
            LogMessage("CryptFileProcess: " & procfile & " Errors follow: " & ex.Message, "Crypt")
            Return procfile
        End Try
    End Function

    Public Shared Sub LogMessage(ByVal message As String, ByVal logname As String)
        If _FSXEAppData Is Nothing Then
            _FSXEAppData = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\FSXEditor"
        End If
        ' logname is used as the file name as given, and messages are appended; the folder is made
        ' on first use, since this also runs from the error handlers above.
        IO.Directory.CreateDirectory(_FSXEAppData)
        ' Each call opens, appends and closes the file, so every message is written to disk before
        ' LogMessage returns.
        Using Str As System.IO.StreamWriter = System.IO.File.AppendText(_FSXEAppData & "\" & logname)
            Log(message, Str)
            Str.Close()
        End Using
    End Sub

    Public Shared Sub Log(ByVal logMessage As String, ByVal w As IO.TextWriter)
        ' Lines start with the long time and then the long date in the current culture's formats.
        Dim str As String = DateTime.Now.ToLongTimeString()
        str = str & " " & DateTime.Now.ToLongDateString()
        w.WriteLine(str & ": " & logMessage)
        w.Flush()
    End Sub

End Class

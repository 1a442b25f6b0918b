Option Explicit On
Option Strict On

Imports System
Imports System.IO

#Region "INI FIle"
''' <summary>
''' Shared helpers for settings files made of "[section]" headers and "key=value" lines. Every
''' method opens and closes its own stream, so no state is kept between calls.
''' </summary>
Public Class DraroFen_INIFile

    ''' <summary>
    ''' Pass a string array for the value variable
    ''' and it will be parsed to the INI file
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Public Shared Sub WriteIni(ByVal filename As String, ByVal value() As String)

        'Delete the file if it exists
        If File.Exists(filename) Then
            'Yes
            Kill(filename)
        End If

        ' The old file is deleted first, so this always replaces the content rather than adding to
        ' it. Each array entry is written as one line, exactly as given.
        Dim Writer As StreamWriter
        Dim count As Integer
        Writer = New StreamWriter(filename)

        ' A Nothing array still leaves an empty file behind.
        If (value IsNot Nothing) Then
            For count = 0 To value.Length - 1
                Writer.WriteLine(value(count))
            Next
        End If

        Writer.Flush()
        Writer.Close()


    End Sub

    ''' <summary>
    ''' Append sectionname and/or key/value to existing file.
    ''' If file Does does not exist then it is created
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Public Shared Sub AppendIni(ByVal filename As String, ByVal value() As String)
        ' count starts at zero and also serves as the buffer length while reading.
        Dim count As Integer
        Dim join As Integer = 0
        Dim Reader As StreamReader
        Dim Writer As StreamWriter


        Dim bufferstr() As String = Nothing

        ' Any error here is passed on to the caller, so a failed append is not silent.
        Try

            ' The whole file is read, deleted and written back with the new lines after the old
            ' ones. The new lines are not merged into an existing section of the same name.
            If File.Exists(filename) Then
                'Read the ini file to find the location of where to append the section.
                'populate the buffer with the data from the original location.
                'We'll write this to the new file
                Reader = New StreamReader(filename)
                Do While Not Reader.EndOfStream

                    ' The first line needs a plain ReDim because the array starts as Nothing.
                    ' Later lines grow it by one slot with Preserve.
                    If (count = 0) Then
                        ReDim bufferstr(count)
                    Else
                        ReDim Preserve bufferstr(count)
                    End If
                    bufferstr(count) = Reader.ReadLine()
                    count = count + 1
                Loop
                Reader.Close()

                'Delete the file and re-write with the new section
                'and the existing file content
                Kill(filename)
                Writer = New StreamWriter(filename)

                'Write original file data
                If (bufferstr IsNot Nothing) Then
                    For count = 0 To bufferstr.Length - 1
                        Writer.WriteLine(bufferstr(count))
                    Next
                End If

                'add the section to the file
                If (value IsNot Nothing) Then
                    For count = 0 To value.Length - 1
                        Writer.WriteLine(value(count))
                    Next
                End If

                Writer.Flush()
                Writer.Close()
                Exit Sub

            Else
                ' With no file to append to, this is the same as a full write.
                WriteIni(filename, value)
                Exit Sub
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub


    ''' <summary>
    '''  Retrieve the value of the section key 
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <param name="section">Section name to search</param>
    ''' <param name="key"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ReadIni(ByVal filename As String, ByVal section As String, ByVal key As String, Optional ByVal writeToLog As Boolean = False, Optional ByVal LogPath As String = Nothing, Optional ByVal logname As String = Nothing) As String
        ' Returns Nothing when the file is missing, when the section or key is not found, or when
        ' reading fails.
        Dim o As String = Nothing
        Dim Value_in_section As String = Nothing
        Dim Value_in_Key As String = Nothing

        Dim value As String = ""
        Dim ReadStream As StreamReader



        If File.Exists(filename) Then

            ReadStream = New StreamReader(filename)

            Try
                While (value IsNot Nothing)
                    value = ReadStream.ReadLine
                    Value_in_section = getSearchLineType(value.Trim())
                    ' Lines read by this outer loop are logged, and only when both a log folder
                    ' and a log file name are given. Lines read while searching inside the matched
                    ' section are not logged.
                    If (writeToLog) Then
                        If (LogPath IsNot Nothing) And (logname IsNot Nothing) Then
                            'Write the file data into the log
                            DraroFen_Logging.LogMessage(LogPath, "INI Values= " + value, logname, False)

                        End If
                    End If
                    If (Value_in_section = "Section") Then

                        'Check if the requested section has been found
                        Dim compStr As String = getSectionName(value.Trim())
                        ' Section names match case-insensitively and ignore surrounding spaces, so
                        ' "[ engine ]" matches a request for "Engine".
                        If (compStr.ToLower() = section.Trim.ToLower()) Then

                            While (value IsNot Nothing)
                                value = ReadStream.ReadLine
                                If (value IsNot Nothing) Then
                                    Value_in_section = getSearchLineType(value.Trim())
                                    If (Value_in_section = "Section") Then
                                        Exit While
                                    End If
                                    If (Value_in_section = "Key") Then
                                        Value_in_Key = getKeyName(value.Trim())
                                        ' Key names match the same way. The value is trimmed
                                        ' before its comment is cut off, so "Speed = 120 ; knots"
                                        ' gives "120 " with the space kept.
                                        If (Value_in_Key.ToLower().Trim() = key.ToLower().Trim()) Then
                                            o = getKeyValue(value.Trim())
                                            ' The early Return skips the close after the loop, so
                                            ' the stream is closed here.
                                            ReadStream.Close()
                                            Return o
                                        End If



                                    End If
                                End If

                            End While

                        End If


                    End If


                End While


                If (ReadStream IsNot Nothing) Then
                    ReadStream.Close()
                End If
            Catch ex As Exception
                If (ReadStream IsNot Nothing) Then
                    ReadStream.Close()
                End If
                o = Nothing
            End Try

        Else
            Return Nothing
        End If

        Return o


    End Function

    ''' <summary>
    ''' Scans for the bytes 5, 1, 0, 0, 4, 0, 0, 0 and returns True only if the byte right after the
    ''' first such run is 2. Any other byte there, no run at all, or a file that ends inside the run
    ''' gives False.
    ''' </summary>
    Public Shared Function ReadAirFile(ByVal filename As String) As Boolean

        ' The file is opened outside the Try, so a missing or locked file throws to the caller
        ' instead of returning False.
        Dim tFileStream As FileStream = New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.Read)

        Dim birAirFile As System.IO.BinaryReader
        Dim bValue As Byte

        Dim ret_num As Boolean = False

        tFileStream.Seek(0, SeekOrigin.Begin)

        birAirFile = New BinaryReader(tFileStream, System.Text.Encoding.UTF32)


        Try
            While birAirFile.BaseStream.Position < birAirFile.BaseStream.Length
                bValue = birAirFile.ReadByte

                If (bValue = 5) Then
                    Dim runNext As Long = birAirFile.BaseStream.Position
                    bValue = birAirFile.ReadByte

                    If (bValue = 1) Then
                        bValue = birAirFile.ReadByte

                        If (bValue = 0) Then
                            bValue = birAirFile.ReadByte

                            If (bValue = 0) Then
                                bValue = birAirFile.ReadByte

                                If (bValue = 4) Then
                                    bValue = birAirFile.ReadByte

                                    If (bValue = 0) Then
                                        bValue = birAirFile.ReadByte

                                        If (bValue = 0) Then
                                            bValue = birAirFile.ReadByte

                                            If (bValue = 0) Then
                                                bValue = birAirFile.ReadByte
                                                If (bValue = 2) Then
                                                    ret_num = True
                                                Else
                                                    ret_num = False
                                                End If
                                                ' Only the first complete run is judged, and the
                                                ' scan stops here whatever the next byte was.
                                                Exit While

                                            End If
                                        End If
                                    End If

                                End If
                            End If
                        End If

                    End If
                    birAirFile.BaseStream.Position = runNext
                End If
            End While

        Catch ex As Exception
            ret_num = False
        End Try

        birAirFile.Close()
        tFileStream.Close()
        tFileStream.Dispose()


        Return ret_num
    End Function

    ''' <summary>
    ''' Get the section names in the INI file
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <param name="key"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SearchIniForSectionName(ByVal filename As String, ByVal key As String) As String

        ' Returns the requested name itself when a header matches, otherwise Nothing. Unlike
        ' ReadIni, the comparison is case-sensitive and lines are not trimmed first, so an
        ' indented header is not found.
        Dim Value_in_section As String
        Dim value As String = String.Empty
        Dim fileReader As StreamReader = Nothing


        If File.Exists(filename) Then


            fileReader = New StreamReader(filename)

            While (value IsNot Nothing)
                value = fileReader.ReadLine
                Value_in_section = getSearchLineType(value)
                If (Value_in_section = "Section") Then

                    'Check if the requested section has been found
                    Dim compStr As String = getSectionName(value)
                    If (compStr = key) Then
                        ' Closed here because the Return skips the close at the end.
                        fileReader.Close()
                        Return compStr
                    End If


                End If

            End While
        End If

        If (fileReader IsNot Nothing) Then
            fileReader.Close()
        End If
        Return Nothing

    End Function

    ''' <summary>
    ''' Check the line for a section, key value pairs or just values
    ''' </summary>
    ''' <param name="perfdata"> Ini file data</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function getSearchLineType(ByVal perfdata As String) As String

        ' Blank lines and any text without brackets or a comment mark count as "Key", so callers
        ' still depend on finding an "=".
        Dim Value_in_section As String = Nothing

        Try
            ' A header needs "[" as its first character and "]" as its last, so "[Engine] ; note"
            ' is not a section.
            If Left(perfdata, 1) = "[" And Right(perfdata, 1) = "]" Then
                Value_in_section = "Section"
                Return Value_in_section
            End If

            ' These marks start a comment only at the start of a line. A ";" or "//" after a value
            ' is cut off by getKeyValueFromSection.
            If Left(perfdata, 1) = ";" Or Left(perfdata, 1) = "," Or Left(perfdata, 2) = "//" Then
                ' The line is commented out
                Value_in_section = "Comment"
                Return Value_in_section
            End If


            'Must be a key / value par or value only
            Value_in_section = "Key"

        Catch ex As Exception

        End Try

        Return Value_in_section

    End Function
    ''' <summary>
    ''' Extract the key name off the key value pair
    ''' </summary>
    ''' <param name="perfdata"> This file data that has key value pair</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function getKeyName(ByVal perfdata As String) As String
        Dim markerIndex As Integer = 0
        Dim result As String = ""

        ' InStr is 1-based and finds the first "=", so "a=b=c" gives the key "a" and the value
        ' "b=c". The key is returned untrimmed.
        markerIndex = InStr(perfdata, "=", CompareMethod.Text)

        ' A line with no "=" yields an empty key, which never matches a non-blank request.
        If (markerIndex > 0) Then
            'query located
            result = Mid(perfdata, 1, markerIndex - 1)
            Return result
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Extract the key value off the key value pair
    ''' </summary>
    ''' <param name="perfdata">Data from the perf file</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function getKeyValue(ByVal perfdata As String) As String
        Dim markerIndex As Integer = 0
        Dim result As String = ""

        'Find the '=' in the line
        markerIndex = InStr(perfdata, "=", CompareMethod.Text)

        ' Without an "=" the value is an empty string rather than Nothing.
        If (markerIndex > 0) Then
            'Found the key / Value marker
            'get the key value data from the line
            Dim tmpStr As String = Mid(perfdata, markerIndex + 1).Trim()

            'Remove any trailing comment
            result = getKeyValueFromSection(tmpStr)

            Return result

        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Get the name of the section within the 
    ''' ini file
    ''' </summary>
    ''' <param name="perfdata">Section name in the ini file</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function getSectionName(ByVal perfdata As String) As String
        Dim perfSectionName As String

        'Remove the square brackets
        Dim b As Char() = New [Char](2) {}
        ' Brackets and spaces are stripped in any mix from both ends, so "[ Engine ]" and
        ' "[[Engine]]" both give "Engine".
        b(0) = "["c
        b(1) = "]"c
        b(2) = " "c

        perfSectionName = perfdata.TrimStart(b)
        perfSectionName = perfSectionName.TrimEnd(b)

        Return perfSectionName

    End Function

    ''' <summary>
    ''' Removes a trailing comment from the value of a key
    ''' </summary>
    ''' <param name="perfdata">key value from the ini file</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function getKeyValueFromSection(ByVal perfdata As String) As String
        Dim markerIndex As Integer = 0
        Dim result As String = Nothing

        'Cut the value off at a "//" comment marker
        markerIndex = InStr(perfdata, "//", CompareMethod.Text)

        ' The "//" cut runs before the ";" cut, each at its first occurrence, so "5 // a ; b"
        ' gives "5 ".
        If (markerIndex > 0) Then
            result = Mid(perfdata, 1, markerIndex - 1)
        Else
            result = perfdata
        End If

        'Cut the value off at a semi-colon comment marker
        markerIndex = InStr(result, ";", CompareMethod.Text)
        If (markerIndex > 0) Then
            result = Mid(result, 1, markerIndex - 1)
        End If


        Return result

    End Function

End Class
#End Region

' Writes images to disk in three ways: a raw pixel dump behind a standard bitmap header, a
' mip-mapped file with a bitmap header followed by a second 20-byte header, and a pass through an
' external command-line tool. The two mip-mapped writers follow the same order: pick header values
' from the source width, write both headers, then append one block per level while halving the
' width. Errors in the Output methods are shown in a message box and also returned as the result
' string, except the raw writer, which returns nothing. A separate class recolours a sky texture
' pixel by pixel using stored slider settings.
Imports System.IO
Imports System.Drawing
Public Class Output
    ''' <summary>
    ''' FilePut writes these fields packed and in declaration order, so the record takes 2 + 3*4 +
    ''' 3*4 + 2*2 + 6*4 = 54 bytes on disk, which is why pixel data starts at byte offset 54.
    ''' </summary>
    Public Structure BitMapHeader
        Public bfType1 As Byte
        Public bfType2 As Byte
        Public bfSize As Int32
        Public bfReserved As Int32
        Public bfOffset As Int32
        Public biSize As Int32
        Public biWidth As Int32
        Public biHeight As Int32
        Public biPlanes As Int16
        Public biBitCount As Int16
        Public biCompression As Int32
        Public biSizeImage As Int32
        Public biXPPM As Int32
        Public biYPPM As Int32
        Public biClrUsed As Int32
        Public biClrImportant As Int32
    End Structure

    ''' <summary>
    ''' Packed size is 4 + 4 + 4 + 2 + 2 + 4 = 20 bytes, the same value stored in HeaderLength, so
    ''' writing it right after the 54-byte bitmap header puts level data at byte offset 74.
    ''' </summary>
    Public Structure FSBitMapHeader
        Public ID1 As Byte
        Public ID2 As Byte
        Public ID3 As Byte
        Public ID4 As Byte
        Public HeaderLength As Int32
        Public ImageSize As Int32
        Public Unknown1 As Int16
        Public MipCount As Int16
        Public Unknown2 As Int32
    End Structure

    Public Structure RawBMPStreamStruct
        Public SizeX As Integer
        Public SizeY As Integer
        ''' <summary>
        ''' Holds one Integer per pixel, which is why the header assumes 4 bytes per pixel.
        ''' </summary>
        Public PixelArray(,) As Integer
    End Structure

    ''' <summary>
    ''' Dumps the pixel array as-is after a 54-byte header; no rows are reordered or padded, so the
    ''' array layout decides how the image reads back.
    ''' </summary>
    Public Shared Sub Output_RawBMPStream(ByVal InBMPStream As RawBMPStreamStruct, ByVal OutFile As String)
        Try

            Dim NewHeader As BitMapHeader = New BitMapHeader
            Dim FH As Integer
            Dim P As Long
            NewHeader.bfType1 = 66
            NewHeader.bfType2 = 77
            NewHeader.bfOffset = 54
            NewHeader.biSize = 40
            NewHeader.biPlanes = 1
            ' For a 100 by 50 image this is 100*50*4 + 54 = 20054; the product is Int32
            ' arithmetic, so very large sizes overflow and land in the Catch.
            NewHeader.bfSize = InBMPStream.SizeX * InBMPStream.SizeY * 4 + 54
            NewHeader.biWidth = InBMPStream.SizeX
            NewHeader.biHeight = InBMPStream.SizeY
            NewHeader.biSizeImage = NewHeader.bfSize - 54
            NewHeader.biBitCount = 32

            FH = FreeFile()

            ' The old file is deleted because binary-mode FilePut overwrites in place and would
            ' leave stale trailing bytes from a longer previous file.
            If Dir(OutFile, FileAttribute.Normal) <> String.Empty Then Kill(OutFile)
            FileOpen(FH, OutFile, OpenMode.Binary)

            ' Legacy file positions are 1-based, so position 1 is byte 0 and position 55 below is
            ' byte 54, matching bfOffset.
            FilePut(FH, NewHeader, 1)
            P = 55
            FilePut(FH, InBMPStream.PixelArray, P)
            FileClose(FH)
        Catch ex As Exception
            MsgBox("The following error occured while attempting to output the file:" & ex.Message)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Builds every mip level from the full-size source, merges colour and alpha per level, and
    ''' stores 32-bit pixels for each level back to back after both headers.
    ''' </summary>
    Public Shared Function Output_32BitBMP_FS_Format(ByVal inImages As Manipulate.RGBAndAlpha, ByVal OutFile As String) As String
        Try
            Dim NewHeader As BitMapHeader = New BitMapHeader
            Dim MipCount As Integer = 0
            Dim i As Integer
            Dim PBuffer() As Byte
            Dim F As Long
            Dim FH As Integer
            Dim Width As Integer
            Dim MipImages() As System.IO.MemoryStream
            Dim M As Integer
            NewHeader.bfType1 = 66
            NewHeader.bfType2 = 77
            NewHeader.bfOffset = 74
            NewHeader.biSize = 40
            NewHeader.biPlanes = 1
            ' Only widths 4096, 2048, 1024 and 512 are handled; any other width leaves the size
            ' fields at zero and MipCount at 0, so no levels are built and only the headers are
            ' written.
            Select Case inImages.RGBImage.Width
                Case 4096 'Find the image size and fill in the appropriate header information based on the given size
                    NewHeader.bfSize = 89478558
                    NewHeader.biWidth = 4096
                    NewHeader.biHeight = 4096
                    MipCount = 13
                Case 2048
                    NewHeader.bfSize = 22369694
                    NewHeader.biWidth = 2048
                    NewHeader.biHeight = 2048
                    MipCount = 12
                Case 1024
                    NewHeader.bfSize = 5592478
                    NewHeader.biWidth = 1024
                    NewHeader.biHeight = 1024
                    MipCount = 11
                Case 512
                    NewHeader.bfSize = 1398174
                    NewHeader.biWidth = 512
                    NewHeader.biHeight = 512
                    MipCount = 10
            End Select
            NewHeader.biSizeImage = NewHeader.bfSize - 74
            NewHeader.biBitCount = 32
            Dim FSHeader As FSBitMapHeader = New FSBitMapHeader 'Create the FS header information
            FSHeader.ID1 = 70
            FSHeader.ID2 = 83
            FSHeader.ID3 = 55
            FSHeader.ID4 = 48
            FSHeader.HeaderLength = 20
            FSHeader.ImageSize = 1024
            ' Stores one less than the level count, e.g. 12 for a 4096 source that produces 13
            ' levels.
            FSHeader.MipCount = MipCount - 1
            ReDim MipImages(MipCount - 1)
            Width = NewHeader.biWidth
            ' Levels are all generated in memory before the file is opened, so a failed resize or
            ' merge leaves any existing output file untouched.
            For i = 0 To MipCount - 1 'resize each image and store a .net bitmap object in a memorystream within the array
                MipImages(i) = New System.IO.MemoryStream
                ' Each level is resized from the original images rather than the previous level;
                ' for 4096 the widths run 4096, 2048 ... 1 over the 13 passes.
                Dim RGBLevel As Bitmap = Manipulate.Resize_Image(inImages.RGBImage, Width, Width)
                Dim AlphaLevel As Bitmap = Manipulate.Resize_Image(inImages.AlphaImage, Width, Width)
                Dim MergedLevel As Bitmap = Manipulate.Merge_Alpha(RGBLevel, AlphaLevel)
                MergedLevel.Save(MipImages(i), System.Drawing.Imaging.ImageFormat.Bmp)
                MergedLevel.Dispose()
                RGBLevel.Dispose()
                AlphaLevel.Dispose()
                ' Integer division by / converts back to Integer; widths here are powers of two so
                ' each halving is exact down to 1.
                Width = Width / 2
            Next
            'Write out the data
            FH = FreeFile()

            If Dir(OutFile, FileAttribute.Normal) <> String.Empty Then Kill(OutFile)
            FileOpen(FH, OutFile, OpenMode.Binary)
            Try
                FilePut(FH, NewHeader, 1)
                FilePut(FH, FSHeader, 55) 'we must do this because the structure has variable length and filling the structure with filler characters would take way too much work
                ' Position 75 is byte 74, directly after the 54-byte bitmap header and the 20-byte
                ' second header.
                F = 75
                For M = 0 To MipCount - 1
                    ' Skips the first 54 bytes of each saved bitmap stream, treating them as that
                    ' stream's file header, so only pixel data is copied.
                    MipImages(M).Position = 54
                    ' ReDim takes an upper bound, so Length - 55 gives Length - 54 elements,
                    ' exactly the count read on the next line.
                    ReDim PBuffer(MipImages(M).Length - 55)
                    MipImages(M).Read(PBuffer, 0, MipImages(M).Length - 54) 'read the stream
                    FilePut(FH, PBuffer, F)
                    ' Advances the write position by the bytes just written so levels follow each
                    ' other with no gaps.
                    F = F + MipImages(M).Length - 54
                Next
            Finally
                ' The Finally closes the handle even when a write fails; the outer Catch then
                ' reports the error.
                FileClose(FH)
            End Try
            'clean up
            ReDim MipImages(0)
            MipImages = Nothing
            Return "Completed Successfully"
        Catch ex As Exception
            MsgBox("The following error occured while attempting to output the file:" & ex.Message)
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Writes a mip chain of DXT-compressed levels, each produced by resizing the previous level
    ''' and encoding it with the DXT converter.
    ''' </summary>
    Public Shared Function Output_DXT_Format(ByVal inImages As Manipulate.RGBAndAlpha, ByVal OutFile As String, Optional ByVal DXTType As DXT.DXT_Format = DXT.DXT_Format.DXT5) As String
        Try
            Dim NewHeader As BitMapHeader = New BitMapHeader
            Dim MipCount As Integer = 0
            Dim PBuffer() As Byte
            Dim F As Long
            Dim FH As Integer
            Dim Width As Integer
            Dim M As Integer
            Dim MipImages As System.IO.MemoryStream
            NewHeader.bfType1 = 66
            NewHeader.bfType2 = 77
            NewHeader.bfOffset = 74
            NewHeader.biSize = 40
            NewHeader.biPlanes = 1
            ' Same four widths as the 32-bit writer but with two fewer levels, so the last level
            ' is 4 by 4 (for 4096: 4096 / 2^10 = 4).
            Select Case inImages.RGBImage.Width
                Case 4096 'Find the image size and fill in the appropriate header information based on the given size
                    NewHeader.bfSize = 22369690
                    NewHeader.biWidth = 4096
                    NewHeader.biHeight = 4096
                    MipCount = 11
                Case 2048
                    NewHeader.bfSize = 5592474
                    NewHeader.biWidth = 2048
                    NewHeader.biHeight = 2048
                    MipCount = 10
                Case 1024
                    NewHeader.bfSize = 1398170
                    NewHeader.biWidth = 1024
                    NewHeader.biHeight = 1024
                    MipCount = 9
                Case 512
                    NewHeader.bfSize = 349594
                    NewHeader.biWidth = 512
                    NewHeader.biHeight = 512
                    MipCount = 8
            End Select
            ' DXT1 halves the payload size while keeping the 74 header bytes, e.g. 349594 becomes
            ' (349520 / 2) + 74 = 174834.
            If DXTType = DXT.DXT_Format.DXT1 Then NewHeader.bfSize = ((NewHeader.bfSize - 74) / 2) + 74
            NewHeader.biSizeImage = NewHeader.bfSize - 74
            NewHeader.biBitCount = 16
            ' The two constants are the compression codes written for DXT5 and for the other
            ' format respectively.
            If DXTType = DXT.DXT_Format.DXT5 Then
                NewHeader.biCompression = 894720068
            Else
                NewHeader.biCompression = 827611204
            End If
            Dim FSHeader As FSBitMapHeader = New FSBitMapHeader 'Create the FS header information
            FSHeader.ID1 = 70
            FSHeader.ID2 = 83
            FSHeader.ID3 = 55
            FSHeader.ID4 = 48
            FSHeader.HeaderLength = 20
            If DXTType = DXT.DXT_Format.DXT5 Then
                ' The ImageSize field also depends on the format: 1024 for DXT5, 256 otherwise.
                FSHeader.ImageSize = 1024
            Else
                FSHeader.ImageSize = 256
            End If
            FSHeader.MipCount = MipCount - 1
            Width = NewHeader.biWidth
            'Write out the data
            FH = FreeFile()

            If Dir(OutFile, FileAttribute.Normal) <> String.Empty Then Kill(OutFile)
            FileOpen(FH, OutFile, OpenMode.Binary)
            Try
                FilePut(FH, NewHeader, 1)
                FilePut(FH, FSHeader, 55) 'we must do this because the structure has variable length and filling the structure with filler characters would take way too much work
                F = 75
                For M = 0 To MipCount - 1
                    ' Unlike the 32-bit writer, each level is resized from the previous level
                    ' because the field is overwritten; inImages is a ByVal structure copy, so the
                    ' caller's fields are not reassigned.
                    inImages.RGBImage = Manipulate.Resize_Image(inImages.RGBImage, Width, Width)
                    inImages.AlphaImage = Manipulate.Resize_Image(inImages.AlphaImage, Width, Width)
                    ' The encoded stream is read from position 0 in full, so no header is skipped
                    ' here, unlike the bitmap streams.
                    MipImages = DXT.Convert_To_DXT_Stream_FAST(inImages, DXTType)
                    MipImages.Position = 0
                    ReDim PBuffer(MipImages.Length - 1)
                    MipImages.Read(PBuffer, 0, MipImages.Length) 'read the stream
                    FilePut(FH, PBuffer, F)
                    ' The next level starts right after this level's encoded bytes.
                    F = F + MipImages.Length
                    Width = Width / 2
                Next
            Finally
                FileClose(FH)
            End Try
            'clean up
            Return "Completed Successfully"
        Catch ex As Exception
            MsgBox("The following error occured while attempting to output the file:" & ex.Message)
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Saves the merged image to a temporary file, runs the tool at ImageToolPath with fixed DXT5
    ''' and no-mip arguments, then copies the tool's output to OutFile.
    ''' </summary>
    Public Shared Function Output_ImageTool_DXT5(ByVal inImages As Manipulate.RGBAndAlpha, ByVal OutFile As String, ByVal ImageToolPath As String, Optional ByVal DXTType As DXT.DXT_Format = DXT.DXT_Format.DXT5) As String
        ' Collects diagnostic text as the method runs; it is only returned on failure, appended to
        ' the exception message.
        Dim CommandLine As String = "Function call Info:"
        Try
            Dim InputFile As String
            Dim TempOutput As String
            Dim OutputArguments As String
            Dim RGBA As System.Drawing.Bitmap
            Dim Timeout As Integer
            Dim WaitTime As Integer
            Dim p As System.Diagnostics.Process
            RGBA = Manipulate.Merge_Alpha(inImages.RGBImage, inImages.AlphaImage)
            ' The file carries a .tga name but is written in BMP format by the Save call below.
            InputFile = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\TGATemp.tga"


            If IO.File.Exists(InputFile) Then IO.File.Delete(InputFile)
            RGBA.Save(FilePath.Local(InputFile), System.Drawing.Imaging.ImageFormat.Bmp)
            RGBA.Dispose()
            RGBA = Nothing
            WaitTime = 100
            Timeout = 0
            ' Polls at most 100 times at 100 ms, about ten seconds, for the file to appear; the
            ' timeout count is logged rather than raised.
            Do While Timeout < WaitTime And IO.File.Exists(InputFile) = False
                Threading.Thread.Sleep(100)
                Timeout += 1
            Loop
            CommandLine &= "Input File: " & InputFile & vbNewLine
            CommandLine &= "File Create Timeout = " & Timeout.ToString & vbNewLine
            CommandLine &= "File Exist After Save Operation: " & IO.File.Exists(InputFile) & vbNewLine 'List the command line used
            TempOutput = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\ImageToolOutput.dds"
            ' Both paths are wrapped in quotes so folders with spaces survive as single arguments.
            OutputArguments = "-file """ & TempOutput & """ -nomips -dxt5 """ & InputFile & """" ' Set up the output parameters

            p = New Process()
            p.StartInfo.FileName = FilePath.Local(ImageToolPath)
            p.StartInfo.Arguments = OutputArguments
            If Environment.OSVersion.Version.Major >= 6 Then p.StartInfo.Verb = "runas" 'Run as administrator if the system is Vista or higher
            p.StartInfo.UseShellExecute = False
            p.StartInfo.CreateNoWindow = True
            p.Start()
            ' Blocks until the tool exits; the exit code is not checked, so success is judged only
            ' by the output file existing.
            p.WaitForExit()
            p.Dispose()
            p = Nothing
            WaitTime = 100 'Wait for the file to be modified on the hard disk metadata before continuing
            Timeout = 0
            Do While Timeout < WaitTime And IO.File.Exists(TempOutput) = False
                Threading.Thread.Sleep(100)
                Timeout += 1
            Loop
            CommandLine &= "Output File: " & TempOutput & vbNewLine
            CommandLine &= "File Create Timeout = " & Timeout.ToString & vbNewLine
            CommandLine &= "File Exist After Save Operation: " & IO.File.Exists(TempOutput) & vbNewLine
            If IO.File.Exists(InputFile) Then IO.File.Delete(InputFile) 'clean up
            ' File.Copy without an overwrite flag throws if the target exists, so any previous
            ' output is deleted first.
            If IO.File.Exists(OutFile) Then IO.File.Delete(OutFile)
            System.IO.File.Copy(TempOutput, OutFile)
            If IO.File.Exists(TempOutput) Then IO.File.Delete(TempOutput)
            Return "Completed Successfully"
        Catch ex As Exception
            MsgBox("The following error occured while attempting to output the file:" & ex.Message)
            Return ex.Message & vbNewLine & CommandLine
        End Try
    End Function
End Class

Public Class sky_Colorize
    ''' <summary>
    ''' Returns a new bitmap of the same size in which rows 2 to 30 get colour, brightness, contrast
    ''' and saturation adjustments from setting index 10, while every other row is copied with alpha
    ''' forced to 255.
    ''' </summary>
    Public Shared Function processSkyTexture(ByVal sourceBitmap As Bitmap) As Bitmap
        Dim outImage As Bitmap = New Bitmap(sourceBitmap.Width, sourceBitmap.Height)
        Dim Temp As Color
        Dim Red As Long
        Dim Green As Long
        Dim Blue As Long
        Dim RTemp As Single
        Dim GTemp As Single
        Dim BTemp As Single
        Dim BrightTemp As Single
        Dim Q As Color_Manipulation.HSL
        Dim SatTemp As Single
        Dim NewSat As Single
        ' Visits columns outer and rows inner, reading and writing one pixel at a time with
        ' GetPixel and SetPixel.
        For A As Long = 0 To outImage.Width - 1
            For B As Long = 0 To outImage.Height - 1
                Temp = sourceBitmap.GetPixel(A, B) 'Get the current pixel's value
                Red = Temp.R
                Green = Temp.G
                Blue = Temp.B
                ' B > 1 And B < 31 selects rows 2 through 30 only.
                If B > 1 And B < 31 Then
                    ' Each channel is scaled by (100 + 0.2*setting)/100; with a red setting of 50
                    ' the factor is 1.1, so red 200 becomes 220.
                    RTemp = 100 + 0.2 * imaging_structs.mySkyTextureSetSettings.red(10)
                    Red = Red / 100 * RTemp
                    GTemp = 100 + 0.2 * imaging_structs.mySkyTextureSetSettings.green(10)
                    Green = Green / 100 * GTemp
                    BTemp = 100 + 0.2 * imaging_structs.mySkyTextureSetSettings.blue(10)
                    Blue = Blue / 100 * BTemp
                    ' Brightness uses a 0.3 weight instead of 0.2 and scales all three channels by
                    ' the same factor.
                    BrightTemp = 100 + 0.3 * imaging_structs.mySkyTextureSetSettings.brightness(10)
                    Red = Red / 100 * BrightTemp
                    Green = Green / 100 * BrightTemp
                    Blue = Blue / 100 * BrightTemp

                    ' Contrast stretches each channel around 127; a contrast setting of 50 gives a
                    ' factor of 1.15, so 227 becomes 127 + 100*1.15 = 242 and 27 becomes 12.
                    RTemp = Red - 127
                    RTemp = RTemp * (100 + 0.3 * imaging_structs.mySkyTextureSetSettings.contrast(10)) / 100
                    Red = RTemp + 127
                    GTemp = Green - 127
                    GTemp = GTemp * (100 + 0.3 * imaging_structs.mySkyTextureSetSettings.contrast(10)) / 100
                    Green = GTemp + 127
                    BTemp = Blue - 127
                    BTemp = BTemp * (100 + 0.3 * imaging_structs.mySkyTextureSetSettings.contrast(10)) / 100
                    Blue = BTemp + 127

                    ' Clamping must happen before Color.FromArgb, which throws when a channel is
                    ' outside 0 to 255.
                    If Red < 0 Then Red = 0 Else If Red > 255 Then Red = 255
                    If Green < 0 Then Green = 0 Else If Green > 255 Then Green = 255
                    If Blue < 0 Then Blue = 0 Else If Blue > 255 Then Blue = 255

                    Temp = Color.FromArgb(255, Red, Green, Blue) 'assign new value to temp
                    Q = Color_Manipulation.RGB_to_HSL(Temp)
                    SatTemp = 100 + imaging_structs.mySkyTextureSetSettings.saturation(10)
                    ' Saturation is scaled by (100 + setting)/100 and capped at 1, the top of the
                    ' scale this code treats saturation as using.
                    NewSat = Q.Saturation / 100 * SatTemp
                    If NewSat > 1 Then NewSat = 1
                    Q.Saturation = NewSat
                    Temp = Color_Manipulation.HSL_to_RGB(Q)
                End If
                ' Rows outside the adjusted band reach here with the source colour unchanged; the
                ' clamp only has an effect on values returned by the HSL round trip, since source
                ' channels are already in range.
                Red = Temp.R
                Green = Temp.G
                Blue = Temp.B
                If Red < 0 Then Red = 0 Else If Red > 255 Then Red = 255
                If Green < 0 Then Green = 0 Else If Green > 255 Then Green = 255
                If Blue < 0 Then Blue = 0 Else If Blue > 255 Then Blue = 255
                Dim NewColor As Color = Color.FromArgb(255, Red, Green, Blue)
                outImage.SetPixel(A, B, NewColor)
            Next
        Next
        Return outImage
    End Function
End Class

' Loads texture files into GDI+ bitmaps. DXT files are read with the Visual Basic FileSystem
' calls: a header at a fixed byte position gives width and height, and the block bytes after a
' second header are copied into memory and handed to the DXT converters. Other files are loaded by
' GDI+ for PNG, BMP and JPEG, by Pfim for Targa, or otherwise converted by an external image tool
' into a temporary BMP that is polled for, loaded and deleted. Every bitmap handed back is redrawn
' into 32bpp ARGB.
Imports System.IO
Imports System.Drawing

Public Class Input
    ''' <summary>
    ''' Failures close the file, show a message box and return Nothing, so callers must test the
    ''' result.
    ''' </summary>
    Public Shared Function Read_DXT(ByVal Infile As String, ByVal DXTType As FSImaging.DXT.DXT_Format) As Drawing.Bitmap
        Dim returnimage As Bitmap = Nothing
        Dim InStream As Integer = -1
        Try ' if any error occurs
            ' FreeFile hands out numbers starting at 1, so the -1 default lets the Catch block
            ' tell whether a file was opened.
            InStream = FileSystem.FreeFile ' open stream
            Dim header As New FSImaging.Output.BitMapHeader
            Dim fsHeader As New FSImaging.Output.FSBitMapHeader
            FileSystem.FileOpen(InStream, Infile, OpenMode.Binary)
            ' In Binary mode FileGet positions are 1-based bytes, so this header is read from the
            ' first byte of the file.
            FileSystem.FileGet(InStream, header, 1)
            FileSystem.FileGet(InStream, fsHeader, 55)
            ' DXT1 stores 8 bytes per 4×4 block, half a byte per pixel, while the other format
            ' stores one byte per pixel: a 256×256 image needs 32768 bytes as DXT1 and 65536
            ' otherwise.
            Dim dataLength As Long = (header.biHeight * header.biWidth) / 2
            If DXTType <> FSImaging.DXT.DXT_Format.DXT1 Then dataLength = CLng(header.biHeight) * header.biWidth
            returnimage = New Bitmap(header.biWidth, header.biHeight, Imaging.PixelFormat.Format32bppArgb)
            ' VB array bounds are inclusive, so length minus one gives exactly dataLength bytes.
            Dim dxtbytes(dataLength - 1) As Byte
            ' ArrayIsDynamic set to False means no array descriptor is expected before the data,
            ' so the block bytes are read raw from byte 75 on.
            FileSystem.FileGet(InStream, dxtbytes, 75, False, False)
            FileSystem.FileClose(InStream)
            Dim newstream As New MemoryStream(dxtbytes)
            returnimage = FSImaging.DXT.Convert_From_DXT_Stream(newstream, DXTType)
        Catch ex As Exception
            If InStream > 0 Then FileSystem.FileClose(InStream)
            ' Disposes any bitmap already built so the failure path returns only Nothing.
            If returnimage IsNot Nothing Then returnimage.Dispose() : returnimage = Nothing
            MsgBox("Error in opening DXT file. " & ex.Message)
        End Try
        Return returnimage
    End Function
    ''' <summary>
    ''' Reads the file the same way as Read_DXT but returns the raw-stream converter's result;
    ''' failures show a message and return Nothing.
    ''' </summary>
    Public Shared Function Read_DXT_Raw(ByVal Infile As String, ByVal DXTType As FSImaging.DXT.DXT_Format) As Output.RawBMPStreamStruct
        Dim InStream As Integer = -1
        Try ' if any error occurs
            InStream = FileSystem.FreeFile ' open stream
            Dim header As New FSImaging.Output.BitMapHeader
            Dim fsHeader As New FSImaging.Output.FSBitMapHeader
            FileSystem.FileOpen(InStream, Infile, OpenMode.Binary)
            FileSystem.FileGet(InStream, header, 1)
            FileSystem.FileGet(InStream, fsHeader, 55)
            Dim dataLength As Long = (header.biHeight * header.biWidth) / 2
            If DXTType <> FSImaging.DXT.DXT_Format.DXT1 Then dataLength = CLng(header.biHeight) * header.biWidth
            Dim dxtbytes(dataLength - 1) As Byte
            FileSystem.FileGet(InStream, dxtbytes, 75, False, False) ' accounting for starting after fileheader
            FileSystem.FileClose(InStream)
            Dim newstream As New MemoryStream(dxtbytes)
            Dim rawstream As FSImaging.Output.RawBMPStreamStruct = FSImaging.DXT.Convert_From_DXT_Stream_To_Raw_Stream(newstream, DXTType)
            Return rawstream
        Catch ex As Exception
            If InStream > 0 Then FileSystem.FileClose(InStream)
            MsgBox("Error in opening DXT file. " & ex.Message)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Exceptions are not caught here. This function shares its temporary file with
    ''' ImageTool_Read_DXT1_or_32, so the two must not run at the same time.
    ''' </summary>
    Shared Function ImageTool_Read_DXT5(ByVal sourcefile As String, ByVal imagetoolpath As String) As Manipulate.RGBAndAlpha
        Dim myRGBAndAlpha As Manipulate.RGBAndAlpha

        Dim param As String

        myRGBAndAlpha.RGBImage = Nothing : myRGBAndAlpha.AlphaImage = Nothing

        ' The tool writes to this fixed file in the application data folder; deleting it first
        ' means the wait below only sees output from this run.
        Dim filename As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\ImageTool_ImageTestFile.bmp"
        If File.Exists(filename) Then File.Delete(filename)

        ' Each path is quoted so that paths containing spaces reach the tool whole.
        param = "-t 5 -i " & """" & filename & """ " & """" & sourcefile & """"
        Dim myImageToolObject As Process = New Process()
        myImageToolObject.StartInfo.FileName = FilePath.Local(imagetoolpath)
        myImageToolObject.StartInfo.Arguments = param
        If Environment.OSVersion.Version.Major >= 6 Then myImageToolObject.StartInfo.Verb = "runas"


        myImageToolObject.StartInfo.UseShellExecute = False
        myImageToolObject.StartInfo.CreateNoWindow = True
        myImageToolObject.Start()
        myImageToolObject.WaitForExit()
        myImageToolObject.Dispose()
        myImageToolObject = Nothing
        Dim totalwait As Integer = 100
        Dim currentwait As Integer = 0
        ' Polls every 100 ms up to 100 times, about ten seconds; if the file never appears,
        ' loading it below throws.
        Do Until (currentwait >= totalwait) Or (File.Exists(filename))
            Threading.Thread.Sleep(100)
            ' wait until file is done writing before attempting to do anything with it...
            currentwait += 1
        Loop
        ' recover image by composing out of components. Image tool returns PNG as it writes. system.drawing representation is the alpha channel, but imagetool writes color channels plus alpha

        Dim tempbitmap As Bitmap = Image.FromFile(FilePath.Local(filename), True)

        ' Drawing onto a new 32bpp ARGB bitmap gives a fixed pixel format whatever format the tool
        ' wrote.
        myRGBAndAlpha.RGBImage = New Bitmap(tempbitmap.Width, tempbitmap.Height, Imaging.PixelFormat.Format32bppArgb)
        Dim color_graphics As Drawing.Graphics = Drawing.Graphics.FromImage(myRGBAndAlpha.RGBImage)
        color_graphics.DrawImage(tempbitmap, 0, 0, tempbitmap.Width, tempbitmap.Height)
        color_graphics.Dispose() : color_graphics = Nothing
        myRGBAndAlpha.AlphaImage = New Bitmap(tempbitmap.Width, tempbitmap.Height, Imaging.PixelFormat.Format32bppArgb)
        ' GetPixel returns each pixel's alpha along with its color, so this copy keeps per-pixel
        ' transparency.
        For y As Integer = 0 To tempbitmap.Height - 1
            For x As Integer = 0 To tempbitmap.Width - 1
                Dim testcolor As Color = tempbitmap.GetPixel(x, y)
                myRGBAndAlpha.AlphaImage.SetPixel(x, y, testcolor)
            Next
        Next
        ' Image.FromFile keeps the file locked until disposal, so the bitmap is disposed before
        ' the file is deleted.
        tempbitmap.Dispose() : tempbitmap = Nothing
        If File.Exists(filename) Then File.Delete(filename)
        Return myRGBAndAlpha
    End Function
    Shared Function ImageTool_Read_DXT1_or_32(ByVal sourcefile As String, ByVal imagetoolpath As String) As Bitmap
        ' And binds tighter than Or, so the "_ALPHA" exclusion applies only to .BMP:
        ' "tree_alpha.bmp" goes to the image tool, while "tree_alpha.png" loads here. Contains on
        ' the upper-cased path lets ".PNG" match anywhere in it, while JPEG must end it.
        If sourcefile.ToUpper.Contains(".PNG") Or sourcefile.ToUpper.Contains(".BMP") And Not sourcefile.ToUpper.Contains("_ALPHA") Or sourcefile.ToUpper.Contains(".JPG") Or sourcefile.ToUpper.EndsWith("JPEG") Then
            ' New Bitmap(path) holds the file open, so it is copied and disposed before returning.
            Dim tempbitmap As New Bitmap(FilePath.Local(sourcefile))
            Dim returnbitmap As New Bitmap(tempbitmap.Width, tempbitmap.Height, Imaging.PixelFormat.Format32bppArgb)
            Dim color_graphics As Drawing.Graphics = Drawing.Graphics.FromImage(returnbitmap)
            color_graphics.DrawImage(tempbitmap, 0, 0, tempbitmap.Width, tempbitmap.Height)
            color_graphics.Dispose() : color_graphics = Nothing
            tempbitmap.Dispose() : tempbitmap = Nothing
            Return returnbitmap
        End If
        If sourcefile.ToUpper.Contains(".TGA") Then
            ' GDI+ has no Targa decoder, so Pfim decodes the file into rows top first, 4-byte aligned
            ' like a bitmap's, of BGR or BGRA bytes, copied here into a bitmap of that format.
            ' Only 24- and 32-bit results are read.
            Dim tga As Pfim.IImage = Pfim.Pfim.FromFile(FilePath.Local(sourcefile))
            Dim tempbitmap As New Bitmap(tga.Width, tga.Height, If(tga.Format = Pfim.ImageFormat.Rgba32, Imaging.PixelFormat.Format32bppArgb, If(tga.Format = Pfim.ImageFormat.Rgb24, Imaging.PixelFormat.Format24bppRgb, Imaging.PixelFormat.Undefined)))
            ' Locking with the bitmap's own format gives rows laid out like Pfim's, so one copy of
            ' DataLen bytes fills the image.
            Dim bits As Imaging.BitmapData = tempbitmap.LockBits(New Rectangle(0, 0, tga.Width, tga.Height), Imaging.ImageLockMode.WriteOnly, tempbitmap.PixelFormat)
            Runtime.InteropServices.Marshal.Copy(tga.Data, 0, bits.Scan0, tga.DataLen)
            ' The decoded data is released only after the copy that reads from it.
            tempbitmap.UnlockBits(bits) : tga.Dispose()
            Dim returnbitmap As New Bitmap(tempbitmap.Width, tempbitmap.Height, Imaging.PixelFormat.Format32bppArgb)
            Dim color_graphics As Drawing.Graphics = Drawing.Graphics.FromImage(returnbitmap)
            color_graphics.DrawImage(tempbitmap, 0, 0, tempbitmap.Width, tempbitmap.Height)
            color_graphics.Dispose() : color_graphics = Nothing
            tempbitmap.Dispose() : tempbitmap = Nothing
            Return returnbitmap
        End If
        Dim param As String
        ' Same fixed temporary path as ImageTool_Read_DXT5, cleared first so only this run's
        ' output counts.
        Dim filename As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\ImageTool_ImageTestFile.bmp"
        If File.Exists(filename) Then File.Delete(filename)

        param = "-t 5 -i " & """" & filename & """ " & """" & sourcefile & """"
        Dim myImageToolObject As Process = New Process()
        myImageToolObject.StartInfo.FileName = FilePath.Local(imagetoolpath)
        myImageToolObject.StartInfo.Arguments = param
        If Environment.OSVersion.Version.Major >= 6 Then myImageToolObject.StartInfo.Verb = "runas"


        myImageToolObject.StartInfo.UseShellExecute = False
        myImageToolObject.StartInfo.CreateNoWindow = True
        myImageToolObject.Start()
        myImageToolObject.WaitForExit()
        myImageToolObject.Dispose()
        myImageToolObject = Nothing
        Dim totalwait As Integer = 100
        Dim currentwait As Integer = 0
        Do Until (currentwait >= totalwait) Or (File.Exists(filename))
            Threading.Thread.Sleep(100)
            ' wait until file is done writing before attempting to do anything with it...
            currentwait += 1
        Loop

        Dim tempbitmap2 As New Bitmap(FilePath.Local(filename))
        Dim returnbitmap2 As New Bitmap(tempbitmap2.Width, tempbitmap2.Height, Imaging.PixelFormat.Format32bppArgb)
        Dim color_graphics2 As Drawing.Graphics = Drawing.Graphics.FromImage(returnbitmap2)
        color_graphics2.DrawImage(tempbitmap2, 0, 0, tempbitmap2.Width, tempbitmap2.Height)
        color_graphics2.Dispose() : color_graphics2 = Nothing
        tempbitmap2.Dispose() : tempbitmap2 = Nothing

        ' Deletion succeeds because the loaded bitmap was disposed first.
        If File.Exists(filename) Then File.Delete(filename)
        Return returnbitmap2
    End Function
End Class

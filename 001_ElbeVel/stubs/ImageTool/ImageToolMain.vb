' Stand-in for ImageTool.exe, the external texture converter that the theme manager (001) and
' FSImaging run from AppPath\Data\Sky\Night. It does the conversions for real, with BCnEncoder.Net
' for the DDS block formats, and takes the three command forms the callers use:
'   -t 5 -i "out" "source"                        read a DDS or image file, write it as PNG (with alpha) to out
'   -o "out" (-DXT1|-32) [-dds] [-mip] -e (dds|bmp) ... "in"   write in as DDS (DXT1 or 32-bit, with mips) or as a plain bitmap
'   -file "out" -nomips -dxt5 "in"                 write in as a one-level DXT5 DDS
' Other switches (-batch, -lm, -nobeep, -nowarning, -nogui) are accepted and ignored.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports BCnEncoder.Decoder
Imports BCnEncoder.Shared
Imports BCnEncoder.Shared.ImageFiles
Imports CommunityToolkit.HighPerformance
Imports BcEncoder = BCnEncoder.Encoder.BcEncoder

Module ImageToolMain
    Function Main(ByVal args As String()) As Integer
        Try
            Dim opts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim input As String = Nothing
            Dim i As Integer = 0
            While i < args.Length
                Dim a As String = args(i)
                If a = "-t" Or a = "-i" Or a = "-o" Or a = "-file" Or a = "-e" Then
                    opts(a) = args(i + 1) : i += 2
                ElseIf a.StartsWith("-") Then
                    opts(a) = "" : i += 1
                Else
                    input = a : i += 1
                End If
            End While
            Dim img As Bitmap = Load(input)
            If opts.ContainsKey("-i") Then
                img.Save(FSImaging.FilePath.Local(opts("-i")), ImageFormat.Png)
            ElseIf opts.ContainsKey("-file") Then
                WriteDds(img, opts("-file"), CompressionFormat.Bc3, False)
            ElseIf opts.ContainsKey("-o") Then
                Dim format As CompressionFormat = If(opts.ContainsKey("-32"), CompressionFormat.Bgra, If(opts.ContainsKey("-dxt5"), CompressionFormat.Bc3, CompressionFormat.Bc1))
                If opts.ContainsKey("-dds") Or (opts.ContainsKey("-e") AndAlso opts("-e").ToLower = "dds") Then
                    WriteDds(img, opts("-o"), format, opts.ContainsKey("-mip"))
                Else
                    img.Save(FSImaging.FilePath.Local(opts("-o")), ImageFormat.Bmp)
                End If
            Else
                Console.Error.WriteLine("ImageTool: no output given")
                Return 1
            End If
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("ImageTool: " & ex.Message)
            Return 2
        End Try
    End Function

    ''' <summary>A DDS file (by its "DDS " mark) is decoded to its top level; anything else GDI+ reads.</summary>
    Private Function Load(ByVal path As String) As Bitmap
        path = FSImaging.FilePath.Local(path)
        Dim bytes As Byte() = File.ReadAllBytes(path)
        If bytes.Length > 4 AndAlso bytes(0) = AscW("D"c) AndAlso bytes(1) = AscW("D"c) AndAlso bytes(2) = AscW("S"c) AndAlso bytes(3) = AscW(" "c) Then
            Dim dds As DdsFile = DdsFile.Load(New MemoryStream(bytes))
            Dim w As Integer = CInt(dds.Faces(0).Width), h As Integer = CInt(dds.Faces(0).Height)
            Return FSImaging.DXT.ToBitmap(New BcDecoder().Decode(dds), w, h)
        End If
        Using src As Image = Image.FromStream(New MemoryStream(bytes))
            Return New Bitmap(src)
        End Using
    End Function

    Private Sub WriteDds(ByVal img As Bitmap, ByVal outFile As String, ByVal format As CompressionFormat, ByVal mips As Boolean)
        Dim w As Integer = img.Width, h As Integer = img.Height
        Dim copy As New Bitmap(w, h, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(copy)
            g.DrawImage(img, 0, 0, w, h)
        End Using
        Dim argb(w * h - 1) As Integer
        Dim data As BitmapData = copy.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        For y As Integer = 0 To h - 1
            Marshal.Copy(data.Scan0 + y * data.Stride, argb, y * w, w)
        Next
        copy.UnlockBits(data)
        Dim px(argb.Length - 1) As ColorRgba32
        For k As Integer = 0 To argb.Length - 1
            px(k).a = CByte((argb(k) >> 24) And 255) : px(k).r = CByte((argb(k) >> 16) And 255)
            px(k).g = CByte((argb(k) >> 8) And 255) : px(k).b = CByte(argb(k) And 255)
        Next
        Dim encoder As New BcEncoder(format)
        encoder.OutputOptions.GenerateMipMaps = mips
        encoder.OutputOptions.Quality = BCnEncoder.Encoder.CompressionQuality.Fast
        Dim dds As DdsFile = encoder.EncodeToDds(New ReadOnlyMemory2D(Of ColorRgba32)(px, h, w))
        Using fs As New FileStream(FSImaging.FilePath.Local(outFile), FileMode.Create)
            dds.Write(fs)
        End Using
    End Sub
End Module

Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports BcEncoder = BCnEncoder.Encoder.BcEncoder
Imports CompressionQuality = BCnEncoder.Encoder.CompressionQuality
Imports BCnEncoder.Decoder
Imports BCnEncoder.Shared
Imports CommunityToolkit.HighPerformance

''' <summary>
''' Block coding of one mip level (DXT1 = BC1, DXT5 = BC3) through the BCnEncoder.Net package.
''' The streams hold the raw 4x4 blocks only, row by row from the top, with no file header.
''' </summary>
Partial Public Class DXT

    ''' <summary>
    ''' Encodes one level: colour from RGBImage, alpha from the blue channel of AlphaImage (as
    ''' Manipulate.Merge_Alpha does). Returns a stream of the raw blocks, positioned at its end.
    ''' </summary>
    Public Shared Function Convert_To_DXT_Stream_FAST(ByVal inImages As Manipulate.RGBAndAlpha, ByVal DXTType As DXT_Format) As MemoryStream
        Dim w As Integer = inImages.RGBImage.Width
        Dim h As Integer = inImages.RGBImage.Height
        Dim rgb() As Integer = ReadArgb(inImages.RGBImage)
        Dim alpha() As Integer = Nothing
        If inImages.AlphaImage IsNot Nothing Then alpha = ReadArgb(inImages.AlphaImage)
        Dim pixels(w * h - 1) As ColorRgba32
        For i As Integer = 0 To pixels.Length - 1
            Dim c As Integer = rgb(i)
            pixels(i).r = CByte((c >> 16) And 255)
            pixels(i).g = CByte((c >> 8) And 255)
            pixels(i).b = CByte(c And 255)
            pixels(i).a = If(alpha Is Nothing, CByte(255), CByte(alpha(i) And 255))
        Next
        Dim encoder As New BcEncoder(If(DXTType = DXT_Format.DXT1, CompressionFormat.Bc1, CompressionFormat.Bc3))
        encoder.OutputOptions.GenerateMipMaps = False
        encoder.OutputOptions.Quality = CompressionQuality.Fast
        Dim mipW As Integer, mipH As Integer
        Dim blocks() As Byte = encoder.EncodeToRawBytes(New ReadOnlyMemory2D(Of ColorRgba32)(pixels, h, w), 0, mipW, mipH)
        Dim ms As New MemoryStream()
        ms.Write(blocks, 0, blocks.Length)
        Return ms
    End Function

    ''' <summary>
    ''' Decodes the raw blocks of one square level (side taken from the stream length) to a 32bpp
    ''' bitmap with alpha.
    ''' </summary>
    Public Shared Function Convert_From_DXT_Stream(ByVal inStream As MemoryStream, ByVal DXTType As DXT_Format) As Bitmap
        Dim side As Integer
        Dim pixels() As ColorRgba32 = DecodeBlocks(inStream, DXTType, side)
        Return ToBitmap(pixels, side, side)
    End Function

    ''' <summary>Decoded pixels (row by row from the top) as a 32bpp bitmap with alpha.</summary>
    Public Shared Function ToBitmap(ByVal pixels() As ColorRgba32, ByVal w As Integer, ByVal h As Integer) As Bitmap
        Dim argb(pixels.Length - 1) As Integer
        For i As Integer = 0 To pixels.Length - 1
            argb(i) = (CInt(pixels(i).a) << 24) Or (CInt(pixels(i).r) << 16) Or (CInt(pixels(i).g) << 8) Or pixels(i).b
        Next
        Dim bmp As New Bitmap(w, h, PixelFormat.Format32bppArgb)
        Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
        For y As Integer = 0 To h - 1
            Marshal.Copy(argb, y * w, data.Scan0 + y * data.Stride, w)
        Next
        bmp.UnlockBits(data)
        Return bmp
    End Function

    ''' <summary>
    ''' Decodes like Convert_From_DXT_Stream into a RawBMPStreamStruct for Output_RawBMPStream:
    ''' PixelArray(x, row) holds ARGB, with row 0 the bottom row as a bottom-up BMP stores it.
    ''' </summary>
    Public Shared Function Convert_From_DXT_Stream_To_Raw_Stream(ByVal inStream As MemoryStream, ByVal DXTType As DXT_Format) As Output.RawBMPStreamStruct
        Dim side As Integer
        Dim pixels() As ColorRgba32 = DecodeBlocks(inStream, DXTType, side)
        Dim raw As New Output.RawBMPStreamStruct
        raw.SizeX = side
        raw.SizeY = side
        ReDim raw.PixelArray(side - 1, side - 1)
        For y As Integer = 0 To side - 1
            For x As Integer = 0 To side - 1
                Dim p As ColorRgba32 = pixels(y * side + x)
                raw.PixelArray(x, side - 1 - y) = (CInt(p.a) << 24) Or (CInt(p.r) << 16) Or (CInt(p.g) << 8) Or p.b
            Next
        Next
        Return raw
    End Function

    Private Shared Function DecodeBlocks(ByVal inStream As MemoryStream, ByVal DXTType As DXT_Format, ByRef side As Integer) As ColorRgba32()
        Dim bytes() As Byte = inStream.ToArray()
        ' DXT1 keeps 8 bytes per 16 texels, DXT5 16 bytes.
        Dim texels As Long = If(DXTType = DXT_Format.DXT1, bytes.LongLength * 2, bytes.LongLength)
        side = CInt(Math.Sqrt(texels))
        Dim decoder As New BcDecoder()
        Return decoder.DecodeRaw(bytes, side, side, If(DXTType = DXT_Format.DXT1, CompressionFormat.Bc1, CompressionFormat.Bc3))
    End Function

    ''' <summary>Pixels of a bitmap as ARGB integers, row by row from the top.</summary>
    Private Shared Function ReadArgb(ByVal img As Bitmap) As Integer()
        Dim w As Integer = img.Width, h As Integer = img.Height
        Dim copy As New Bitmap(w, h, PixelFormat.Format32bppArgb)
        Using g As Graphics = Graphics.FromImage(copy)
            g.CompositingMode = Drawing2D.CompositingMode.SourceCopy
            g.DrawImage(img, 0, 0, w, h)
        End Using
        Dim result(w * h - 1) As Integer
        Dim data As BitmapData = copy.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
        For y As Integer = 0 To h - 1
            Marshal.Copy(data.Scan0 + y * data.Stride, result, y * w, w)
        Next
        copy.UnlockBits(data)
        copy.Dispose()
        Return result
    End Function
End Class

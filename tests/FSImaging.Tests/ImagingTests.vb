Imports System.IO
Imports FSImaging

Public Class ImagingTests
    Implements IDisposable

    Private ReadOnly tempDir As String = Path.Combine(Path.GetTempPath(), "fsimaging_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(tempDir)
        Crypt._FSXEAppData = tempDir
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(tempDir, True)
    End Sub

    ' A smooth colour ramp with a stepped alpha mask (alpha comes from the mask's blue channel).
    Private Shared Function Sample(side As Integer) As Manipulate.RGBAndAlpha
        Dim s As New Manipulate.RGBAndAlpha
        s.RGBImage = New Bitmap(side, side)
        s.AlphaImage = New Bitmap(side, side)
        For y = 0 To side - 1
            For x = 0 To side - 1
                s.RGBImage.SetPixel(x, y, Color.FromArgb(255, x * 255 \ (side - 1), y * 255 \ (side - 1), 128))
                s.AlphaImage.SetPixel(x, y, Color.FromArgb(255, 0, 0, If(x < side \ 2, 40, 220)))
            Next
        Next
        Return s
    End Function

    Private Shared Sub AssertClose(expected As Manipulate.RGBAndAlpha, actual As Bitmap, tol As Integer, withAlpha As Boolean)
        Assert.Equal(expected.RGBImage.Width, actual.Width)
        For y = 0 To actual.Height - 1 Step 3
            For x = 0 To actual.Width - 1 Step 3
                Dim e = expected.RGBImage.GetPixel(x, y), a = actual.GetPixel(x, y)
                Assert.InRange(Math.Abs(CInt(e.R) - a.R), 0, tol)
                Assert.InRange(Math.Abs(CInt(e.G) - a.G), 0, tol)
                Assert.InRange(Math.Abs(CInt(e.B) - a.B), 0, tol)
                If withAlpha Then Assert.InRange(Math.Abs(CInt(expected.AlphaImage.GetPixel(x, y).B) - a.A), 0, 4)
            Next
        Next
    End Sub

    <Fact>
    Public Sub Dxt5_Encode_Then_Decode_Returns_Image()
        Dim img = Sample(64)
        Dim blocks = DXT.Convert_To_DXT_Stream_FAST(img, DXT.DXT_Format.DXT5)
        Assert.Equal(64L * 64, blocks.Length)
        AssertClose(img, DXT.Convert_From_DXT_Stream(blocks, DXT.DXT_Format.DXT5), 24, True)
    End Sub

    <Fact>
    Public Sub Dxt1_File_Written_Then_Read_Back()
        Dim img = Sample(512)
        Dim file = Path.Combine(tempDir, "cumulus01.bmp")
        Assert.Equal("Completed Successfully", Output.Output_DXT_Format(Sample(512), file, DXT.DXT_Format.DXT1))
        ' 74 header bytes, then the eight levels 512..4 at half a byte per texel.
        Dim bytes = System.IO.File.ReadAllBytes(file)
        Assert.Equal(174834, bytes.Length)
        ' The header's compression code names the format the blocks are in.
        Assert.Equal("DXT1", Text.Encoding.ASCII.GetString(bytes, 30, 4))
        AssertClose(img, Input.Read_DXT(file, DXT.DXT_Format.DXT1), 24, False)
    End Sub

    <Fact>
    Public Sub Dxt5_File_Written_Then_Read_Back()
        Dim img = Sample(512)
        Dim file = Path.Combine(tempDir, "cumulus01.bmp")
        Assert.Equal("Completed Successfully", Output.Output_DXT_Format(Sample(512), file, DXT.DXT_Format.DXT5))
        AssertClose(img, Input.Read_DXT(file, DXT.DXT_Format.DXT5), 24, True)
    End Sub

    <Fact>
    Public Sub Hsv_Colouring_Keeps_A_24Bit_Image_With_Padded_Rows()
        ' A 24-bit row of 10 pixels takes 30 bytes, padded to 32.
        Dim img As New Bitmap(10, 2, Imaging.PixelFormat.Format24bppRgb)
        For y = 0 To 1
            For x = 0 To 9
                img.SetPixel(x, y, Color.FromArgb(255, x * 25, 200 - y * 100, 60))
            Next
        Next
        Dim result = Manipulate.Color_Image_By_HSV(img, 1, 1, 1)
        For y = 0 To 1
            For x = 0 To 9
                Dim e = img.GetPixel(x, y), a = result.GetPixel(x, y)
                Assert.InRange(Math.Abs(CInt(e.R) - a.R), 0, 2)
                Assert.InRange(Math.Abs(CInt(e.G) - a.G), 0, 2)
                Assert.InRange(Math.Abs(CInt(e.B) - a.B), 0, 2)
            Next
        Next
    End Sub

    <Fact>
    Public Sub Bitmap32_File_Holds_Every_Level_With_Alpha()
        Dim file = Path.Combine(tempDir, "cumulus01.bmp")
        Assert.Equal("Completed Successfully", Output.Output_32BitBMP_FS_Format(Sample(512), file))
        Dim bytes = System.IO.File.ReadAllBytes(file)
        ' 74 header bytes, then 4 bytes a texel over the levels 512 down to 1.
        Assert.Equal(1398174, bytes.Length)
        Assert.Equal(1398174, BitConverter.ToInt32(bytes, 2))
        ' Level 0 is stored bottom row first: its first texel is the bottom-left one, alpha 40.
        Assert.Equal(40, CInt(bytes(74 + 3)))
    End Sub

    ''' <summary>Writes random bytes (from the given seed) to the file and packs it beside it; returns the bytes.</summary>
    Private Shared Function WriteAndPack(file As String, lastIndex As Integer, seed As Integer) As Byte()
        Dim data(lastIndex) As Byte
        Dim r As New Random(seed)
        r.NextBytes(data)
        System.IO.File.WriteAllBytes(file, data)
        Crypt.CryptFileProcess(file)
        Return data
    End Function

    <Fact>
    Public Sub Fsxgfx_Pack_Then_Unpack_Returns_File()
        Dim file = Path.Combine(tempDir, "sky_day_0.bmp")
        Dim data = WriteAndPack(file, 5000, 3)
        Dim packed = file & "gfx"
        Assert.True(System.IO.File.Exists(packed))
        System.IO.File.Delete(file)
        Assert.Equal(file, Crypt.CryptFileProcess(packed))
        Assert.Equal(data, System.IO.File.ReadAllBytes(file))
    End Sub

    <Fact>
    Public Sub Fsxgfx_Corrupt_Pack_Gives_No_Unpacked_File()
        Dim file = Path.Combine(tempDir, "sky_day_1.bmp")
        WriteAndPack(file, 50000, 5)
        System.IO.File.Delete(file)
        Dim packed = file & "gfx"
        Dim bytes = System.IO.File.ReadAllBytes(packed)
        For i = 30 To 199
            bytes(i) = bytes(i) Xor CByte(&H5A)
        Next
        System.IO.File.WriteAllBytes(packed, bytes)
        ' The failed unpack hands back the packed path and leaves no partial file under the plain name.
        Assert.Equal(packed, Crypt.CryptFileProcess(packed))
        Assert.False(System.IO.File.Exists(file))
    End Sub

    <Fact>
    Public Sub Targa_Rle_Source_Is_Read()
        ' 2x2 run-length 24-bit, bottom row first: a run of two blue, then two raw pixels (red, green).
        Dim file = Path.Combine(tempDir, "water.tga")
        System.IO.File.WriteAllBytes(file, New Byte() {0, 0, 10, 0, 0, 0, 0, 0, 0, 0, 0, 0, 2, 0, 2, 0, 24, 0,
            &H81, 255, 0, 0, &H1, 0, 0, 255, 0, 255, 0})
        Dim bmp = Input.ImageTool_Read_DXT1_or_32(file, "")
        Assert.Equal(Color.FromArgb(0, 0, 255).ToArgb(), bmp.GetPixel(1, 1).ToArgb())
        Assert.Equal(Color.FromArgb(255, 0, 0).ToArgb(), bmp.GetPixel(0, 0).ToArgb())
        Assert.Equal(Color.FromArgb(0, 255, 0).ToArgb(), bmp.GetPixel(1, 0).ToArgb())
    End Sub
End Class

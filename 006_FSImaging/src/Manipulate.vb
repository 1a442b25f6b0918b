Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.IO

Public Class Manipulate

    'Merge a RGB image and an Alpha image into a 32bpp bitmap
    Public Shared Function Merge_Alpha(ByVal inImageRGB As Bitmap, ByVal inImageAlpha As Bitmap) As Bitmap

        ' Output size follows the RGB image; the mask must be at least as large.
        Dim Out24Img As New Bitmap(inImageRGB.Size.Width, inImageRGB.Size.Height, PixelFormat.Format32bppArgb)

        'Image size
        Dim Size As Integer = Out24Img.Height

        'Temp. Colors
        Dim temp24Color As New Color
        Dim tempAlphaColor As New Color
        Dim temp32Color As New Color
        Dim tempR As Byte
        Dim tempG As Byte
        Dim tempB As Byte
        Dim tempAlpha As Byte

        'x,y and color arrays
        Dim x As Integer
        Dim y As Integer
        Dim tempLoop2 As Integer

        Dim arA(Size, Size) As Byte
        Dim arH(Size, Size) As Byte
        Dim arS(Size, Size) As Byte
        Dim arV(Size, Size) As Byte

        'Loop through pixelsize of texture

        For x = 0 To Size - 1

            ' Both loops run to the height, so the inputs are expected to be square.
            For y = 0 To Size - 1

                ' GetPixel takes (column, row), so y walks across and x walks down.
                temp24Color = inImageRGB.GetPixel(y, x)
                ' Only the blue channel of the mask becomes the output alpha; its red and green
                ' are ignored.
                tempAlphaColor = inImageAlpha.GetPixel(y, x)

                If tempAlphaColor.B > 10 Then
                    tempLoop2 = 0
                End If

                'Merge Colors
                temp32Color = Color.FromArgb(tempAlphaColor.B, temp24Color.R, temp24Color.G, temp24Color.B)

                Out24Img.SetPixel(y, x, temp32Color)

            Next

        Next

        Return Out24Img

    End Function

    'Resize an image by nearest neighbor (keeps the hard edges intact)
    Public Shared Function Resize_Image(ByVal inImage As Bitmap, ByVal NewSizeX As Integer, ByVal NewSizeY As Integer) As Bitmap

        'Hard Scale
        Dim outImage As New Bitmap(NewSizeX, NewSizeY, PixelFormat.Format32bppArgb)
        Dim tempGraphicsDevice As Graphics
        tempGraphicsDevice = Graphics.FromImage(outImage)
        ' Nearest neighbour copies whole source pixels with no blending, so hard edges and exact
        ' mask values stay intact.
        tempGraphicsDevice.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.NearestNeighbor

        'Draw Scaled Image
        tempGraphicsDevice.DrawImage(inImage, 0, 0, NewSizeX, NewSizeY)
        tempGraphicsDevice.Dispose()
        tempGraphicsDevice = Nothing

        'output as 32bppArgb
        Return outImage

    End Function

    Public Shared Function Resize_Sky(ByVal inImage As Bitmap) As Bitmap
        ' Fixed factor of 8 in both directions; a 64x64 image becomes 512x512.
        Dim outImage As New Bitmap(inImage.Width * 8, inImage.Height * 8, PixelFormat.Format32bppArgb)
        Dim gfx = Graphics.FromImage(outImage)
        Dim mat As New Matrix()
        mat.Translate(0.0F, 0.0F, MatrixOrder.Append)
        mat.Scale(8.0F, 8.0F, MatrixOrder.Append)

        'Interpolation on or off
        gfx.InterpolationMode = InterpolationMode.NearestNeighbor

        'Draw Scaled Image
        gfx.DrawImage(inImage, 0, 0, outImage.Width, outImage.Height)
        gfx.Dispose()
        gfx = Nothing

        'Output full image
        Return outImage

    End Function

    ''' <summary>
    ''' Colour and mask layers of one sheet, kept as separate bitmaps of the same size.
    ''' </summary>
    Structure RGBAndAlpha
        Dim RGBImage As Bitmap
        Dim AlphaImage As Bitmap
    End Structure

    ''' <summary>
    ''' tileList needs at least 32 paths: 0-15 are colour tiles, 16-31 mask tiles, each set laid in
    ''' a 4x4 grid row by row. A Nothing list gives both layers as Nothing.
    ''' </summary>
    Public Shared Function Build_Cumulus01_From_Tiles(ByVal tileList As List(Of String), ByVal cloudSize As Integer) As RGBAndAlpha

        Dim returnImage As New RGBAndAlpha

        returnImage.RGBImage = Nothing
        returnImage.AlphaImage = Nothing

        If Not tileList Is Nothing Then

            Dim maxX As Integer = 0
            Dim maxY As Integer = 0

            Dim tempPart As Bitmap = Nothing
            Dim tileX As Integer = 0
            Dim tileY As Integer = 0
            ' For cloudSize 1024 each tile is drawn at 256x256, whatever the tile file's own size.
            Dim tempPartSize As Integer = cloudSize / 4
            Dim partSize As Integer = 0

            'RGB Layer
            For tempLoop = 0 To 15

                tempPart = New Bitmap(FilePath.Local(tileList(tempLoop)))

                If partSize = 0 Then partSize = tempPart.Width

                If returnImage.RGBImage Is Nothing Then
                    ' The canvas is made on the first tile only, as 24bpp with no alpha channel;
                    ' the mask layer below is stored the same way.
                    returnImage.RGBImage = New Bitmap(cloudSize, cloudSize, PixelFormat.Format24bppRgb)
                End If

                Dim offsetX As Integer = tileX * tempPartSize
                Dim offsetY As Integer = tileY * tempPartSize

                Dim graphicsDevice As Graphics = Graphics.FromImage(returnImage.RGBImage)

                'Set Graphics to nearest neighbor
                graphicsDevice.InterpolationMode = InterpolationMode.NearestNeighbor

                'Copy tile into image
                graphicsDevice.DrawImage(tempPart, offsetX, offsetY, tempPartSize, tempPartSize)

                'Dispose of graphics
                graphicsDevice.Dispose()
                graphicsDevice = Nothing

                ' Tile i lands in column i mod 4 and row i \ 4; tile 6 for example goes to (512,
                ' 256) with 256-pixel tiles.
                If tileX = 3 Then
                    tileX = 0
                    tileY += 1
                Else
                    tileX += 1
                End If

                ' A Bitmap made from a file keeps that file locked until it is disposed.
                tempPart.Dispose()
                tempPart = Nothing

            Next

            'Alpha Layer
            tileX = 0
            ' Restart the grid so the mask tiles start at the top left again.
            tileY = 0
            For tempLoop = 16 To 31

                tempPart = New Bitmap(FilePath.Local(tileList(tempLoop)))

                If partSize = 0 Then partSize = tempPart.Width

                If returnImage.AlphaImage Is Nothing Then
                    returnImage.AlphaImage = New Bitmap(cloudSize, cloudSize, PixelFormat.Format24bppRgb)
                End If

                Dim offsetX As Integer = tileX * tempPartSize
                Dim offsetY As Integer = tileY * tempPartSize

                Dim graphicsDevice As Graphics = Graphics.FromImage(returnImage.AlphaImage)

                'Set Graphics to nearest neighbor
                graphicsDevice.InterpolationMode = InterpolationMode.NearestNeighbor

                'Copy tile into image
                graphicsDevice.DrawImage(tempPart, offsetX, offsetY, tempPartSize, tempPartSize)

                'Dispose of graphics
                graphicsDevice.Dispose()
                graphicsDevice = Nothing

                If tileX = 3 Then
                    tileX = 0
                    tileY += 1
                Else
                    tileX += 1
                End If

                tempPart.Dispose()
                tempPart = Nothing

            Next

        End If

        Return returnImage

    End Function

    ''' <summary>
    ''' The sheet side is CumulusRGB's width and the sheet is square, so all six inputs are expected
    ''' to be square and at least that large.
    ''' </summary>
    Public Shared Function Build_Cumulus01(ByVal CumulusRGB As Bitmap, ByVal CumulusAlpha As Bitmap, ByVal StratusRGB As Bitmap, ByVal StratusAlpha As Bitmap, ByVal WispyRGB As Bitmap, ByVal WispyAlpha As Bitmap) As RGBAndAlpha

        Dim returnImage As New RGBAndAlpha

        Dim maxX As Integer = CumulusRGB.Width
        ' Integer results of "/" are rounded; for maxX = 512, half is 256, quarter 128 and
        ' boxOffset 384.
        Dim halfMaxX As Integer = maxX / 2
        Dim quartMaxX As Integer = maxX / 4
        Dim boxOffset As Integer = halfMaxX + quartMaxX

        'newImage
        returnImage.RGBImage = New Bitmap(maxX, maxX, PixelFormat.Format32bppArgb)
        returnImage.AlphaImage = New Bitmap(maxX, maxX, PixelFormat.Format32bppArgb)

        'Load image into graphics device
        Dim graphicsRGB As Graphics = Graphics.FromImage(returnImage.RGBImage)
        Dim graphicsAlpha As Graphics = Graphics.FromImage(returnImage.AlphaImage)

        'Build tile rectangles
        Dim BoxStratus As New Rectangle(0, 0, maxX, quartMaxX)
        Dim BoxWispy As New Rectangle(0, quartMaxX, maxX, halfMaxX)
        Dim BoxCumulus As New Rectangle(0, halfMaxX, maxX, maxX)
        Dim BoxCumulusOffset As New Rectangle(boxOffset, 0, maxX, quartMaxX)
        Dim BoxWispyOffset As New Rectangle(0, halfMaxX, halfMaxX, quartMaxX)

        Dim rectStratus As New Rectangle(0, 0, maxX, quartMaxX)
        Dim rectWispy As New Rectangle(0, quartMaxX, maxX, halfMaxX)
        Dim rectCumulus As New Rectangle(0, halfMaxX, maxX, maxX)
        Dim rectCumulusOffset As New Rectangle(boxOffset, 0, maxX, quartMaxX)
        Dim rectWispyOffset As New Rectangle(0, halfMaxX, halfMaxX, quartMaxX)

        'Set graphics unit
        Dim pixelUnit As GraphicsUnit = GraphicsUnit.Pixel

        'Draw image sections to RGB layer
        graphicsRGB.DrawImage(StratusRGB, BoxStratus, rectStratus, pixelUnit)
        graphicsRGB.DrawImage(WispyRGB, BoxWispy, rectWispy, pixelUnit)
        ' Draw order matters, since later draws overwrite earlier ones. With maxX = 512: stratus
        ' fills rows 0-127, wispy rows 128-383, cumulus replaces columns 384+ of rows 0-127,
        ' cumulus then covers rows 256 and down, and wispy is put back over columns 0-255 of rows
        ' 256-383.
        graphicsRGB.DrawImage(CumulusRGB, BoxCumulusOffset, rectCumulusOffset, pixelUnit)
        graphicsRGB.DrawImage(CumulusRGB, BoxCumulus, rectCumulus, pixelUnit)
        graphicsRGB.DrawImage(WispyRGB, BoxWispyOffset, rectWispyOffset, pixelUnit)

        'Draw image sections to Alpha layer
        graphicsAlpha.DrawImage(StratusAlpha, BoxStratus, rectStratus, pixelUnit)
        graphicsAlpha.DrawImage(WispyAlpha, BoxWispy, rectWispy, pixelUnit)
        ' Same rectangles in the same order as the RGB layer, so the mask lines up with the
        ' colours.
        graphicsAlpha.DrawImage(CumulusAlpha, BoxCumulusOffset, rectCumulusOffset, pixelUnit)
        graphicsAlpha.DrawImage(CumulusAlpha, BoxCumulus, rectCumulus, pixelUnit)
        graphicsAlpha.DrawImage(WispyAlpha, BoxWispyOffset, rectWispyOffset, pixelUnit)

        'Dispose of graphics devices
        graphicsRGB.Dispose()
        graphicsRGB = Nothing
        graphicsAlpha.Dispose()
        graphicsAlpha = Nothing

        'Return combined image
        Return returnImage

    End Function

#Region "Coloring"

    ''' <summary>
    ''' Hue, saturation and brightness are applied one after another, each on the previous result;
    ''' the input alpha is dropped and every output pixel is opaque.
    ''' </summary>
    Public Shared Function Color_Image_By_HSL(ByVal inImageRGB As Bitmap, ByVal H As Double, ByVal S As Double, ByVal L As Double) As Bitmap
        Dim outImage As New Bitmap(inImageRGB.Size.Width, inImageRGB.Size.Height, PixelFormat.Format32bppArgb)
        'Temp. Colors
        Dim tempColor As New Color
        Dim temp32Color As New Color
        'RGB
        Dim tempR As Integer
        Dim tempG As Integer
        Dim tempB As Integer
        'x,y
        Dim x As Integer
        Dim y As Integer

        'Loop through size of texture
        For x = 0 To outImage.Height - 1
            For y = 0 To outImage.Width - 1

                tempColor = inImageRGB.GetPixel(y, x)
                tempColor = Color_Manipulation.ModifyHue(tempColor, H)
                tempColor = Color_Manipulation.ModifySaturation(tempColor, S)
                tempColor = Color_Manipulation.ModifyBrightness(tempColor, L)
                tempR = tempColor.R
                tempG = tempColor.G
                tempB = tempColor.B

                'Assign color to texture
                temp32Color = Color.FromArgb(255, tempR, tempG, tempB)

                outImage.SetPixel(y, x, temp32Color)

            Next
        Next

        Return outImage

    End Function

    ''' <summary>
    ''' Same per-pixel GetPixel/SetPixel path as the HSL version; Color_Image_By_HSV works on locked
    ''' bytes instead.
    ''' </summary>
    Public Shared Function Color_Image_By_HSV_SetPixel(ByVal inImageRGB As Bitmap, ByVal H As Double, ByVal S As Double, ByVal V As Double) As Bitmap
        Dim outImage As New Bitmap(inImageRGB.Size.Width, inImageRGB.Size.Height, PixelFormat.Format32bppArgb)
        'Temp. Colors
        Dim tempColor As New Color
        Dim temp32Color As New Color
        'RGB
        Dim tempR As Integer
        Dim tempG As Integer
        Dim tempB As Integer
        'x,y
        Dim x As Integer
        Dim y As Integer

        'Loop through size of texture
        For x = 0 To outImage.Height - 1
            For y = 0 To outImage.Width - 1

                tempColor = inImageRGB.GetPixel(y, x)
                tempColor = Color_Manipulation.ModifyHSV(tempColor, H, S, V)
                tempR = tempColor.R
                tempG = tempColor.G
                tempB = tempColor.B

                'Assign color to texture
                temp32Color = Color.FromArgb(255, tempR, tempG, tempB)

                outImage.SetPixel(y, x, temp32Color)

            Next
        Next

        Return outImage
    End Function

    ''' <summary>
    ''' The input is first copied into a bitmap of the same pixel format, so LockBits works on the
    ''' copy and the input is left untouched. Graphics.FromImage does not accept indexed pixel
    ''' formats.
    ''' </summary>
    Public Shared Function Color_Image_By_HSV(ByVal inImageRGB As Bitmap, ByVal H As Single, ByVal S As Single, ByVal V As Single) As Bitmap

        'Init return image
        Dim outImage As New Bitmap(inImageRGB.Width, inImageRGB.Height, inImageRGB.PixelFormat)
        'Load incoming image into graphics device
        Dim graphicsDevice As Graphics

        graphicsDevice = Graphics.FromImage(outImage)

        'Draw Scaled Image
        graphicsDevice.DrawImage(inImageRGB, 0, 0, inImageRGB.Width, inImageRGB.Height)
        graphicsDevice.Dispose()
        graphicsDevice = Nothing

        'Init bitmap data
        Dim _bitmapData As BitmapData

        'Create a reference to a points location
        Dim _pointer As IntPtr

        'Declare the total bytes being represented 
        Dim _byteCount As Integer

        'init bytes per pixel.
        Dim _pixelBytes As Integer

        'Rectangle used to lock the needed points for alteration
        Dim _rectangle As New Rectangle(0, 0, outImage.Width, outImage.Height)

        'Lock bitmapdata and get pointer to bpd
        _bitmapData = outImage.LockBits(_rectangle, ImageLockMode.ReadWrite, outImage.PixelFormat)
        ' Stride includes row padding; a 24bpp row 10 pixels wide takes 32 bytes, not 30.
        _pointer = _bitmapData.Scan0()

        'Use bitmapdata stride * bitmap height to find total byte count
        _byteCount = Math.Abs(_bitmapData.Stride) * outImage.Height

        'init an array of bytes to hold the image data that is copied from the locked area of memory
        Dim bytes(_byteCount - 1) As Byte

        'Copy data from _pointer into the new array of bytes
        Marshal.Copy(_pointer, bytes, 0, _byteCount)

        'Use 4 bytes per pixel for 32bpp formats
        _pixelBytes = 3
        ' Only the two 32bpp formats are read as 4 bytes per pixel; every other format is handled
        ' as 3.
        If outImage.PixelFormat = Drawing.Imaging.PixelFormat.Format32bppArgb Then
            _pixelBytes = 4
        End If
        If outImage.PixelFormat = Drawing.Imaging.PixelFormat.Format32bppRgb Then
            _pixelBytes = 4
        End If

        Dim tempA As Byte
        Dim tempR As Byte
        Dim tempG As Byte
        Dim tempB As Byte
        Dim tempColor As Color
        Dim tempWorkColor As Color

        'Loop through the newly filled byte array row by row; each row starts one stride further on
        For row = 0 To outImage.Height - 1
        For px = 0 To outImage.Width - 1
            Dim x As Integer = row * Math.Abs(_bitmapData.Stride) + px * _pixelBytes

            ' In memory each pixel is stored blue first, so bytes(x) is blue and bytes(x + 3)
            ' alpha.
            If _pixelBytes = 4 Then
                'Move alpha data into the image
                tempA = bytes(x + 3)
                tempR = bytes(x + 2)
                tempG = bytes(x + 1)
                tempB = bytes(x)
            Else
                ' A 24bpp pixel has no alpha byte, so it is treated as opaque.
                tempA = 255
                tempR = bytes(x + 2)
                tempG = bytes(x + 1)
                tempB = bytes(x)
            End If

            tempWorkColor = Color.FromArgb(tempA, tempR, tempG, tempB)
            tempWorkColor = Color_Manipulation.ModifyHSV_V2(tempWorkColor, H, S, V)

            ' Alpha is forced to 255, so a 32bpp image comes back fully opaque.
            tempColor = Color.FromArgb(255, tempWorkColor.R, tempWorkColor.G, tempWorkColor.B)

            tempA = tempColor.A
            tempR = tempColor.R
            tempG = tempColor.G
            tempB = tempColor.B

            If _pixelBytes = 4 Then
                bytes(x + 3) = tempA
                bytes(x + 2) = tempR
                bytes(x + 1) = tempG
                bytes(x) = tempB
            Else
                bytes(x + 2) = tempR
                bytes(x + 1) = tempG
                bytes(x) = tempB
            End If

        Next
        Next

        'Copy data from the temp byte array back to _pointer
        Marshal.Copy(bytes, 0, _pointer, _byteCount)

        'Unlock bits
        outImage.UnlockBits(_bitmapData)
        bytes = Nothing

        Return outImage

    End Function

    ''' <summary>
    ''' 100 leaves a channel as it is; red 200 at 150% gives 300 and is clipped to 255, at 50% it
    ''' gives 100. Only the upper bound is clamped, so percentages must not be negative or
    ''' Color.FromArgb throws.
    ''' </summary>
    Public Shared Function Color_Image(ByVal inImageRGB As Bitmap, ByVal rPercent As Single, ByVal gPercent As Single, ByVal bPercent As Single) As Bitmap

        Dim outImage As New Bitmap(inImageRGB.Size.Width, inImageRGB.Size.Height, PixelFormat.Format32bppArgb)
        'Temp. Colors
        Dim tempColor As New Color
        Dim tempColor2 As New Color
        'RGB
        Dim tempR As Single
        Dim tempG As Single
        Dim tempB As Single
        'x,y
        Dim x As Integer
        Dim y As Integer

        'Loop through size of texture
        For x = 0 To outImage.Height - 1
            For y = 0 To outImage.Width - 1

                tempColor = inImageRGB.GetPixel(y, x)
                tempR = tempColor.R / 100 * rPercent
                tempG = tempColor.G / 100 * gPercent
                tempB = tempColor.B / 100 * bPercent
                If tempR > 255 Then tempR = 255
                If tempG > 255 Then tempG = 255
                If tempB > 255 Then tempB = 255

                'Assign color to texture
                tempColor2 = Color.FromArgb(255, tempR, tempG, tempB)

                outImage.SetPixel(y, x, tempColor2)

            Next
        Next

        Return outImage

    End Function

    ''' <summary>
    ''' The structure is passed by value, but PixelArray is an array and so a reference, so the
    ''' caller's pixels are changed in place as well as returned. Both loops run to SizeX, so the
    ''' array is expected to be square.
    ''' </summary>
    Public Shared Function Color_Image_Raw(ByVal InStream As Output.RawBMPStreamStruct, ByVal rPercent As Single, ByVal gPercent As Single, ByVal bPercent As Single) As Output.RawBMPStreamStruct

        'Temp. Colors
        Dim tempColor As New Color
        Dim tempColor2 As New Color
        'RGB
        Dim tempR As Single
        Dim tempG As Single
        Dim tempB As Single
        'x,y
        Dim x As Integer
        Dim y As Integer
        Dim maxSize As Integer = InStream.SizeX

        'Loop through size of texture
        For x = 0 To maxSize - 1
            For y = 0 To maxSize - 1

                ' The packed Int32 is read as ARGB.
                tempColor = Color.FromArgb(InStream.PixelArray(y, x))
                tempR = tempColor.R / 100 * rPercent
                tempG = tempColor.G / 100 * gPercent
                tempB = tempColor.B / 100 * bPercent
                If tempR > 255 Then tempR = 255
                If tempG > 255 Then tempG = 255
                If tempB > 255 Then tempB = 255

                'Assign color to texture
                tempColor2 = Color.FromArgb(255, tempR, tempG, tempB)

                InStream.PixelArray(y, x) = tempColor2.ToArgb()

            Next
        Next

        Return InStream

    End Function

#End Region

#Region "File IO"

    Public Shared Function RawStream_To_BMPStream(ByVal InRawStream As Output.RawBMPStreamStruct) As Stream
        Try

            'Declare BMP Header Data
            Dim bmpHeader As New Output.BitMapHeader
            Dim bufLength As Long = 0
            Dim tempPos As Long = bufLength + 0
            Dim tempInt As Int32 = 0
            bmpHeader.bfType1 = Asc("B")
            bmpHeader.bfType2 = Asc("M")
            bmpHeader.bfOffset = 54
            bmpHeader.biSize = 40
            bmpHeader.biPlanes = 1
            ' Four bytes per pixel plus the 54-byte header; 256x256 gives 262198.
            bmpHeader.bfSize = InRawStream.SizeX * InRawStream.SizeY * 4 + 54
            bmpHeader.biWidth = InRawStream.SizeX
            ' A positive height marks a bottom-up BMP, and rows are written with x = 0 first, so
            ' the first row of PixelArray becomes the bottom line of the picture. Image_To_Raw
            ' reads rows in file order too, so a round trip keeps the array order.
            bmpHeader.biHeight = InRawStream.SizeY
            bmpHeader.biSizeImage = bmpHeader.bfSize - 54
            bmpHeader.biBitCount = 32
            bmpHeader.biCompression = 0

            'Declare Outstream
            Dim outStream As New MemoryStream
            outStream.Position = 0

            'Helper variables to turn a structure into a byte array.
            Dim ptrHead As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(bmpHeader))
            Dim bmpHeaderArray(Marshal.SizeOf(bmpHeader) - 1) As Byte

            'Copy the struct into our byte array.
            Marshal.StructureToPtr(bmpHeader, ptrHead, True)
            Marshal.Copy(ptrHead, bmpHeaderArray, 0, Marshal.SizeOf(bmpHeader))

            Dim tempBytes(1) As Byte
            tempBytes(0) = bmpHeader.bfType1
            tempBytes(1) = bmpHeader.bfType2

            'Write bytes to stream
            outStream.Write(tempBytes, 0, 2)
            ' The two signature bytes are written on their own; the marshalled header is then
            ' written from its fifth byte for 52 bytes, making the 54-byte header that bfOffset
            ' points past.
            outStream.Write(bmpHeaderArray, 4, 52)
            Marshal.FreeHGlobal(ptrHead)

            'Convert pixel data to bmp bytes
            Dim tmpBArray As Byte()
            Dim tmpH As GCHandle
            Dim tmpIntPtr As IntPtr
            For x = 0 To bmpHeader.biHeight - 1
                For y = 0 To bmpHeader.biWidth - 1

                    'Helper variables to turn a structure into a byte array.
                    tmpBArray = New Byte(3) {}
                    ' Pinning boxes the Int32 and its four bytes are copied in little-endian
                    ' order, so an ARGB value 0xFF102030 is written as 30 20 10 FF, the B,G,R,A
                    ' order a 32bpp BMP expects.
                    tmpH = GCHandle.Alloc(InRawStream.PixelArray(y, x), GCHandleType.Pinned)
                    tmpIntPtr = tmpH.AddrOfPinnedObject()

                    'Marshal data into bytearray; Write bytearray to stream
                    Marshal.Copy(tmpIntPtr, tmpBArray, 0, 4)
                    outStream.Write(tmpBArray, 0, 4)

                    tmpH.Free()
                    tmpH = Nothing
                    tmpIntPtr = Nothing

                Next
            Next
            ptrHead = Nothing
            ' The position is left at the end of the written data, so a reader has to rewind
            ' before reading.
            Return outStream

        Catch ex As Exception

            ' On failure a message box is shown and Nothing is returned instead of a stream.
            MsgBox("Error! " & ex.Message)
            Return Nothing

        End Try

    End Function

    ' Experimental
    Public Shared Function Image_To_Raw(ByVal InImage As Bitmap) As Output.RawBMPStreamStruct

        ' On failure a message box is shown and an empty structure is returned, with zero sizes
        ' and no pixel array.
        Try

            'Save image to temp bmpstream
            Dim bmpStream As New MemoryStream
            ' Reading 4 bytes per pixel straight after the 54-byte header relies on the bitmap
            ' saving as a 32bpp BMP.
            InImage.Save(bmpStream, ImageFormat.Bmp)

            'Array to copy binary info from header into
            Dim tempHead(54) As Byte

            'Binary pixel information is just BYTE, so read the first int32 into the int32 variable
            'Keep in mind this assumes win-x86 (little-endian) ordering.
            Dim tempColor As Int32

            ' Return value
            Dim returnStream As Output.RawBMPStreamStruct

            'Read image header, which is 54 bytes long
            bmpStream.Position = 0
            bmpStream.Read(tempHead, 0, 54)
            returnStream.SizeX = InImage.Width
            returnStream.SizeY = InImage.Height

            ' Init pixel array size
            returnStream.PixelArray = New Int32(InImage.Width - 1, InImage.Height - 1) {}

            ' Increment mainloop y
            For y = 0 To InImage.Height - 1

                ' Increment maingloop x
                For x = 0 To InImage.Width - 1

                    'Read bgra data (4 bytes) from the stream into the byte array
                    tempHead = New Byte(3) {}
                    bmpStream.Read(tempHead, 0, 4)

                    'lock the temp variable in memory while copying bytes from the array into the int32
                    Dim tempGCObj As GCHandle
                    ' GCHandle.Alloc boxes tempColor and pins that box, so the four copied bytes
                    ' land in the box and not in the local. The pixel value comes from ReadInt32
                    ' on the box, not from tempColor itself.
                    tempGCObj = GCHandle.Alloc(tempColor, GCHandleType.Pinned)

                    Dim tempIntPtr As IntPtr
                    tempIntPtr = tempGCObj.AddrOfPinnedObject()

                    Marshal.Copy(tempHead, 0, tempIntPtr, 4)
                    tempColor = Marshal.ReadInt32(tempIntPtr)

                    ' The first index is the column, matching PixelArray(y, x) with y as column
                    ' elsewhere in this class.
                    returnStream.PixelArray(x, y) = tempColor

                    tempGCObj.Free()
                    tempGCObj = Nothing
                    tempIntPtr = Nothing

                Next x
            Next y

            Return returnStream

        Catch ex As Exception

            MsgBox("Error! " & ex.Message)

        End Try

    End Function


#End Region

End Class

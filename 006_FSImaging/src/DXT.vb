' Provides the bit-level helpers and block layouts for DXT1 and DXT5 textures. Every conversion
' holds bits as Boolean arrays with index 0 the least significant bit. These arrays are filled by
' subtracting powers of two from the highest down and read back by summing them, so each
' integer-to-bits helper has a matching bits-to-integer one. Built on these, RgbTo16BitValue and
' c_16torgb move colors between 24-bit and 16-bit 5:6:5 form, while a4_to_shortbytes and
' c_alphato4 handle 4-bit alpha values. The structures follow the byte order of the 8-byte alpha
' and color blocks, and a second class keeps one shared record of sky texture settings.
Imports System.Drawing.Imaging

Public Class DXT
    ''' <summary>
    ''' DXT1 is the first member (0) and DXT5 the second; the readers in Input treat every value
    ''' other than DXT1 as one byte per pixel, so a new member here would get the DXT5 data size.
    ''' </summary>
    Public Enum DXT_Format
        DXT1
        DXT5
    End Enum
#Region "Structures"
    ''' <summary>
    ''' Two of these hold the six index bytes 2–7 of a DXT5 alpha block, three bytes each.
    ''' </summary>
    Public Structure Abytes ' AlphaBytes
        Public FirstByte As Byte
        Public SecondByte As Byte
        Public ThirdByte As Byte
        ' this structure defines three bytes of alpha data
    End Structure
    ''' <summary>
    ''' Eight Byte fields in declaration order make eight bytes, the size of one DXT5 alpha block:
    ''' the two reference alphas, then 48 index bits for the 16 texels of a 4×4 block (16 × 3 = 48).
    ''' </summary>
    Public Structure Texel_Alpha_DXT5_Struct ' Alpha Block
        
        Public alpha_0 As Byte
        Public alpha_1 As Byte
        Public alpha_byte_2 As Byte
        Public alpha_byte_3 As Byte
        Public alpha_byte_4 As Byte
        Public alpha_byte_5 As Byte
        Public alpha_byte_6 As Byte
        Public alpha_byte_7 As Byte
        '6 alpha bytes 
        ' bytes 2 - 7 make up the 48 bit index table. Each texel is an index to the alpha table sent above. 
        ' each texel is represented by 3 bits, which map to 0-7, based on the two alpha bytes.
        ' every three bytes (3 * 8 = 24 bits) represent eight indexes of the DXT5 alpha index table.
    End Structure
    ''' <summary>
    ''' Four Sbytes of two bytes each make eight bytes: two 16-bit colors, then two 16-bit words
    ''' carrying the 16 two-bit texel indices (16 × 2 = 32 bits). Each Sbytes keeps the low byte in
    ''' FirstByte, as integer_to_shortbytes fills it.
    ''' </summary>
    Public Structure Texel_Color_Struct
        Public color_0 As Sbytes
        Public color_1 As Sbytes
        Public Bitmap_Word_0 As Sbytes
        Public BitMap_Word_1 As Sbytes
        ' The two color out of the 16 bit table. 
        ' we read in sequentially two 16 bit color values. these can be either represented as 16 bit color or compressed color with interpolation.
        ' The brightest color is stored first. if colora > colorb then interpolation must be used to produce the color table...
        ' Color0 and color1 are placed as most significant bits and LSB goes first. 16 bits here is equivelant to collection of two bytes, an Sbytes structure.
        ' as we can see here, there are four colors (two sets of stacked bits mapped to a bit) which means every texel is represented by two bits.
        ' each texel has four possible values, as defined by its two bit word. we can use the two bit word as a index! 
    End Structure
    ''' <summary>
    ''' Dim on a structure member declares it Public; the alpha block before the color block gives
    ''' the 16-byte DXT5 block order.
    ''' </summary>
    Public Structure Texel_Struct
        Dim Alpha As Texel_Alpha_DXT5_Struct
        Dim Color As Texel_Color_Struct
    End Structure
    ''' <summary>
    ''' FirstByte holds the low eight bits and SecondByte the high eight, as integer_to_shortbytes
    ''' writes them and shortbytes_to_integer reads them; for example 300 is stored as FirstByte 44
    ''' and SecondByte 1.
    ''' </summary>
    Public Structure Sbytes ' shortbytes, a simple way of creating 16bit values from two 8 bit bytes
        Public FirstByte As Byte
        Public SecondByte As Byte
    End Structure
#End Region
    ''' <summary>
    ''' Splits a value into two bytes by testing each power of two from 32768 down and subtracting
    ''' it when it fits. Bits 8–15 go to [sbyte] and bits 0–7 to hbyte. For 300: 256 fits
    ''' (sbyte(0)), leaving 44 = 32 + 8 + 4, so the result is FirstByte 44, SecondByte 1. A negative
    ''' input fits no power and gives two zero bytes.
    ''' </summary>
    Public Shared Function integer_to_shortbytes(ByVal innum As Integer) As Sbytes
        Dim dummyshort As Sbytes
        Dim hbyte(7) As Boolean
        Dim [sbyte](7) As Boolean
        Dim testnum As Integer
        testnum = innum
        ReDim hbyte(7)
        ReDim [sbyte](7)
        ' take an integer, for use with shifting... 
        If testnum >= 32768 Then [sbyte](7) = True : testnum = testnum - 32768 ' shift to first digit
        If testnum >= 16384 Then [sbyte](6) = True : testnum = testnum - 16384
        If testnum >= 8192 Then [sbyte](5) = True : testnum = testnum - 8192
        If testnum >= 4096 Then [sbyte](4) = True : testnum = testnum - 4096
        If testnum >= 2048 Then [sbyte](3) = True : testnum = testnum - 2048
        If testnum >= 1024 Then [sbyte](2) = True : testnum = testnum - 1024
        If testnum >= 512 Then [sbyte](1) = True : testnum = testnum - 512
        If testnum >= 256 Then [sbyte](0) = True : testnum = testnum - 256
        If testnum >= 128 Then hbyte(7) = True : testnum = testnum - 128
        If testnum >= 64 Then hbyte(6) = True : testnum = testnum - 64
        If testnum >= 32 Then hbyte(5) = True : testnum = testnum - 32
        If testnum >= 16 Then hbyte(4) = True : testnum = testnum - 16
        If testnum >= 8 Then hbyte(3) = True : testnum = testnum - 8
        If testnum >= 4 Then hbyte(2) = True : testnum = testnum - 4
        If testnum >= 2 Then hbyte(1) = True : testnum = testnum - 2
        If testnum >= 1 Then hbyte(0) = True : testnum = testnum - 1
        ' Both arrays are indexed least significant bit first, the order bits_to_byte expects.
        dummyshort.FirstByte = bits_to_byte(hbyte)
        dummyshort.SecondByte = bits_to_byte([sbyte])
        ' higher byte goes lower
        Return dummyshort
    End Function
    ''' <summary>
    ''' Reverses integer_to_shortbytes: each unit of SecondByte counts 256 and each unit of
    ''' FirstByte counts 1, so 44 and 1 give 44 + 256 = 300. The result always lies within 0–65535.
    ''' </summary>
    Public Shared Function shortbytes_to_integer(ByVal inbytes As Sbytes) As Integer
        ' byte_to_bits returns Array, which is converted to Boolean() on assignment; index 0 is
        ' the least significant bit.
        Dim hbyte() As Boolean = byte_to_bits(inbytes.FirstByte)
        Dim [sbyte]() As Boolean = byte_to_bits(inbytes.SecondByte)
        Dim returnval As Integer = 0
        If [sbyte](7) = True Then returnval = returnval + 32768
        If [sbyte](6) = True Then returnval = returnval + 16384
        If [sbyte](5) = True Then returnval = returnval + 8192
        If [sbyte](4) = True Then returnval = returnval + 4096
        If [sbyte](3) = True Then returnval = returnval + 2048
        If [sbyte](2) = True Then returnval = returnval + 1024
        If [sbyte](1) = True Then returnval = returnval + 512
        If [sbyte](0) = True Then returnval = returnval + 256
        If hbyte(7) = True Then returnval = returnval + 128
        If hbyte(6) = True Then returnval = returnval + 64
        If hbyte(5) = True Then returnval = returnval + 32
        If hbyte(4) = True Then returnval = returnval + 16
        If hbyte(3) = True Then returnval = returnval + 8
        If hbyte(2) = True Then returnval = returnval + 4
        If hbyte(1) = True Then returnval = returnval + 2
        If hbyte(0) = True Then returnval = returnval + 1
        Return returnval
    End Function
    ''' <summary>
    ''' Packs four 4-bit values into two bytes: innum1 into the low nibble of FirstByte and innum2
    ''' into its high nibble, with innum3 and innum4 placed likewise into SecondByte. Each value is
    ''' tested only against 8, 4, 2 and 1, so any value of 15 or more packs as 15. For 3, 10, 0, 15
    ''' the bytes are 3 + 10 × 16 = 163 and 0 + 15 × 16 = 240.
    ''' </summary>
    Public Shared Function a4_to_shortbytes(ByVal innum1 As Byte, ByVal innum2 As Byte, ByVal innum3 As Byte, ByVal innum4 As Byte) As Sbytes
        Dim dummyshort As Sbytes
        Dim hbyte(7) As Boolean
        Dim [sbyte](7) As Boolean
        Dim testnum As Byte = innum1
        Dim testnum2 As Byte = innum2
        Dim testnum3 As Byte = innum3
        Dim testnum4 As Byte = innum4
        ReDim hbyte(7)
        ReDim [sbyte](7)
        If testnum >= 8 Then hbyte(3) = True : testnum = testnum - 8
        If testnum >= 4 Then hbyte(2) = True : testnum = testnum - 4
        If testnum >= 2 Then hbyte(1) = True : testnum = testnum - 2
        If testnum >= 1 Then hbyte(0) = True : testnum = testnum - 1
        If testnum2 >= 8 Then hbyte(7) = True : testnum2 = testnum2 - 8
        If testnum2 >= 4 Then hbyte(6) = True : testnum2 = testnum2 - 4
        If testnum2 >= 2 Then hbyte(5) = True : testnum2 = testnum2 - 2
        If testnum2 >= 1 Then hbyte(4) = True : testnum2 = testnum2 - 1
        If testnum3 >= 8 Then [sbyte](3) = True : testnum3 = testnum3 - 8
        If testnum3 >= 4 Then [sbyte](2) = True : testnum3 = testnum3 - 4
        If testnum3 >= 2 Then [sbyte](1) = True : testnum3 = testnum3 - 2
        If testnum3 >= 1 Then [sbyte](0) = True : testnum3 = testnum3 - 1
        If testnum4 >= 8 Then [sbyte](7) = True : testnum4 = testnum4 - 8
        If testnum4 >= 4 Then [sbyte](6) = True : testnum4 = testnum4 - 4
        If testnum4 >= 2 Then [sbyte](5) = True : testnum4 = testnum4 - 2
        If testnum4 >= 1 Then [sbyte](4) = True : testnum4 = testnum4 - 1
        dummyshort.FirstByte = bits_to_byte(hbyte)
        dummyshort.SecondByte = bits_to_byte([sbyte])
        Return dummyshort
    End Function
    ''' <summary>
    ''' Sums 16 flags, least significant first, into a value from 0 to 65535; flags set at 0, 5 and
    ''' 15 give 1 + 32 + 32768 = 32801. Only indices 0–15 are read, so the 17-element array from
    ''' RgbTo16BitValue works, while a shorter array throws IndexOutOfRangeException.
    ''' </summary>
    Public Shared Function bits_to_short(ByVal inbitarr() As Boolean) As Integer ' 16 bits to integer
        ' order to shift = [0][1][2][3] [4][5][6][7] TO [8][9][10][11] [12][13][14][15]
        Dim dummyvar As Integer
        Dim hbyte(15) As Boolean
        ReDim hbyte(15)
        hbyte = inbitarr
        Dim returnval As Integer = 0
        If hbyte(0) = True Then returnval = returnval + 1
        If hbyte(1) = True Then returnval = returnval + 2
        If hbyte(2) = True Then returnval = returnval + 4
        If hbyte(3) = True Then returnval = returnval + 8
        If hbyte(4) = True Then returnval = returnval + 16
        If hbyte(5) = True Then returnval = returnval + 32
        If hbyte(6) = True Then returnval = returnval + 64
        If hbyte(7) = True Then returnval = returnval + 128
        If hbyte(8) = True Then returnval = returnval + 256
        If hbyte(9) = True Then returnval = returnval + 512
        If hbyte(10) = True Then returnval = returnval + 1024
        If hbyte(11) = True Then returnval = returnval + 2048
        If hbyte(12) = True Then returnval = returnval + 4096
        If hbyte(13) = True Then returnval = returnval + 8192
        If hbyte(14) = True Then returnval = returnval + 16384
        If hbyte(15) = True Then returnval = returnval + 32768
        dummyvar = returnval
        Return dummyvar
    End Function
    ''' <summary>
    ''' Inverse of bits_to_short: builds 16 flags, least significant at index 0, by subtracting
    ''' powers of two from 32768 down; 32801 sets indices 15, 5 and 0. A negative input leaves every
    ''' flag False. The Array return type lets callers assign the result to Boolean() without a
    ''' cast.
    ''' </summary>
    Public Shared Function short_to_bits(ByVal innum As Integer) As Array
        Dim dummyarr(15) As Boolean
        Dim hbyte As Integer
        hbyte = innum
        If hbyte >= 32768 Then dummyarr(15) = True : hbyte = hbyte - 32768 ' shift to first digit
        If hbyte >= 16384 Then dummyarr(14) = True : hbyte = hbyte - 16384
        If hbyte >= 8192 Then dummyarr(13) = True : hbyte = hbyte - 8192
        If hbyte >= 4096 Then dummyarr(12) = True : hbyte = hbyte - 4096
        If hbyte >= 2048 Then dummyarr(11) = True : hbyte = hbyte - 2048
        If hbyte >= 1024 Then dummyarr(10) = True : hbyte = hbyte - 1024
        If hbyte >= 512 Then dummyarr(9) = True : hbyte = hbyte - 512
        If hbyte >= 256 Then dummyarr(8) = True : hbyte = hbyte - 256
        If hbyte >= 128 Then dummyarr(7) = True : hbyte = hbyte - 128
        If hbyte >= 64 Then dummyarr(6) = True : hbyte = hbyte - 64
        If hbyte >= 32 Then dummyarr(5) = True : hbyte = hbyte - 32
        If hbyte >= 16 Then dummyarr(4) = True : hbyte = hbyte - 16
        If hbyte >= 8 Then dummyarr(3) = True : hbyte = hbyte - 8
        If hbyte >= 4 Then dummyarr(2) = True : hbyte = hbyte - 4
        If hbyte >= 2 Then dummyarr(1) = True : hbyte = hbyte - 2
        If hbyte >= 1 Then dummyarr(0) = True : hbyte = hbyte - 1
        Return dummyarr
    End Function
    ''' <summary>
    ''' Weights flag i by 2^i, so all eight set give 255, which still fits the Byte accumulator; the
    ''' array needs at least eight elements.
    ''' </summary>
    Public Shared Function bits_to_byte(ByVal inbitarr() As Boolean) As Byte ' 8 bits to 1 byte
        Dim hbyte(7) As Boolean
        Dim value As Byte = 0
        ReDim hbyte(7)
        hbyte = inbitarr
        If hbyte(0) = True Then value = value + 1
        If hbyte(1) = True Then value = value + 2
        If hbyte(2) = True Then value = value + 4
        If hbyte(3) = True Then value = value + 8
        If hbyte(4) = True Then value = value + 16
        If hbyte(5) = True Then value = value + 32
        If hbyte(6) = True Then value = value + 64
        If hbyte(7) = True Then value = value + 128
        Return value
    End Function
    ''' <summary>
    ''' Expands the byte into eight flags as byte_to_bits does, then returns the one at bytenum,
    ''' where 0 is the least significant bit. 200 (128 + 64 + 8) is True only for 7, 6 and 3. A
    ''' bytenum outside 0–7 throws IndexOutOfRangeException.
    ''' </summary>
    Public Shared Function byte_to_bit(ByVal inbyte As Byte, ByVal bytenum As Integer) As Boolean ' 1 byte to 1 bit
        Dim hbyte(7) As Boolean
        ReDim hbyte(7)
        Dim testbyte As Byte = inbyte
        If testbyte >= 128 Then hbyte(7) = True : testbyte = testbyte - 128
        If testbyte >= 64 Then hbyte(6) = True : testbyte = testbyte - 64
        If testbyte >= 32 Then hbyte(5) = True : testbyte = testbyte - 32
        If testbyte >= 16 Then hbyte(4) = True : testbyte = testbyte - 16
        If testbyte >= 8 Then hbyte(3) = True : testbyte = testbyte - 8
        If testbyte >= 4 Then hbyte(2) = True : testbyte = testbyte - 4
        If testbyte >= 2 Then hbyte(1) = True : testbyte = testbyte - 2
        If testbyte >= 1 Then hbyte(0) = True : testbyte = testbyte - 1
        If hbyte(bytenum) = True Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns eight flags with index 0 the least significant bit; shortbytes_to_integer depends on
    ''' that order.
    ''' </summary>
    Public Shared Function byte_to_bits(ByVal inbyte As Byte) As Array
        Dim returnbits(7) As Boolean
        ReDim returnbits(7)
        Dim testbyte As Byte = inbyte
        If testbyte >= 128 Then returnbits(7) = True : testbyte = testbyte - 128 ' shift to first digit
        If testbyte >= 64 Then returnbits(6) = True : testbyte = testbyte - 64
        If testbyte >= 32 Then returnbits(5) = True : testbyte = testbyte - 32
        If testbyte >= 16 Then returnbits(4) = True : testbyte = testbyte - 16
        If testbyte >= 8 Then returnbits(3) = True : testbyte = testbyte - 8
        If testbyte >= 4 Then returnbits(2) = True : testbyte = testbyte - 4
        If testbyte >= 2 Then returnbits(1) = True : testbyte = testbyte - 2
        If testbyte >= 1 Then returnbits(0) = True : testbyte = testbyte - 1
        Return returnbits
    End Function
    ''' <summary>
    ''' Packs a 24-bit color into 16-bit 5:6:5 form. The top five bits of red go to bits 11–15, the
    ''' top six of green to bits 5–10 and the top five of blue to bits 0–4, and the lower bits are
    ''' dropped. For red 255, green 128, blue 0: 31 × 2048 + 32 × 32 + 0 = 63488 + 1024 = 64512.
    ''' </summary>
    Public Shared Function RgbTo16BitValue(ByVal inbyteR As Byte, ByVal inbyteG As Byte, ByVal inbyteB As Byte) As Integer
        Dim byteR, byteG, byteB, returnval As Integer
        ' Declared with 17 elements; index 16 stays False and bits_to_short never reads it.
        Dim temp_bit_val_arr(16) As Boolean
        byteR = inbyteR
        byteG = inbyteG
        byteB = inbyteB
        temp_bit_val_arr(15) = byte_to_bit(byteR, 7)
        temp_bit_val_arr(14) = byte_to_bit(byteR, 6)
        temp_bit_val_arr(13) = byte_to_bit(byteR, 5)
        temp_bit_val_arr(12) = byte_to_bit(byteR, 4)
        temp_bit_val_arr(11) = byte_to_bit(byteR, 3)
        temp_bit_val_arr(10) = byte_to_bit(byteG, 7)
        temp_bit_val_arr(9) = byte_to_bit(byteG, 6)
        temp_bit_val_arr(8) = byte_to_bit(byteG, 5)
        temp_bit_val_arr(7) = byte_to_bit(byteG, 4)
        temp_bit_val_arr(6) = byte_to_bit(byteG, 3)
        temp_bit_val_arr(5) = byte_to_bit(byteG, 2)
        temp_bit_val_arr(4) = byte_to_bit(byteB, 7)
        temp_bit_val_arr(3) = byte_to_bit(byteB, 6)
        temp_bit_val_arr(2) = byte_to_bit(byteB, 5)
        temp_bit_val_arr(1) = byte_to_bit(byteB, 4)
        temp_bit_val_arr(0) = byte_to_bit(byteB, 3)
        returnval = bits_to_short(temp_bit_val_arr)
        Return returnval
    End Function
    ''' <summary>
    ''' Unpacks a 5:6:5 value by placing each field's bits at the top of its byte and leaving the
    ''' low bits zero, so full red comes back as 248, not 255. 64512 gives red 248, green 128, blue
    ''' 0, and a round trip through RgbTo16BitValue keeps only the top five or six bits of each
    ''' channel.
    ''' </summary>
    Public Shared Function c_16torgb(ByVal ininteger As Integer) As color24 ' returns a color24 structure!
        Dim returncolor As color24
        Dim templongbitarr(15) As Boolean
        Dim tempshortbitarr() As Boolean
        Dim testnum As Integer = ininteger
        Dim testr As Byte
        Dim testg As Byte
        Dim testb As Byte
        If testnum >= 32768 Then templongbitarr(15) = True : testnum = testnum - 32768 ' shift to first digit
        If testnum >= 16384 Then templongbitarr(14) = True : testnum = testnum - 16384
        If testnum >= 8192 Then templongbitarr(13) = True : testnum = testnum - 8192
        If testnum >= 4096 Then templongbitarr(12) = True : testnum = testnum - 4096
        If testnum >= 2048 Then templongbitarr(11) = True : testnum = testnum - 2048
        If testnum >= 1024 Then templongbitarr(10) = True : testnum = testnum - 1024
        If testnum >= 512 Then templongbitarr(9) = True : testnum = testnum - 512
        If testnum >= 256 Then templongbitarr(8) = True : testnum = testnum - 256
        If testnum >= 128 Then templongbitarr(7) = True : testnum = testnum - 128
        If testnum >= 64 Then templongbitarr(6) = True : testnum = testnum - 64
        If testnum >= 32 Then templongbitarr(5) = True : testnum = testnum - 32
        If testnum >= 16 Then templongbitarr(4) = True : testnum = testnum - 16
        If testnum >= 8 Then templongbitarr(3) = True : testnum = testnum - 8
        If testnum >= 4 Then templongbitarr(2) = True : testnum = testnum - 4
        If testnum >= 2 Then templongbitarr(1) = True : testnum = testnum - 2
        If testnum >= 1 Then templongbitarr(0) = True : testnum = testnum - 1
        ' ReDim before each channel gives a fresh all-False array, so no bits from the previous
        ' channel carry into the next; red and blue fill positions 3–7, green fills 2–7.
        ReDim tempshortbitarr(7)
        tempshortbitarr(7) = templongbitarr(15)
        tempshortbitarr(6) = templongbitarr(14)
        tempshortbitarr(5) = templongbitarr(13)
        tempshortbitarr(4) = templongbitarr(12)
        tempshortbitarr(3) = templongbitarr(11)
        testr = bits_to_byte(tempshortbitarr)
        ReDim tempshortbitarr(7)
        tempshortbitarr(7) = templongbitarr(10)
        tempshortbitarr(6) = templongbitarr(9)
        tempshortbitarr(5) = templongbitarr(8)
        tempshortbitarr(4) = templongbitarr(7)
        tempshortbitarr(3) = templongbitarr(6)
        tempshortbitarr(2) = templongbitarr(5)
        testg = bits_to_byte(tempshortbitarr)
        ReDim tempshortbitarr(7)
        tempshortbitarr(7) = templongbitarr(4)
        tempshortbitarr(6) = templongbitarr(3)
        tempshortbitarr(5) = templongbitarr(2)
        tempshortbitarr(4) = templongbitarr(1)
        tempshortbitarr(3) = templongbitarr(0)
        testb = bits_to_byte(tempshortbitarr)
        With returncolor
            .Red = testr
            .Green = testg
            .Blue = testb
        End With
        Return returncolor
    End Function
    ''' <summary>
    ''' Keeps the top four bits of the value as a number from 0 to 15, which for 0–255 equals
    ''' dividing by 16 and dropping the remainder; 200 (binary 1100 1000) gives 12. The Integer is
    ''' converted to Byte when passed to byte_to_bit.
    ''' </summary>
    Public Shared Function c_alphato4(ByVal innum As Integer) As Byte
        Dim temparr(3) As Boolean
        temparr(3) = byte_to_bit(innum, 7)
        temparr(2) = byte_to_bit(innum, 6)
        temparr(1) = byte_to_bit(innum, 5)
        temparr(0) = byte_to_bit(innum, 4)
        Dim returnval As Byte = 0
        If temparr(0) = True Then returnval = returnval + 1
        If temparr(1) = True Then returnval = returnval + 2
        If temparr(2) = True Then returnval = returnval + 4
        If temparr(3) = True Then returnval = returnval + 8
        Return returnval
    End Function
    ''' <summary>
    ''' Three channels with no alpha, the type c_16torgb returns.
    ''' </summary>
    Public Structure color24
        Public Red As Byte
        Public Green As Byte
        Public Blue As Byte
    End Structure
End Class
Public Class imaging_structs
    ''' <summary>
    ''' Each member is an array that stays Nothing until it is assigned, so it must be sized before
    ''' indexing.
    ''' </summary>
    Public Structure skyTextures
        Public pixelXHigh() As Integer
        Public pixelXLow() As Integer
        Public pixelY() As Integer
        Public red() As Single
        Public green() As Single
        Public blue() As Single
        Public brightness() As Single
        Public contrast() As Single
        Public saturation() As Single
    End Structure
    ''' <summary>
    ''' Shared, so every caller reads and writes this same instance.
    ''' </summary>
    Public Shared mySkyTextureSetSettings As skyTextures
End Class

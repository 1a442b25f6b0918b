Imports System.Drawing

Public Class Color_Manipulation
    ''' <summary>
    ''' Channels are kept as Double in 0..255, so the fractional values that HSV2RGB produces
    ''' survive until callers round them with CInt.
    ''' </summary>
    Public Class RGBObject

        Private _R As Double = 0
        Private _G As Double = 0
        Private _B As Double = 0

        Public Property Red() As Double
            Get
                Return _R
            End Get
            Set(ByVal value As Double)
                ' All three channel setters clamp the same way, e.g. 300 becomes 255 and -4
                ' becomes 0.
                _R = value
                If _R < 0 Then _R = 0
                If _R > 255 Then _R = 255
            End Set
        End Property

        Public Property Green() As Double
            Get
                Return _G
            End Get
            Set(ByVal value As Double)
                _G = value
                If _G < 0 Then _G = 0
                If _G > 255 Then _G = 255
            End Set
        End Property

        Public Property Blue() As Double
            Get
                Return _B
            End Get
            Set(ByVal value As Double)
                _B = value
                If _B < 0 Then _B = 0
                If _B > 255 Then _B = 255
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Lightness is clamped to 0..1 by the HSL setter, so 0 gives black and 1 gives white: with
    ''' L=1, temp2 = 1+S-S = 1 and temp1 = 1 for every channel.
    ''' </summary>
    Public Shared Function SetBrightness(ByVal c As Color, ByVal brightness As Double) As Color
        Dim hsl As HSL = RGB_to_HSL(c)

        hsl.Lightness = brightness

        Return HSL_to_RGB(hsl)
    End Function

    ''' <summary>
    ''' The brightness argument is a factor, e.g. L 0.4 × 1.5 = 0.6, while 0.8 × 1.5 = 1.2 clamps to
    ''' 1 and turns the colour white.
    ''' </summary>
    Public Shared Function ModifyBrightness(ByVal c As Color, ByVal brightness As Double) As Color
        Dim hsl As HSL = RGB_to_HSL(c)

        hsl.Lightness = hsl.Lightness * brightness

        Return HSL_to_RGB(hsl)
    End Function

    ''' <summary>
    ''' A saturation of 0 sends HSL_to_RGB into its grey branch, giving a grey of the same
    ''' lightness.
    ''' </summary>
    Public Shared Function SetSaturation(ByVal c As Color, ByVal Saturation As Double) As Color
        Dim hsl As HSL = RGB_to_HSL(c)

        hsl.Saturation = Saturation

        Return HSL_to_RGB(hsl)
    End Function

    Public Shared Function ModifySaturation(ByVal c As Color, ByVal Saturation As Double) As Color
        Dim hsl As HSL = RGB_to_HSL(c)

        hsl.Saturation = hsl.Saturation * Saturation

        Return HSL_to_RGB(hsl)
    End Function

    ''' <summary>
    ''' Hue is on the 0..1 scale here, not degrees, so 1/3 corresponds to 120° (green).
    ''' </summary>
    Public Shared Function SetHue(ByVal c As Color, ByVal Hue As Double) As Color
        Dim hsl As HSL = RGB_to_HSL(c)

        hsl.Hue = Hue

        Return HSL_to_RGB(hsl)
    End Function

    ''' <summary>
    ''' Hue is multiplied, so a red (hue 0) stays red for any factor; products above 1 clamp to 1,
    ''' which HSL_to_RGB renders the same as 0.
    ''' </summary>
    Public Shared Function ModifyHue(ByVal c As Color, ByVal Hue As Double) As Color
        Dim hsl As HSL = RGB_to_HSL(c)

        hsl.Hue = hsl.Hue * Hue

        Return HSL_to_RGB(hsl)
    End Function

    ''' <summary>
    ''' Expects all three components in 0..1, as the HSL class guarantees, and returns an opaque
    ''' colour.
    ''' </summary>
    Public Shared Function HSL_to_RGB(ByVal hsl As HSL) As Color
        Dim r As Double = 0.0
        Dim g As Double = 0.0
        Dim B As Double = 0.0

        ' Zero lightness gives black whatever the hue and saturation.
        If hsl.Lightness = 0 Then
            r = 0
            g = 0
            B = 0
        ElseIf hsl.Saturation = 0 Then
            r = hsl.Lightness
            g = hsl.Lightness
            B = hsl.Lightness
        Else
            ' temp2 is the channel's upper level and temp1 = 2L − temp2 the lower, e.g. L 0.25, S
            ' 0.5 gives 0.375 and 0.125, and L 0.75, S 0.5 gives 0.875 and 0.625.
            Dim temp2 As Double = IIf(hsl.Lightness <= 0.5, hsl.Lightness * (1.0 + hsl.Saturation), hsl.Lightness + hsl.Saturation - (hsl.Lightness * hsl.Saturation))
            Dim temp1 As Double = 2.0 * hsl.Lightness - temp2

            ' Red, green and blue sample the hue at +1/3, 0 and −1/3, i.e. 120° apart.
            Dim t3 As Double() = New Double() {hsl.Hue + (1.0 / _
                3.0), hsl.Hue, hsl.Hue - (1.0 / 3.0)}
            Dim clr As Double() = New Double() {0, 0, 0}
            For i As Integer = 0 To 2
                ' Offsets that fall outside 0..1 are wrapped back by one turn, e.g. −1/3 becomes
                ' 2/3.
                If t3(i) < 0 Then
                    t3(i) += 1.0
                End If
                If t3(i) > 1 Then
                    t3(i) -= 1.0
                End If

                ' Piecewise ramp: rising from temp1 to temp2 over the first sixth, flat at temp2
                ' until one half, falling back to temp1 until two thirds, then temp1.
                If (6.0 * t3(i)) < 1.0 Then
                    clr(i) = temp1 + (temp2 - temp1) * t3(i) * 6.0
                ElseIf (2.0 * t3(i)) < 1.0 Then
                    clr(i) = temp2
                ElseIf (3.0 * t3(i)) < 2.0 Then
                    clr(i) = (temp1 + (temp2 - temp1) * _
                        ((2.0 / 3.0) - t3(i)) * 6.0)
                Else
                    clr(i) = temp1
                End If
            Next

            r = clr(0)
            g = clr(1)
            B = clr(2)
        End If

        ' CInt rounds half to even, so 127.5 becomes 128.
        Return Color.FromArgb(CInt(255 * r), CInt(255 * g), CInt(255 * B))
    End Function

    ''' <summary>
    ''' GetBrightness and GetSaturation return HSL lightness and saturation in 0..1, matching
    ''' HSL_to_RGB; GetHue returns degrees, hence the division.
    ''' </summary>
    Public Shared Function RGB_to_HSL(ByVal c As Color) As HSL
        Dim hsl As New HSL
        hsl.Hue = c.GetHue() / 360.0 ' we store hue as 0-1 as opposed to 0-360 
        hsl.Lightness = c.GetBrightness()
        hsl.Saturation = c.GetSaturation()

        Return hsl
    End Function

    ''' <summary>
    ''' Every component is clamped to 0..1 on assignment, e.g. 1.2 is stored as 1 and −0.1 as 0.
    ''' </summary>
    Public Class HSL
        Private _H As Double = 0.0
        Private _S As Double = 0.0
        Private _L As Double = 0.0

        Public Property Hue() As Double
            Get
                Return _H
            End Get
            Set(ByVal value As Double)
                _H = value
                _H = IIf(_H > 1, 1, (IIf(_H < 0, 0, _H)))
            End Set
        End Property

        Public Property Saturation() As Double
            Get
                Return _S
            End Get
            Set(ByVal value As Double)
                _S = value
                _S = IIf(_S > 1, 1, (IIf(_S < 0, 0, _S)))
            End Set
        End Property

        Public Property Lightness() As Double
            Get
                Return _L
            End Get
            Set(ByVal value As Double)
                _L = value
                _L = IIf(_L > 1, 1, (IIf(_L < 0, 0, _L)))
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Hue is in degrees (0..360); saturation and value are percentages (0..100).
    ''' </summary>
    Public Class HSVObject

        Private _H As Double
        Private _S As Double
        Private _V As Double

        Public Property Hue() As Double
            Get
                Return _H
            End Get
            Set(ByVal value As Double)
                _H = value
                If _H < 0 Then _H = 0
                If _H > 360 Then _H = 360
            End Set
        End Property

        Public Property Saturation() As Double
            Get
                Return _S
            End Get
            Set(ByVal value As Double)
                _S = value
                If _S < 0 Then _S = 0
                If _S > 100 Then _S = 100
            End Set
        End Property

        Public Property Value() As Double
            Get
                Return _V
            End Get
            Set(ByVal value As Double)
                _V = value
                If _V < 0 Then _V = 0
                If _V > 100 Then _V = 100
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Same hue range as HSVObject, but saturation and value are fractions in 0..1.
    ''' </summary>
    Public Class HSVObject_V2

        Private _H As Double
        Private _S As Double
        Private _V As Double

        Public Property Hue() As Double
            Get
                Return _H
            End Get
            Set(ByVal value As Double)
                _H = value
                If _H < 0 Then _H = 0
                If _H > 360 Then _H = 360
            End Set
        End Property

        Public Property Saturation() As Double
            Get
                Return _S
            End Get
            Set(ByVal value As Double)
                _S = value
                If _S < 0 Then _S = 0
                If _S > 1 Then _S = 1
            End Set
        End Property

        Public Property Value() As Double
            Get
                Return _V
            End Get
            Set(ByVal value As Double)
                _V = value
                If _V < 0 Then _V = 0
                If _V > 1 Then _V = 1
            End Set
        End Property

    End Class

    ''' <summary>
    ''' max and min are rounded to Integer channel levels; hue comes from Color.GetHue on the
    ''' CInt-rounded channels.
    ''' </summary>
    Public Shared Function RGB2HSV_V2(ByVal incolor As RGBObject) As HSVObject_V2
        Dim max As Integer = CInt(Math.Max(incolor.Red, Math.Max(incolor.Green, incolor.Blue)))
        Dim min As Integer = CInt(Math.Min(incolor.Red, Math.Min(incolor.Green, incolor.Blue)))

        Dim hsv As New HSVObject_V2

        Dim ret As Color = Color.FromArgb(255, CInt(incolor.Red), CInt(incolor.Green), CInt(incolor.Blue))
        hsv.Hue = ret.GetHue


        ' A black input has max 0, and this guard avoids dividing by it.
        If max = 0 Then
            hsv.Saturation = (0)
        Else
            ' E.g. (255,128,0): min 0, max 255, so saturation 1, value 1, and GetHue gives about
            ' 30.1°.
            hsv.Saturation = CDbl(1 - (CDec(1) * CDec(min) / CDec(max)))
        End If
        hsv.Value = CDbl(CDec(max) / CDec(255))

        Return hsv
    End Function

    Public Shared Function HSV2RGB_V2(ByVal incolor As HSVObject_V2) As RGBObject
        ' Sector 0..5 from 60° slices; hue 360 gives sector 6 Mod 6 = 0 and fHexPart 0, the same
        ' as hue 0.
        Dim fHue = (CInt(Math.Floor((incolor.Hue) / 60)) Mod 6)
        Dim fHexPart = (incolor.Hue / 60) - Math.Floor(incolor.Hue / 60)
        Dim V = (incolor.Value * 255)
        Dim vInt = CInt(V)
        ' p is the floor level, q falls and t rises across the sector; e.g. hue 30, S 1, V 1 gives
        ' V 255, p 0, q CInt(127.5) = 128, t 128, so sector 0 yields (255,128,0).
        Dim p = CInt(V * (1 - incolor.Saturation))
        Dim q = CInt(V * (1 - fHexPart * incolor.Saturation))
        Dim t = CInt(V * (1 - (1 - fHexPart) * incolor.Saturation))
        Dim rgb As New RGBObject

        If fHue = 0 Then
            rgb.Red = (vInt)
            rgb.Green = (t)
            rgb.Blue = (p)
        ElseIf fHue = 1 Then
            rgb.Red = (q)
            rgb.Green = (vInt)
            rgb.Blue = (p)
        ElseIf fHue = 2 Then
            rgb.Red = (p)
            rgb.Green = (vInt)
            rgb.Blue = (t)
        ElseIf fHue = 3 Then
            rgb.Red = (p)
            rgb.Green = (q)
            rgb.Blue = (vInt)
        ElseIf fHue = 4 Then
            rgb.Red = (t)
            rgb.Green = (p)
            rgb.Blue = (vInt)
        Else
            rgb.Red = (vInt)
            rgb.Green = (p)
            rgb.Blue = (q)
        End If

        Return rgb

    End Function

    ''' <summary>
    ''' Channels are normalised to 0..1, hue is found as a 0..1 fraction, and everything is rescaled
    ''' to degrees and percentages at the end.
    ''' </summary>
    Public Shared Function RGB2HSV(ByVal inColor As RGBObject) As HSVObject
        Dim min As Double
        Dim max As Double
        Dim delta As Double

        Dim h As Double
        Dim s As Double
        Dim v As Double

        Dim outColor As New HSVObject
        Dim r As Double
        Dim g As Double
        Dim B As Double

        r = inColor.Red / 255
        g = inColor.Green / 255
        B = inColor.Blue / 255


        min = r

        If g < min Then
            min = g
        End If
        If B < min Then
            min = B
        End If

        max = r
        If g > max Then
            max = g
        End If

        If B > max Then
            max = B
        End If

        delta = (max - min)
        v = max
        ' Greys (all channels equal) get hue 0 and saturation 0.
        If (delta = 0) Then
            h = 0
            s = 0
        Else
            s = delta / max
            ' E.g. pure red (1,0,0): delta 1, del_R 0.5, del_G and del_B 2/3, so h = del_B − del_G
            ' = 0; pure green gives 1/3 + 2/3 − 2/3 = 1/3, i.e. 120°.
            Dim del_R = (((max - r) / 6) + (delta / 2)) / delta
            Dim del_G = (((max - g) / 6) + (delta / 2)) / delta
            Dim del_B = (((max - B) / 6) + (delta / 2)) / delta

            If (r = max) Then
                h = del_B - del_G
            ElseIf (g = max) Then
                h = (1 / 3) + del_R - del_B
            ElseIf (B = max) Then
                h = (2 / 3) + del_G - del_R
            End If

            ' Wraps h into 0..1; a magenta-side red such as (1,0,0.5) gives a small negative h
            ' that becomes just under 1.
            If (h < 0) Then
                h += 1
            End If
            If (h > 1) Then
                h -= 1
            End If
        End If

        ' Scaling to 0..360 and 0..100 matches the HSVObject setter ranges, which clamp anything
        ' outside.
        outColor.Hue = h * 360
        outColor.Saturation = s * 100
        outColor.Value = v * 100
        Dim nout As New HSVObject
        nout.Hue = outColor.Hue
        nout.Saturation = outColor.Saturation
        nout.Value = outColor.Value

        Return nout
    End Function

    ''' <summary>
    ''' Converts to Single fractions, picks the 60° sector, and returns channels in 0..255 without
    ''' rounding.
    ''' </summary>
    Public Shared Function HSV2RGB(ByVal inColor As HSVObject) As RGBObject
        Dim outColor As New RGBObject

        Dim H As Single = CSng((inColor.Hue / 360))
        Dim S As Single = CSng((inColor.Saturation / 100))
        Dim V As Single = CSng((inColor.Value / 100))

        ' Zero saturation gives a grey of level V × 255 regardless of hue.
        If (S = 0) Then
            outColor.Red = (CSng(V * 255))
            outColor.Green = (CSng(V * 255))
            outColor.Blue = (CSng(V * 255))
        Else
            Dim fhue = CSng((H * 6) Mod 6)
            ' i is the hue sector, 0-5, with a hue of 360 wrapped to 0; f is the position within it.
            Dim i = CSng(Math.Floor(fhue))
            Dim f = CSng(fhue - i)
            ' E.g. hue 90, S 100, V 100: fhue 1.5, i 1, f 0.5, p 0, q 0.5, T 0.5, so sector 1
            ' yields (127.5, 255, 0).
            Dim p = CSng(V * (1 - S))
            Dim q = CSng(V * (1 - S * f))
            Dim T = CSng(V * (1 - S * (1 - f)))

            Dim r As Single
            Dim g As Single
            Dim B As Single

            If (i = 0) Then
                r = V
                g = T
                B = p
            ElseIf (i = 1) Then
                r = q
                g = V
                B = p
            ElseIf (i = 2) Then
                r = p
                g = V
                B = T
            ElseIf (i = 3) Then
                r = p
                g = q
                B = V
            ElseIf (i = 4) Then
                r = T
                g = p
                B = V
            Else
                r = V
                g = p
                B = q
            End If

            ' Fractional channels are kept; ModifyHSV rounds them when building the Color.
            outColor.Red = (r * 255)
            outColor.Green = (g * 255)
            outColor.Blue = (B * 255)
        End If

        Dim nout = New RGBObject
        nout.Red = outColor.Red
        nout.Green = outColor.Green
        nout.Blue = outColor.Blue

        Return nout
    End Function

    ''' <summary>
    ''' h, s and v are multipliers, e.g. value 80 × 2 clamps to 100, and hue 200 × 2 = 400 clamps to
    ''' 360, which HSV2RGB wraps to red.
    ''' </summary>
    Public Shared Function ModifyHSV(ByVal inColor As Color, ByVal h As Single, ByVal s As Single, ByVal v As Single) As Color
        Dim toModify = New RGBObject
        toModify.Red = inColor.R
        toModify.Green = inColor.G
        toModify.Blue = inColor.B

        Dim hsv = New HSVObject
        hsv = RGB2HSV(toModify)
        hsv.Hue *= h
        hsv.Saturation *= s
        hsv.Value *= v
        Dim rgb2 = HSV2RGB(hsv)

        ' CInt rounds each Double channel half to even; the input alpha is not carried over.
        Dim ret = Color.FromArgb(CInt(rgb2.Red), CInt(rgb2.Green), CInt(rgb2.Blue))
        Return ret
    End Function
    ''' <summary>
    ''' Same as ModifyHSV but through the 0..1 saturation/value scale, so s and v factors clamp at 1
    ''' rather than 100.
    ''' </summary>
    Public Shared Function ModifyHSV_V2(ByVal inColor As Color, ByVal h As Single, ByVal s As Single, ByVal v As Single) As Color
        Dim toModify = New RGBObject
        toModify.Red = inColor.R
        toModify.Green = inColor.G
        toModify.Blue = inColor.B

        Dim hsv = New HSVObject_V2
        hsv = RGB2HSV_V2(toModify)
        hsv.Hue *= h
        hsv.Saturation *= s
        hsv.Value *= v
        Dim rgb2 = HSV2RGB_V2(hsv)

        Dim ret = Color.FromArgb(CInt(rgb2.Red), CInt(rgb2.Green), CInt(rgb2.Blue))
        Return ret
    End Function

End Class

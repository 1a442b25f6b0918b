Imports System.Drawing.Drawing2D

''' <summary>
''' Owner-drawn button of the HiFi controls library. In image style it draws the bitmap of its state
''' (normal, over, down, disabled); without an image, or in colour style, it fills the colour of its state.
''' On top it draws an optional icon and its text with an optional shadow. Accepts a transparent BackColor.
''' </summary>
Public Class HiFiButton
    Inherits Control
    Implements IButtonControl

    ''' <summary>Icon sizes. The forms name the same few sizes in many ways; each name is one of the real sizes
    ''' 16, 20, 24, 32 and 48 pixels (see <see cref="IconPixels"/>).</summary>
    Public Enum IconSizes
        ''' <summary>
        ''' Several names share each value, and it is the value that decides the size. Size30x30
        ''' equals 3, so it draws at 32 pixels.
        ''' </summary>
        Size16x16 = 0
        ICON1616 = 0
        sixteen_sixteen = 0
        SmallIcon_16x16 = 0
        SmallIcon = 0
        Small = 0
        Size20x20 = 1
        Big20x20 = 1
        Size24x24 = 2
        _24x24 = 2
        Icon_24x24 = 2
        IconW24xH24 = 2
        Small24 = 2
        SmallMedium = 2
        Medium = 2
        Size32x32 = 3
        Size32 = 3
        ICON3232 = 3
        _32x32 = 3
        Large32 = 3
        Large = 3
        Standard = 3
        Size30x30 = 3
        Size48x48 = 4
        Icon48x48 = 4
        p48 = 4
        Big = 4
        G = 4
        GadgetIcon = 4
    End Enum

    ''' <summary>Built-in default images; the forms use none.</summary>
    Public Enum EmbeddedStruct
        None = 0
    End Enum

    ''' <summary>
    ''' The index into this array is the IconSizes value.
    ''' </summary>
    Private Shared ReadOnly IconPixelSizes As Integer() = {16, 20, 24, 32, 48}

    Private mHover As Boolean
    Private mDown As Boolean
    Private mIsDefault As Boolean
    Private mSizeToLabel As Boolean
    Private mButtonStyleIsImage As Boolean
    ''' <summary>
    ''' Indices follow the image properties below (Normal, Over, Down, Disabled), and any entry may
    ''' be Nothing.
    ''' </summary>
    Private mImages(3) As Bitmap
    Private mIconImage As Icon
    Private mIconSize As IconSizes = IconSizes.Size32x32
    Private mIconAlign As ContentAlignment = ContentAlignment.MiddleLeft
    Private mImageAlign As ContentAlignment = ContentAlignment.MiddleLeft
    Private mTextAlign As ContentAlignment = ContentAlignment.MiddleCenter
    ''' <summary>
    ''' mColors and mTextColors are indexed by StateIndex, whose order differs from mImages.
    ''' </summary>
    Private mColors() As Color = {Color.SteelBlue, Color.SteelBlue, Color.SeaGreen, Color.Gray}
    Private mTextColors() As Color = {Color.LightGray, Color.LightGray, Color.LightCyan, Color.DarkGray}

    Public Sub New()
        ' All drawing happens in OnPaint, buffered against flicker. ResizeRedraw repaints on every
        ' size change, Selectable lets the button take focus, and SupportsTransparentBackColor
        ' allows a transparent BackColor.
        SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                 ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or
                 ControlStyles.StandardClick, True)
        ' With StandardDoubleClick off, a quick second click raises Click again instead of
        ' DoubleClick.
        SetStyle(ControlStyles.StandardDoubleClick, False)
    End Sub

    ' ---- colours: index 0 Default (focused / default button), 1 Normal, 2 Hover, 3 Disabled ----
    Public Property ButtonColorDefault As Color
        Get
            Return mColors(0)
        End Get
        Set(value As Color)
            mColors(0) = value : Invalidate()
        End Set
    End Property
    Public Property ButtonColorNormal As Color
        Get
            Return mColors(1)
        End Get
        Set(value As Color)
            mColors(1) = value : Invalidate()
        End Set
    End Property
    Public Property ButtonColorHover As Color
        Get
            Return mColors(2)
        End Get
        Set(value As Color)
            mColors(2) = value : Invalidate()
        End Set
    End Property
    Public Property ButtonColorDisabled As Color
        Get
            Return mColors(3)
        End Get
        Set(value As Color)
            mColors(3) = value : Invalidate()
        End Set
    End Property
    Public Property TextColorDefault As Color
        Get
            Return mTextColors(0)
        End Get
        Set(value As Color)
            mTextColors(0) = value : Invalidate()
        End Set
    End Property
    Public Property TextColorNormal As Color
        Get
            Return mTextColors(1)
        End Get
        Set(value As Color)
            mTextColors(1) = value : Invalidate()
        End Set
    End Property
    Public Property TextColorHover As Color
        Get
            Return mTextColors(2)
        End Get
        Set(value As Color)
            mTextColors(2) = value : Invalidate()
        End Set
    End Property
    Public Property TextColorDisabled As Color
        Get
            Return mTextColors(3)
        End Get
        Set(value As Color)
            mTextColors(3) = value : Invalidate()
        End Set
    End Property

    ' ---- images: index 0 Normal, 1 Over, 2 Down, 3 Disabled ----
    Public Property ButtonImageNormal As Bitmap
        Get
            Return mImages(0)
        End Get
        Set(value As Bitmap)
            mImages(0) = value : Invalidate()
        End Set
    End Property
    Public Property ButtonImageOver As Bitmap
        Get
            Return mImages(1)
        End Get
        Set(value As Bitmap)
            mImages(1) = value : Invalidate()
        End Set
    End Property
    Public Property ButtonImageDown As Bitmap
        Get
            Return mImages(2)
        End Get
        Set(value As Bitmap)
            mImages(2) = value : Invalidate()
        End Set
    End Property
    Public Property ButtonImageDisabled As Bitmap
        Get
            Return mImages(3)
        End Get
        Set(value As Bitmap)
            mImages(3) = value : Invalidate()
        End Set
    End Property

    Public Property ButtonStyleIsImage As Boolean
        Get
            Return mButtonStyleIsImage
        End Get
        Set(value As Boolean)
            mButtonStyleIsImage = value : Invalidate()
        End Set
    End Property

    Public Property ButtonDefaultImage As EmbeddedStruct = EmbeddedStruct.None
    Public Property ButtonShadowOffset As Integer
    Public Property TextShadowOffset As Integer
    Public Property ImagePaddingX As Integer
    Public Property ImagePaddingY As Integer
    Public Property IconPaddingX As Integer
    Public Property IconPaddingY As Integer
    Public Property TextPaddingX As Integer
    Public Property TextPaddingY As Integer

    Public Property ImageAlign As ContentAlignment
        Get
            Return mImageAlign
        End Get
        Set(value As ContentAlignment)
            mImageAlign = value : Invalidate()
        End Set
    End Property
    Public Property IconAlign As ContentAlignment
        Get
            Return mIconAlign
        End Get
        Set(value As ContentAlignment)
            mIconAlign = value : Invalidate()
        End Set
    End Property
    Public Property TextAlign As ContentAlignment
        Get
            Return mTextAlign
        End Get
        Set(value As ContentAlignment)
            mTextAlign = value : Invalidate()
        End Set
    End Property

    Public Property IconImage As Icon
        Get
            Return mIconImage
        End Get
        Set(value As Icon)
            ' With SizeToLabel on, adding or removing an icon changes the button's width.
            mIconImage = value : FitToLabel() : Invalidate()
        End Set
    End Property

    Public Property IconSize As IconSizes
        Get
            Return mIconSize
        End Get
        Set(value As IconSizes)
            mIconSize = value : FitToLabel() : Invalidate()
        End Set
    End Property

    ''' <summary>Side of the icon in pixels; a value outside the enum takes the nearest real size.</summary>
    Public ReadOnly Property IconPixels As Integer
        Get
            ' Out-of-range values are clamped to the ends of the array: 7 gives 48 pixels and -1
            ' gives 16.
            Return IconPixelSizes(Math.Max(0, Math.Min(IconPixelSizes.Length - 1, CInt(mIconSize))))
        End Get
    End Property

    ''' <summary>When True the button takes the size of its text (and icon) plus paddings.</summary>
    Public Property SizeToLabel As Boolean
        Get
            Return mSizeToLabel
        End Get
        Set(value As Boolean)
            ' Turning this on resizes at once. Turning it off keeps the current size.
            mSizeToLabel = value : FitToLabel()
        End Set
    End Property

    ' ---- IButtonControl ----
    Public Property DialogResult As DialogResult Implements IButtonControl.DialogResult

    Public Sub NotifyDefault(value As Boolean) Implements IButtonControl.NotifyDefault
        ' The form calls NotifyDefault when this button becomes or stops being its default. A
        ' default button draws with colour index 0.
        mIsDefault = value : Invalidate()
    End Sub

    Public Sub PerformClick() Implements IButtonControl.PerformClick
        ' A disabled button ignores PerformClick, including the clicks made from Enter and Space.
        If Enabled Then OnClick(EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnClick(e As EventArgs)
        ' The form's DialogResult is set before Click handlers run, so on a modal form the dialog
        ' closes after the click.
        If DialogResult <> DialogResult.None Then
            Dim f As Form = FindForm()
            If f IsNot Nothing Then f.DialogResult = DialogResult
        End If
        MyBase.OnClick(e)
    End Sub

    ' ---- state ----
    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        mHover = True : Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        ' Leaving clears the pressed look, so dragging off and releasing does not leave the button
        ' drawn down.
        mHover = False : mDown = False : Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        ' Only the left button shows the pressed look and moves focus here.
        If e.Button = MouseButtons.Left Then
            mDown = True : Invalidate()
            If CanFocus Then Focus()
        End If
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        mDown = False : Invalidate()
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        If e.KeyCode = Keys.Space Then
            ' Space presses on key down and clicks on key up, while Enter clicks at once on key
            ' down.
            mDown = True : Invalidate()
        ElseIf e.KeyCode = Keys.Enter Then
            PerformClick()
        End If
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        ' Releasing Space clicks only if the press began here and was not cancelled by mouse
        ' leave, focus loss or disabling.
        If e.KeyCode = Keys.Space AndAlso mDown Then
            mDown = False : Invalidate()
            PerformClick()
        End If
        MyBase.OnKeyUp(e)
    End Sub

    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        ' Clearing mDown keeps a pressed look from sticking while the button is disabled.
        mDown = False : Invalidate()
        MyBase.OnEnabledChanged(e)
    End Sub

    Protected Overrides Sub OnGotFocus(e As EventArgs)
        Invalidate() : MyBase.OnGotFocus(e)
    End Sub

    Protected Overrides Sub OnLostFocus(e As EventArgs)
        mDown = False : Invalidate() : MyBase.OnLostFocus(e)
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        FitToLabel() : Invalidate()
        MyBase.OnTextChanged(e)
    End Sub

    Protected Overrides Sub OnFontChanged(e As EventArgs)
        FitToLabel() : Invalidate()
        MyBase.OnFontChanged(e)
    End Sub

    ''' <summary>State index: 0 default, 1 normal, 2 hover (also down), 3 disabled.</summary>
    Private Function StateIndex() As Integer
        ' Precedence runs disabled, then hover or down, then default or focused, then normal. A
        ' focused button under the mouse therefore gets 2.
        If Not Enabled Then Return 3
        If mHover OrElse mDown Then Return 2
        If mIsDefault OrElse Focused Then Return 0
        Return 1
    End Function

    Private Function StateImage() As Image
        ' Missing images fall back toward Normal. If Normal is also Nothing, the result is Nothing
        ' and OnPaint draws colour style.
        If Not Enabled Then Return If(mImages(3), mImages(0))
        If mDown Then Return If(mImages(2), If(mImages(1), mImages(0)))
        If mHover Then Return If(mImages(1), mImages(0))
        Return mImages(0)
    End Function

    Private Sub FitToLabel()
        If Not mSizeToLabel Then Return
        ' Measuring uses TextRenderer, and a Nothing Text is measured as an empty string.
        Dim t As Size = TextRenderer.MeasureText(If(Text, ""), Font)
        ' Example: text 60x15 with TextPaddingX 4 and TextPaddingY 2 gives 76x25. A 32-pixel icon
        ' with IconPaddingX 2 and IconPaddingY 0 makes it 110 wide and max(25, 32) = 32 high. The
        ' Abs calls make negative paddings grow the size as well.
        Dim w As Integer = t.Width + 2 * Math.Abs(TextPaddingX) + 8
        Dim h As Integer = t.Height + 2 * Math.Abs(TextPaddingY) + 6
        If mIconImage IsNot Nothing Then
            w += IconPixels + Math.Abs(IconPaddingX)
            h = Math.Max(h, IconPixels + 2 * Math.Abs(IconPaddingY))
        End If
        ' The shadow offset is added to both sides. Setting Size triggers a resize and, through
        ' ResizeRedraw, a repaint.
        Size = New Size(w + ButtonShadowOffset, h + ButtonShadowOffset)
    End Sub

    ''' <summary>Places a box of the given size in the area by the alignment, moved inwards by the paddings.</summary>
    Private Shared Function Place(area As Rectangle, sz As Size, align As ContentAlignment, padX As Integer, padY As Integer) As Rectangle
        Dim x As Integer, y As Integer
        ' Left and right alignments move the box inward by padX. Centred alignments shift it right
        ' by padX.
        Select Case align
            Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                x = area.Left + padX
            Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                x = area.Right - sz.Width - padX
            Case Else
                ' Example: area 100 wide, box 32, centred, padX 0 gives x = 34. Integer division
                ' drops odd halves.
                x = area.Left + (area.Width - sz.Width) \ 2 + padX
        End Select
        Select Case align
            Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                y = area.Top + padY
            Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                y = area.Bottom - sz.Height - padY
            Case Else
                ' Example: area 40 high, box 32, middle, padY 0 gives y = 4.
                y = area.Top + (area.Height - sz.Height) \ 2 + padY
        End Select
        Return New Rectangle(x, y, sz.Width, sz.Height)
    End Function

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.AntiAlias
        Dim st As Integer = StateIndex()
        ' body leaves ButtonShadowOffset free at the right and bottom, plus one pixel so the
        ' border pen stays inside. Negative offsets count as 0.
        Dim body As New Rectangle(0, 0, Width - 1 - Math.Max(0, ButtonShadowOffset), Height - 1 - Math.Max(0, ButtonShadowOffset))
        Dim img As Image = StateImage()

        ' Image style needs an image for the current state. Otherwise the button draws in colour
        ' style even when ButtonStyleIsImage is True.
        If mButtonStyleIsImage AndAlso img IsNot Nothing Then
            ' The image is placed in the whole client area at its own size, unscaled, and no
            ' shadow is drawn.
            Dim r As Rectangle = Place(ClientRectangle, img.Size, mImageAlign, ImagePaddingX, ImagePaddingY)
            g.DrawImage(img, r)
        Else
            If ButtonShadowOffset > 0 Then
                Using sh As New SolidBrush(Color.FromArgb(90, Color.Black))
                    ' The shadow is the body shifted by the offset in translucent black. It is
                    ' drawn first, so the body covers it except along the right and bottom.
                    g.FillPath(sh, Rounded(New Rectangle(body.X + ButtonShadowOffset, body.Y + ButtonShadowOffset, body.Width, body.Height)))
                End Using
            End If
            Dim c As Color = mColors(st)
            ' A pressed button also has StateIndex 2, so this darkens the hover colour.
            If mDown Then c = ControlPaint.Dark(c, 0.1F)
            Using path As GraphicsPath = Rounded(body)
                ' The gradient runs from 40 percent lighter at the top to the state colour at the
                ' bottom. The brush rectangle is a pixel larger than the body so the top and
                ' bottom rows take the end colours.
                Using br As New LinearGradientBrush(New Rectangle(body.X, body.Y - 1, body.Width + 1, body.Height + 2),
                                                    ControlPaint.Light(c, 0.4F), c, LinearGradientMode.Vertical)
                    g.FillPath(br, path)
                End Using
                Using pen As New Pen(ControlPaint.Dark(c, 0.2F))
                    g.DrawPath(pen, path)
                End Using
            End Using
        End If

        Dim textArea As Rectangle = body
        If mIconImage IsNot Nothing Then
            Dim n As Integer = IconPixels
            ' The icon is placed in the body, not the client area, using its own alignment and
            ' paddings.
            Dim ir As Rectangle = Place(body, New Size(n, n), mIconAlign, IconPaddingX, IconPaddingY)
            ' Icon(mIconImage, n, n) picks the image of that size from the icon, and it is
            ' disposed after drawing.
            Using ic As New Icon(mIconImage, n, n)
                If Enabled Then
                    g.DrawIcon(ic, ir)
                Else
                    Using bmp As Bitmap = ic.ToBitmap()
                        ControlPaint.DrawImageDisabled(g, bmp, ir.X, ir.Y, Color.Transparent)
                    End Using
                End If
            End Using
            ' text keeps clear of an icon on the left or right side
            If ir.Right < body.Width \ 2 Then
                ' Example: body width 100 and an icon spanning 4 to 36 gives 36 < 50, so text runs
                ' from 36 to the right edge. An icon that spans the middle leaves the text area as
                ' the whole body.
                textArea = Rectangle.FromLTRB(ir.Right, body.Top, body.Right, body.Bottom)
            ElseIf ir.Left > body.Width \ 2 Then
                textArea = Rectangle.FromLTRB(body.Left, body.Top, ir.Left, body.Bottom)
            End If
        End If

        If Not String.IsNullOrEmpty(Text) Then
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
            ' The text is measured and drawn with GDI+, unlike FitToLabel, which uses
            ' TextRenderer.
            Dim ts As Size = Size.Ceiling(g.MeasureString(Text, Font))
            Dim tr As Rectangle = Place(textArea, ts, mTextAlign, TextPaddingX, TextPaddingY)
            ' Pressed text moves one pixel right and down.
            If mDown Then tr.Offset(1, 1)
            ' A negative offset puts the shadow up and to the left; 0 draws none.
            If TextShadowOffset <> 0 Then
                Using sh As New SolidBrush(Color.FromArgb(160, Color.Black))
                    g.DrawString(Text, Font, sh, tr.X + TextShadowOffset, tr.Y + TextShadowOffset)
                End Using
            End If
            ' The text colour uses the same state index as the body colour.
            Using br As New SolidBrush(mTextColors(st))
                g.DrawString(Text, Font, br, tr.X, tr.Y)
            End Using
        End If

        If Focused AndAlso ShowFocusCues Then
            ' The focus rectangle is drawn 3 pixels inside the body.
            ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(body, -3, -3))
        End If
        MyBase.OnPaint(e)
    End Sub

    Private Shared Function Rounded(r As Rectangle) As GraphicsPath
        Dim p As New GraphicsPath()
        ' The corner diameter is at most 8, at most half the shorter side, and at least 1. A 99x29
        ' body gives 8, and a 10x6 body gives 3.
        Dim d As Integer = Math.Max(1, Math.Min(8, Math.Min(r.Width, r.Height) \ 2))
        ' The arcs run clockwise from the top-left corner, and CloseFigure draws the left edge
        ' back to the start.
        p.AddArc(r.X, r.Y, d, d, 180, 90)
        p.AddArc(r.Right - d, r.Y, d, d, 270, 90)
        p.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
        p.AddArc(r.X, r.Bottom - d, d, d, 90, 90)
        p.CloseFigure()
        Return p
    End Function
End Class

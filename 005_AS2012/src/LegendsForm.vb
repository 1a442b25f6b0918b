' Moves the legends window when it is dragged by points in its top 75 pixels, and closes it from a
' button. MouseDown stores the grab point as a negative offset, MouseMove places the form at the
' cursor's screen position shifted by that offset while the left button is held, and MouseUp
' pushes the offset out of range so dragging stops until the next press.
Partial Public Class LegendsForm
    Dim mouse_offset As Point

    Public Sub New()
        InitializeComponent()
        AddHandler Me.MouseDown, AddressOf LegendsForm_MouseDown
    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Close()
    End Sub


    ''' <summary>Starts a drag: the offset keeps the window where it was grabbed (MouseMove follows it).</summary>
    Private Sub LegendsForm_MouseDown(sender As Object, e As MouseEventArgs)
        mouse_offset = New Point(-e.X, -e.Y)
    End Sub

    Private Sub LegendsForm_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        ' 0 - mouse_offset.Y is the grab height: grabbed at y=30 it is 30 and the form moves;
        ' after MouseUp it is 100, so nothing moves.
        If e.Button = Windows.Forms.MouseButtons.Left And Not 0 - mouse_offset.Y >= 75 Then
            Dim point As Point
            point = MousePosition
            point.Offset(mouse_offset.X, mouse_offset.Y)
            Me.Location = point
        End If
    End Sub

    Private Sub LegendsForm_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp
        mouse_offset.Y = -100
    End Sub


End Class

Imports HiFiSimControls

Public Class ControlsTests

    ''' <summary>Exposes the input handlers the window messages would call.</summary>
    Private Class InputButton
        Inherits HiFiButton
        ''' <summary>
        ''' Raising key-down and then key-up imitates one full press. The button test expects Space
        ''' to give exactly one click from this pair, and the KeyUp handlers to run once.
        ''' </summary>
        Public Sub Key(k As Keys)
            OnKeyDown(New KeyEventArgs(k))
            OnKeyUp(New KeyEventArgs(k))
        End Sub
    End Class

    ''' <summary>
    ''' Makes the protected input handlers callable, so the tests drive the bar without a window or
    ''' real messages.
    ''' </summary>
    Private Class InputTrackBar
        Inherits HiFiTrackBar
        Public Sub Key(k As Keys)
            ' Only key-down is raised, so each call is one step, and the key test can expect at
            ' most one ValueChanged event per call.
            OnKeyDown(New KeyEventArgs(k))
        End Sub
        Public Sub Drag(fromX As Integer, toX As Integer)
            ' All three mouse events sit on the bar's vertical middle. The press alone can already
            ' change Value: in Drag(0, 87) the press at x = 0 lies left of the track start at 11
            ' and gives -5, then the move to 87 gives 5.
            OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, fromX, Height \ 2, 0))
            OnMouseMove(New MouseEventArgs(MouseButtons.Left, 0, toX, Height \ 2, 0))
            OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, toX, Height \ 2, 0))
        End Sub
    End Class

    ''' <summary>A track bar laid out as the map's zoom bar: -5..5, 98 pixels wide, 6 px indent, 10 px tracker.</summary>
    Private Shared Function ZoomBar(events As List(Of Decimal)) As InputTrackBar
        ' The track ends follow from this layout. The 6 px indent plus half the 10 px tracker
        ' gives x = 11, and 98 - 11 gives x = 87, so the ten steps from -5 to 5 take 7.6 px each.
        Dim tb As New InputTrackBar With {.Size = New Size(98, 38)}
        tb.Maximum = 5
        tb.Minimum = -5
        tb.Value = 0
        tb.SmallChange = 1
        tb.LargeChange = 2
        ' Each raised value is recorded in order, so a test can tell both which changes happened
        ' and that a repeated or clamped-away assignment raised nothing.
        AddHandler tb.ValueChanged, Sub(s As Object, v As Decimal)
                                        Assert.Same(tb, s)
                                        events.Add(v)
                                    End Sub
        Return tb
    End Function

    <Fact>
    Public Sub Button_RaisesClick_ByPerformClickAndSpaceKey_NotWhenDisabled()
        Dim b As New InputButton With {.BackColor = Color.Transparent, .Text = "OK"}
        Dim clicks As Integer = 0, keyUps As Integer = 0
        AddHandler b.Click, Sub() clicks += 1
        AddHandler b.KeyUp, Sub() keyUps += 1
        b.PerformClick()
        Assert.Equal(1, clicks)
        ' Space on the focused button is expected to click once more. The KeyUp event still
        ' reaches outside handlers, which is why keyUps is 1.
        b.Key(Keys.Space)
        Assert.Equal(2, clicks)
        Assert.Equal(1, keyUps)
        b.Enabled = False
        ' With the button disabled, PerformClick is expected to raise no Click, so the count stays
        ' at 2.
        b.PerformClick()
        Assert.Equal(2, clicks)
    End Sub

    <Fact>
    Public Sub TrackBar_ValueSet_ClampsToNegativeMinimumAndMaximum_AndRaisesOncePerChange()
        Dim events As New List(Of Decimal)
        Dim tb = ZoomBar(events)
        ' Both assignments of 9 clamp to 5, but only the first changes Value, so one event is
        ' raised. -20 clamps to -5, and 2.5 is kept as given rather than rounded to SmallChange.
        tb.Value = 9
        tb.Value = 9
        tb.Value = -20
        tb.Value = 2.5D
        Assert.Equal(New Decimal() {5, -5, 2.5D}, events.ToArray())
        tb.Maximum = -8        ' a Maximum below Minimum pulls Minimum and Value down with it
        Assert.Equal(-8D, tb.Minimum)
        Assert.Equal(-8D, tb.Value)
        Assert.Equal(-8D, events.Last())
    End Sub

    <Fact>
    Public Sub TrackBar_Keys_StepWithinRange()
        Dim events As New List(Of Decimal)
        Dim tb = ZoomBar(events)
        ' Starting from 0: Right adds SmallChange to reach 1, and the first two PageUps add
        ' LargeChange to reach 3 and then 5.
        tb.Key(Keys.Right)
        tb.Key(Keys.PageUp)
        tb.Key(Keys.PageUp)
        tb.Key(Keys.PageUp)   ' would pass Maximum
        tb.Key(Keys.Home)
        tb.Key(Keys.Left)     ' already at Minimum: no change, no event
        Assert.Equal(New Decimal() {1, 3, 5, -5}, events.ToArray())
    End Sub

    <Fact>
    Public Sub TrackBar_Mouse_TakesValueUnderPointer()
        Dim events As New List(Of Decimal)
        Dim tb = ZoomBar(events)
        ' track runs from x = 11 (Minimum) to x = 87 (Maximum)
        tb.Drag(0, 87)
        Assert.Equal(New Decimal() {-5, 5}, events.ToArray())
        ' x = 49 is (49 - 11) / 7.6 = 5 steps in, which is 0. The next press at 57 is about 6
        ' steps in and gives 1, before the move to 200 clamps to 5.
        tb.Drag(49, 49)
        Assert.Equal(0D, tb.Value)
        tb.Drag(57, 200)      ' dragged past the end: stays at Maximum
        Assert.Equal(New Decimal() {-5, 5, 0, 1, 5}, events.ToArray())
    End Sub
End Class

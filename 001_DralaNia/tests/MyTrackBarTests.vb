''' <summary>
''' Checks MyTrackBar on the form and on its own. Keys, the wheel and presses beside the thumb move
''' Value by SmallChange or LargeChange and raise Scroll, while setting Value from code raises
''' nothing and values outside 0 to Maximum throw. Dragging follows Value = Maximum * p ^
''' Logaritmicity.
''' </summary>
Public Class MyTrackBarTests
    Private ReadOnly F As Form1 = FormDriver.Main

    <Test>
    Public Sub KeysWheelAndMouse_MoveTheBar_RaiseScroll_AndZoomTheFourBoxes()
        Dim bar As MyTrackBar = F.MyTrackBar1
        Dim scrolls As Integer = 0
        Dim counter As EventHandler = Sub() scrolls += 1
        AddHandler bar.Scroll, counter
        bar.Value = 1
        FormDriver.Key(bar, Keys.Right)
        Assert.That(bar.Value, [Is].EqualTo(2))
        FormDriver.Key(bar, Keys.PageUp)
        Assert.That(bar.Value, [Is].EqualTo(7))
        FormDriver.Mouse(bar, "OnMouseWheel", 0, 0, -120)
        Assert.That(bar.Value, [Is].EqualTo(6))
        ' x = 1 lies left of the thumb at value 6, so the press steps down by LargeChange: 6 - 5 =
        ' 1.
        FormDriver.Mouse(bar, "OnMouseDown", 1, bar.Height \ 2)
        Assert.That(bar.Value, [Is].EqualTo(1))
        FormDriver.Mouse(bar, "OnMouseUp", 1, bar.Height \ 2)
        Assert.That(scrolls, [Is].EqualTo(4))
        For Each box As RichTextBox In {F.RichTextBox1, F.RichTextBox2, F.RichTextBox3, F.RichTextBox4}
            Assert.That(box.ZoomFactor, [Is].EqualTo(1.1F).Within(0.01))
        Next
        bar.Value = 0
        Assert.That(scrolls, [Is].EqualTo(4), "set from code")
        RemoveHandler bar.Scroll, counter
    End Sub

    <Test>
    Public Sub Value_OutsideZeroToMaximum_Throws()
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() F.MyTrackBar1.Value = 11)
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() F.MyTrackBar1.Value = -1)
    End Sub

    <TestCase(1.0F, 50)>
    <TestCase(2.0F, 25)>
    <TestCase(0.5F, 71)>
    Public Sub DraggingTheThumb_IsLinearAtLogaritmicity1_AndBentOtherwise(ByVal logaritmicity As Single, ByVal expected As Integer)
        ' The track is 200 px long beside the 11 px thumb; the mouse is dragged to its middle.
        Dim bar As New MyTrackBar With {.Width = 211, .Height = 27, .Maximum = 100, .Logaritmicity = logaritmicity}
        FormDriver.Mouse(bar, "OnMouseDown", 5, 13)
        ' Traced: p = (106 - 5.5) / 200 = 0.5025, so 100 × 0.5025 ≈ 50, 100 × 0.5025² ≈ 25 and 100
        ' × 0.5025^0.5 ≈ 71.
        FormDriver.Mouse(bar, "OnMouseMove", 106, 13)
        Assert.That(bar.Value, [Is].EqualTo(expected))
    End Sub
End Class

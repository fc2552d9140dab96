' Each test hosts the control on a shown form, as a program does, and reads what it drew from its
' picture box. Width 200 gives the track of 180 pixels that the control's comments reckon with:
' the pointers of values 20 and 80 stand at 36..45 and 154..163.
Public Class RangeSelectorTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test starts with a fresh
    ''' form and a selector at its default values: 20 and 80 on a 0..100 scale.
    ''' </summary>
    ReadOnly Host As New Form With {.ClientSize = New Size(300, 300)}
    ReadOnly Selector As New BillsRangeSelector.BillsRangeSelector With {.Width = 200}
    ''' <summary>
    ''' These count the events raised since construction, so a test can check that a setter fires an
    ''' event exactly once, or not at all.
    ''' </summary>
    Dim SmallerEvents, BiggerEvents, MinimumEvents, MaximumEvents As Integer

    ReadOnly Unselected As Color = Color.FromArgb(255, 0, 0)
    ReadOnly Selected As Color = Color.FromArgb(0, 255, 0)
    ' The placeholder pointer images: one colour a state, in a shade a pointer direction.
    ReadOnly NormalUp As Color = Color.FromArgb(0, 0, 128)
    ReadOnly NormalDown As Color = Color.FromArgb(0, 128, 128)
    ReadOnly HoverUp As Color = Color.FromArgb(255, 128, 0)
    ReadOnly SelectedUp As Color = Color.FromArgb(255, 0, 255)

    ''' <summary>
    ''' The handlers are attached before Show, so every event that can change a value is counted.
    ''' DoEvents lets the shown form handle its pending messages before any test reads pixels.
    ''' </summary>
    Sub New()
        AddHandler Selector.ValueSmallerChanged, Sub() SmallerEvents += 1
        AddHandler Selector.ValueBiggerChanged, Sub() BiggerEvents += 1
        AddHandler Selector.MinimumChanged, Sub() MinimumEvents += 1
        AddHandler Selector.MaximumChanged, Sub() MaximumEvents += 1
        Host.Controls.Add(Selector)
        Host.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Disposing the form also disposes the controls it holds, the selector among them.
    ''' </summary>
    Sub Dispose() Implements IDisposable.Dispose
        Host.Dispose()
    End Sub

    ''' <summary>
    ''' This reads the control's first child as a PictureBox, and the cast throws if it is anything
    ''' else. It is fetched again on each call, because a redraw swaps in a new bitmap.
    ''' </summary>
    Function Picture() As Bitmap
        Return CType(CType(Selector.Controls(0), PictureBox).Image, Bitmap)
    End Function

    ''' <summary>
    ''' The ARGB integers are compared rather than the Color values. Color equality also compares
    ''' names, so a named colour such as SystemColors.ControlLight would never equal a pixel read
    ''' back from the bitmap.
    ''' </summary>
    Sub AssertColor(expected As Color, x As Integer, y As Integer)
        Assert.Equal(expected.ToArgb(), Picture().GetPixel(x, y).ToArgb())
    End Sub

    Sub AssertValues(smaller As Long, bigger As Long)
        Assert.Equal({smaller, bigger}, {Selector.ValueSmaller, Selector.ValueBigger})
    End Sub

    ' Raises the picture box's own mouse event, which runs the control's handler. OnMouseLeave
    ' takes plain EventArgs, which the mouse arguments are too.
    Sub Mouse(eventName As String, button As MouseButtons, x As Integer, y As Integer)
        Dim args As New MouseEventArgs(button, 1, x, y, 0)
        ' The protected On... method is looked up by name on Control and invoked on the picture
        ' box.
        GetType(Control).GetMethod(eventName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Selector.Controls(0), {args})
    End Sub

    ''' <summary>
    ''' The move jumps straight to the target point, so a drag is always a single step.
    ''' </summary>
    Sub Drag(fromX As Integer, fromY As Integer, toX As Integer, toY As Integer)
        Mouse("OnMouseDown", MouseButtons.Left, fromX, fromY)
        Mouse("OnMouseMove", MouseButtons.Left, toX, toY)
        Mouse("OnMouseUp", MouseButtons.Left, toX, toY)
    End Sub

    <Fact>
    Sub ShowDrawsBarsAndPointersAtTheDefaultValues()
        ' With the default bar height of 50 percent of the 20-pixel thickness, row 2 lies above
        ' the bar and shows the background.
        AssertColor(Unselected, 20, 10)
        AssertColor(NormalUp, 40, 10)
        AssertColor(Selected, 100, 10)
        AssertColor(NormalUp, 158, 10)
        AssertColor(Unselected, 175, 10)
        AssertColor(SystemColors.ControlLight, 100, 2)
    End Sub

    <Fact>
    Sub ValuesInCodeMoveThePointers()
        ' Each setter raises only its own event. Value 50 puts the smaller pointer at 50 × 1.8 =
        ' 90..99. Value 90 puts the bigger pointer at 90 × 1.8 + 10 = 172..181, so x 40 is now bar
        ' to the left of both pointers.
        Selector.ValueSmaller = 50
        Selector.ValueBigger = 90
        AssertValues(50, 90)
        Assert.Equal({1, 1}, {SmallerEvents, BiggerEvents})
        AssertColor(Unselected, 40, 10)
        AssertColor(NormalUp, 95, 10)
        AssertColor(NormalUp, 176, 10)
    End Sub

    <Fact>
    Sub ValuesOutsideTheScaleOrInsideTheGapAreDropped()
        ' Each of these four values is refused. -1 is below Minimum and 101 is above Maximum. The
        ' 75 would leave only 5 up to 80, and the 25 only 5 above 20, both less than the gap of
        ' 10.
        Selector.MinimumGap = 10
        Selector.ValueSmaller = -1
        Selector.ValueSmaller = 75
        Selector.ValueBigger = 101
        Selector.ValueBigger = 25
        AssertValues(20, 80)
        Assert.Equal({0, 0}, {SmallerEvents, BiggerEvents})
    End Sub

    <Fact>
    Sub MaximumPullsTheValuesIntoTheScale()
        Selector.MinimumGap = 10
        Selector.Maximum = 25
        Assert.Equal(1, MaximumEvents)
        AssertValues(15, 25)
        ' Only the presence of these events is checked, not their exact number.
        Assert.True(SmallerEvents > 0 And BiggerEvents > 0)
        ' Track 180 over 0..25: the smaller pointer stands at 108, the bigger at 190.
        AssertColor(NormalUp, 112, 10)
        AssertColor(NormalUp, 195, 10)
    End Sub

    <Fact>
    Sub MinimumPushesTheBiggerValueAndALimitWithNoRoomForTheGapIsIgnored()
        Selector.MinimumGap = 10
        Selector.ValueBigger = 55
        ' The smaller value rises to the new Minimum of 50, and the bigger one is pushed from 55
        ' to 60 to keep the gap. Minimum 90 and Maximum 60 would each leave exactly 10 between the
        ' limits, equal to the gap, and both are refused.
        Selector.Minimum = 50
        Assert.Equal(1, MinimumEvents)
        AssertValues(50, 60)
        Selector.Minimum = 90
        Selector.Maximum = 60
        Assert.Equal({50L, 100L}, {Selector.Minimum, Selector.Maximum})
        Assert.Equal({1, 0}, {MinimumEvents, MaximumEvents})
    End Sub

    <Fact>
    Sub GapMovesTheSmallerValueDownFirst()
        Selector.ValueSmaller = 40
        Selector.ValueBigger = 50
        ' 50 − 30 = 20 is still within the scale, so only the smaller value moves. Its pointer
        ' returns to 36..45.
        Selector.MinimumGap = 30
        AssertValues(20, 50)
        AssertColor(NormalUp, 40, 10)
    End Sub

    <Fact>
    Sub GapMovesTheBiggerValueUpWhenTheSmallerCannotGoDownAndAGapWiderThanTheRangeIsIgnored()
        Selector.ValueSmaller = 10
        Selector.ValueBigger = 20
        ' 10 − 30 would fall below 0, so the bigger value rises instead, to 10 + 30 = 40. A gap of
        ' 101 is wider than the whole 0..100 range.
        Selector.MinimumGap = 30
        AssertValues(10, 40)
        Selector.MinimumGap = 101
        Assert.Equal(30L, Selector.MinimumGap)
        ' Where neither end has room, the values spread to Minimum and Maximum.
        Selector.ValueBigger = 60
        Selector.ValueSmaller = 30
        ' With a gap of 80, 30 cannot drop to −20 and 60 cannot rise to 110.
        Selector.MinimumGap = 80
        AssertValues(0, 100)
    End Sub

    <Fact>
    Sub VerticalTurnsTheControlWithMaximumAtTheTop()
        ' The position is reversed along the track in this orientation. Value 80 gives (100 − 80)
        ' × 1.8 = 36, and value 20 gives 80 × 1.8 + 10 = 154. At these rows x 17 is on the pointer
        ' image and x 10 on the bar.
        Selector.Orientation = BillsRangeSelector.BillsRangeSelector.OrientationOption.Vertical
        Assert.Equal(New Size(20, 200), Selector.Size)
        ' The 20-pixel-wide Top and Bottom images: the bigger value at 36..45, the smaller at 154..163.
        AssertColor(NormalUp, 17, 40)
        AssertColor(Selected, 10, 100)
        AssertColor(NormalUp, 17, 158)
        AssertColor(Unselected, 10, 175)
        Selector.Orientation = BillsRangeSelector.BillsRangeSelector.OrientationOption.Horizontal
        Assert.Equal(New Size(200, 20), Selector.Size)
        AssertColor(NormalUp, 40, 10)
    End Sub

    <Fact>
    Sub PointerDirectionSwitchesToTheMatchingImages()
        ' The chosen direction holds across a change of orientation and is read again when it is
        ' set back.
        Selector.PointerDirection = BillsRangeSelector.BillsRangeSelector.PointerDirectionOption.DownOrLeft
        AssertColor(NormalDown, 40, 10)
        AssertColor(NormalDown, 158, 10)
        Selector.Orientation = BillsRangeSelector.BillsRangeSelector.OrientationOption.Vertical
        AssertColor(NormalDown, 17, 40)
        AssertColor(NormalDown, 17, 158)
        Selector.PointerDirection = BillsRangeSelector.BillsRangeSelector.PointerDirectionOption.UpOrRight
        AssertColor(NormalUp, 17, 40)
    End Sub

    <Fact>
    Sub LookRedrawsWithTheNewColoursAndBarHeight()
        Selector.BackgroundColor = Color.Blue
        Selector.ValueBarSelectedColor = Color.Yellow
        Selector.ValueBarUnselectedColor = Color.Black
        ' At 100 percent the bar fills the full thickness, so row 1 is bar. At 0 percent no bar is
        ' drawn, and the middle pixel shows the background.
        Selector.BarHeightPercent = 100
        AssertColor(Color.Black, 20, 1)
        AssertColor(Color.Yellow, 100, 1)
        Selector.BarHeightPercent = 0
        AssertColor(Color.Blue, 100, 10)
        ' Each redraw releases the picture that it replaces.
        Dim shown As Bitmap = Picture()
        Selector.BarHeightPercent = 50
        ' A disposed Bitmap throws ArgumentException when a property is read.
        Assert.Throws(Of ArgumentException)(Function() shown.Width)
    End Sub

    <Fact>
    Sub BarHeightOutsideZeroToHundredIsIgnored()
        ' Both values are refused, so the bar keeps its default height and row 2 stays background.
        Selector.BarHeightPercent = 101
        Selector.BarHeightPercent = -1
        Assert.Equal(50L, Selector.BarHeightPercent)
        AssertColor(SystemColors.ControlLight, 100, 2)
    End Sub

    <Fact>
    Sub ResizeKeepsTheThicknessAndTheLeastLength()
        ' The thickness is forced to 20 and the length raised to at least 50. The picture follows
        ' the control's new size.
        Selector.Size = New Size(30, 40)
        Assert.Equal(New Size(50, 20), Selector.Size)
        Assert.Equal(New Size(50, 20), Picture().Size)
        Selector.Orientation = BillsRangeSelector.BillsRangeSelector.OrientationOption.Vertical
        Selector.Size = New Size(40, 30)
        Assert.Equal(New Size(20, 50), Selector.Size)
    End Sub

    <Fact>
    Sub DragMovesThePointersHorizontallyAndVertically()
        ' The pressed pointer switches to its selected image until the button is released.
        Mouse("OnMouseDown", MouseButtons.Left, 40, 10)
        AssertColor(SelectedUp, 40, 10)
        ' 36 pixels of the 180-pixel track are 20 values.
        Mouse("OnMouseMove", MouseButtons.Left, 76, 10)
        AssertValues(40, 80)
        Assert.True(SmallerEvents > 0)
        AssertColor(SelectedUp, 76, 10)
        Mouse("OnMouseUp", MouseButtons.Left, 76, 10)
        AssertColor(NormalUp, 76, 10)
        Selector.Orientation = BillsRangeSelector.BillsRangeSelector.OrientationOption.Vertical
        ' In the vertical orientation the bigger pointer sits at 36..45. Moving it up 18 pixels
        ' adds 10, making it 90. The smaller pointer, now at 40, is at (100 − 40) × 1.8 + 10 =
        ' 118..127. Moving it down 18 pixels makes it 30.
        Drag(10, 40, 10, 22)
        Drag(10, 122, 10, 140)
        AssertValues(30, 90)
    End Sub

    <Fact>
    Sub DragStopsAtTheLimitsAndPushesTheOtherPointer()
        Selector.MinimumGap = 10
        ' Each drag is clamped to the scale. At 0 the smaller pointer is at 0..9; dragging it to
        ' the far end stops it at 90 and pushes the bigger value to 100. At 100 the bigger pointer
        ' is at 190..199; dragging it down stops it at 10 and pushes the smaller value to 0.
        Drag(40, 10, -100, 10)
        AssertValues(0, 80)
        Drag(5, 10, 500, 10)
        AssertValues(90, 100)
        Drag(195, 10, 500, 10)
        AssertValues(90, 100)
        Drag(195, 10, -100, 10)
        AssertValues(0, 10)
    End Sub

    <Fact>
    Sub ReleaseOfAnyButtonEndsTheDrag()
        Mouse("OnMouseDown", MouseButtons.Left, 40, 10)
        ' The release is sent with the right button, yet it still ends the left-button drag, so
        ' the later move changes nothing.
        Mouse("OnMouseUp", MouseButtons.Right, 40, 10)
        Mouse("OnMouseMove", MouseButtons.Left, 76, 10)
        AssertValues(20, 80)
        AssertColor(NormalUp, 40, 10)
    End Sub

    <Fact>
    Sub HoverShowsTheHoverImageUntilTheMouseLeaves()
        ' A move with no button held shows the hover image only on the pointer under the mouse.
        Mouse("OnMouseMove", MouseButtons.None, 40, 10)
        AssertColor(HoverUp, 40, 10)
        AssertColor(NormalUp, 158, 10)
        Mouse("OnMouseLeave", MouseButtons.None, 0, 0)
        AssertColor(NormalUp, 40, 10)
    End Sub

    <Fact>
    Sub HoverOnTheOtherPointerAndLeavingDuringADrag()
        Mouse("OnMouseMove", MouseButtons.None, 40, 10)
        Mouse("OnMouseMove", MouseButtons.None, 158, 10)
        AssertColor(NormalUp, 40, 10)
        AssertColor(HoverUp, 158, 10)
        ' Leaving the control while a pointer is pressed keeps the selected image, not the normal
        ' one.
        Mouse("OnMouseDown", MouseButtons.Left, 158, 10)
        Mouse("OnMouseLeave", MouseButtons.None, 0, 0)
        AssertColor(SelectedUp, 158, 10)
    End Sub

    <Fact>
    Sub RightClickOpensTheWebAddressInTheBrowserStandIn()
        Dim stubs = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs"))
        Dim log = IO.Path.GetTempFileName()
        ' The stubs folder, four levels above the test output, goes first on this process's PATH,
        ' and the log file is named through the environment.
        Environment.SetEnvironmentVariable("PATH", stubs & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Environment.SetEnvironmentVariable("BROWSER_STANDIN_LOG", log)
        Mouse("OnMouseDown", MouseButtons.Right, 100, 10)
        ' The launch happens in another process, so the log is polled up to 50 times, 100 ms
        ' apart, about 5 seconds in all.
        For wait = 1 To 50
            If IO.File.ReadAllText(log) <> "" Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Contains("www.rangeselector.example", IO.File.ReadAllText(log))
    End Sub
End Class

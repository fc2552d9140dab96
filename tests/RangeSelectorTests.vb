' Each test hosts the control on a shown form, as a program does, and reads what it drew from its
' picture box. Width 200 gives the track of 180 pixels that the control's comments reckon with.
Public Class RangeSelectorTests
    Implements IDisposable

    ReadOnly Host As New Form With {.ClientSize = New Size(300, 300)}
    ReadOnly Selector As New BillsRangeSelector.BillsRangeSelector With {.Width = 200}

    ReadOnly Unselected As Color = Color.FromArgb(255, 0, 0)
    ReadOnly Selected As Color = Color.FromArgb(0, 255, 0)
    ReadOnly PointerNormal As Color = Color.FromArgb(0, 0, 128)

    Sub New()
        Host.Controls.Add(Selector)
        Host.Show()
        Application.DoEvents()
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        Host.Dispose()
    End Sub

    Function Pixel(x As Integer, y As Integer) As Color
        Return CType(CType(Selector.Controls(0), PictureBox).Image, Bitmap).GetPixel(x, y)
    End Function

    Sub AssertColor(expected As Color, x As Integer, y As Integer)
        Assert.Equal(expected.ToArgb(), Pixel(x, y).ToArgb())
    End Sub

    <Fact>
    Sub ShowDrawsBarsAndPointersAtTheDefaultValues()
        ' Values 20 and 80 put the pointers at 36..45 and 154..163, the selected span between them.
        AssertColor(Unselected, 20, 10)
        AssertColor(PointerNormal, 40, 10)
        AssertColor(Selected, 100, 10)
        AssertColor(PointerNormal, 158, 10)
        AssertColor(Unselected, 175, 10)
        AssertColor(SystemColors.ControlLight, 100, 2)
    End Sub
End Class

' A two-thumb range slider that keeps a smaller and a bigger value between Minimum and Maximum, at
' least MinimumGap apart, and paints a bar and two thumb images into a new bitmap shown by pb. The
' range setters update their backing fields, raise the matching parameterless events and call
' DrawSliders, which maps both values to pixel positions before painting. The mouse handlers on pb
' run the reverse path: MouseDown hit-tests a thumb and records the grab offset, MouseMove turns
' the pointer position back into a value and pushes the other thumb when the gap would break, and
' MouseUp or MouseLeave restore the normal images. Nothing is drawn until the Load event sets
' isLoaded.
Imports System.Drawing.Drawing2D

Public Class BillsRangeSelector
    Inherits UserControl
    ''' <summary>
    ''' Stays False until Load, so calls to DrawSliders made before it return without drawing.
    ''' </summary>
    Dim isLoaded As Boolean = False
    ''' <summary>
    ''' Pixel offset of the smaller thumb's leading edge along the track (left edge horizontally,
    ''' top edge vertically), recomputed from cValueSmaller by getSmallerValueSliderPosition.
    ''' </summary>
    Dim SmallerValueSliderPosition As Integer
    Dim LargerValueSliderPosition As Integer
    ''' <summary>
    ''' Thumb images currently drawn; they swap between normal, hover and selected resources, and
    ''' their Width and Height set the usable track length in all position math.
    ''' </summary>
    Dim SmallerValueSlider As Drawing.Bitmap = New Drawing.Bitmap(My.Resources.LeftNormalUp)
    Dim LargerValueSlider As Drawing.Bitmap = New Drawing.Bitmap(My.Resources.RightNormalUp)
    ''' <summary>
    ''' Length along the slide direction and thickness across it, refreshed on each DrawSliders; hit
    ''' tests and drag math read the last stored values.
    ''' </summary>
    Dim ControlLargerDimension As Long
    Dim ControlSmallerDimension As Long
    ''' <summary>
    ''' Distance from the thumb's edge to the grab point, set in MouseDown so a drag moves the thumb
    ''' by the pointer's motion instead of snapping its edge to the pointer.
    ''' </summary>
    Dim OffsetXY As Long
    ''' <summary>
    ''' Drag state. MouseDown sets at most one, because the bigger thumb is tested only when the
    ''' smaller one was missed. MouseUp clears both.
    ''' </summary>
    Dim isMovingSmaller As Boolean = False
    Dim isMovingBigger As Boolean = False


    ''' <summary>
    ''' The events carry no arguments, so handlers read the properties for the new values. A single
    ''' change can raise the same event twice when a setter both raises it and assigns through the
    ''' other value's setter.
    ''' </summary>
    Public Event ValueSmallerChanged()
    Public Event ValueBiggerChanged()
    Public Event MinimumChanged()
    Public Event MaximumChanged()

    Enum OrientationOption
        Horizontal
        Vertical
    End Enum
    Enum PointerDirectionOption
        UpOrRight
        DownOrLeft
    End Enum

    ''' <summary>
    ''' Stored as Integer and compared with the enum values; the Horizontal default matches the
    ''' horizontal thumb images loaded by the field initialisers.
    ''' </summary>
    Private cOrientation As Integer = OrientationOption.Horizontal
    Public Property Orientation As OrientationOption
        Get
            Orientation = cOrientation
        End Get
        Set(value As OrientationOption)
            ' Only a real change swaps width and height so the long axis follows the new
            ' orientation; the Resize handler then enforces the 20-pixel thickness.
            If value <> cOrientation Then
                cOrientation = value
                ChangeThePointersToNormal()
                ' Reads pb's dimensions, not the control's. DrawSliders keeps pb.Size equal to
                ' Me.Size, so the two agree once the control has loaded.
                Me.Size = New Size(pb.Height, pb.Width)
                pb.Size = Me.Size
                DrawSliders()
            End If
        End Set
    End Property

    Private cPointerDirection As Integer = PointerDirectionOption.UpOrRight
    Public Property PointerDirection As PointerDirectionOption
        Get
            PointerDirection = cPointerDirection
        End Get
        Set(value As PointerDirectionOption)
            ' Applied even when unchanged; it only selects which image set (pointing up or down,
            ' right or left) the thumbs use.
            cPointerDirection = value
            ChangeThePointersToNormal()
            DrawSliders()
        End Set
    End Property

    ''' <summary>
    ''' Chooses the resting thumb images for the current orientation and pointer direction. The
    ''' smaller thumb is the left one horizontally and the bottom one vertically.
    ''' </summary>
    Private Sub ChangeThePointersToNormal()
        If cPointerDirection = PointerDirectionOption.UpOrRight Then ' Right Up
            If cOrientation = OrientationOption.Horizontal Then ' Horizontal
                SmallerValueSlider = My.Resources.LeftNormalUp
                LargerValueSlider = My.Resources.RightNormalUp
            ElseIf (cOrientation = OrientationOption.Vertical) Then ' vertical
                SmallerValueSlider = My.Resources.BottomNormalRight
                LargerValueSlider = My.Resources.TopNormalRight
            End If
        ElseIf (cPointerDirection = PointerDirectionOption.DownOrLeft) Then  ' Left Down
            If cOrientation = OrientationOption.Horizontal Then ' Horizontal
                SmallerValueSlider = My.Resources.LeftNormalDown
                LargerValueSlider = My.Resources.RightNormalDown
            ElseIf (cOrientation = OrientationOption.Vertical) Then ' vertical
                SmallerValueSlider = My.Resources.BottomNormalLeft
                LargerValueSlider = My.Resources.TopNormalLeft
            End If
        End If
    End Sub
    Private cBackgroundColor As Color = SystemColors.ControlLight
    Public Property BackgroundColor As Color
        Get
            BackgroundColor = cBackgroundColor
        End Get
        Set(value As Color)
            cBackgroundColor = value
            ' DrawSliders clears its bitmap with pb.BackColor, so the new colour appears on the
            ' redraw that follows.
            pb.BackColor = cBackgroundColor
            DrawSliders()
        End Set
    End Property
    Private cMinimum As Long = 0

    Public Property Minimum As Long
        Get
            Minimum = cMinimum
        End Get
        Set(value As Long)
            ' Minimum is accepted only below Maximum minus the gap; otherwise it is ignored. Both
            ' values are then pushed up as needed. Example: Maximum 100, gap 10, values 20 and 35,
            ' new Minimum 30: smaller becomes 30, and since 30 > 35 - 10, bigger becomes 40.
            If value < (cMaximum - cMinimumGap) Then
                cMinimum = value
                RaiseEvent MinimumChanged()
                If cMinimum > cValueSmaller Then
                    cValueSmaller = cMinimum
                    ' Goes through the ValueSmaller setter, which checks its bounds against the
                    ' bigger value before that value is adjusted. The field assignment above
                    ' already holds the result either way.
                    ValueSmaller = cValueSmaller
                    RaiseEvent ValueSmallerChanged()
                End If
                If cMinimum > cValueBigger - cMinimumGap Then
                    cValueBigger = cMinimum + cMinimumGap
                    ValueBigger = cValueBigger
                    RaiseEvent ValueBiggerChanged()
                End If
                DrawSliders()
            End If
        End Set
    End Property
    Private cMaximum As Long = 100

    Public Property Maximum As Long
        Get
            Maximum = cMaximum
        End Get
        Set(value As Long)
            ' Mirror of Minimum: accepted only above Minimum plus the gap, then values are pulled
            ' down. Example: Minimum 0, gap 10, values 60 and 70, new Maximum 65: bigger becomes
            ' 65, and since 65 < 60 + 10, smaller becomes 55.
            If value > cMinimum + cMinimumGap Then
                cMaximum = value
                RaiseEvent MaximumChanged()
                If cMaximum < cValueBigger Then
                    cValueBigger = cMaximum
                    ValueBigger = cValueBigger
                    RaiseEvent ValueBiggerChanged()
                End If
                If cMaximum < cValueSmaller + cMinimumGap Then
                    cValueSmaller = cMaximum - cMinimumGap
                    ValueSmaller = cValueSmaller
                    RaiseEvent ValueSmallerChanged()
                End If
                DrawSliders()
            End If
        End Set
    End Property
    Private cMinimumGap As Long = 0
    Public Property MinimumGap As Long
        Get
            MinimumGap = cMinimumGap
        End Get
        Set(value As Long)
            ' The gap may not exceed the whole range. When the current spread is narrower than the
            ' new gap, the smaller value is moved down first; the bigger value moves up only if
            ' that would pass Minimum.
            If value <= cMaximum - cMinimum Then
                cMinimumGap = value
                If cValueBigger - cValueSmaller < cMinimumGap Then ' The current difference between Start and end is less than the new minimun gap
                    ' Example: Minimum 0, values 20 and 25, new gap 10: 25 - 10 = 15 is not below
                    ' 0, so smaller becomes 15.
                    If cValueBigger - cMinimumGap >= cMinimum Then ' we can reduce the end by the new higher gap
                        cValueSmaller = cValueBigger - cMinimumGap
                        ValueSmaller = cValueSmaller
                        RaiseEvent ValueSmallerChanged()
                    ElseIf cValueSmaller + cMinimumGap <= cMaximum Then
                        cValueBigger = cValueSmaller + cMinimumGap
                        ValueBigger = cValueBigger
                        RaiseEvent ValueBiggerChanged()
                    Else
                        ' With no room at either end the values spread to Minimum and Maximum.
                        cValueSmaller = cMinimum
                        cValueBigger = cMaximum
                        RaiseEvent ValueSmallerChanged()
                        RaiseEvent ValueBiggerChanged()
                    End If
                End If
                DrawSliders()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The defaults 20 and 80 lie inside the default 0 to 100 range with gap 0.
    ''' </summary>
    Private cValueSmaller As Long = 20
    Public Property ValueSmaller As Long
        Get
            ValueSmaller = cValueSmaller
        End Get
        Set(value As Long)

            ' A value outside Minimum to ValueBigger minus the gap is dropped with no event and no
            ' redraw.
            If value >= cMinimum And value <= cValueBigger - cMinimumGap Then
                cValueSmaller = value
                RaiseEvent ValueSmallerChanged()
                getSmallerValueSliderPosition()
                DrawSliders()
            End If
        End Set
    End Property
    Private cValueBigger As Long = 80
    Public Property ValueBigger As Long
        Get
            ValueBigger = cValueBigger
        End Get
        Set(value As Long)
            ' Accepts only values from ValueSmaller plus the gap up to Maximum; any other value is
            ' ignored.
            If value >= cValueSmaller + cMinimumGap And value <= Maximum Then
                cValueBigger = value
                RaiseEvent ValueBiggerChanged()
                getLargerValueSliderPosition()
                DrawSliders()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Maps cValueBigger to pixels over a track equal to the control length minus both thumb sizes.
    ''' Horizontally the result is shifted by the smaller thumb's width. Example: width 200, thumbs
    ''' 10 wide, range 0 to 100, value 80 gives 180*80/100 + 10 = 154. Vertically the scale runs
    ''' down from Maximum at the top, so value 80 gives 180*20/100 = 36. The Double result is
    ''' rounded on assignment to the Integer.
    ''' </summary>
    Sub getLargerValueSliderPosition()
        If cOrientation = OrientationOption.Horizontal Then ' horizontal
            LargerValueSliderPosition = ((ControlLargerDimension - SmallerValueSlider.Width - LargerValueSlider.Width) * (cValueBigger - cMinimum) / (cMaximum - cMinimum)) + (SmallerValueSlider.Width - 1) + 1
        ElseIf (cOrientation = OrientationOption.Vertical) Then ' vertical
            LargerValueSliderPosition = ((ControlLargerDimension - SmallerValueSlider.Height - LargerValueSlider.Height) * (cMaximum - cValueBigger) / (cMaximum - cMinimum)) + (LargerValueSlider.Height - 1) - LargerValueSlider.Height + 1
        End If
    End Sub
    ''' <summary>
    ''' Same mapping for cValueSmaller. Horizontally it has no shift, so value 20 gives 180*20/100 =
    ''' 36. Vertically it is shifted down by the larger thumb's height, so value 20 on a
    ''' 200-pixel-high control gives 180*80/100 + 10 = 154.
    ''' </summary>
    Sub getSmallerValueSliderPosition()
        If cOrientation = OrientationOption.Horizontal Then ' horizontal
            SmallerValueSliderPosition = (ControlLargerDimension - SmallerValueSlider.Width - LargerValueSlider.Width) * (cValueSmaller - cMinimum) / (cMaximum - cMinimum)
        ElseIf (cOrientation = OrientationOption.Vertical) Then ' vertical
            SmallerValueSliderPosition = ((ControlLargerDimension - SmallerValueSlider.Height - LargerValueSlider.Height) * (cMaximum - cValueSmaller) / (cMaximum - cMinimum)) + (LargerValueSlider.Height - 1) + 1
        End If
    End Sub

    Private cValueBarUnselectedColor As Color = Color.FromArgb(255, 255, 0, 0)
    Public Property ValueBarUnselectedColor As Color
        Get
            ValueBarUnselectedColor = cValueBarUnselectedColor
        End Get
        Set(value As Color)
            cValueBarUnselectedColor = value
            DrawSliders()
        End Set
    End Property
    Private cValueBarSelectedColor As Color = Color.FromArgb(255, 0, 255, 0)
    Public Property ValueBarSelectedColor As Color
        Get
            ValueBarSelectedColor = cValueBarSelectedColor
        End Get
        Set(value As Color)
            cValueBarSelectedColor = value
            DrawSliders()
        End Set
    End Property
    ''' <summary>
    ''' Share of the control's thickness that the bar fills. Values outside 0 to 100 are ignored; an
    ''' Integer field backs a Long property.
    ''' </summary>
    Private cBarHeightPercent As Integer = 50
    Public Property BarHeightPercent As Long
        Get
            BarHeightPercent = cBarHeightPercent
        End Get
        Set(value As Long)
            If value >= 0 And value <= 100 Then
                cBarHeightPercent = value
                DrawSliders()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Renders the whole control. It refreshes the axis lengths and recomputes both thumb
    ''' positions. It then fills the full track with the unselected colour and overlays the stretch
    ''' between the thumbs with the selected colour. Finally it draws the two thumb images on top.
    ''' </summary>
    Private Sub DrawSliders()
        ' Calls made before Load do nothing; the Load handler calls this again once isLoaded is
        ' set.
        If isLoaded = False Then
            Exit Sub
        End If
        pb.Size = Me.Size

        If cOrientation = OrientationOption.Horizontal Then ' horizontal
            ControlLargerDimension = Me.Width
            ControlSmallerDimension = Me.Height
        ElseIf (cOrientation = OrientationOption.Vertical) Then ' vertical
            ControlLargerDimension = Me.Height
            ControlSmallerDimension = Me.Width
        End If

        ' A new bitmap is made for each draw, sized to pb, and becomes pb.Image below.
        Dim bm As New Bitmap(pb.Width, pb.Height)
        Dim gr As Graphics
        Dim unselectedBrush As New SolidBrush(ValueBarUnselectedColor)
        Dim selectedBrush As New SolidBrush(ValueBarSelectedColor)

        gr = Graphics.FromImage(bm)
        gr.SmoothingMode = SmoothingMode.None
        gr.Clear(pb.BackColor)

        getSmallerValueSliderPosition()
        getLargerValueSliderPosition()
        If cOrientation = OrientationOption.Horizontal Then ' horizontal

            ' The bar is centred across the thickness. Example: height 20 at 50 percent gives top
            ' 20*0.5*0.5 = 5 and thickness 10. It spans the track from one pixel inside the
            ' smaller thumb's width.
            gr.FillRectangle(unselectedBrush, SmallerValueSlider.Width - 1, CSng(ControlSmallerDimension * 0.5 * (1 - cBarHeightPercent / 100)), ControlLargerDimension - SmallerValueSlider.Width - LargerValueSlider.Width, CSng(ControlSmallerDimension * cBarHeightPercent / 100))
            ' The selected part starts at the smaller thumb's trailing edge and ends at the larger
            ' thumb's position. Example: positions 36 and 154 with 10-pixel thumbs give x = 45 and
            ' width 154 - 36 - 10 + 1 = 109.
            gr.FillRectangle(selectedBrush, SmallerValueSliderPosition + SmallerValueSlider.Width - 1, CSng(ControlSmallerDimension * 0.5 * (1 - cBarHeightPercent / 100)), LargerValueSliderPosition - SmallerValueSliderPosition - LargerValueSlider.Width + 1, CSng(ControlSmallerDimension * cBarHeightPercent / 100))

        ElseIf (cOrientation = OrientationOption.Vertical) Then ' vertical
            ' Vertically the track starts below the top (larger) thumb. The selected part runs
            ' from the larger thumb's bottom edge down to the smaller thumb's position.
            gr.FillRectangle(unselectedBrush, CSng(ControlSmallerDimension * 0.5 * (1 - cBarHeightPercent / 100)), LargerValueSlider.Height, CSng(ControlSmallerDimension * cBarHeightPercent / 100), ControlLargerDimension - SmallerValueSlider.Height - LargerValueSlider.Height)
            gr.FillRectangle(selectedBrush, CSng(ControlSmallerDimension * 0.5 * (1 - cBarHeightPercent / 100)), LargerValueSliderPosition + LargerValueSlider.Height - 1, CSng(ControlSmallerDimension * cBarHeightPercent / 100), SmallerValueSliderPosition - LargerValueSliderPosition - LargerValueSlider.Height + 1)

        End If

        If cOrientation = OrientationOption.Horizontal Then ' horizontal
            ' The thumbs are drawn after the bars so they cover the bar ends.
            gr.DrawImage(SmallerValueSlider, SmallerValueSliderPosition, 0)
            gr.DrawImage(LargerValueSlider, LargerValueSliderPosition, 0)
        ElseIf (cOrientation = OrientationOption.Vertical) Then ' vertical
            gr.DrawImage(SmallerValueSlider, 0, SmallerValueSliderPosition)
            gr.DrawImage(LargerValueSlider, 0, LargerValueSliderPosition)
        End If

        gr.Dispose()
        unselectedBrush.Dispose()
        selectedBrush.Dispose()
        ' The picture shown until now is released once the new one replaces it.
        Dim oldImage As Image = pb.Image
        pb.Image = bm
        If oldImage IsNot Nothing Then oldImage.Dispose()
        ' Forces an immediate repaint with the new image.
        pb.Refresh()
    End Sub
    ''' <summary>
    ''' This is the only place that enables drawing.
    ''' </summary>
    Private Sub BillsRangeSelector_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        isLoaded = True
        DrawSliders()
    End Sub

    ''' <summary>
    ''' Fixes the thickness at 20 pixels and keeps the length at no less than 50. Assigning Width or
    ''' Height raises Resize again, and the check then passes before the redraw.
    ''' </summary>
    Private Sub BillsRangeSelector_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        If cOrientation = OrientationOption.Horizontal Then ' horizontal
            If Me.Width < 50 Then Me.Width = 50
            If Me.Height <> 20 Then Me.Height = 20
        ElseIf (cOrientation = OrientationOption.Vertical) Then ' vertical
            If Me.Width <> 20 Then Me.Width = 20
            If Me.Height < 50 Then Me.Height = 50
        End If
        DrawSliders()

    End Sub

    ''' <summary>
    ''' A left press on a thumb starts a drag of that thumb and swaps in its selected image. The
    ''' smaller thumb is tested first, so a point inside both hit areas grabs the smaller one.
    ''' </summary>
    Private Sub pb_MouseDown(sender As Object, e As MouseEventArgs) Handles pb.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If IsMouseClickInSliderSmaller(e.Location) Then
                If cOrientation = OrientationOption.Horizontal Then ' horizontal
                    ' Example: smaller thumb at 36, press at x 50, so the offset is 14 and is kept
                    ' until MouseUp.
                    OffsetXY = e.Location.X - SmallerValueSliderPosition
                    If cPointerDirection = PointerDirectionOption.UpOrRight Then ' Right Up
                        SmallerValueSlider = My.Resources.LeftSelectedUp
                    Else
                        SmallerValueSlider = My.Resources.LeftSelectedDown ' Left Down
                    End If
                ElseIf (cOrientation = OrientationOption.Vertical) Then ' vertical
                    OffsetXY = e.Location.Y - SmallerValueSliderPosition
                    If cPointerDirection = PointerDirectionOption.UpOrRight Then ' Right Up
                        SmallerValueSlider = My.Resources.BottomSelectedRight
                    Else
                        SmallerValueSlider = My.Resources.BottomSelectedLeft ' Left Down
                    End If
                End If
                isMovingSmaller = True
                DrawSliders()
            ElseIf IsMouseClickInSliderBigger(e.Location) Then
                If cOrientation = OrientationOption.Horizontal Then ' horizontal
                    OffsetXY = e.Location.X - LargerValueSliderPosition
                    If cPointerDirection = PointerDirectionOption.UpOrRight Then ' Right Up
                        LargerValueSlider = My.Resources.RightSelectedUp
                    Else
                        LargerValueSlider = My.Resources.RightSelectedDown ' Left Down
                    End If
                ElseIf (cOrientation = OrientationOption.Vertical) Then ' vertical
                    OffsetXY = e.Location.Y - LargerValueSliderPosition
                    If cPointerDirection = PointerDirectionOption.UpOrRight Then ' Right Up
                        LargerValueSlider = My.Resources.TopSelectedRight
                    Else
                        LargerValueSlider = My.Resources.TopSelectedLeft ' Left Down
                    End If
                End If
                isMovingBigger = True
                DrawSliders()
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            System.Diagnostics.Process.Start("www.rangeselector.example")
        End If
    End Sub

    ''' <summary>
    ''' Hit test in pb coordinates against the thumb's last computed position. The range excludes
    ''' the leading edge and includes the pixel one thumb-size past it. Before the first draw,
    ''' ControlSmallerDimension is 0, so it returns False.
    ''' </summary>
    Function IsMouseClickInSliderSmaller(L As Point) As Boolean
        If cOrientation = OrientationOption.Horizontal Then ' horizontal
            If L.X > SmallerValueSliderPosition And L.X <= SmallerValueSliderPosition + SmallerValueSlider.Width And L.Y >= 0 And L.Y < ControlSmallerDimension Then
                Return True
            Else
                Return False
            End If
        ElseIf cOrientation = OrientationOption.Vertical Then ' vertical
            If L.Y > SmallerValueSliderPosition And L.Y <= SmallerValueSliderPosition + SmallerValueSlider.Height And L.X >= 0 And L.X < ControlSmallerDimension Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Horizontally this test includes the leading edge and excludes the far one, unlike the
    ''' smaller thumb's test. Vertically both tests use the same form.
    ''' </summary>
    Function IsMouseClickInSliderBigger(L As Point) As Boolean
        If cOrientation = OrientationOption.Horizontal Then ' horizontal
            If L.X >= LargerValueSliderPosition And L.X < LargerValueSliderPosition + LargerValueSlider.Width And L.Y >= 0 And L.Y < ControlSmallerDimension Then
                Return True
            Else
                Return False
            End If
        ElseIf cOrientation = OrientationOption.Vertical Then ' vertical
            If L.Y > LargerValueSliderPosition And L.Y <= LargerValueSliderPosition + LargerValueSlider.Height And L.X >= 0 And L.X < ControlSmallerDimension Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Handles three modes: dragging the smaller thumb, dragging the bigger thumb, or hovering,
    ''' where only the thumb under the pointer gets its hover image. A drag only moves while the
    ''' left button is held, and each handled move ends with a full redraw.
    ''' </summary>
    Private Sub pb_MouseMove(sender As Object, e As MouseEventArgs) Handles pb.MouseMove
        Dim newValue As Double = 0
        Dim pos As Long
        If isMovingSmaller = True Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If cOrientation = OrientationOption.Horizontal Then ' horizontal
                    ' pos is the thumb edge implied by the pointer, and this inverts
                    ' getSmallerValueSliderPosition. Example: pointer 50 with offset 14 gives pos
                    ' 36, and 36*100/180 = 20 on a 200-wide control with 10-pixel thumbs.
                    pos = e.Location.X - OffsetXY
                    newValue = pos * (cMaximum - cMinimum) / (ControlLargerDimension - SmallerValueSlider.Width - LargerValueSlider.Width) + cMinimum

                ElseIf (cOrientation = OrientationOption.Vertical) Then ' vertical
                    pos = e.Location.Y - OffsetXY
                    ' The vertical inverse measures from the bottom. Example: on a 200-high
                    ' control, pos 154 gives (200 - 154 - 10)*100/180 = 20.
                    newValue = (ControlLargerDimension - pos - LargerValueSlider.Height) * (cMaximum - cMinimum) / (ControlLargerDimension - SmallerValueSlider.Height - LargerValueSlider.Height) + cMinimum
                End If
                ' The clamp keeps room for the gap below Maximum, not below ValueBigger, so the
                ' smaller thumb can push the bigger one ahead of it.
                If newValue < cMinimum Then
                    newValue = cMinimum
                ElseIf newValue > cMaximum - cMinimumGap Then
                    newValue = cMaximum - cMinimumGap
                End If
                ' The setter rejects values past ValueBigger minus the gap, so the direct field
                ' assignment below is what moves the thumb then, and the check after it pushes the
                ' bigger value. Example: gap 5, bigger 80, dragged to 90 gives smaller 90 and
                ' bigger 95.
                ValueSmaller = Math.Round(newValue)
                cValueSmaller = Math.Round(newValue)
                RaiseEvent ValueSmallerChanged()
                getSmallerValueSliderPosition()
                If cValueSmaller > cValueBigger - cMinimumGap Then
                    cValueBigger = cValueSmaller + cMinimumGap
                    ValueBigger = cValueBigger
                    RaiseEvent ValueBiggerChanged()
                    getLargerValueSliderPosition()
                End If
                DrawSliders()

            End If

        ElseIf isMovingBigger = True Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If cOrientation = OrientationOption.Horizontal Then ' horizontal
                    pos = e.Location.X - OffsetXY
                    ' Subtracting the smaller thumb's width inverts getLargerValueSliderPosition.
                    ' Example: pos 154 with 10-pixel thumbs gives 144*100/180 = 80.
                    newValue = (pos - 1 - (SmallerValueSlider.Width - 1)) * (cMaximum - cMinimum) / (ControlLargerDimension - SmallerValueSlider.Width - LargerValueSlider.Width) + cMinimum
                ElseIf (cOrientation = OrientationOption.Vertical) Then ' vertical
                    pos = e.Location.Y - OffsetXY
                    ' Example: on a 200-high control with 10-pixel thumbs, pos 36 gives (200 - 36
                    ' - 20)*100/180 = 80.
                    newValue = (ControlLargerDimension - pos - SmallerValueSlider.Height - LargerValueSlider.Height) * (cMaximum - cMinimum) / (ControlLargerDimension - SmallerValueSlider.Height - LargerValueSlider.Height) + cMinimum
                End If

                ' The clamp to Minimum plus the gap lets the bigger thumb push the smaller one
                ' down ahead of it.
                If newValue > cMaximum Then
                    newValue = cMaximum
                ElseIf newValue < cMinimum + cMinimumGap Then
                    newValue = cMinimum + cMinimumGap
                End If
                ' As with the smaller drag, the field assignment applies even when the setter
                ' refuses. The smaller value is then pulled down to keep the gap.
                ValueBigger = Math.Round(newValue)
                cValueBigger = Math.Round(newValue)
                RaiseEvent ValueBiggerChanged()
                getLargerValueSliderPosition()
                If cValueBigger < cValueSmaller + cMinimumGap Then
                    cValueSmaller = cValueBigger - cMinimumGap
                    ValueSmaller = cValueSmaller
                    RaiseEvent ValueSmallerChanged()
                    getSmallerValueSliderPosition()
                End If
                DrawSliders()

            End If
        Else
            ' Each hover move resets both thumbs, so only the one under the pointer shows its
            ' hover image.
            If cOrientation = OrientationOption.Horizontal Then ' horizontal
                If IsMouseClickInSliderSmaller(e.Location) Then
                    If cPointerDirection = PointerDirectionOption.UpOrRight Then ' Right Up
                        SmallerValueSlider = My.Resources.LeftHoverUp
                        LargerValueSlider = My.Resources.RightNormalUp
                    Else
                        SmallerValueSlider = My.Resources.LeftHoverDown
                        LargerValueSlider = My.Resources.RightNormalDown ' Left Down
                    End If

                ElseIf IsMouseClickInSliderBigger(e.Location) Then
                    If cPointerDirection = PointerDirectionOption.UpOrRight Then ' Right Up
                        SmallerValueSlider = My.Resources.LeftNormalUp
                        LargerValueSlider = My.Resources.RightHoverUp
                    Else
                        SmallerValueSlider = My.Resources.LeftNormalDown
                        LargerValueSlider = My.Resources.RightHoverDown ' Left Down
                    End If
                Else
                    If cPointerDirection = PointerDirectionOption.UpOrRight Then ' Right Up
                        SmallerValueSlider = My.Resources.LeftNormalUp
                        LargerValueSlider = My.Resources.RightNormalUp
                    Else
                        SmallerValueSlider = My.Resources.LeftNormalDown
                        LargerValueSlider = My.Resources.RightNormalDown ' Left Down
                    End If
                End If

            ElseIf (cOrientation = OrientationOption.Vertical) Then ' vertical
                If IsMouseClickInSliderSmaller(e.Location) Then
                    If cPointerDirection = PointerDirectionOption.UpOrRight Then ' Right Up
                        SmallerValueSlider = My.Resources.BottomHoverRight
                        LargerValueSlider = My.Resources.TopNormalRight
                    Else
                        SmallerValueSlider = My.Resources.BottomHoverLeft
                        LargerValueSlider = My.Resources.TopNormalLeft ' Left Down
                    End If
                ElseIf IsMouseClickInSliderBigger(e.Location) Then
                    If cPointerDirection = PointerDirectionOption.UpOrRight Then ' Right Up
                        SmallerValueSlider = My.Resources.BottomNormalRight
                        LargerValueSlider = My.Resources.TopHoverRight
                    Else
                        SmallerValueSlider = My.Resources.BottomNormalLeft
                        LargerValueSlider = My.Resources.TopHoverLeft ' Left Down
                    End If
                Else
                    If cPointerDirection = PointerDirectionOption.UpOrRight Then ' Right Up
                        SmallerValueSlider = My.Resources.BottomNormalRight
                        LargerValueSlider = My.Resources.TopNormalRight
                    Else
                        SmallerValueSlider = My.Resources.BottomNormalLeft
                        LargerValueSlider = My.Resources.TopNormalLeft ' Left Down
                    End If
                End If
            End If
            DrawSliders()

        End If
    End Sub

    ''' <summary>
    ''' Any button release ends both drags and returns the thumbs to the same resting images that
    ''' ChangeThePointersToNormal picks.
    ''' </summary>
    Private Sub pb_MouseUp(sender As Object, e As MouseEventArgs) Handles pb.MouseUp
        isMovingSmaller = False
        isMovingBigger = False
        If cOrientation = OrientationOption.Horizontal Then ' horizontal
            If cPointerDirection = PointerDirectionOption.UpOrRight Then ' Right Up
                SmallerValueSlider = My.Resources.LeftNormalUp
            Else
                SmallerValueSlider = My.Resources.LeftNormalDown ' Left Down
            End If
            If cPointerDirection = PointerDirectionOption.UpOrRight Then ' Right Up
                LargerValueSlider = My.Resources.RightNormalUp
            Else
                LargerValueSlider = My.Resources.RightNormalDown ' Left Down
            End If
        ElseIf (cOrientation = OrientationOption.Vertical) Then ' vertical
            If cPointerDirection = PointerDirectionOption.UpOrRight Then ' Right Up
                SmallerValueSlider = My.Resources.BottomNormalRight
            Else
                SmallerValueSlider = My.Resources.BottomNormalLeft ' Left Down
            End If
            If cPointerDirection = PointerDirectionOption.UpOrRight Then ' Right Up
                LargerValueSlider = My.Resources.TopNormalRight
            Else
                LargerValueSlider = My.Resources.TopNormalLeft ' Left Down
            End If
        End If
        DrawSliders()


    End Sub

    ''' <summary>
    ''' During a drag the selected image stays even after the pointer leaves pb; otherwise the hover
    ''' images are cleared.
    ''' </summary>
    Private Sub pb_MouseLeave(sender As Object, e As EventArgs) Handles pb.MouseLeave
        If isMovingSmaller = True Or isMovingBigger = True Then Exit Sub
        ChangeThePointersToNormal()
        DrawSliders()
    End Sub
End Class

' The library's one short example: a form with one BillsRangeSelector and a label that shows
' "ValueSmaller - ValueBigger", kept current through the control's two value events.
Module Example
    Dim Selector As New BillsRangeSelector.BillsRangeSelector With {.Location = New Point(10, 10), .Width = 300}
    Dim ValuesLabel As New Label With {.Location = New Point(10, 40), .AutoSize = True}

    Sub Main()
        Dim ExampleForm As New Form With {.Text = "BillsRangeSelector", .ClientSize = New Size(320, 70)}
        AddHandler Selector.ValueSmallerChanged, AddressOf ShowValues
        AddHandler Selector.ValueBiggerChanged, AddressOf ShowValues
        ExampleForm.Controls.Add(Selector)
        ExampleForm.Controls.Add(ValuesLabel)
        ShowValues()
        Application.Run(ExampleForm)
    End Sub

    Sub ShowValues()
        ValuesLabel.Text = Selector.ValueSmaller & " - " & Selector.ValueBigger
    End Sub
End Module

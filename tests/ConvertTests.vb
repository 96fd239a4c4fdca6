''' <summary>
''' Two Convert forms are opened from Main's button, then the first is checked on four conversions
''' and on empty input through the harness, which records message box text; both forms are closed at
''' the end.
''' </summary>
Public Class ConvertTests

    <Fact>
    Public Sub ConvertTurnsEachUnitIntoMetricAndAsksForANumber()
        UI(Sub()
               Main.btnConvert.PerformClick()
               Main.btnConvert.PerformClick()
               Dim Open = Application.OpenForms.OfType(Of DICE.Convert).ToList()
               Assert.Equal(2, Open.Count)
               Dim c = Open(0)
               ' Each tuple is the list index, the typed value and the expected result text,
               ' always with five decimals.
               Dim Cases = {(0, "10", "3.04800"), (1, "212", "373.15000"), (2, "100", "30.48000"), (3, "1000", "0.47195")}
               For Each t In Cases
                   c.cbConversion.SelectedIndex = t.Item1
                   c.txtValue.Text = t.Item2
                   c.btnConvert.PerformClick()
                   Assert.Equal(t.Item3, c.txtResult.Text)
               Next
               c.txtValue.Text = ""
               c.btnConvert.PerformClick()
               ' Messages is cleared at the start of UI, so this checks that the empty value
               ' raised exactly this one box.
               Assert.Equal({"Please enter a number to convert."}, Messages)
               Open.ForEach(Sub(f) f.Close())
           End Sub)
    End Sub

End Class

''' <summary>
''' A small unit converter for the engine screen's entries: feet, degrees Fahrenheit, feet per
''' second and cubic feet per minute into the metric units the screen asks for.
''' </summary>
Public Class Convert
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtValue As TextBox
    Friend WithEvents cbConversion As ComboBox
    Friend WithEvents btnConvert As Button
    Friend WithEvents txtResult As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label

    Public Sub New()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.cbConversion = New System.Windows.Forms.ComboBox()
        Me.btnConvert = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtResult = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Text = "Value:"
        Me.txtValue.Location = New System.Drawing.Point(80, 12)
        Me.txtValue.Size = New System.Drawing.Size(100, 20)
        Me.cbConversion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The order of these items fixes the SelectedIndex values that btnConvert_Click switches
        ' on, so inserting or reordering entries changes which formula runs.
        Me.cbConversion.Items.AddRange(New Object() {"feet to m", "°F to K", "ft/s to m/s", "ft³/min to m³/s"})
        Me.cbConversion.Location = New System.Drawing.Point(190, 12)
        Me.cbConversion.Size = New System.Drawing.Size(120, 21)
        Me.btnConvert.Location = New System.Drawing.Point(80, 45)
        Me.btnConvert.Size = New System.Drawing.Size(75, 23)
        Me.btnConvert.Text = "Convert"
        Me.btnConvert.UseVisualStyleBackColor = True
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 83)
        Me.Label2.Text = "Result:"
        Me.txtResult.Location = New System.Drawing.Point(80, 80)
        Me.txtResult.ReadOnly = True
        Me.txtResult.Size = New System.Drawing.Size(100, 20)
        ' Pressing Enter in the value box runs the same handler as clicking Convert.
        Me.AcceptButton = Me.btnConvert
        Me.ClientSize = New System.Drawing.Size(324, 115)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.txtValue, Me.cbConversion, Me.btnConvert, Me.Label2, Me.txtResult})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Convert"
        Me.ResumeLayout(False)
        Me.PerformLayout()
        ' Index 0 is selected once the items exist, and DropDownList allows no typed text, so a
        ' click before any choice converts feet to metres.
        cbConversion.SelectedIndex = 0
    End Sub

    Private Sub btnConvert_Click(sender As Object, e As EventArgs) Handles btnConvert.Click
        Dim Value As Double
        ' TryParse follows the current culture's decimal separator; on failure the old result
        ' stays in place.
        If Not Double.TryParse(txtValue.Text, Value) Then
            MsgBox("Please enter a number to convert.")
            Exit Sub
        End If
        Select Case cbConversion.SelectedIndex
            ' Feet and feet per second share 0.3048 metres per foot, because the time unit is
            ' unchanged.
            Case 0, 2 'feet to m, ft/s to m/s
                Value = Value * 0.3048
            Case 1 '°F to K
                ' For example, 212 °F gives (212 - 32) * 5 / 9 = 100, plus 273.15 is 373.15 K.
                Value = (Value - 32) * 5 / 9 + 273.15
            Case 3 'ft³/min to m³/s
                ' ^ binds tighter than * and /, so 100 ft³/min gives 100 * 0.028316846592 / 60 =
                ' 0.0471947, shown as 0.04719.
                Value = Value * 0.3048 ^ 3 / 60
        End Select
        ' The result is rounded to five decimals, so values below 0.000005 show as 0.00000.
        txtResult.Text = Format(Value, "0.00000")
    End Sub

End Class

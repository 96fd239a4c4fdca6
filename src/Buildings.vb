Public Class BuildingInfo
    ''' <summary>
    ''' Setting Handled to True discards the key.
    ''' </summary>
    Private Sub txtBuildingDistance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBuildingDistance.KeyPress
        ' Only allow numeric input, one decimal point and backspace keystrokes 
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or
                     e.KeyChar = "." Or
                     Asc(e.KeyChar) = Keys.Back)
    End Sub
    Private Sub txtBuildingHeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBuildingHeight.KeyPress
        ' Only allow numeric input, one decimal point and backspace keystrokes 
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or
                     e.KeyChar = "." Or
                     Asc(e.KeyChar) = Keys.Back)
    End Sub

    Private Sub txtBuildingXdim_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBuildingXdim.KeyPress
        ' Only allow numeric input, one decimal point and backspace keystrokes 
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or
                     e.KeyChar = "." Or
                     Asc(e.KeyChar) = Keys.Back)
    End Sub

    Private Sub txtBuildingYdim_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBuildingYdim.KeyPress
        ' Only allow numeric input, one decimal point and backspace keystrokes 
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or
                     e.KeyChar = "." Or
                     Asc(e.KeyChar) = Keys.Back)
    End Sub
    Private Sub BuildingInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Index 0 is the "<-Select->" placeholder, so the panel opens with no real position
        ' chosen. Positions 1 to 9 sit at the matching indices.
        cbBuildingPosition.SelectedIndex = 0
        ' BuildingScreen refers to this instance only after Load has run.
        BuildingScreen = Me

    End Sub


End Class

Public Class CenteredComboBox
    Inherits ComboBox

    Public Sub New()
        MyBase.New()
        ' DrawItem fires only in an owner-draw mode. Without this, the centring handler never
        ' runs.
        Me.DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
        Me.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    Private Sub CenteredComboBox_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles Me.DrawItem
        ' Background must come first, or it paints over the text.
        e.DrawBackground()

        Dim text As String = ""

        ' Index is -1 when nothing is selected, so an empty string is drawn.
        If e.Index >= 0 Then
            text = Me.Items(e.Index).ToString()
        End If

        ' Draw the text centered
        Windows.Forms.TextRenderer.DrawText(e.Graphics, text, e.Font, e.Bounds, e.ForeColor, Windows.Forms.TextFormatFlags.HorizontalCenter)

        e.DrawFocusRectangle()
    End Sub
End Class

Public Class RiskSettings

    Private Sub RiskSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The exposure durations are bound lists, so SelectedValue is the number of years shown
        ' and setting it, or Text, selects that entry.
        BindYears(cbResED, "9", "30", "70")
        BindYears(cbWorkerED, "25", "40")
        ' Published before ProjectInfo_Load writes the agency defaults through it.
        GF.RiskScreen = Me
    End Sub

    Private Sub BindYears(cb As ComboBox, ParamArray Years() As String)
        Dim dt As New DataTable
        dt.Columns.Add("Years", GetType(String))
        For Each y As String In Years
            dt.Rows.Add(y)
        Next
        cb.DisplayMember = "Years"
        cb.ValueMember = "Years"
        cb.DataSource = dt
    End Sub

    ''' <summary>
    ''' Returns to the receptor screen, turning back on the Previous and Next buttons that
    ''' "View/Edit Settings" turned off.
    ''' </summary>
    Private Sub btnReturn_Click(sender As Object, e As EventArgs) Handles btnReturn.Click
        Me.Hide()
        Main.frmStep4.Show()
        Main.btnPrevious.Enabled = True
        Main.btnNext.Enabled = True
    End Sub

End Class

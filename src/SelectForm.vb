''' <summary>
''' Fills a grid from a comma-separated stack parameter file when the form loads, then lets the user
''' pick one row. Choosing by button or by double-click copies that row's stack height, diameter,
''' exhaust temperature and exit velocity into four text boxes on GF.EngineScreen and closes the
''' form.
''' </summary>
Public Class SelectForm
    Dim dt As DataTable
    Private Sub SelectForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dt = New DataTable()

        ' Every column is String, so fields are stored as read and not parsed. The column names
        ' are also the keys the two handlers below use to read cells, so renaming one here breaks
        ' them.
        dt.Columns.Add("BHP Range", GetType(String))
        dt.Columns.Add("Count", GetType(String))
        dt.Columns.Add("BHP", GetType(String))
        dt.Columns.Add("Stack Height (m)", GetType(String))
        dt.Columns.Add("Stack Diameter (m)", GetType(String))
        dt.Columns.Add("Exhaust Temperature (K)", GetType(String))
        dt.Columns.Add("Exit Velocity (m/s)", GetType(String))

        Try
            ' The relative path is resolved against the process's current directory.
            Using reader As New System.IO.StreamReader("DieselEngineStackParameters.csv")
                Dim line_count As Integer = 0
                Dim line As String()
                Do While reader.Peek() <> -1

                    ' Line zero is a header and is skipped, so a four-line file gives three rows.
                    If line_count > 0 Then
                        ' A plain comma split ignores quoting. A line with fewer than seven fields
                        ' leaves the trailing columns empty.
                        line = Split(reader.ReadLine(), ",")
                        dt.Rows.Add(line)
                    Else
                        reader.ReadLine()
                    End If

                    line_count = line_count + 1

                Loop
            End Using
            DataGridView1.DataSource = dt
        Catch ex As System.IO.FileNotFoundException
            MsgBox("Cannot load.  Stack parameters file is missing.")
        Catch ex As Exception
            ' Any other failure, such as a line with more than seven fields, is shown as it is and
            ' leaves the grid unbound.
            MsgBox("Cannot load.  Stack parameters file could not be read." & vbCrLf & ex.Message)
        End Try
    End Sub
    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        Dim row As Integer = 0
        With DataGridView1
            ' When cells from several rows are selected, each one overwrites the text boxes in
            ' turn, so the row of the last selected cell wins. With nothing selected, the form
            ' just closes.
            For i = 0 To (.SelectedCells.Count - 1)
                row = .SelectedCells(i).RowIndex
                GF.EngineScreen.txtStackHeight.Text = .Rows(row).Cells("Stack Height (m)").Value
                GF.EngineScreen.txtStackDiameter.Text = .Rows(row).Cells("Stack Diameter (m)").Value
                GF.EngineScreen.txtStackTemp.Text = .Rows(row).Cells("Exhaust Temperature (K)").Value
                GF.EngineScreen.txtStackVelocity.Text = .Rows(row).Cells("Exit Velocity (m/s)").Value
            Next
        End With
        Me.Close()
    End Sub

    'double click a cell will select the current cell (row) like select all + close
    Private Sub DataGridView1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseDoubleClick
        Dim row As Integer = 0
        With DataGridView1
            ' This is the same copy as btnSelect_Click, so the two loops must be kept alike.
            For i = 0 To (.SelectedCells.Count - 1)
                row = .SelectedCells(i).RowIndex
                GF.EngineScreen.txtStackHeight.Text = .Rows(row).Cells("Stack Height (m)").Value
                GF.EngineScreen.txtStackDiameter.Text = .Rows(row).Cells("Stack Diameter (m)").Value
                GF.EngineScreen.txtStackTemp.Text = .Rows(row).Cells("Exhaust Temperature (K)").Value
                GF.EngineScreen.txtStackVelocity.Text = .Rows(row).Cells("Exit Velocity (m/s)").Value
            Next
        End With
        Me.Close()
    End Sub
End Class

Partial Public Class RunAERMODHARPScreen

    ''' <summary>
    ''' Builds the summary report from four result files in the project output folder. It loads each
    ''' file into a DataTable and scans for the highest value per receptor id and overall. It then
    ''' fills the HTML template's @ tokens and writes DICESummaryReport.htm. A row-format error
    ''' returns early. Any other exception is shown and the method returns without opening the report.
    ''' </summary>
    Sub CreateCancerRiskReport1()
        ' The four file names are fixed and must sit in a folder named after the project under
        ' txtProjectOutput. Paths are joined by plain concatenation, so a trailing backslash in
        ' the output box produces a doubled separator.
        Dim HARPInFileR1 As String = GF.ProjectScreen.txtProjectOutput.Text & "\" & GF.ProjectScreen.txtProjectName.Text & "\Res1CancerRisk.csv"
        ' The files are opened one at a time, in the order resident cancer, worker cancer,
        ' resident chronic, worker chronic. Nothing checks that all four paths exist beforehand,
        ' so a missing later file is found only after the earlier files have been fully parsed.
        Dim HARPInFileW1 As String = GF.ProjectScreen.txtProjectOutput.Text & "\" & GF.ProjectScreen.txtProjectName.Text & "\Worker1CancerRisk.csv"
        ' The chronic tables are scanned by a RESP column and the cancer tables by a RISK_SUM
        ' column. If two of these paths were swapped, the lookups below would throw unless the
        ' file also happened to carry the other column name.
        Dim HARPInFileR2 As String = GF.ProjectScreen.txtProjectOutput.Text & "\" & GF.ProjectScreen.txtProjectName.Text & "\Res2NCChronicRisk.csv"
        Dim HARPInFileW2 As String = GF.ProjectScreen.txtProjectOutput.Text & "\" & GF.ProjectScreen.txtProjectName.Text & "\Worker2NCChronicRisk.csv"

        'Resident Cancer Risk

        Dim tableR1 As New DataTable With {.Locale = Globalization.CultureInfo.InvariantCulture}
        ' Clear has no effect on a new table. BeginLoadData suspends notifications, index upkeep
        ' and constraint checks until EndLoadData is called after the rows are in.
        tableR1.Clear()
        tableR1.BeginLoadData()

        ' Each of the four tables gets the invariant Locale because Rows.Add uses the table's
        ' Locale when it turns text fields into Double values. A value such as "2.5E-06" therefore
        ' parses the same way on any regional setting.
        Dim tableW1 As New DataTable With {.Locale = Globalization.CultureInfo.InvariantCulture}
        tableW1.Clear()
        tableW1.BeginLoadData()

        Dim tableR2 As New DataTable With {.Locale = Globalization.CultureInfo.InvariantCulture}
        tableR2.Clear()
        tableR2.BeginLoadData()

        Dim tableW2 As New DataTable With {.Locale = Globalization.CultureInfo.InvariantCulture}
        tableW2.Clear()
        tableW2.BeginLoadData()

        ' sw is declared outside the Try so the Catch can reach it. It stays Nothing until the
        ' template has been read, so a failure while loading the result files reaches the Catch
        ' with no writer to close.
        Dim sw As System.IO.StreamWriter = Nothing
        ' This handler catches a missing result file, a bad or duplicated header, a missing column
        ' during the scans, a missing template and any write error. The four row-by-row checks
        ' below catch their own errors and return instead.
        Try
            ' lCount is the header position for the resident cancer file. It is the only counter
            ' given its 0 where it is declared; the other three are set to 0 just before their own
            ' header loops.
            Dim lCount As Integer = 0
            Dim lCount2 As Integer
            Dim lCount3 As Integer
            Dim lCount4 As Integer

            ' A missing file throws FileNotFoundException from the TextFieldParser constructor.
            ' That is outside the inner Try, so it lands in the outer handler, not in the
            ' "missing" message below. The same applies to the other three files.
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(HARPInFileR1)
                ' Only a comma separates fields. TextFieldParser honours double quotes by default,
                ' so a quoted field such as "a,b" stays one field and does not shift the columns
                ' after it.
                MyReader.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                MyReader.Delimiters = New String() {","}
                Dim currentRow As String()
                ' The first line of each result file is read and thrown away; the second line is
                ' kept as the header, so column names come from line two. If the file has fewer
                ' than two lines, ReadFields returns Nothing and the For Each below throws into
                ' the outer handler instead of showing the format message.
                currentRow = MyReader.ReadFields()
                currentRow = MyReader.ReadFields()
                'Loop through all fields in the file.
                'If any lines are corrupt, report an error and exit.
                If tableR1.Columns.Count = 0 Then 'first loop only to set schema
                    ' Each header field becomes a column name. Columns.Add throws
                    ' DuplicateNameException if two header fields share a name. This loop is
                    ' outside the inner Try, so that case reaches the outer handler rather than
                    ' the format message.
                    For Each currentField In currentRow
                        ' lCount is read before it is incremented, so it is the zero-based
                        ' position of currentField. For a five-field header, the fields at
                        ' positions 0, 3 and 4 become Double columns and the fields at positions 1
                        ' and 2 become String columns.
                        Select Case lCount
                            ' Header positions listed here become Double columns, and every other
                            ' position becomes String. A header with more fields than the last
                            ' listed position gets String columns for the extras. This list
                            ' belongs to the cancer-risk files. The chronic files use the longer
                            ' list below, and each list has to stay in step with the column order
                            ' of its files. RISK_SUM needs a Double column for the numeric
                            ' comparison, and NETID needs a String column to match ids like "10M".
                            Case 0, 3, 4, 5, 6, 8, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22
                                ' Adding the column only fixes its type. Each row's text is
                                ' converted into this column when the row is added in the loop
                                ' below.
                                tableR1.Columns.Add(currentField, Type.GetType("System.Double"))
                            Case Else
                                ' A String column accepts any text, an empty field included, so
                                ' fields at these positions can never trigger the format message.
                                tableR1.Columns.Add(currentField, Type.GetType("System.String"))
                        End Select
                        lCount += 1
                    Next
                End If
                ' Rows go into the table in file order. The scans below walk the table in that
                ' same order, and this is why the earliest row wins a tie.
                While Not MyReader.EndOfData
                    Try
                        ' ReadFields raises MalformedLineException for a line it cannot split,
                        ' such as one with an unclosed quote. That happens inside this Try, so it
                        ' gets the same message and early return as a value that does not convert.
                        currentRow = MyReader.ReadFields()
                        ' Rows.Add places the fields by position and converts each string to its
                        ' column's type. The error message shows and the method leaves through
                        ' Return in two cases: a field in a Double column that does not convert
                        ' (an empty cell included), or a row with more fields than the header. No
                        ' report is written and OpenSummaryFile is skipped. A row shorter than the
                        ' header is accepted, and its trailing columns are DBNull.
                        tableR1.Rows.Add(currentRow)
                    Catch ex As Exception
                        MessageBox.Show("This file does not appear to be in the correct format or is missing.")
                        ' Returning from inside the Using still disposes the parser and closes the
                        ' file. sw is still Nothing at this point and the tables are simply
                        ' dropped, so nothing else needs releasing.
                        Return
                    End Try
                End While
            End Using

            ' AcceptChanges marks the loaded rows Unchanged. EndLoadData then turns checks back
            ' on. The columns were added without keys or constraints, so there is nothing for it
            ' to reject.
            tableR1.AcceptChanges()
            tableR1.EndLoadData()

            ' This counter is the header position for the worker cancer file and must start at 0
            ' so the index list lines up. The same holds for lCount3 and lCount4 below.
            lCount2 = 0

            ' The worker cancer file uses the same comma and quote handling and the same two-line
            ' header treatment as the resident one. A change to how one block reads its file has
            ' to be copied to the other three blocks.
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(HARPInFileW1)
                MyReader.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                MyReader.Delimiters = New String() {","}
                Dim currentRow As String()
                currentRow = MyReader.ReadFields()
                currentRow = MyReader.ReadFields()
                'Loop through all fields in the file.
                'If any lines are corrupt, report an error and exit.
                If tableW1.Columns.Count = 0 Then 'first loop only to set schema
                    For Each currentField In currentRow
                        Select Case lCount2
                            Case 0, 3, 4, 5, 6, 8, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22
                                tableW1.Columns.Add(currentField, Type.GetType("System.Double"))
                            Case Else
                                tableW1.Columns.Add(currentField, Type.GetType("System.String"))
                        End Select
                        lCount2 += 1
                    Next
                End If
                While Not MyReader.EndOfData
                    Try
                        ' All 18 Double positions of the cancer layout must convert on every row,
                        ' including positions the scans never read. An empty cell in any one of
                        ' them therefore stops the report.
                        currentRow = MyReader.ReadFields()
                        ' Same rules as the resident read: a value that does not convert, or an
                        ' over-long row, returns without a report. Rows read so far are discarded
                        ' along with the table.
                        tableW1.Rows.Add(currentRow)
                    Catch ex As Exception
                        MessageBox.Show("This file does not appear to be in the correct format or is missing")
                        ' This Return also throws away the resident table that was already
                        ' complete. The report is produced only when all four files load without a
                        ' row error.
                        Return
                    End Try
                End While
            End Using

            tableW1.AcceptChanges()
            tableW1.EndLoadData()

            lCount3 = 0

            ' The resident chronic file is read third. Its header must supply RESP, NETID and Conc
            ' under exactly those names, or the chronic scan throws into the outer handler after
            ' all four files have loaded.
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(HARPInFileR2)
                MyReader.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                MyReader.Delimiters = New String() {","}
                Dim currentRow As String()
                currentRow = MyReader.ReadFields()
                currentRow = MyReader.ReadFields()
                'Loop through all fields in the file.
                'If any lines are corrupt, report an error and exit.
                If tableR2.Columns.Count = 0 Then 'first loop only to set schema
                    For Each currentField In currentRow
                        Select Case lCount3
                            ' Chronic files use a wider layout: positions 0 and 3-6, 9-22 and
                            ' 24-35 are Double, and positions 1, 2, 7, 8 and 23 are String. RESP,
                            ' read later as the hazard, has to fall on a Double position. Extra
                            ' header fields beyond 35 become String.
                            Case 0, 3, 4, 5, 6, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35
                                ' Compared with the cancer list, position 8 becomes String here,
                                ' positions 9 and 10 become Double, and positions 24 to 35 are
                                ' Double instead of String.
                                tableR2.Columns.Add(currentField, Type.GetType("System.Double"))
                            Case Else
                                tableR2.Columns.Add(currentField, Type.GetType("System.String"))
                        End Select
                        lCount3 += 1
                    Next
                End If
                While Not MyReader.EndOfData
                    Try
                        currentRow = MyReader.ReadFields()
                        ' The chronic layout has 31 Double positions, and each must convert on
                        ' every row. A stray text value in any of them ends the run here with the
                        ' format message, whether the scan reads that column or not.
                        tableR2.Rows.Add(currentRow)
                    Catch ex As Exception
                        MessageBox.Show("This file does not appear to be in the correct format or is missing")
                        Return
                    End Try
                End While
            End Using

            tableR2.AcceptChanges()
            tableR2.EndLoadData()

            lCount4 = 0

            ' The worker chronic file is read last. It uses the chronic index list, so it must
            ' share the resident chronic column order, not the worker cancer one.
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(HARPInFileW2)
                MyReader.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                MyReader.Delimiters = New String() {","}
                Dim currentRow As String()
                currentRow = MyReader.ReadFields()
                currentRow = MyReader.ReadFields()
                'Loop through all fields in the file.
                'If any lines are corrupt, report an error and exit.
                If tableW2.Columns.Count = 0 Then 'first loop only to set schema
                    For Each currentField In currentRow
                        Select Case lCount4
                            Case 0, 3, 4, 5, 6, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35
                                tableW2.Columns.Add(currentField, Type.GetType("System.Double"))
                            Case Else
                                tableW2.Columns.Add(currentField, Type.GetType("System.String"))
                        End Select
                        lCount4 += 1
                    Next
                End If

                While Not MyReader.EndOfData
                    Try
                        currentRow = MyReader.ReadFields()
                        tableW2.Rows.Add(currentRow)
                    Catch ex As Exception
                        MessageBox.Show("This file does not appear to be in the correct format or is missing")
                        Return
                    End Try
                End While
            End Using

            tableW2.AcceptChanges()
            ' From here on the four tables are only read. Nothing later adds rows to them or
            ' changes their column types.
            tableW2.EndLoadData()

            'start writing summary output
            Dim stemp As String = My.Computer.FileSystem.ReadAllText(GF.AppPath() & "\DICEReportTemplate1.htm")
            ' Creating the writer makes or truncates the report file at once. The text goes in
            ' only at sw.Write near the end; everything in between works on the in-memory string.
            ' All four result files are read before this point, so a row-format failure returns
            ' without touching an earlier report.
            sw = New System.IO.StreamWriter(GF.ProjectScreen.txtProjectOutput.Text & "\" & GF.ProjectScreen.txtProjectName.Text & "\" & "DICESummaryReport.htm")

            'HEADING DATA
            stemp = stemp.Replace("@Q01", GF.ProjectScreen.txtProjectName.Text)
            ' Replacements run one after another on the same growing string. If a value inserted
            ' here itself contains a later token, for example "@Q14" typed into a box, that later
            ' call fills it in as well.
            stemp = stemp.Replace("@Q02", GF.ProjectScreen.cbAgency.Text)
            ' @Q03 is the output folder as typed. It does not include the project subfolder where
            ' the report is actually written.
            stemp = stemp.Replace("@Q03", GF.ProjectScreen.txtProjectOutput.Text)
            ' Date.Now.ToString and every Double.ToString below use the current culture. On a
            ' machine with a comma decimal separator, the report shows "2,3" rather than "2.3",
            ' and the date layout follows the regional settings.
            stemp = stemp.Replace("@Q04", Date.Now.ToString())
            ' The inventory year and most of the values after it go in as raw text, and nothing
            ' here checks that they are numbers.
            stemp = stemp.Replace("@Q05", GF.ProjectScreen.txtInventoryYear.Text)
            stemp = stemp.Replace("@Q06", GF.DICEVersion)
            ' The surface and profile met entries are copied verbatim, whatever the boxes contain.
            stemp = stemp.Replace("@Q08", GF.ProjectScreen.txtSurfaceMet.Text)
            stemp = stemp.Replace("@Q09", GF.ProjectScreen.txtProfileMet.Text)
            ' The base elevation is copied as typed. The building values below are different: they
            ' pass through Val and are re-formatted.
            stemp = stemp.Replace("@Q10", GF.ProjectScreen.txtBaseElev.Text)

            ' Any state other than rbRural checked reports Urban, including neither option
            ' checked.
            If GF.ProjectScreen.rbRural.Checked = True Then
                stemp = stemp.Replace("@Q11", "Rural")
            Else
                stemp = stemp.Replace("@Q11", "Urban")
            End If

            ' With downwash off, the building boxes are not read at all and @Q12 is just "No".
            If GF.ProjectScreen.chkBuildingDownwash.Checked = True Then
                ' Val reads only the leading number and ignores what follows. For example, "12.5
                ' m" gives 12.5 and "abc" gives 0. It always treats "." as the decimal point, so
                ' "12,5" gives 12. An empty box also gives 0, so the report never shows a blank
                ' building value.
                Dim DistToStack As Double = Val(GF.BuildingScreen.txtBuildingDistance.Text)
                ' Each building box is parsed on its own. An unreadable entry turns only that
                ' value into 0, and the other boxes still show their own numbers.
                Dim XDim As Double = Val(GF.BuildingScreen.txtBuildingXdim.Text)
                Dim YDim As Double = Val(GF.BuildingScreen.txtBuildingYdim.Text)
                Dim BldHgt As Double = Val(GF.BuildingScreen.txtBuildingHeight.Text)
                ' SelectedItem goes through Val as well, so only the numeric start of the chosen
                ' entry reaches the report. An entry that does not start with a digit shows as 0.
                Dim Position As Double = Val(GF.BuildingScreen.cbBuildingPosition.SelectedItem)

                ' The report shows the parsed numbers, re-formatted, not the text as typed. For
                ' example, "015.50" appears as "15.5".
                Dim stempBuilding As String = "Yes | **Building Information** | Rel. Position from Stack: " & Position.ToString & " | Distance from Stack (m): " & DistToStack.ToString & " | Bldg Hgt (m): " & BldHgt.ToString & " | Bldg X Dim (m): " & XDim.ToString & " | Bldg Y Dim (m): " & YDim.ToString

                ' The whole building block fills a single template slot. The pipe separators and
                ' labels are part of the inserted string, so the template needs only the one @Q12
                ' token for it.
                stemp = stemp.Replace("@Q12", stempBuilding)
            Else
                stemp = stemp.Replace("@Q12", "No")
            End If

            ' The engine horsepower, load factor and annual usage are copied as typed, and no
            ' arithmetic is done on them here.
            stemp = stemp.Replace("@Q14", GF.EngineScreen.txtEngineHP.Text)
            stemp = stemp.Replace("@Q15", GF.EngineScreen.txtEngineLoadFactor.Text)
            stemp = stemp.Replace("@Q16", GF.EngineScreen.txtEngineAnnualUsage.Text)
            ' @Q7 is the only token without a leading zero. Any template text starting with "@Q7",
            ' including a longer token such as "@Q70", would also be changed by this call. It is
            ' handled after @Q16 and before @Q17, matching where its value sits among the engine
            ' fields.
            stemp = stemp.Replace("@Q7", GF.EngineScreen.cbEngineAnnualUsageUnits.Text)
            ' The emission factor and its units go to two separate tokens, @Q17 and @Q13, so the
            ' template decides where each one appears.
            stemp = stemp.Replace("@Q17", GF.EngineScreen.txtDieselEF.Text)
            stemp = stemp.Replace("@Q13", GF.EngineScreen.cbDieselEFUnits.Text)
            ' @Q18 takes the emissions box text as it stands on the engine screen. The report does
            ' not recompute it from the horsepower, load factor or usage.
            stemp = stemp.Replace("@Q18", GF.EngineScreen.txtDieselEmissions.Text)
            ' The four stack parameters, @Q19 to @Q22, are copied as typed, with no parsing or
            ' unit conversion.
            stemp = stemp.Replace("@Q19", GF.EngineScreen.txtStackHeight.Text)
            stemp = stemp.Replace("@Q20", GF.EngineScreen.txtStackDiameter.Text)
            stemp = stemp.Replace("@Q21", GF.EngineScreen.txtStackTemp.Text)
            stemp = stemp.Replace("@Q22", GF.EngineScreen.txtStackVelocity.Text)

            ' Each checkbox token below works the same way: checked gives "Yes", and anything else
            ' gives "No".
            If GF.ReceptorScreen.chkDistrictRiskDefaults.Checked = True Then
                ' Only the checkbox state is reported for @Q24. The receptor distances come in
                ' later through @R02, @R04, @W02 and @W04.
                stemp = stemp.Replace("@Q24", "Yes")
            Else
                stemp = stemp.Replace("@Q24", "No")
            End If

            ' The flagpole height is copied as typed, with no check that it is a number.
            stemp = stemp.Replace("@Q25", GF.RiskScreen.txtFlagpole.Text)
            ' @Q26 is always "NA", and @Q32 and @Q36 are always "Inhalation Only". None of them
            ' depend on any screen setting.
            stemp = stemp.Replace("@Q26", "NA")

            ' A combo box's Text is whatever it currently displays. A value typed into an editable
            ' box is therefore reported even if it is not one of the list items.
            stemp = stemp.Replace("@Q27", GF.RiskScreen.cbResED.Text)
            stemp = stemp.Replace("@Q28", GF.RiskScreen.cbResIntakeRate.Text)

            ' Each of these checkboxes maps to its own token, so @Q29 and @Q30 can both read Yes
            ' at the same time; nothing here makes them exclusive.
            If GF.RiskScreen.chkFAH16Less.Checked = True Then
                stemp = stemp.Replace("@Q29", "Yes")
            Else
                stemp = stemp.Replace("@Q29", "No")
            End If
            If GF.RiskScreen.chkFAH16Greater.Checked = True Then
                stemp = stemp.Replace("@Q30", "Yes")
            Else
                stemp = stemp.Replace("@Q30", "No")
            End If
            ' The resident and worker 8-hour flags go to separate tokens, @Q31 and @Q35, and each
            ' reflects only its own checkbox.
            If GF.RiskScreen.chkRes8Hr.Checked = True Then
                stemp = stemp.Replace("@Q31", "Yes")
            Else
                stemp = stemp.Replace("@Q31", "No")
            End If

            stemp = stemp.Replace("@Q32", "Inhalation Only")

            ' The worker exposure duration and intake rate mirror @Q27 and @Q28 and are likewise
            ' taken as the combo boxes display them.
            stemp = stemp.Replace("@Q33", GF.RiskScreen.cbWorkerED.Text)
            stemp = stemp.Replace("@Q34", GF.RiskScreen.cbWorkerIntakeRate.Text)

            If GF.RiskScreen.chkWorker8Hr.Checked = True Then
                stemp = stemp.Replace("@Q35", "Yes")
            Else
                stemp = stemp.Replace("@Q35", "No")
            End If

            stemp = stemp.Replace("@Q36", "Inhalation Only")

            ' Every maximum below starts at 0 as a Double default. A ring with no qualifying rows
            ' therefore reports 0, which looks the same as a computed zero. NetIDRS1 starts as ""
            ' and changes only when a row beats 0.
            Dim RiskSum As Double
            ' NetID is shared by all four scans and overwritten by every row, so its value means
            ' nothing between loops.
            Dim NetID As String
            ' Conc is also overwritten for each row. Only the resident cancer scan copies it into
            ' the ring variables.
            Dim Conc As Double
            ' RiskSumRS1 and NetIDRS1 together hold the overall winner of the resident cancer
            ' scan: the value behind @P01 and the id behind @P02.
            Dim RiskSumRS1 As Double
            Dim NetIDRS1 As String = ""
            ' RiskSumRes1 holds the RES maximum and stays unscaled until just before @R01 is
            ' filled.
            Dim RiskSumRes1 As Double
            ' From here on, each ring has a risk variable and a matching concentration variable,
            ' and both are set together by the same test in the scan.
            Dim RiskSumR10M1 As Double
            Dim ConcR10M1 As Double
            Dim RiskSumR20M1 As Double
            Dim ConcR20M1 As Double
            Dim RiskSumR30M1 As Double
            Dim ConcR30M1 As Double
            Dim RiskSumR40M1 As Double
            Dim ConcR40M1 As Double
            Dim RiskSumR50M1 As Double
            Dim ConcR50M1 As Double
            Dim RiskSumR60M1 As Double
            Dim ConcR60M1 As Double
            Dim RiskSumR70M1 As Double
            Dim ConcR70M1 As Double
            Dim RiskSumR80M1 As Double
            Dim ConcR80M1 As Double
            Dim RiskSumR90M1 As Double
            Dim ConcR90M1 As Double
            Dim RiskSumR100M1 As Double
            Dim ConcR100M1 As Double
            Dim RiskSumR110M1 As Double
            Dim ConcR110M1 As Double
            Dim RiskSumR120M1 As Double
            Dim ConcR120M1 As Double
            Dim RiskSumR130M1 As Double
            Dim ConcR130M1 As Double
            Dim RiskSumR140M1 As Double
            Dim ConcR140M1 As Double
            Dim RiskSumR150M1 As Double
            Dim ConcR150M1 As Double
            Dim RiskSumR160M1 As Double
            Dim ConcR160M1 As Double
            Dim RiskSumR170M1 As Double
            Dim ConcR170M1 As Double
            Dim RiskSumR180M1 As Double
            Dim ConcR180M1 As Double
            Dim RiskSumR190M1 As Double
            Dim ConcR190M1 As Double
            Dim RiskSumR200M1 As Double
            Dim ConcR200M1 As Double
            Dim RiskSumR210M1 As Double
            Dim ConcR210M1 As Double
            Dim RiskSumR220M1 As Double
            Dim ConcR220M1 As Double
            Dim RiskSumR230M1 As Double
            Dim ConcR230M1 As Double
            Dim RiskSumR240M1 As Double
            Dim ConcR240M1 As Double
            Dim RiskSumR250M1 As Double
            Dim ConcR250M1 As Double
            Dim RiskSumR260M1 As Double
            Dim ConcR260M1 As Double
            Dim RiskSumR270M1 As Double
            Dim ConcR270M1 As Double
            Dim RiskSumR280M1 As Double
            Dim ConcR280M1 As Double
            Dim RiskSumR290M1 As Double
            Dim ConcR290M1 As Double
            Dim RiskSumR300M1 As Double
            Dim ConcR300M1 As Double
            Dim RiskSumR350M1 As Double
            Dim ConcR350M1 As Double
            Dim RiskSumR400M1 As Double
            Dim ConcR400M1 As Double
            Dim RiskSumR450M1 As Double
            Dim ConcR450M1 As Double
            Dim RiskSumR500M1 As Double
            Dim ConcR500M1 As Double
            Dim RiskSumR600M1 As Double
            Dim ConcR600M1 As Double
            Dim RiskSumR700M1 As Double
            Dim ConcR700M1 As Double
            Dim RiskSumR800M1 As Double
            Dim ConcR800M1 As Double
            Dim RiskSumR900M1 As Double
            Dim ConcR900M1 As Double
            Dim RiskSumR1000M1 As Double
            Dim ConcR1000M1 As Double
            Dim RiskSumR1150M1 As Double
            Dim ConcR1150M1 As Double
            Dim RiskSumR1300M1 As Double
            Dim ConcR1300M1 As Double
            Dim RiskSumR1450M1 As Double
            Dim ConcR1450M1 As Double
            Dim RiskSumR1600M1 As Double
            Dim ConcR1600M1 As Double
            Dim RiskSumR1750M1 As Double
            Dim ConcR1750M1 As Double
            Dim RiskSumR1900M1 As Double
            Dim ConcR1900M1 As Double
            Dim RiskSumR2050M1 As Double
            Dim ConcR2050M1 As Double
            Dim RiskSumR2250M1 As Double
            Dim ConcR2250M1 As Double
            Dim RiskSumR2450M1 As Double
            Dim ConcR2450M1 As Double
            Dim RiskSumR2650M1 As Double
            Dim ConcR2650M1 As Double
            Dim RiskSumR2850M1 As Double
            Dim ConcR2850M1 As Double
            Dim RiskSumR3050M1 As Double
            Dim ConcR3050M1 As Double
            Dim RiskSumR3250M1 As Double
            Dim ConcR3250M1 As Double
            Dim RiskSumR3450M1 As Double
            Dim ConcR3450M1 As Double
            Dim RiskSumR3650M1 As Double
            Dim ConcR3650M1 As Double
            Dim RiskSumR3850M1 As Double
            Dim ConcR3850M1 As Double
            Dim RiskSumR4050M1 As Double
            Dim ConcR4050M1 As Double
            Dim RiskSumR4250M1 As Double
            Dim ConcR4250M1 As Double
            Dim RiskSumR4450M1 As Double
            Dim ConcR4450M1 As Double
            Dim RiskSumR4650M1 As Double
            Dim ConcR4650M1 As Double
            Dim RiskSumR4850M1 As Double
            Dim ConcR4850M1 As Double

            ' RiskSumW1 holds the WORK maximum from the worker cancer file and is used only for
            ' @W01.
            Dim RiskSumW1 As Double
            Dim RiskSumW10M1 As Double
            Dim RiskSumW20M1 As Double
            Dim RiskSumW30M1 As Double
            Dim RiskSumW40M1 As Double
            Dim RiskSumW50M1 As Double
            Dim RiskSumW60M1 As Double
            Dim RiskSumW70M1 As Double
            Dim RiskSumW80M1 As Double
            Dim RiskSumW90M1 As Double
            Dim RiskSumW100M1 As Double
            Dim RiskSumW110M1 As Double
            Dim RiskSumW120M1 As Double
            Dim RiskSumW130M1 As Double
            Dim RiskSumW140M1 As Double
            Dim RiskSumW150M1 As Double
            Dim RiskSumW160M1 As Double
            Dim RiskSumW170M1 As Double
            Dim RiskSumW180M1 As Double
            Dim RiskSumW190M1 As Double
            Dim RiskSumW200M1 As Double
            Dim RiskSumW210M1 As Double
            Dim RiskSumW220M1 As Double
            Dim RiskSumW230M1 As Double
            Dim RiskSumW240M1 As Double
            Dim RiskSumW250M1 As Double
            Dim RiskSumW260M1 As Double
            Dim RiskSumW270M1 As Double
            Dim RiskSumW280M1 As Double
            Dim RiskSumW290M1 As Double
            Dim RiskSumW300M1 As Double
            Dim RiskSumW350M1 As Double
            Dim RiskSumW400M1 As Double
            Dim RiskSumW450M1 As Double
            Dim RiskSumW500M1 As Double
            Dim RiskSumW600M1 As Double
            Dim RiskSumW700M1 As Double
            Dim RiskSumW800M1 As Double
            Dim RiskSumW900M1 As Double
            Dim RiskSumW1000M1 As Double
            Dim RiskSumW1150M1 As Double
            Dim RiskSumW1300M1 As Double
            Dim RiskSumW1450M1 As Double
            Dim RiskSumW1600M1 As Double
            Dim RiskSumW1750M1 As Double
            Dim RiskSumW1900M1 As Double
            Dim RiskSumW2050M1 As Double
            Dim RiskSumW2250M1 As Double
            Dim RiskSumW2450M1 As Double
            Dim RiskSumW2650M1 As Double
            Dim RiskSumW2850M1 As Double
            Dim RiskSumW3050M1 As Double
            Dim RiskSumW3250M1 As Double
            Dim RiskSumW3450M1 As Double
            Dim RiskSumW3650M1 As Double
            Dim RiskSumW3850M1 As Double
            Dim RiskSumW4050M1 As Double
            Dim RiskSumW4250M1 As Double
            Dim RiskSumW4450M1 As Double
            Dim RiskSumW4650M1 As Double
            Dim RiskSumW4850M1 As Double

            ' NETID tests are exact and case-sensitive. TextFieldParser trims surrounding white
            ' space by default, so " 10M" still matches but "10m" does not. A row whose NETID is
            ' not one of the listed ids counts only toward the overall maximum. RISK_SUM, NETID
            ' and Conc are looked up by the header text read from line two. A header without one
            ' of them, or a short row leaving one as DBNull, throws into the outer handler.
            For Each myRow As DataRow In tableR1.Rows
                ' Each row goes through all 62 tests below: the overall maximum, RES and the 60
                ' rings. The ids are all different, so apart from the overall test a row can
                ' update at most one of RES or a single ring.
                RiskSum = myRow("RISK_SUM")
                NetID = myRow("NETID")
                Conc = myRow("Conc")
                ' This first test tracks the highest RISK_SUM over every NETID, rings and named
                ' receptors alike, and remembers which NETID it came from for @P01/@P02. The
                ' running maximum starts at the Double default of 0 and the test is strict. Ties
                ' keep the earliest row, and a file whose risks are all zero or negative leaves
                ' NetIDRS1 as "".
                If RiskSum > RiskSumRS1 Then
                    RiskSumRS1 = RiskSum
                    ' NetIDRS1 is set only together with RiskSumRS1, so the id always belongs to
                    ' the row that holds the current maximum.
                    NetIDRS1 = NetID
                End If
                ' RES has no concentration counterpart here. Only its highest risk is kept, and it
                ' goes to @R01 after scaling.
                If RiskSum > RiskSumRes1 And NetID = "RES" Then
                    ' A RES row also takes part in the overall test above. When RES is the worst
                    ' receptor, @P01 and @R01 therefore hold the same maximum and show the same
                    ' rounded number.
                    RiskSumRes1 = RiskSum
                End If
                ' Each ring keeps the Conc from the row that set its highest RISK_SUM. The @A
                ' values are therefore the concentration at the worst-risk receptor of that ring,
                ' not the ring's highest concentration. A later row with higher Conc but equal or
                ' lower risk does not change it.
                If RiskSum > RiskSumR10M1 And NetID = "10M" Then
                    ' Worked trace for 10M rows with RISK_SUM 1.0E-06 (Conc 0.002), then 3.0E-06
                    ' (Conc 0.005), then 2.0E-06 (Conc 0.009). The result is RiskSumR10M1 =
                    ' 3.0E-06 and ConcR10M1 = 0.005.
                    RiskSumR10M1 = RiskSum
                    ConcR10M1 = Conc
                End If
                If RiskSum > RiskSumR20M1 And NetID = "20M" Then
                    ' VB's And evaluates both sides, unlike AndAlso, so the id is compared even
                    ' when the number test has already failed. The outcome is the same; every test
                    ' simply runs in full.
                    RiskSumR20M1 = RiskSum
                    ConcR20M1 = Conc
                End If
                If RiskSum > RiskSumR30M1 And NetID = "30M" Then
                    RiskSumR30M1 = RiskSum
                    ConcR30M1 = Conc
                End If
                If RiskSum > RiskSumR40M1 And NetID = "40M" Then
                    RiskSumR40M1 = RiskSum
                    ConcR40M1 = Conc
                End If
                If RiskSum > RiskSumR50M1 And NetID = "50M" Then
                    RiskSumR50M1 = RiskSum
                    ConcR50M1 = Conc
                End If
                If RiskSum > RiskSumR60M1 And NetID = "60M" Then
                    RiskSumR60M1 = RiskSum
                    ConcR60M1 = Conc
                End If
                If RiskSum > RiskSumR70M1 And NetID = "70M" Then
                    RiskSumR70M1 = RiskSum
                    ConcR70M1 = Conc
                End If
                If RiskSum > RiskSumR80M1 And NetID = "80M" Then
                    RiskSumR80M1 = RiskSum
                    ConcR80M1 = Conc
                End If
                If RiskSum > RiskSumR90M1 And NetID = "90M" Then
                    RiskSumR90M1 = RiskSum
                    ConcR90M1 = Conc
                End If
                ' The id test compares whole strings, so "100M" never matches the "10M" test
                ' above, and "1000M" never matches this one.
                If RiskSum > RiskSumR100M1 And NetID = "100M" Then
                    RiskSumR100M1 = RiskSum
                    ConcR100M1 = Conc
                End If
                If RiskSum > RiskSumR110M1 And NetID = "110M" Then
                    RiskSumR110M1 = RiskSum
                    ConcR110M1 = Conc
                End If
                If RiskSum > RiskSumR120M1 And NetID = "120M" Then
                    RiskSumR120M1 = RiskSum
                    ConcR120M1 = Conc
                End If
                If RiskSum > RiskSumR130M1 And NetID = "130M" Then
                    RiskSumR130M1 = RiskSum
                    ConcR130M1 = Conc
                End If
                If RiskSum > RiskSumR140M1 And NetID = "140M" Then
                    RiskSumR140M1 = RiskSum
                    ConcR140M1 = Conc
                End If
                If RiskSum > RiskSumR150M1 And NetID = "150M" Then
                    RiskSumR150M1 = RiskSum
                    ConcR150M1 = Conc
                End If
                If RiskSum > RiskSumR160M1 And NetID = "160M" Then
                    RiskSumR160M1 = RiskSum
                    ConcR160M1 = Conc
                End If
                If RiskSum > RiskSumR170M1 And NetID = "170M" Then
                    RiskSumR170M1 = RiskSum
                    ConcR170M1 = Conc
                End If
                If RiskSum > RiskSumR180M1 And NetID = "180M" Then
                    RiskSumR180M1 = RiskSum
                    ConcR180M1 = Conc
                End If
                If RiskSum > RiskSumR190M1 And NetID = "190M" Then
                    RiskSumR190M1 = RiskSum
                    ConcR190M1 = Conc
                End If
                If RiskSum > RiskSumR200M1 And NetID = "200M" Then
                    RiskSumR200M1 = RiskSum
                    ConcR200M1 = Conc
                End If
                If RiskSum > RiskSumR210M1 And NetID = "210M" Then
                    RiskSumR210M1 = RiskSum
                    ConcR210M1 = Conc
                End If
                If RiskSum > RiskSumR220M1 And NetID = "220M" Then
                    RiskSumR220M1 = RiskSum
                    ConcR220M1 = Conc
                End If
                If RiskSum > RiskSumR230M1 And NetID = "230M" Then
                    RiskSumR230M1 = RiskSum
                    ConcR230M1 = Conc
                End If
                If RiskSum > RiskSumR240M1 And NetID = "240M" Then
                    RiskSumR240M1 = RiskSum
                    ConcR240M1 = Conc
                End If
                If RiskSum > RiskSumR250M1 And NetID = "250M" Then
                    RiskSumR250M1 = RiskSum
                    ConcR250M1 = Conc
                End If
                If RiskSum > RiskSumR260M1 And NetID = "260M" Then
                    RiskSumR260M1 = RiskSum
                    ConcR260M1 = Conc
                End If
                If RiskSum > RiskSumR270M1 And NetID = "270M" Then
                    RiskSumR270M1 = RiskSum
                    ConcR270M1 = Conc
                End If
                If RiskSum > RiskSumR280M1 And NetID = "280M" Then
                    RiskSumR280M1 = RiskSum
                    ConcR280M1 = Conc
                End If
                If RiskSum > RiskSumR290M1 And NetID = "290M" Then
                    RiskSumR290M1 = RiskSum
                    ConcR290M1 = Conc
                End If
                If RiskSum > RiskSumR300M1 And NetID = "300M" Then
                    RiskSumR300M1 = RiskSum
                    ConcR300M1 = Conc
                End If
                If RiskSum > RiskSumR350M1 And NetID = "350M" Then
                    RiskSumR350M1 = RiskSum
                    ConcR350M1 = Conc
                End If
                If RiskSum > RiskSumR400M1 And NetID = "400M" Then
                    RiskSumR400M1 = RiskSum
                    ConcR400M1 = Conc
                End If
                If RiskSum > RiskSumR450M1 And NetID = "450M" Then
                    RiskSumR450M1 = RiskSum
                    ConcR450M1 = Conc
                End If
                If RiskSum > RiskSumR500M1 And NetID = "500M" Then
                    RiskSumR500M1 = RiskSum
                    ConcR500M1 = Conc
                End If
                If RiskSum > RiskSumR600M1 And NetID = "600M" Then
                    RiskSumR600M1 = RiskSum
                    ConcR600M1 = Conc
                End If
                If RiskSum > RiskSumR700M1 And NetID = "700M" Then
                    RiskSumR700M1 = RiskSum
                    ConcR700M1 = Conc
                End If
                If RiskSum > RiskSumR800M1 And NetID = "800M" Then
                    RiskSumR800M1 = RiskSum
                    ConcR800M1 = Conc
                End If
                If RiskSum > RiskSumR900M1 And NetID = "900M" Then
                    RiskSumR900M1 = RiskSum
                    ConcR900M1 = Conc
                End If
                If RiskSum > RiskSumR1000M1 And NetID = "1000M" Then
                    RiskSumR1000M1 = RiskSum
                    ConcR1000M1 = Conc
                End If
                If RiskSum > RiskSumR1150M1 And NetID = "1150M" Then
                    RiskSumR1150M1 = RiskSum
                    ConcR1150M1 = Conc
                End If
                If RiskSum > RiskSumR1300M1 And NetID = "1300M" Then
                    RiskSumR1300M1 = RiskSum
                    ConcR1300M1 = Conc
                End If
                If RiskSum > RiskSumR1450M1 And NetID = "1450M" Then
                    RiskSumR1450M1 = RiskSum
                    ConcR1450M1 = Conc
                End If
                If RiskSum > RiskSumR1600M1 And NetID = "1600M" Then
                    RiskSumR1600M1 = RiskSum
                    ConcR1600M1 = Conc
                End If
                If RiskSum > RiskSumR1750M1 And NetID = "1750M" Then
                    RiskSumR1750M1 = RiskSum
                    ConcR1750M1 = Conc
                End If
                If RiskSum > RiskSumR1900M1 And NetID = "1900M" Then
                    RiskSumR1900M1 = RiskSum
                    ConcR1900M1 = Conc
                End If
                If RiskSum > RiskSumR2050M1 And NetID = "2050M" Then
                    RiskSumR2050M1 = RiskSum
                    ConcR2050M1 = Conc
                End If
                If RiskSum > RiskSumR2250M1 And NetID = "2250M" Then
                    RiskSumR2250M1 = RiskSum
                    ConcR2250M1 = Conc
                End If
                If RiskSum > RiskSumR2450M1 And NetID = "2450M" Then
                    RiskSumR2450M1 = RiskSum
                    ConcR2450M1 = Conc
                End If
                If RiskSum > RiskSumR2650M1 And NetID = "2650M" Then
                    RiskSumR2650M1 = RiskSum
                    ConcR2650M1 = Conc
                End If
                If RiskSum > RiskSumR2850M1 And NetID = "2850M" Then
                    RiskSumR2850M1 = RiskSum
                    ConcR2850M1 = Conc
                End If
                If RiskSum > RiskSumR3050M1 And NetID = "3050M" Then
                    RiskSumR3050M1 = RiskSum
                    ConcR3050M1 = Conc
                End If
                If RiskSum > RiskSumR3250M1 And NetID = "3250M" Then
                    RiskSumR3250M1 = RiskSum
                    ConcR3250M1 = Conc
                End If
                If RiskSum > RiskSumR3450M1 And NetID = "3450M" Then
                    RiskSumR3450M1 = RiskSum
                    ConcR3450M1 = Conc
                End If
                If RiskSum > RiskSumR3650M1 And NetID = "3650M" Then
                    RiskSumR3650M1 = RiskSum
                    ConcR3650M1 = Conc
                End If
                If RiskSum > RiskSumR3850M1 And NetID = "3850M" Then
                    RiskSumR3850M1 = RiskSum
                    ConcR3850M1 = Conc
                End If
                If RiskSum > RiskSumR4050M1 And NetID = "4050M" Then
                    RiskSumR4050M1 = RiskSum
                    ConcR4050M1 = Conc
                End If
                If RiskSum > RiskSumR4250M1 And NetID = "4250M" Then
                    RiskSumR4250M1 = RiskSum
                    ConcR4250M1 = Conc
                End If
                If RiskSum > RiskSumR4450M1 And NetID = "4450M" Then
                    RiskSumR4450M1 = RiskSum
                    ConcR4450M1 = Conc
                End If
                If RiskSum > RiskSumR4650M1 And NetID = "4650M" Then
                    RiskSumR4650M1 = RiskSum
                    ConcR4650M1 = Conc
                End If
                ' 4850M is the last ring id tested. After the loop, each ring pair holds its
                ' highest risk and that row's concentration, both still unscaled.
                If RiskSum > RiskSumR4850M1 And NetID = "4850M" Then
                    RiskSumR4850M1 = RiskSum
                    ConcR4850M1 = Conc
                End If
            Next

            ' The worker cancer scan keeps only per-id maxima. @P01/@P02 describe the resident
            ' cancer file alone, whatever the worker file holds. Conc is not stored per ring here,
            ' so the report's concentration series comes only from the resident file.
            For Each myRow As DataRow In tableW1.Rows
                ' The worker cancer table is read through the same RISK_SUM, NETID and Conc names.
                ' All three columns must be present in that file as well, or the lookup throws
                ' into the outer handler.
                RiskSum = myRow("RISK_SUM")
                NetID = myRow("NETID")
                Conc = myRow("Conc")
                ' WORK rows feed @W01 only. Ring ids in the worker file go to the @D series.
                If RiskSum > RiskSumW1 And NetID = "WORK" Then
                    RiskSumW1 = RiskSum
                End If
                ' Worked trace: a worker file whose only 10M rows have RISK_SUM 4.0E-07 and
                ' 6.2E-07 leaves RiskSumW10M1 at 6.2E-07. That later appears in @D01 as 0.62
                ' rounded to 0.6.
                If RiskSum > RiskSumW10M1 And NetID = "10M" Then
                    RiskSumW10M1 = RiskSum
                End If
                If RiskSum > RiskSumW20M1 And NetID = "20M" Then
                    RiskSumW20M1 = RiskSum
                End If
                If RiskSum > RiskSumW30M1 And NetID = "30M" Then
                    RiskSumW30M1 = RiskSum
                End If
                If RiskSum > RiskSumW40M1 And NetID = "40M" Then
                    RiskSumW40M1 = RiskSum
                End If
                If RiskSum > RiskSumW50M1 And NetID = "50M" Then
                    RiskSumW50M1 = RiskSum
                End If
                If RiskSum > RiskSumW60M1 And NetID = "60M" Then
                    RiskSumW60M1 = RiskSum
                End If
                If RiskSum > RiskSumW70M1 And NetID = "70M" Then
                    RiskSumW70M1 = RiskSum
                End If
                If RiskSum > RiskSumW80M1 And NetID = "80M" Then
                    RiskSumW80M1 = RiskSum
                End If
                If RiskSum > RiskSumW90M1 And NetID = "90M" Then
                    RiskSumW90M1 = RiskSum
                End If
                If RiskSum > RiskSumW100M1 And NetID = "100M" Then
                    RiskSumW100M1 = RiskSum
                End If
                If RiskSum > RiskSumW110M1 And NetID = "110M" Then
                    RiskSumW110M1 = RiskSum
                End If
                If RiskSum > RiskSumW120M1 And NetID = "120M" Then
                    RiskSumW120M1 = RiskSum
                End If
                If RiskSum > RiskSumW130M1 And NetID = "130M" Then
                    RiskSumW130M1 = RiskSum
                End If
                If RiskSum > RiskSumW140M1 And NetID = "140M" Then
                    RiskSumW140M1 = RiskSum
                End If
                If RiskSum > RiskSumW150M1 And NetID = "150M" Then
                    RiskSumW150M1 = RiskSum
                End If
                If RiskSum > RiskSumW160M1 And NetID = "160M" Then
                    RiskSumW160M1 = RiskSum
                End If
                If RiskSum > RiskSumW170M1 And NetID = "170M" Then
                    RiskSumW170M1 = RiskSum
                End If
                If RiskSum > RiskSumW180M1 And NetID = "180M" Then
                    RiskSumW180M1 = RiskSum
                End If
                If RiskSum > RiskSumW190M1 And NetID = "190M" Then
                    RiskSumW190M1 = RiskSum
                End If
                If RiskSum > RiskSumW200M1 And NetID = "200M" Then
                    RiskSumW200M1 = RiskSum
                End If
                If RiskSum > RiskSumW210M1 And NetID = "210M" Then
                    RiskSumW210M1 = RiskSum
                End If
                If RiskSum > RiskSumW220M1 And NetID = "220M" Then
                    RiskSumW220M1 = RiskSum
                End If
                If RiskSum > RiskSumW230M1 And NetID = "230M" Then
                    RiskSumW230M1 = RiskSum
                End If
                If RiskSum > RiskSumW240M1 And NetID = "240M" Then
                    RiskSumW240M1 = RiskSum
                End If
                If RiskSum > RiskSumW250M1 And NetID = "250M" Then
                    RiskSumW250M1 = RiskSum
                End If
                If RiskSum > RiskSumW260M1 And NetID = "260M" Then
                    RiskSumW260M1 = RiskSum
                End If
                If RiskSum > RiskSumW270M1 And NetID = "270M" Then
                    RiskSumW270M1 = RiskSum
                End If
                If RiskSum > RiskSumW280M1 And NetID = "280M" Then
                    RiskSumW280M1 = RiskSum
                End If
                If RiskSum > RiskSumW290M1 And NetID = "290M" Then
                    RiskSumW290M1 = RiskSum
                End If
                If RiskSum > RiskSumW300M1 And NetID = "300M" Then
                    RiskSumW300M1 = RiskSum
                End If
                If RiskSum > RiskSumW350M1 And NetID = "350M" Then
                    RiskSumW350M1 = RiskSum
                End If
                If RiskSum > RiskSumW400M1 And NetID = "400M" Then
                    RiskSumW400M1 = RiskSum
                End If
                If RiskSum > RiskSumW450M1 And NetID = "450M" Then
                    RiskSumW450M1 = RiskSum
                End If
                If RiskSum > RiskSumW500M1 And NetID = "500M" Then
                    RiskSumW500M1 = RiskSum
                End If
                If RiskSum > RiskSumW600M1 And NetID = "600M" Then
                    RiskSumW600M1 = RiskSum
                End If
                If RiskSum > RiskSumW700M1 And NetID = "700M" Then
                    RiskSumW700M1 = RiskSum
                End If
                If RiskSum > RiskSumW800M1 And NetID = "800M" Then
                    RiskSumW800M1 = RiskSum
                End If
                If RiskSum > RiskSumW900M1 And NetID = "900M" Then
                    RiskSumW900M1 = RiskSum
                End If
                If RiskSum > RiskSumW1000M1 And NetID = "1000M" Then
                    RiskSumW1000M1 = RiskSum
                End If
                If RiskSum > RiskSumW1150M1 And NetID = "1150M" Then
                    RiskSumW1150M1 = RiskSum
                End If
                If RiskSum > RiskSumW1300M1 And NetID = "1300M" Then
                    RiskSumW1300M1 = RiskSum
                End If
                If RiskSum > RiskSumW1450M1 And NetID = "1450M" Then
                    RiskSumW1450M1 = RiskSum
                End If
                If RiskSum > RiskSumW1600M1 And NetID = "1600M" Then
                    RiskSumW1600M1 = RiskSum
                End If
                If RiskSum > RiskSumW1750M1 And NetID = "1750M" Then
                    RiskSumW1750M1 = RiskSum
                End If
                If RiskSum > RiskSumW1900M1 And NetID = "1900M" Then
                    RiskSumW1900M1 = RiskSum
                End If
                If RiskSum > RiskSumW2050M1 And NetID = "2050M" Then
                    RiskSumW2050M1 = RiskSum
                End If
                If RiskSum > RiskSumW2250M1 And NetID = "2250M" Then
                    RiskSumW2250M1 = RiskSum
                End If
                If RiskSum > RiskSumW2450M1 And NetID = "2450M" Then
                    RiskSumW2450M1 = RiskSum
                End If
                If RiskSum > RiskSumW2650M1 And NetID = "2650M" Then
                    RiskSumW2650M1 = RiskSum
                End If
                If RiskSum > RiskSumW2850M1 And NetID = "2850M" Then
                    RiskSumW2850M1 = RiskSum
                End If
                If RiskSum > RiskSumW3050M1 And NetID = "3050M" Then
                    RiskSumW3050M1 = RiskSum
                End If
                If RiskSum > RiskSumW3250M1 And NetID = "3250M" Then
                    RiskSumW3250M1 = RiskSum
                End If
                If RiskSum > RiskSumW3450M1 And NetID = "3450M" Then
                    RiskSumW3450M1 = RiskSum
                End If
                If RiskSum > RiskSumW3650M1 And NetID = "3650M" Then
                    RiskSumW3650M1 = RiskSum
                End If
                If RiskSum > RiskSumW3850M1 And NetID = "3850M" Then
                    RiskSumW3850M1 = RiskSum
                End If
                If RiskSum > RiskSumW4050M1 And NetID = "4050M" Then
                    RiskSumW4050M1 = RiskSum
                End If
                If RiskSum > RiskSumW4250M1 And NetID = "4250M" Then
                    RiskSumW4250M1 = RiskSum
                End If
                If RiskSum > RiskSumW4450M1 And NetID = "4450M" Then
                    RiskSumW4450M1 = RiskSum
                End If
                If RiskSum > RiskSumW4650M1 And NetID = "4650M" Then
                    RiskSumW4650M1 = RiskSum
                End If
                ' After this loop the worker ring values are still raw numbers from the file; the
                ' @D block below scales them.
                If RiskSum > RiskSumW4850M1 And NetID = "4850M" Then
                    RiskSumW4850M1 = RiskSum
                End If
            Next

            'start Residential Chronic Risk Section
            Dim NCHazard As Double
            ' Hazard maxima also start at 0, and NetIDR2 starts as "". The same empty-id case
            ' applies to @P04 as to @P02.
            Dim HazardR2 As Double
            Dim NetIDR2 As String = ""
            ' HazardRes2 holds the RES hazard maximum from the resident chronic file and is used
            ' only for @R03.
            Dim HazardRes2 As Double
            Dim HazardR10M2 As Double
            Dim HazardR20M2 As Double
            Dim HazardR30M2 As Double
            Dim HazardR40M2 As Double
            Dim HazardR50M2 As Double
            Dim HazardR60M2 As Double
            Dim HazardR70M2 As Double
            Dim HazardR80M2 As Double
            Dim HazardR90M2 As Double
            Dim HazardR100M2 As Double
            Dim HazardR110M2 As Double
            Dim HazardR120M2 As Double
            Dim HazardR130M2 As Double
            Dim HazardR140M2 As Double
            Dim HazardR150M2 As Double
            Dim HazardR160M2 As Double
            Dim HazardR170M2 As Double
            Dim HazardR180M2 As Double
            Dim HazardR190M2 As Double
            Dim HazardR200M2 As Double
            Dim HazardR210M2 As Double
            Dim HazardR220M2 As Double
            Dim HazardR230M2 As Double
            Dim HazardR240M2 As Double
            Dim HazardR250M2 As Double
            Dim HazardR260M2 As Double
            Dim HazardR270M2 As Double
            Dim HazardR280M2 As Double
            Dim HazardR290M2 As Double
            Dim HazardR300M2 As Double
            Dim HazardR350M2 As Double
            Dim HazardR400M2 As Double
            Dim HazardR450M2 As Double
            Dim HazardR500M2 As Double
            Dim HazardR600M2 As Double
            Dim HazardR700M2 As Double
            Dim HazardR800M2 As Double
            Dim HazardR900M2 As Double
            Dim HazardR1000M2 As Double
            Dim HazardR1150M2 As Double
            Dim HazardR1300M2 As Double
            Dim HazardR1450M2 As Double
            Dim HazardR1600M2 As Double
            Dim HazardR1750M2 As Double
            Dim HazardR1900M2 As Double
            Dim HazardR2050M2 As Double
            Dim HazardR2250M2 As Double
            Dim HazardR2450M2 As Double
            Dim HazardR2650M2 As Double
            Dim HazardR2850M2 As Double
            Dim HazardR3050M2 As Double
            Dim HazardR3250M2 As Double
            Dim HazardR3450M2 As Double
            Dim HazardR3650M2 As Double
            Dim HazardR3850M2 As Double
            Dim HazardR4050M2 As Double
            Dim HazardR4250M2 As Double
            Dim HazardR4450M2 As Double
            Dim HazardR4650M2 As Double
            Dim HazardR4850M2 As Double

            'start Worker Chronic Risk Section
            Dim HazardW2 As Double
            ' The worker hazard ring variables have no overall partner. HazardW2 above holds only
            ' the WORK maximum, for @W03.
            Dim HazardW10M2 As Double
            Dim HazardW20M2 As Double
            Dim HazardW30M2 As Double
            Dim HazardW40M2 As Double
            Dim HazardW50M2 As Double
            Dim HazardW60M2 As Double
            Dim HazardW70M2 As Double
            Dim HazardW80M2 As Double
            Dim HazardW90M2 As Double
            Dim HazardW100M2 As Double
            Dim HazardW110M2 As Double
            Dim HazardW120M2 As Double
            Dim HazardW130M2 As Double
            Dim HazardW140M2 As Double
            Dim HazardW150M2 As Double
            Dim HazardW160M2 As Double
            Dim HazardW170M2 As Double
            Dim HazardW180M2 As Double
            Dim HazardW190M2 As Double
            Dim HazardW200M2 As Double
            Dim HazardW210M2 As Double
            Dim HazardW220M2 As Double
            Dim HazardW230M2 As Double
            Dim HazardW240M2 As Double
            Dim HazardW250M2 As Double
            Dim HazardW260M2 As Double
            Dim HazardW270M2 As Double
            Dim HazardW280M2 As Double
            Dim HazardW290M2 As Double
            Dim HazardW300M2 As Double
            Dim HazardW350M2 As Double
            Dim HazardW400M2 As Double
            Dim HazardW450M2 As Double
            Dim HazardW500M2 As Double
            Dim HazardW600M2 As Double
            Dim HazardW700M2 As Double
            Dim HazardW800M2 As Double
            Dim HazardW900M2 As Double
            Dim HazardW1000M2 As Double
            Dim HazardW1150M2 As Double
            Dim HazardW1300M2 As Double
            Dim HazardW1450M2 As Double
            Dim HazardW1600M2 As Double
            Dim HazardW1750M2 As Double
            Dim HazardW1900M2 As Double
            Dim HazardW2050M2 As Double
            Dim HazardW2250M2 As Double
            Dim HazardW2450M2 As Double
            Dim HazardW2650M2 As Double
            Dim HazardW2850M2 As Double
            Dim HazardW3050M2 As Double
            Dim HazardW3250M2 As Double
            Dim HazardW3450M2 As Double
            Dim HazardW3650M2 As Double
            Dim HazardW3850M2 As Double
            Dim HazardW4050M2 As Double
            Dim HazardW4250M2 As Double
            Dim HazardW4450M2 As Double
            Dim HazardW4650M2 As Double
            Dim HazardW4850M2 As Double

            ' Hazard comes from the RESP column of the resident chronic file. The same exact,
            ' case-sensitive NETID matching and the same 0 starting point apply as in the cancer
            ' scans. A ring with no rows above zero stays 0.
            For Each myRow As DataRow In tableR2.Rows
                ' NCHazard is kept apart from RiskSum, so the chronic scans never disturb the
                ' cancer values. A NaN hazard compares false in every test and so can never become
                ' a maximum.
                NCHazard = myRow("RESP")
                NetID = myRow("NETID")
                Conc = myRow("Conc")
                ' This is the overall hazard maximum across every NETID, feeding @P03/@P04. As in
                ' the cancer scan, it starts at 0 with a strict test, so the earliest row wins a
                ' tie and an all-zero file leaves NetIDR2 as "".
                If NCHazard > HazardR2 Then
                    ' HazardR2 is compared against every row whatever its id, RES and WORK
                    ' included, and it feeds only @P03.
                    HazardR2 = NCHazard
                    ' NetIDR2 changes only together with HazardR2, so @P04 always names the row
                    ' behind @P03.
                    NetIDR2 = NetID
                End If
                If NCHazard > HazardRes2 And NetID = "RES" Then
                    ' A RES row in the chronic file feeds @R03, which is kept separate from the
                    ' RES cancer value in @R01.
                    HazardRes2 = NCHazard
                End If
                ' Worked trace: 10M hazards of 0.012, 0.031 and 0.027 leave HazardR10M2 at 0.031,
                ' which @C01 later shows as 0.03.
                If NCHazard > HazardR10M2 And NetID = "10M" Then
                    HazardR10M2 = NCHazard
                End If
                If NCHazard > HazardR20M2 And NetID = "20M" Then
                    HazardR20M2 = NCHazard
                End If
                If NCHazard > HazardR30M2 And NetID = "30M" Then
                    HazardR30M2 = NCHazard
                End If
                If NCHazard > HazardR40M2 And NetID = "40M" Then
                    HazardR40M2 = NCHazard
                End If
                If NCHazard > HazardR50M2 And NetID = "50M" Then
                    HazardR50M2 = NCHazard
                End If
                If NCHazard > HazardR60M2 And NetID = "60M" Then
                    HazardR60M2 = NCHazard
                End If
                If NCHazard > HazardR70M2 And NetID = "70M" Then
                    HazardR70M2 = NCHazard
                End If
                If NCHazard > HazardR80M2 And NetID = "80M" Then
                    HazardR80M2 = NCHazard
                End If
                If NCHazard > HazardR90M2 And NetID = "90M" Then
                    HazardR90M2 = NCHazard
                End If
                If NCHazard > HazardR100M2 And NetID = "100M" Then
                    HazardR100M2 = NCHazard
                End If
                If NCHazard > HazardR110M2 And NetID = "110M" Then
                    HazardR110M2 = NCHazard
                End If
                If NCHazard > HazardR120M2 And NetID = "120M" Then
                    HazardR120M2 = NCHazard
                End If
                If NCHazard > HazardR130M2 And NetID = "130M" Then
                    HazardR130M2 = NCHazard
                End If
                If NCHazard > HazardR140M2 And NetID = "140M" Then
                    HazardR140M2 = NCHazard
                End If
                If NCHazard > HazardR150M2 And NetID = "150M" Then
                    HazardR150M2 = NCHazard
                End If
                If NCHazard > HazardR160M2 And NetID = "160M" Then
                    HazardR160M2 = NCHazard
                End If
                If NCHazard > HazardR170M2 And NetID = "170M" Then
                    HazardR170M2 = NCHazard
                End If
                If NCHazard > HazardR180M2 And NetID = "180M" Then
                    HazardR180M2 = NCHazard
                End If
                If NCHazard > HazardR190M2 And NetID = "190M" Then
                    HazardR190M2 = NCHazard
                End If
                If NCHazard > HazardR200M2 And NetID = "200M" Then
                    HazardR200M2 = NCHazard
                End If
                If NCHazard > HazardR210M2 And NetID = "210M" Then
                    HazardR210M2 = NCHazard
                End If
                If NCHazard > HazardR220M2 And NetID = "220M" Then
                    HazardR220M2 = NCHazard
                End If
                If NCHazard > HazardR230M2 And NetID = "230M" Then
                    HazardR230M2 = NCHazard
                End If
                If NCHazard > HazardR240M2 And NetID = "240M" Then
                    HazardR240M2 = NCHazard
                End If
                If NCHazard > HazardR250M2 And NetID = "250M" Then
                    HazardR250M2 = NCHazard
                End If
                If NCHazard > HazardR260M2 And NetID = "260M" Then
                    HazardR260M2 = NCHazard
                End If
                If NCHazard > HazardR270M2 And NetID = "270M" Then
                    HazardR270M2 = NCHazard
                End If
                If NCHazard > HazardR280M2 And NetID = "280M" Then
                    HazardR280M2 = NCHazard
                End If
                If NCHazard > HazardR290M2 And NetID = "290M" Then
                    HazardR290M2 = NCHazard
                End If
                If NCHazard > HazardR300M2 And NetID = "300M" Then
                    HazardR300M2 = NCHazard
                End If
                If NCHazard > HazardR350M2 And NetID = "350M" Then
                    HazardR350M2 = NCHazard
                End If
                If NCHazard > HazardR400M2 And NetID = "400M" Then
                    HazardR400M2 = NCHazard
                End If
                If NCHazard > HazardR450M2 And NetID = "450M" Then
                    HazardR450M2 = NCHazard
                End If
                If NCHazard > HazardR500M2 And NetID = "500M" Then
                    HazardR500M2 = NCHazard
                End If
                If NCHazard > HazardR600M2 And NetID = "600M" Then
                    HazardR600M2 = NCHazard
                End If
                If NCHazard > HazardR700M2 And NetID = "700M" Then
                    HazardR700M2 = NCHazard
                End If
                If NCHazard > HazardR800M2 And NetID = "800M" Then
                    HazardR800M2 = NCHazard
                End If
                If NCHazard > HazardR900M2 And NetID = "900M" Then
                    HazardR900M2 = NCHazard
                End If
                If NCHazard > HazardR1000M2 And NetID = "1000M" Then
                    HazardR1000M2 = NCHazard
                End If
                If NCHazard > HazardR1150M2 And NetID = "1150M" Then
                    HazardR1150M2 = NCHazard
                End If
                If NCHazard > HazardR1300M2 And NetID = "1300M" Then
                    HazardR1300M2 = NCHazard
                End If
                If NCHazard > HazardR1450M2 And NetID = "1450M" Then
                    HazardR1450M2 = NCHazard
                End If
                If NCHazard > HazardR1600M2 And NetID = "1600M" Then
                    HazardR1600M2 = NCHazard
                End If
                If NCHazard > HazardR1750M2 And NetID = "1750M" Then
                    HazardR1750M2 = NCHazard
                End If
                If NCHazard > HazardR1900M2 And NetID = "1900M" Then
                    HazardR1900M2 = NCHazard
                End If
                If NCHazard > HazardR2050M2 And NetID = "2050M" Then
                    HazardR2050M2 = NCHazard
                End If
                If NCHazard > HazardR2250M2 And NetID = "2250M" Then
                    HazardR2250M2 = NCHazard
                End If
                If NCHazard > HazardR2450M2 And NetID = "2450M" Then
                    HazardR2450M2 = NCHazard
                End If
                If NCHazard > HazardR2650M2 And NetID = "2650M" Then
                    HazardR2650M2 = NCHazard
                End If
                If NCHazard > HazardR2850M2 And NetID = "2850M" Then
                    HazardR2850M2 = NCHazard
                End If
                If NCHazard > HazardR3050M2 And NetID = "3050M" Then
                    HazardR3050M2 = NCHazard
                End If
                If NCHazard > HazardR3250M2 And NetID = "3250M" Then
                    HazardR3250M2 = NCHazard
                End If
                If NCHazard > HazardR3450M2 And NetID = "3450M" Then
                    HazardR3450M2 = NCHazard
                End If
                If NCHazard > HazardR3650M2 And NetID = "3650M" Then
                    HazardR3650M2 = NCHazard
                End If
                If NCHazard > HazardR3850M2 And NetID = "3850M" Then
                    HazardR3850M2 = NCHazard
                End If
                If NCHazard > HazardR4050M2 And NetID = "4050M" Then
                    HazardR4050M2 = NCHazard
                End If
                If NCHazard > HazardR4250M2 And NetID = "4250M" Then
                    HazardR4250M2 = NCHazard
                End If
                If NCHazard > HazardR4450M2 And NetID = "4450M" Then
                    HazardR4450M2 = NCHazard
                End If
                If NCHazard > HazardR4650M2 And NetID = "4650M" Then
                    HazardR4650M2 = NCHazard
                End If
                ' After this loop the hazard variables are still unrounded. Rounding happens only
                ' as each @C token is filled.
                If NCHazard > HazardR4850M2 And NetID = "4850M" Then
                    HazardR4850M2 = NCHazard
                End If
            Next

            ' The worker chronic scan mirrors the resident one, but without an overall maximum.
            ' @P03/@P04 come from the resident chronic file alone. The hazard is read from the
            ' RESP column, and WORK feeds @W03.
            For Each myRow As DataRow In tableW2.Rows
                ' The worker chronic table is read through the same RESP, NETID and Conc names, so
                ' its header must use those names too.
                NCHazard = myRow("RESP")
                NetID = myRow("NETID")
                Conc = myRow("Conc")
                ' WORK is matched exactly. A worker file that labels its receptor any other way
                ' leaves @W03 at 0.
                If NCHazard > HazardW2 And NetID = "WORK" Then
                    HazardW2 = NCHazard
                End If
                If NCHazard > HazardW10M2 And NetID = "10M" Then
                    ' Worked trace: 10M hazards of 0.004 and 0.0061 leave HazardW10M2 at 0.0061,
                    ' which @E01 later shows as 0.01.
                    HazardW10M2 = NCHazard
                End If
                If NCHazard > HazardW20M2 And NetID = "20M" Then
                    HazardW20M2 = NCHazard
                End If
                If NCHazard > HazardW30M2 And NetID = "30M" Then
                    HazardW30M2 = NCHazard
                End If
                If NCHazard > HazardW40M2 And NetID = "40M" Then
                    HazardW40M2 = NCHazard
                End If
                If NCHazard > HazardW50M2 And NetID = "50M" Then
                    HazardW50M2 = NCHazard
                End If
                If NCHazard > HazardW60M2 And NetID = "60M" Then
                    HazardW60M2 = NCHazard
                End If
                If NCHazard > HazardW70M2 And NetID = "70M" Then
                    HazardW70M2 = NCHazard
                End If
                If NCHazard > HazardW80M2 And NetID = "80M" Then
                    HazardW80M2 = NCHazard
                End If
                If NCHazard > HazardW90M2 And NetID = "90M" Then
                    HazardW90M2 = NCHazard
                End If
                If NCHazard > HazardW100M2 And NetID = "100M" Then
                    HazardW100M2 = NCHazard
                End If
                If NCHazard > HazardW110M2 And NetID = "110M" Then
                    HazardW110M2 = NCHazard
                End If
                If NCHazard > HazardW120M2 And NetID = "120M" Then
                    HazardW120M2 = NCHazard
                End If
                If NCHazard > HazardW130M2 And NetID = "130M" Then
                    HazardW130M2 = NCHazard
                End If
                If NCHazard > HazardW140M2 And NetID = "140M" Then
                    HazardW140M2 = NCHazard
                End If
                If NCHazard > HazardW150M2 And NetID = "150M" Then
                    HazardW150M2 = NCHazard
                End If
                If NCHazard > HazardW160M2 And NetID = "160M" Then
                    HazardW160M2 = NCHazard
                End If
                If NCHazard > HazardW170M2 And NetID = "170M" Then
                    HazardW170M2 = NCHazard
                End If
                If NCHazard > HazardW180M2 And NetID = "180M" Then
                    HazardW180M2 = NCHazard
                End If
                If NCHazard > HazardW190M2 And NetID = "190M" Then
                    HazardW190M2 = NCHazard
                End If
                If NCHazard > HazardW200M2 And NetID = "200M" Then
                    HazardW200M2 = NCHazard
                End If
                If NCHazard > HazardW210M2 And NetID = "210M" Then
                    HazardW210M2 = NCHazard
                End If
                If NCHazard > HazardW220M2 And NetID = "220M" Then
                    HazardW220M2 = NCHazard
                End If
                If NCHazard > HazardW230M2 And NetID = "230M" Then
                    HazardW230M2 = NCHazard
                End If
                If NCHazard > HazardW240M2 And NetID = "240M" Then
                    HazardW240M2 = NCHazard
                End If
                If NCHazard > HazardW250M2 And NetID = "250M" Then
                    HazardW250M2 = NCHazard
                End If
                If NCHazard > HazardW260M2 And NetID = "260M" Then
                    HazardW260M2 = NCHazard
                End If
                If NCHazard > HazardW270M2 And NetID = "270M" Then
                    HazardW270M2 = NCHazard
                End If
                If NCHazard > HazardW280M2 And NetID = "280M" Then
                    HazardW280M2 = NCHazard
                End If
                If NCHazard > HazardW290M2 And NetID = "290M" Then
                    HazardW290M2 = NCHazard
                End If
                If NCHazard > HazardW300M2 And NetID = "300M" Then
                    HazardW300M2 = NCHazard
                End If
                If NCHazard > HazardW350M2 And NetID = "350M" Then
                    HazardW350M2 = NCHazard
                End If
                If NCHazard > HazardW400M2 And NetID = "400M" Then
                    HazardW400M2 = NCHazard
                End If
                If NCHazard > HazardW450M2 And NetID = "450M" Then
                    HazardW450M2 = NCHazard
                End If
                If NCHazard > HazardW500M2 And NetID = "500M" Then
                    HazardW500M2 = NCHazard
                End If
                If NCHazard > HazardW600M2 And NetID = "600M" Then
                    HazardW600M2 = NCHazard
                End If
                If NCHazard > HazardW700M2 And NetID = "700M" Then
                    HazardW700M2 = NCHazard
                End If
                If NCHazard > HazardW800M2 And NetID = "800M" Then
                    HazardW800M2 = NCHazard
                End If
                If NCHazard > HazardW900M2 And NetID = "900M" Then
                    HazardW900M2 = NCHazard
                End If
                If NCHazard > HazardW1000M2 And NetID = "1000M" Then
                    HazardW1000M2 = NCHazard
                End If
                If NCHazard > HazardW1150M2 And NetID = "1150M" Then
                    HazardW1150M2 = NCHazard
                End If
                If NCHazard > HazardW1300M2 And NetID = "1300M" Then
                    HazardW1300M2 = NCHazard
                End If
                If NCHazard > HazardW1450M2 And NetID = "1450M" Then
                    HazardW1450M2 = NCHazard
                End If
                If NCHazard > HazardW1600M2 And NetID = "1600M" Then
                    HazardW1600M2 = NCHazard
                End If
                If NCHazard > HazardW1750M2 And NetID = "1750M" Then
                    HazardW1750M2 = NCHazard
                End If
                If NCHazard > HazardW1900M2 And NetID = "1900M" Then
                    HazardW1900M2 = NCHazard
                End If
                If NCHazard > HazardW2050M2 And NetID = "2050M" Then
                    HazardW2050M2 = NCHazard
                End If
                If NCHazard > HazardW2250M2 And NetID = "2250M" Then
                    HazardW2250M2 = NCHazard
                End If
                If NCHazard > HazardW2450M2 And NetID = "2450M" Then
                    HazardW2450M2 = NCHazard
                End If
                If NCHazard > HazardW2650M2 And NetID = "2650M" Then
                    HazardW2650M2 = NCHazard
                End If
                If NCHazard > HazardW2850M2 And NetID = "2850M" Then
                    HazardW2850M2 = NCHazard
                End If
                If NCHazard > HazardW3050M2 And NetID = "3050M" Then
                    HazardW3050M2 = NCHazard
                End If
                If NCHazard > HazardW3250M2 And NetID = "3250M" Then
                    HazardW3250M2 = NCHazard
                End If
                If NCHazard > HazardW3450M2 And NetID = "3450M" Then
                    HazardW3450M2 = NCHazard
                End If
                If NCHazard > HazardW3650M2 And NetID = "3650M" Then
                    HazardW3650M2 = NCHazard
                End If
                If NCHazard > HazardW3850M2 And NetID = "3850M" Then
                    HazardW3850M2 = NCHazard
                End If
                If NCHazard > HazardW4050M2 And NetID = "4050M" Then
                    HazardW4050M2 = NCHazard
                End If
                If NCHazard > HazardW4250M2 And NetID = "4250M" Then
                    HazardW4250M2 = NCHazard
                End If
                If NCHazard > HazardW4450M2 And NetID = "4450M" Then
                    HazardW4450M2 = NCHazard
                End If
                If NCHazard > HazardW4650M2 And NetID = "4650M" Then
                    HazardW4650M2 = NCHazard
                End If
                If NCHazard > HazardW4850M2 And NetID = "4850M" Then
                    HazardW4850M2 = NCHazard
                End If
            Next

            ' @A01..@A60 follow the 60 ring ids in ascending order. The spacing is 10 m to 300
            ' (@A01 = 10M, @A30 = 300M), then 50 m to 500 (@A34), 100 m to 1000 (@A39), 150 m to
            ' 2050 (@A46) and 200 m to 4850 (@A60). The @B, @C, @D and @E series use the same
            ' numbering. Adding or removing a ring means shifting all five series, both scans and
            ' the template together. Concentrations go in unrounded, as Double.ToString gives
            ' them.
            stemp = stemp.Replace("@A01", ConcR10M1.ToString)
            stemp = stemp.Replace("@A02", ConcR20M1.ToString)
            stemp = stemp.Replace("@A03", ConcR30M1.ToString)
            stemp = stemp.Replace("@A04", ConcR40M1.ToString)
            stemp = stemp.Replace("@A05", ConcR50M1.ToString)
            stemp = stemp.Replace("@A06", ConcR60M1.ToString)
            stemp = stemp.Replace("@A07", ConcR70M1.ToString)
            stemp = stemp.Replace("@A08", ConcR80M1.ToString)
            stemp = stemp.Replace("@A09", ConcR90M1.ToString)
            stemp = stemp.Replace("@A10", ConcR100M1.ToString)
            stemp = stemp.Replace("@A11", ConcR110M1.ToString)
            stemp = stemp.Replace("@A12", ConcR120M1.ToString)
            stemp = stemp.Replace("@A13", ConcR130M1.ToString)
            stemp = stemp.Replace("@A14", ConcR140M1.ToString)
            stemp = stemp.Replace("@A15", ConcR150M1.ToString)
            stemp = stemp.Replace("@A16", ConcR160M1.ToString)
            stemp = stemp.Replace("@A17", ConcR170M1.ToString)
            stemp = stemp.Replace("@A18", ConcR180M1.ToString)
            stemp = stemp.Replace("@A19", ConcR190M1.ToString)
            stemp = stemp.Replace("@A20", ConcR200M1.ToString)
            stemp = stemp.Replace("@A21", ConcR210M1.ToString)
            stemp = stemp.Replace("@A22", ConcR220M1.ToString)
            stemp = stemp.Replace("@A23", ConcR230M1.ToString)
            stemp = stemp.Replace("@A24", ConcR240M1.ToString)
            stemp = stemp.Replace("@A25", ConcR250M1.ToString)
            stemp = stemp.Replace("@A26", ConcR260M1.ToString)
            stemp = stemp.Replace("@A27", ConcR270M1.ToString)
            stemp = stemp.Replace("@A28", ConcR280M1.ToString)
            stemp = stemp.Replace("@A29", ConcR290M1.ToString)
            stemp = stemp.Replace("@A30", ConcR300M1.ToString)
            stemp = stemp.Replace("@A31", ConcR350M1.ToString)
            stemp = stemp.Replace("@A32", ConcR400M1.ToString)
            stemp = stemp.Replace("@A33", ConcR450M1.ToString)
            stemp = stemp.Replace("@A34", ConcR500M1.ToString)
            stemp = stemp.Replace("@A35", ConcR600M1.ToString)
            stemp = stemp.Replace("@A36", ConcR700M1.ToString)
            stemp = stemp.Replace("@A37", ConcR800M1.ToString)
            stemp = stemp.Replace("@A38", ConcR900M1.ToString)
            stemp = stemp.Replace("@A39", ConcR1000M1.ToString)
            stemp = stemp.Replace("@A40", ConcR1150M1.ToString)
            stemp = stemp.Replace("@A41", ConcR1300M1.ToString)
            stemp = stemp.Replace("@A42", ConcR1450M1.ToString)
            stemp = stemp.Replace("@A43", ConcR1600M1.ToString)
            stemp = stemp.Replace("@A44", ConcR1750M1.ToString)
            stemp = stemp.Replace("@A45", ConcR1900M1.ToString)
            stemp = stemp.Replace("@A46", ConcR2050M1.ToString)
            stemp = stemp.Replace("@A47", ConcR2250M1.ToString)
            stemp = stemp.Replace("@A48", ConcR2450M1.ToString)
            stemp = stemp.Replace("@A49", ConcR2650M1.ToString)
            stemp = stemp.Replace("@A50", ConcR2850M1.ToString)
            stemp = stemp.Replace("@A51", ConcR3050M1.ToString)
            stemp = stemp.Replace("@A52", ConcR3250M1.ToString)
            stemp = stemp.Replace("@A53", ConcR3450M1.ToString)
            stemp = stemp.Replace("@A54", ConcR3650M1.ToString)
            stemp = stemp.Replace("@A55", ConcR3850M1.ToString)
            stemp = stemp.Replace("@A56", ConcR4050M1.ToString)
            stemp = stemp.Replace("@A57", ConcR4250M1.ToString)
            stemp = stemp.Replace("@A58", ConcR4450M1.ToString)
            stemp = stemp.Replace("@A59", ConcR4650M1.ToString)
            ' This is the last @A token. The @A values are never rounded, unlike the @B to @E
            ' series.
            stemp = stemp.Replace("@A60", ConcR4850M1.ToString)

            ' Cancer risk is scaled to chances per million and rounded to one decimal. For
            ' example, 2.345E-06 × 1,000,000 = 2.345, which becomes 2.3. Math.Round rounds halves
            ' to even, so 0.25 becomes 0.2. It works on the binary value, so a product that looks
            ' like an exact half may land either way. The rounded figure overwrites the variable,
            ' so anything after this line sees per-million values.
            RiskSumR10M1 = System.Math.Round(RiskSumR10M1 * 1000000, 1)
            ' Double.ToString drops trailing zeros. A ring risk of 3.0E-06 therefore prints as "3"
            ' rather than "3.0", and a ring with no rows prints "0".
            stemp = stemp.Replace("@B01", RiskSumR10M1.ToString)
            ' Worked trace: 1.26E-05 × 1,000,000 = 12.6, which is unchanged by rounding to one
            ' decimal.
            RiskSumR20M1 = System.Math.Round(RiskSumR20M1 * 1000000, 1)
            stemp = stemp.Replace("@B02", RiskSumR20M1.ToString)
            RiskSumR30M1 = System.Math.Round(RiskSumR30M1 * 1000000, 1)
            stemp = stemp.Replace("@B03", RiskSumR30M1.ToString)
            RiskSumR40M1 = System.Math.Round(RiskSumR40M1 * 1000000, 1)
            stemp = stemp.Replace("@B04", RiskSumR40M1.ToString)
            RiskSumR50M1 = System.Math.Round(RiskSumR50M1 * 1000000, 1)
            stemp = stemp.Replace("@B05", RiskSumR50M1.ToString)
            RiskSumR60M1 = System.Math.Round(RiskSumR60M1 * 1000000, 1)
            stemp = stemp.Replace("@B06", RiskSumR60M1.ToString)
            RiskSumR70M1 = System.Math.Round(RiskSumR70M1 * 1000000, 1)
            stemp = stemp.Replace("@B07", RiskSumR70M1.ToString)
            RiskSumR80M1 = System.Math.Round(RiskSumR80M1 * 1000000, 1)
            stemp = stemp.Replace("@B08", RiskSumR80M1.ToString)
            RiskSumR90M1 = System.Math.Round(RiskSumR90M1 * 1000000, 1)
            stemp = stemp.Replace("@B09", RiskSumR90M1.ToString)
            RiskSumR100M1 = System.Math.Round(RiskSumR100M1 * 1000000, 1)
            ' A per-million value below 0.05, such as 4.0E-08 giving 0.04, rounds to 0 and prints
            ' the same as a ring with no rows.
            stemp = stemp.Replace("@B10", RiskSumR100M1.ToString)
            RiskSumR110M1 = System.Math.Round(RiskSumR110M1 * 1000000, 1)
            stemp = stemp.Replace("@B11", RiskSumR110M1.ToString)
            RiskSumR120M1 = System.Math.Round(RiskSumR120M1 * 1000000, 1)
            stemp = stemp.Replace("@B12", RiskSumR120M1.ToString)
            RiskSumR130M1 = System.Math.Round(RiskSumR130M1 * 1000000, 1)
            stemp = stemp.Replace("@B13", RiskSumR130M1.ToString)
            RiskSumR140M1 = System.Math.Round(RiskSumR140M1 * 1000000, 1)
            stemp = stemp.Replace("@B14", RiskSumR140M1.ToString)
            RiskSumR150M1 = System.Math.Round(RiskSumR150M1 * 1000000, 1)
            stemp = stemp.Replace("@B15", RiskSumR150M1.ToString)
            RiskSumR160M1 = System.Math.Round(RiskSumR160M1 * 1000000, 1)
            stemp = stemp.Replace("@B16", RiskSumR160M1.ToString)
            RiskSumR170M1 = System.Math.Round(RiskSumR170M1 * 1000000, 1)
            stemp = stemp.Replace("@B17", RiskSumR170M1.ToString)
            RiskSumR180M1 = System.Math.Round(RiskSumR180M1 * 1000000, 1)
            stemp = stemp.Replace("@B18", RiskSumR180M1.ToString)
            RiskSumR190M1 = System.Math.Round(RiskSumR190M1 * 1000000, 1)
            stemp = stemp.Replace("@B19", RiskSumR190M1.ToString)
            RiskSumR200M1 = System.Math.Round(RiskSumR200M1 * 1000000, 1)
            stemp = stemp.Replace("@B20", RiskSumR200M1.ToString)
            RiskSumR210M1 = System.Math.Round(RiskSumR210M1 * 1000000, 1)
            stemp = stemp.Replace("@B21", RiskSumR210M1.ToString)
            RiskSumR220M1 = System.Math.Round(RiskSumR220M1 * 1000000, 1)
            stemp = stemp.Replace("@B22", RiskSumR220M1.ToString)
            RiskSumR230M1 = System.Math.Round(RiskSumR230M1 * 1000000, 1)
            stemp = stemp.Replace("@B23", RiskSumR230M1.ToString)
            RiskSumR240M1 = System.Math.Round(RiskSumR240M1 * 1000000, 1)
            stemp = stemp.Replace("@B24", RiskSumR240M1.ToString)
            RiskSumR250M1 = System.Math.Round(RiskSumR250M1 * 1000000, 1)
            stemp = stemp.Replace("@B25", RiskSumR250M1.ToString)
            RiskSumR260M1 = System.Math.Round(RiskSumR260M1 * 1000000, 1)
            stemp = stemp.Replace("@B26", RiskSumR260M1.ToString)
            RiskSumR270M1 = System.Math.Round(RiskSumR270M1 * 1000000, 1)
            stemp = stemp.Replace("@B27", RiskSumR270M1.ToString)
            RiskSumR280M1 = System.Math.Round(RiskSumR280M1 * 1000000, 1)
            stemp = stemp.Replace("@B28", RiskSumR280M1.ToString)
            RiskSumR290M1 = System.Math.Round(RiskSumR290M1 * 1000000, 1)
            stemp = stemp.Replace("@B29", RiskSumR290M1.ToString)
            RiskSumR300M1 = System.Math.Round(RiskSumR300M1 * 1000000, 1)
            stemp = stemp.Replace("@B30", RiskSumR300M1.ToString)
            RiskSumR350M1 = System.Math.Round(RiskSumR350M1 * 1000000, 1)
            stemp = stemp.Replace("@B31", RiskSumR350M1.ToString)
            RiskSumR400M1 = System.Math.Round(RiskSumR400M1 * 1000000, 1)
            stemp = stemp.Replace("@B32", RiskSumR400M1.ToString)
            RiskSumR450M1 = System.Math.Round(RiskSumR450M1 * 1000000, 1)
            stemp = stemp.Replace("@B33", RiskSumR450M1.ToString)
            RiskSumR500M1 = System.Math.Round(RiskSumR500M1 * 1000000, 1)
            stemp = stemp.Replace("@B34", RiskSumR500M1.ToString)
            RiskSumR600M1 = System.Math.Round(RiskSumR600M1 * 1000000, 1)
            stemp = stemp.Replace("@B35", RiskSumR600M1.ToString)
            RiskSumR700M1 = System.Math.Round(RiskSumR700M1 * 1000000, 1)
            stemp = stemp.Replace("@B36", RiskSumR700M1.ToString)
            RiskSumR800M1 = System.Math.Round(RiskSumR800M1 * 1000000, 1)
            stemp = stemp.Replace("@B37", RiskSumR800M1.ToString)
            RiskSumR900M1 = System.Math.Round(RiskSumR900M1 * 1000000, 1)
            stemp = stemp.Replace("@B38", RiskSumR900M1.ToString)
            RiskSumR1000M1 = System.Math.Round(RiskSumR1000M1 * 1000000, 1)
            stemp = stemp.Replace("@B39", RiskSumR1000M1.ToString)
            RiskSumR1150M1 = System.Math.Round(RiskSumR1150M1 * 1000000, 1)
            stemp = stemp.Replace("@B40", RiskSumR1150M1.ToString)
            RiskSumR1300M1 = System.Math.Round(RiskSumR1300M1 * 1000000, 1)
            stemp = stemp.Replace("@B41", RiskSumR1300M1.ToString)
            RiskSumR1450M1 = System.Math.Round(RiskSumR1450M1 * 1000000, 1)
            stemp = stemp.Replace("@B42", RiskSumR1450M1.ToString)
            RiskSumR1600M1 = System.Math.Round(RiskSumR1600M1 * 1000000, 1)
            stemp = stemp.Replace("@B43", RiskSumR1600M1.ToString)
            RiskSumR1750M1 = System.Math.Round(RiskSumR1750M1 * 1000000, 1)
            stemp = stemp.Replace("@B44", RiskSumR1750M1.ToString)
            RiskSumR1900M1 = System.Math.Round(RiskSumR1900M1 * 1000000, 1)
            stemp = stemp.Replace("@B45", RiskSumR1900M1.ToString)
            RiskSumR2050M1 = System.Math.Round(RiskSumR2050M1 * 1000000, 1)
            stemp = stemp.Replace("@B46", RiskSumR2050M1.ToString)
            RiskSumR2250M1 = System.Math.Round(RiskSumR2250M1 * 1000000, 1)
            stemp = stemp.Replace("@B47", RiskSumR2250M1.ToString)
            RiskSumR2450M1 = System.Math.Round(RiskSumR2450M1 * 1000000, 1)
            stemp = stemp.Replace("@B48", RiskSumR2450M1.ToString)
            RiskSumR2650M1 = System.Math.Round(RiskSumR2650M1 * 1000000, 1)
            stemp = stemp.Replace("@B49", RiskSumR2650M1.ToString)
            RiskSumR2850M1 = System.Math.Round(RiskSumR2850M1 * 1000000, 1)
            stemp = stemp.Replace("@B50", RiskSumR2850M1.ToString)
            RiskSumR3050M1 = System.Math.Round(RiskSumR3050M1 * 1000000, 1)
            stemp = stemp.Replace("@B51", RiskSumR3050M1.ToString)
            RiskSumR3250M1 = System.Math.Round(RiskSumR3250M1 * 1000000, 1)
            stemp = stemp.Replace("@B52", RiskSumR3250M1.ToString)
            RiskSumR3450M1 = System.Math.Round(RiskSumR3450M1 * 1000000, 1)
            stemp = stemp.Replace("@B53", RiskSumR3450M1.ToString)
            RiskSumR3650M1 = System.Math.Round(RiskSumR3650M1 * 1000000, 1)
            stemp = stemp.Replace("@B54", RiskSumR3650M1.ToString)
            RiskSumR3850M1 = System.Math.Round(RiskSumR3850M1 * 1000000, 1)
            stemp = stemp.Replace("@B55", RiskSumR3850M1.ToString)
            RiskSumR4050M1 = System.Math.Round(RiskSumR4050M1 * 1000000, 1)
            stemp = stemp.Replace("@B56", RiskSumR4050M1.ToString)
            RiskSumR4250M1 = System.Math.Round(RiskSumR4250M1 * 1000000, 1)
            stemp = stemp.Replace("@B57", RiskSumR4250M1.ToString)
            RiskSumR4450M1 = System.Math.Round(RiskSumR4450M1 * 1000000, 1)
            stemp = stemp.Replace("@B58", RiskSumR4450M1.ToString)
            RiskSumR4650M1 = System.Math.Round(RiskSumR4650M1 * 1000000, 1)
            stemp = stemp.Replace("@B59", RiskSumR4650M1.ToString)
            RiskSumR4850M1 = System.Math.Round(RiskSumR4850M1 * 1000000, 1)
            stemp = stemp.Replace("@B60", RiskSumR4850M1.ToString)

            ' Worker cancer risk per ring gets the same per-million scaling and one-decimal,
            ' half-to-even rounding as the @B series. For example, 7.06E-07 becomes 0.706, which
            ' becomes 0.7.
            RiskSumW10M1 = System.Math.Round(RiskSumW10M1 * 1000000, 1)
            ' The worker ring values end up in the same per-million units as the resident ones, so
            ' @B and @D can be compared directly ring by ring.
            stemp = stemp.Replace("@D01", RiskSumW10M1.ToString)
            RiskSumW20M1 = System.Math.Round(RiskSumW20M1 * 1000000, 1)
            stemp = stemp.Replace("@D02", RiskSumW20M1.ToString)
            RiskSumW30M1 = System.Math.Round(RiskSumW30M1 * 1000000, 1)
            stemp = stemp.Replace("@D03", RiskSumW30M1.ToString)
            RiskSumW40M1 = System.Math.Round(RiskSumW40M1 * 1000000, 1)
            stemp = stemp.Replace("@D04", RiskSumW40M1.ToString)
            RiskSumW50M1 = System.Math.Round(RiskSumW50M1 * 1000000, 1)
            stemp = stemp.Replace("@D05", RiskSumW50M1.ToString)
            RiskSumW60M1 = System.Math.Round(RiskSumW60M1 * 1000000, 1)
            stemp = stemp.Replace("@D06", RiskSumW60M1.ToString)
            RiskSumW70M1 = System.Math.Round(RiskSumW70M1 * 1000000, 1)
            stemp = stemp.Replace("@D07", RiskSumW70M1.ToString)
            RiskSumW80M1 = System.Math.Round(RiskSumW80M1 * 1000000, 1)
            stemp = stemp.Replace("@D08", RiskSumW80M1.ToString)
            RiskSumW90M1 = System.Math.Round(RiskSumW90M1 * 1000000, 1)
            stemp = stemp.Replace("@D09", RiskSumW90M1.ToString)
            RiskSumW100M1 = System.Math.Round(RiskSumW100M1 * 1000000, 1)
            stemp = stemp.Replace("@D10", RiskSumW100M1.ToString)
            RiskSumW110M1 = System.Math.Round(RiskSumW110M1 * 1000000, 1)
            stemp = stemp.Replace("@D11", RiskSumW110M1.ToString)
            RiskSumW120M1 = System.Math.Round(RiskSumW120M1 * 1000000, 1)
            stemp = stemp.Replace("@D12", RiskSumW120M1.ToString)
            RiskSumW130M1 = System.Math.Round(RiskSumW130M1 * 1000000, 1)
            stemp = stemp.Replace("@D13", RiskSumW130M1.ToString)
            RiskSumW140M1 = System.Math.Round(RiskSumW140M1 * 1000000, 1)
            stemp = stemp.Replace("@D14", RiskSumW140M1.ToString)
            RiskSumW150M1 = System.Math.Round(RiskSumW150M1 * 1000000, 1)
            stemp = stemp.Replace("@D15", RiskSumW150M1.ToString)
            RiskSumW160M1 = System.Math.Round(RiskSumW160M1 * 1000000, 1)
            stemp = stemp.Replace("@D16", RiskSumW160M1.ToString)
            RiskSumW170M1 = System.Math.Round(RiskSumW170M1 * 1000000, 1)
            stemp = stemp.Replace("@D17", RiskSumW170M1.ToString)
            RiskSumW180M1 = System.Math.Round(RiskSumW180M1 * 1000000, 1)
            stemp = stemp.Replace("@D18", RiskSumW180M1.ToString)
            RiskSumW190M1 = System.Math.Round(RiskSumW190M1 * 1000000, 1)
            stemp = stemp.Replace("@D19", RiskSumW190M1.ToString)
            RiskSumW200M1 = System.Math.Round(RiskSumW200M1 * 1000000, 1)
            stemp = stemp.Replace("@D20", RiskSumW200M1.ToString)
            RiskSumW210M1 = System.Math.Round(RiskSumW210M1 * 1000000, 1)
            stemp = stemp.Replace("@D21", RiskSumW210M1.ToString)
            RiskSumW220M1 = System.Math.Round(RiskSumW220M1 * 1000000, 1)
            stemp = stemp.Replace("@D22", RiskSumW220M1.ToString)
            RiskSumW230M1 = System.Math.Round(RiskSumW230M1 * 1000000, 1)
            stemp = stemp.Replace("@D23", RiskSumW230M1.ToString)
            RiskSumW240M1 = System.Math.Round(RiskSumW240M1 * 1000000, 1)
            stemp = stemp.Replace("@D24", RiskSumW240M1.ToString)
            RiskSumW250M1 = System.Math.Round(RiskSumW250M1 * 1000000, 1)
            stemp = stemp.Replace("@D25", RiskSumW250M1.ToString)
            RiskSumW260M1 = System.Math.Round(RiskSumW260M1 * 1000000, 1)
            stemp = stemp.Replace("@D26", RiskSumW260M1.ToString)
            RiskSumW270M1 = System.Math.Round(RiskSumW270M1 * 1000000, 1)
            stemp = stemp.Replace("@D27", RiskSumW270M1.ToString)
            RiskSumW280M1 = System.Math.Round(RiskSumW280M1 * 1000000, 1)
            stemp = stemp.Replace("@D28", RiskSumW280M1.ToString)
            RiskSumW290M1 = System.Math.Round(RiskSumW290M1 * 1000000, 1)
            stemp = stemp.Replace("@D29", RiskSumW290M1.ToString)
            RiskSumW300M1 = System.Math.Round(RiskSumW300M1 * 1000000, 1)
            stemp = stemp.Replace("@D30", RiskSumW300M1.ToString)
            RiskSumW350M1 = System.Math.Round(RiskSumW350M1 * 1000000, 1)
            stemp = stemp.Replace("@D31", RiskSumW350M1.ToString)
            RiskSumW400M1 = System.Math.Round(RiskSumW400M1 * 1000000, 1)
            stemp = stemp.Replace("@D32", RiskSumW400M1.ToString)
            RiskSumW450M1 = System.Math.Round(RiskSumW450M1 * 1000000, 1)
            stemp = stemp.Replace("@D33", RiskSumW450M1.ToString)
            RiskSumW500M1 = System.Math.Round(RiskSumW500M1 * 1000000, 1)
            stemp = stemp.Replace("@D34", RiskSumW500M1.ToString)
            RiskSumW600M1 = System.Math.Round(RiskSumW600M1 * 1000000, 1)
            stemp = stemp.Replace("@D35", RiskSumW600M1.ToString)
            RiskSumW700M1 = System.Math.Round(RiskSumW700M1 * 1000000, 1)
            stemp = stemp.Replace("@D36", RiskSumW700M1.ToString)
            RiskSumW800M1 = System.Math.Round(RiskSumW800M1 * 1000000, 1)
            stemp = stemp.Replace("@D37", RiskSumW800M1.ToString)
            RiskSumW900M1 = System.Math.Round(RiskSumW900M1 * 1000000, 1)
            stemp = stemp.Replace("@D38", RiskSumW900M1.ToString)
            RiskSumW1000M1 = System.Math.Round(RiskSumW1000M1 * 1000000, 1)
            stemp = stemp.Replace("@D39", RiskSumW1000M1.ToString)
            RiskSumW1150M1 = System.Math.Round(RiskSumW1150M1 * 1000000, 1)
            stemp = stemp.Replace("@D40", RiskSumW1150M1.ToString)
            RiskSumW1300M1 = System.Math.Round(RiskSumW1300M1 * 1000000, 1)
            stemp = stemp.Replace("@D41", RiskSumW1300M1.ToString)
            RiskSumW1450M1 = System.Math.Round(RiskSumW1450M1 * 1000000, 1)
            stemp = stemp.Replace("@D42", RiskSumW1450M1.ToString)
            RiskSumW1600M1 = System.Math.Round(RiskSumW1600M1 * 1000000, 1)
            stemp = stemp.Replace("@D43", RiskSumW1600M1.ToString)
            RiskSumW1750M1 = System.Math.Round(RiskSumW1750M1 * 1000000, 1)
            stemp = stemp.Replace("@D44", RiskSumW1750M1.ToString)
            RiskSumW1900M1 = System.Math.Round(RiskSumW1900M1 * 1000000, 1)
            stemp = stemp.Replace("@D45", RiskSumW1900M1.ToString)
            RiskSumW2050M1 = System.Math.Round(RiskSumW2050M1 * 1000000, 1)
            stemp = stemp.Replace("@D46", RiskSumW2050M1.ToString)
            RiskSumW2250M1 = System.Math.Round(RiskSumW2250M1 * 1000000, 1)
            stemp = stemp.Replace("@D47", RiskSumW2250M1.ToString)
            RiskSumW2450M1 = System.Math.Round(RiskSumW2450M1 * 1000000, 1)
            stemp = stemp.Replace("@D48", RiskSumW2450M1.ToString)
            RiskSumW2650M1 = System.Math.Round(RiskSumW2650M1 * 1000000, 1)
            stemp = stemp.Replace("@D49", RiskSumW2650M1.ToString)
            RiskSumW2850M1 = System.Math.Round(RiskSumW2850M1 * 1000000, 1)
            stemp = stemp.Replace("@D50", RiskSumW2850M1.ToString)
            RiskSumW3050M1 = System.Math.Round(RiskSumW3050M1 * 1000000, 1)
            stemp = stemp.Replace("@D51", RiskSumW3050M1.ToString)
            RiskSumW3250M1 = System.Math.Round(RiskSumW3250M1 * 1000000, 1)
            stemp = stemp.Replace("@D52", RiskSumW3250M1.ToString)
            RiskSumW3450M1 = System.Math.Round(RiskSumW3450M1 * 1000000, 1)
            stemp = stemp.Replace("@D53", RiskSumW3450M1.ToString)
            RiskSumW3650M1 = System.Math.Round(RiskSumW3650M1 * 1000000, 1)
            stemp = stemp.Replace("@D54", RiskSumW3650M1.ToString)
            RiskSumW3850M1 = System.Math.Round(RiskSumW3850M1 * 1000000, 1)
            stemp = stemp.Replace("@D55", RiskSumW3850M1.ToString)
            RiskSumW4050M1 = System.Math.Round(RiskSumW4050M1 * 1000000, 1)
            stemp = stemp.Replace("@D56", RiskSumW4050M1.ToString)
            RiskSumW4250M1 = System.Math.Round(RiskSumW4250M1 * 1000000, 1)
            stemp = stemp.Replace("@D57", RiskSumW4250M1.ToString)
            RiskSumW4450M1 = System.Math.Round(RiskSumW4450M1 * 1000000, 1)
            stemp = stemp.Replace("@D58", RiskSumW4450M1.ToString)
            RiskSumW4650M1 = System.Math.Round(RiskSumW4650M1 * 1000000, 1)
            stemp = stemp.Replace("@D59", RiskSumW4650M1.ToString)
            RiskSumW4850M1 = System.Math.Round(RiskSumW4850M1 * 1000000, 1)
            stemp = stemp.Replace("@D60", RiskSumW4850M1.ToString)

            ' Chronic hazard values are not scaled, only rounded to two decimals with halves going
            ' to even. For example, 0.0349 becomes 0.03 and 0.125 becomes 0.12. A ring with no
            ' rows above zero shows 0.
            HazardR10M2 = System.Math.Round(HazardR10M2, 2)
            ' Hazards keep two decimals instead of the single decimal used for cancer risk. A
            ' hazard below 0.005, such as 0.004, still shows as 0.
            stemp = stemp.Replace("@C01", HazardR10M2.ToString)
            ' Worked trace: 0.2449 becomes 0.24, and 1.237 becomes 1.24.
            HazardR20M2 = System.Math.Round(HazardR20M2, 2)
            stemp = stemp.Replace("@C02", HazardR20M2.ToString)
            HazardR30M2 = System.Math.Round(HazardR30M2, 2)
            stemp = stemp.Replace("@C03", HazardR30M2.ToString)
            HazardR40M2 = System.Math.Round(HazardR40M2, 2)
            stemp = stemp.Replace("@C04", HazardR40M2.ToString)
            HazardR50M2 = System.Math.Round(HazardR50M2, 2)
            stemp = stemp.Replace("@C05", HazardR50M2.ToString)
            HazardR60M2 = System.Math.Round(HazardR60M2, 2)
            stemp = stemp.Replace("@C06", HazardR60M2.ToString)
            HazardR70M2 = System.Math.Round(HazardR70M2, 2)
            stemp = stemp.Replace("@C07", HazardR70M2.ToString)
            HazardR80M2 = System.Math.Round(HazardR80M2, 2)
            stemp = stemp.Replace("@C08", HazardR80M2.ToString)
            HazardR90M2 = System.Math.Round(HazardR90M2, 2)
            stemp = stemp.Replace("@C09", HazardR90M2.ToString)
            HazardR100M2 = System.Math.Round(HazardR100M2, 2)
            stemp = stemp.Replace("@C10", HazardR100M2.ToString)
            HazardR110M2 = System.Math.Round(HazardR110M2, 2)
            stemp = stemp.Replace("@C11", HazardR110M2.ToString)
            HazardR120M2 = System.Math.Round(HazardR120M2, 2)
            stemp = stemp.Replace("@C12", HazardR120M2.ToString)
            HazardR130M2 = System.Math.Round(HazardR130M2, 2)
            stemp = stemp.Replace("@C13", HazardR130M2.ToString)
            HazardR140M2 = System.Math.Round(HazardR140M2, 2)
            stemp = stemp.Replace("@C14", HazardR140M2.ToString)
            HazardR150M2 = System.Math.Round(HazardR150M2, 2)
            stemp = stemp.Replace("@C15", HazardR150M2.ToString)
            HazardR160M2 = System.Math.Round(HazardR160M2, 2)
            stemp = stemp.Replace("@C16", HazardR160M2.ToString)
            HazardR170M2 = System.Math.Round(HazardR170M2, 2)
            stemp = stemp.Replace("@C17", HazardR170M2.ToString)
            HazardR180M2 = System.Math.Round(HazardR180M2, 2)
            stemp = stemp.Replace("@C18", HazardR180M2.ToString)
            HazardR190M2 = System.Math.Round(HazardR190M2, 2)
            stemp = stemp.Replace("@C19", HazardR190M2.ToString)
            HazardR200M2 = System.Math.Round(HazardR200M2, 2)
            stemp = stemp.Replace("@C20", HazardR200M2.ToString)
            HazardR210M2 = System.Math.Round(HazardR210M2, 2)
            stemp = stemp.Replace("@C21", HazardR210M2.ToString)
            HazardR220M2 = System.Math.Round(HazardR220M2, 2)
            stemp = stemp.Replace("@C22", HazardR220M2.ToString)
            HazardR230M2 = System.Math.Round(HazardR230M2, 2)
            stemp = stemp.Replace("@C23", HazardR230M2.ToString)
            HazardR240M2 = System.Math.Round(HazardR240M2, 2)
            stemp = stemp.Replace("@C24", HazardR240M2.ToString)
            HazardR250M2 = System.Math.Round(HazardR250M2, 2)
            stemp = stemp.Replace("@C25", HazardR250M2.ToString)
            HazardR260M2 = System.Math.Round(HazardR260M2, 2)
            stemp = stemp.Replace("@C26", HazardR260M2.ToString)
            HazardR270M2 = System.Math.Round(HazardR270M2, 2)
            stemp = stemp.Replace("@C27", HazardR270M2.ToString)
            HazardR280M2 = System.Math.Round(HazardR280M2, 2)
            stemp = stemp.Replace("@C28", HazardR280M2.ToString)
            HazardR290M2 = System.Math.Round(HazardR290M2, 2)
            stemp = stemp.Replace("@C29", HazardR290M2.ToString)
            HazardR300M2 = System.Math.Round(HazardR300M2, 2)
            stemp = stemp.Replace("@C30", HazardR300M2.ToString)
            HazardR350M2 = System.Math.Round(HazardR350M2, 2)
            stemp = stemp.Replace("@C31", HazardR350M2.ToString)
            HazardR400M2 = System.Math.Round(HazardR400M2, 2)
            stemp = stemp.Replace("@C32", HazardR400M2.ToString)
            HazardR450M2 = System.Math.Round(HazardR450M2, 2)
            stemp = stemp.Replace("@C33", HazardR450M2.ToString)
            HazardR500M2 = System.Math.Round(HazardR500M2, 2)
            stemp = stemp.Replace("@C34", HazardR500M2.ToString)
            HazardR600M2 = System.Math.Round(HazardR600M2, 2)
            stemp = stemp.Replace("@C35", HazardR600M2.ToString)
            HazardR700M2 = System.Math.Round(HazardR700M2, 2)
            stemp = stemp.Replace("@C36", HazardR700M2.ToString)
            HazardR800M2 = System.Math.Round(HazardR800M2, 2)
            stemp = stemp.Replace("@C37", HazardR800M2.ToString)
            HazardR900M2 = System.Math.Round(HazardR900M2, 2)
            stemp = stemp.Replace("@C38", HazardR900M2.ToString)
            HazardR1000M2 = System.Math.Round(HazardR1000M2, 2)
            stemp = stemp.Replace("@C39", HazardR1000M2.ToString)
            HazardR1150M2 = System.Math.Round(HazardR1150M2, 2)
            stemp = stemp.Replace("@C40", HazardR1150M2.ToString)
            HazardR1300M2 = System.Math.Round(HazardR1300M2, 2)
            stemp = stemp.Replace("@C41", HazardR1300M2.ToString)
            HazardR1450M2 = System.Math.Round(HazardR1450M2, 2)
            stemp = stemp.Replace("@C42", HazardR1450M2.ToString)
            HazardR1600M2 = System.Math.Round(HazardR1600M2, 2)
            stemp = stemp.Replace("@C43", HazardR1600M2.ToString)
            HazardR1750M2 = System.Math.Round(HazardR1750M2, 2)
            stemp = stemp.Replace("@C44", HazardR1750M2.ToString)
            HazardR1900M2 = System.Math.Round(HazardR1900M2, 2)
            stemp = stemp.Replace("@C45", HazardR1900M2.ToString)
            HazardR2050M2 = System.Math.Round(HazardR2050M2, 2)
            stemp = stemp.Replace("@C46", HazardR2050M2.ToString)
            HazardR2250M2 = System.Math.Round(HazardR2250M2, 2)
            stemp = stemp.Replace("@C47", HazardR2250M2.ToString)
            HazardR2450M2 = System.Math.Round(HazardR2450M2, 2)
            stemp = stemp.Replace("@C48", HazardR2450M2.ToString)
            HazardR2650M2 = System.Math.Round(HazardR2650M2, 2)
            stemp = stemp.Replace("@C49", HazardR2650M2.ToString)
            HazardR2850M2 = System.Math.Round(HazardR2850M2, 2)
            stemp = stemp.Replace("@C50", HazardR2850M2.ToString)
            HazardR3050M2 = System.Math.Round(HazardR3050M2, 2)
            stemp = stemp.Replace("@C51", HazardR3050M2.ToString)
            HazardR3250M2 = System.Math.Round(HazardR3250M2, 2)
            stemp = stemp.Replace("@C52", HazardR3250M2.ToString)
            HazardR3450M2 = System.Math.Round(HazardR3450M2, 2)
            stemp = stemp.Replace("@C53", HazardR3450M2.ToString)
            HazardR3650M2 = System.Math.Round(HazardR3650M2, 2)
            stemp = stemp.Replace("@C54", HazardR3650M2.ToString)
            HazardR3850M2 = System.Math.Round(HazardR3850M2, 2)
            stemp = stemp.Replace("@C55", HazardR3850M2.ToString)
            HazardR4050M2 = System.Math.Round(HazardR4050M2, 2)
            stemp = stemp.Replace("@C56", HazardR4050M2.ToString)
            HazardR4250M2 = System.Math.Round(HazardR4250M2, 2)
            stemp = stemp.Replace("@C57", HazardR4250M2.ToString)
            HazardR4450M2 = System.Math.Round(HazardR4450M2, 2)
            stemp = stemp.Replace("@C58", HazardR4450M2.ToString)
            HazardR4650M2 = System.Math.Round(HazardR4650M2, 2)
            stemp = stemp.Replace("@C59", HazardR4650M2.ToString)
            HazardR4850M2 = System.Math.Round(HazardR4850M2, 2)
            stemp = stemp.Replace("@C60", HazardR4850M2.ToString)

            ' Worker hazard per ring is rounded to two decimals without scaling, as in the @C
            ' series.
            HazardW10M2 = System.Math.Round(HazardW10M2, 2)
            ' For example, a worker hazard maximum of 0.0851 is shown as 0.09.
            stemp = stemp.Replace("@E01", HazardW10M2.ToString)
            HazardW20M2 = System.Math.Round(HazardW20M2, 2)
            stemp = stemp.Replace("@E02", HazardW20M2.ToString)
            HazardW30M2 = System.Math.Round(HazardW30M2, 2)
            stemp = stemp.Replace("@E03", HazardW30M2.ToString)
            HazardW40M2 = System.Math.Round(HazardW40M2, 2)
            stemp = stemp.Replace("@E04", HazardW40M2.ToString)
            HazardW50M2 = System.Math.Round(HazardW50M2, 2)
            stemp = stemp.Replace("@E05", HazardW50M2.ToString)
            HazardW60M2 = System.Math.Round(HazardW60M2, 2)
            stemp = stemp.Replace("@E06", HazardW60M2.ToString)
            HazardW70M2 = System.Math.Round(HazardW70M2, 2)
            stemp = stemp.Replace("@E07", HazardW70M2.ToString)
            HazardW80M2 = System.Math.Round(HazardW80M2, 2)
            stemp = stemp.Replace("@E08", HazardW80M2.ToString)
            HazardW90M2 = System.Math.Round(HazardW90M2, 2)
            stemp = stemp.Replace("@E09", HazardW90M2.ToString)
            HazardW100M2 = System.Math.Round(HazardW100M2, 2)
            stemp = stemp.Replace("@E10", HazardW100M2.ToString)
            HazardW110M2 = System.Math.Round(HazardW110M2, 2)
            stemp = stemp.Replace("@E11", HazardW110M2.ToString)
            HazardW120M2 = System.Math.Round(HazardW120M2, 2)
            stemp = stemp.Replace("@E12", HazardW120M2.ToString)
            HazardW130M2 = System.Math.Round(HazardW130M2, 2)
            stemp = stemp.Replace("@E13", HazardW130M2.ToString)
            HazardW140M2 = System.Math.Round(HazardW140M2, 2)
            stemp = stemp.Replace("@E14", HazardW140M2.ToString)
            HazardW150M2 = System.Math.Round(HazardW150M2, 2)
            stemp = stemp.Replace("@E15", HazardW150M2.ToString)
            HazardW160M2 = System.Math.Round(HazardW160M2, 2)
            stemp = stemp.Replace("@E16", HazardW160M2.ToString)
            HazardW170M2 = System.Math.Round(HazardW170M2, 2)
            stemp = stemp.Replace("@E17", HazardW170M2.ToString)
            HazardW180M2 = System.Math.Round(HazardW180M2, 2)
            stemp = stemp.Replace("@E18", HazardW180M2.ToString)
            HazardW190M2 = System.Math.Round(HazardW190M2, 2)
            stemp = stemp.Replace("@E19", HazardW190M2.ToString)
            HazardW200M2 = System.Math.Round(HazardW200M2, 2)
            stemp = stemp.Replace("@E20", HazardW200M2.ToString)
            HazardW210M2 = System.Math.Round(HazardW210M2, 2)
            stemp = stemp.Replace("@E21", HazardW210M2.ToString)
            HazardW220M2 = System.Math.Round(HazardW220M2, 2)
            stemp = stemp.Replace("@E22", HazardW220M2.ToString)
            HazardW230M2 = System.Math.Round(HazardW230M2, 2)
            stemp = stemp.Replace("@E23", HazardW230M2.ToString)
            HazardW240M2 = System.Math.Round(HazardW240M2, 2)
            stemp = stemp.Replace("@E24", HazardW240M2.ToString)
            HazardW250M2 = System.Math.Round(HazardW250M2, 2)
            stemp = stemp.Replace("@E25", HazardW250M2.ToString)
            HazardW260M2 = System.Math.Round(HazardW260M2, 2)
            stemp = stemp.Replace("@E26", HazardW260M2.ToString)
            HazardW270M2 = System.Math.Round(HazardW270M2, 2)
            stemp = stemp.Replace("@E27", HazardW270M2.ToString)
            HazardW280M2 = System.Math.Round(HazardW280M2, 2)
            stemp = stemp.Replace("@E28", HazardW280M2.ToString)
            HazardW290M2 = System.Math.Round(HazardW290M2, 2)
            stemp = stemp.Replace("@E29", HazardW290M2.ToString)
            HazardW300M2 = System.Math.Round(HazardW300M2, 2)
            stemp = stemp.Replace("@E30", HazardW300M2.ToString)
            HazardW350M2 = System.Math.Round(HazardW350M2, 2)
            stemp = stemp.Replace("@E31", HazardW350M2.ToString)
            HazardW400M2 = System.Math.Round(HazardW400M2, 2)
            stemp = stemp.Replace("@E32", HazardW400M2.ToString)
            HazardW450M2 = System.Math.Round(HazardW450M2, 2)
            stemp = stemp.Replace("@E33", HazardW450M2.ToString)
            HazardW500M2 = System.Math.Round(HazardW500M2, 2)
            stemp = stemp.Replace("@E34", HazardW500M2.ToString)
            HazardW600M2 = System.Math.Round(HazardW600M2, 2)
            stemp = stemp.Replace("@E35", HazardW600M2.ToString)
            HazardW700M2 = System.Math.Round(HazardW700M2, 2)
            stemp = stemp.Replace("@E36", HazardW700M2.ToString)
            HazardW800M2 = System.Math.Round(HazardW800M2, 2)
            stemp = stemp.Replace("@E37", HazardW800M2.ToString)
            HazardW900M2 = System.Math.Round(HazardW900M2, 2)
            stemp = stemp.Replace("@E38", HazardW900M2.ToString)
            HazardW1000M2 = System.Math.Round(HazardW1000M2, 2)
            stemp = stemp.Replace("@E39", HazardW1000M2.ToString)
            HazardW1150M2 = System.Math.Round(HazardW1150M2, 2)
            stemp = stemp.Replace("@E40", HazardW1150M2.ToString)
            HazardW1300M2 = System.Math.Round(HazardW1300M2, 2)
            stemp = stemp.Replace("@E41", HazardW1300M2.ToString)
            HazardW1450M2 = System.Math.Round(HazardW1450M2, 2)
            stemp = stemp.Replace("@E42", HazardW1450M2.ToString)
            HazardW1600M2 = System.Math.Round(HazardW1600M2, 2)
            stemp = stemp.Replace("@E43", HazardW1600M2.ToString)
            HazardW1750M2 = System.Math.Round(HazardW1750M2, 2)
            stemp = stemp.Replace("@E44", HazardW1750M2.ToString)
            HazardW1900M2 = System.Math.Round(HazardW1900M2, 2)
            stemp = stemp.Replace("@E45", HazardW1900M2.ToString)
            HazardW2050M2 = System.Math.Round(HazardW2050M2, 2)
            stemp = stemp.Replace("@E46", HazardW2050M2.ToString)
            HazardW2250M2 = System.Math.Round(HazardW2250M2, 2)
            stemp = stemp.Replace("@E47", HazardW2250M2.ToString)
            HazardW2450M2 = System.Math.Round(HazardW2450M2, 2)
            stemp = stemp.Replace("@E48", HazardW2450M2.ToString)
            HazardW2650M2 = System.Math.Round(HazardW2650M2, 2)
            stemp = stemp.Replace("@E49", HazardW2650M2.ToString)
            HazardW2850M2 = System.Math.Round(HazardW2850M2, 2)
            stemp = stemp.Replace("@E50", HazardW2850M2.ToString)
            HazardW3050M2 = System.Math.Round(HazardW3050M2, 2)
            stemp = stemp.Replace("@E51", HazardW3050M2.ToString)
            HazardW3250M2 = System.Math.Round(HazardW3250M2, 2)
            stemp = stemp.Replace("@E52", HazardW3250M2.ToString)
            HazardW3450M2 = System.Math.Round(HazardW3450M2, 2)
            stemp = stemp.Replace("@E53", HazardW3450M2.ToString)
            HazardW3650M2 = System.Math.Round(HazardW3650M2, 2)
            stemp = stemp.Replace("@E54", HazardW3650M2.ToString)
            HazardW3850M2 = System.Math.Round(HazardW3850M2, 2)
            stemp = stemp.Replace("@E55", HazardW3850M2.ToString)
            HazardW4050M2 = System.Math.Round(HazardW4050M2, 2)
            stemp = stemp.Replace("@E56", HazardW4050M2.ToString)
            HazardW4250M2 = System.Math.Round(HazardW4250M2, 2)
            stemp = stemp.Replace("@E57", HazardW4250M2.ToString)
            HazardW4450M2 = System.Math.Round(HazardW4450M2, 2)
            stemp = stemp.Replace("@E58", HazardW4450M2.ToString)
            HazardW4650M2 = System.Math.Round(HazardW4650M2, 2)
            stemp = stemp.Replace("@E59", HazardW4650M2.ToString)
            HazardW4850M2 = System.Math.Round(HazardW4850M2, 2)
            stemp = stemp.Replace("@E60", HazardW4850M2.ToString)

            ' This is the highest RES cancer risk, per million and to one decimal. It shows 0 when
            ' the resident file has no RES row above zero.
            RiskSumRes1 = System.Math.Round(RiskSumRes1 * 1000000, 1)
            ' Worked trace: a RES maximum of 8.34E-06 becomes 8.34 per million, and then 8.3.
            stemp = stemp.Replace("@R01", RiskSumRes1.ToString)

            ' @R02 and @R04 both take the resident distance exactly as typed, with no parsing or
            ' rounding.
            stemp = stemp.Replace("@R02", GF.ReceptorScreen.txtResidentDist.Text)

            ' The RES chronic maximum gets the same two-decimal rounding as the rings; for
            ' example, 0.0762 becomes 0.08.
            HazardRes2 = System.Math.Round(HazardRes2, 2)
            stemp = stemp.Replace("@R03", HazardRes2.ToString)
            ' The same resident distance fills both @R02 and @R04, so the cancer and chronic RES
            ' entries show one distance.
            stemp = stemp.Replace("@R04", GF.ReceptorScreen.txtResidentDist.Text)

            ' This is the highest WORK cancer risk, per million. @W02 and @W04 take the worker
            ' distance exactly as typed.
            RiskSumW1 = System.Math.Round(RiskSumW1 * 1000000, 1)
            ' This uses the same scaling as @R01: a WORK maximum of 1.17E-06 gives 1.17, which is
            ' shown as 1.2.
            stemp = stemp.Replace("@W01", RiskSumW1.ToString)
            stemp = stemp.Replace("@W02", GF.ReceptorScreen.txtWorkerDist.Text)

            ' The WORK hazard comes from the worker chronic file and is rounded to two decimals,
            ' like the rings.
            HazardW2 = System.Math.Round(HazardW2, 2)
            stemp = stemp.Replace("@W03", HazardW2.ToString)
            stemp = stemp.Replace("@W04", GF.ReceptorScreen.txtWorkerDist.Text)

            ' RiskSumRS1 still holds the raw overall maximum from the resident cancer scan and is
            ' scaled here for the first time; for example, 2.71E-05 gives 27.1.
            RiskSumRS1 = System.Math.Round(RiskSumRS1 * 1000000, 1)
            ' When the winning id is RES or a listed ring, @P01 equals that receptor's @R01 or @B
            ' value, because both hold the same maximum and are rounded the same way.
            stemp = stemp.Replace("@P01", RiskSumRS1.ToString)
            ' When the overall maximum came from the RES or WORK receptor, the distance typed on
            ' the receptor screen is shown instead of a ring id. Any other NETID is taken to end
            ' in one trailing character that is dropped.
            If NetIDRS1 = "RES" Then
                ' The overall maximum came from a RES row here, so @P02 shows the typed resident
                ' distance instead of a trimmed id.
                stemp = stemp.Replace("@P02", GF.ReceptorScreen.txtResidentDist.Text)
            ElseIf NetIDRS1 = "WORK" Then
                ' This branch runs only when the resident cancer file itself contains a WORK row
                ' that beat every other row, because the overall test reads that file alone.
                stemp = stemp.Replace("@P02", GF.ReceptorScreen.txtWorkerDist.Text)
            Else
                ' NetIDRS1 holds the NETID of the single highest resident cancer row. Dropping its
                ' last character turns a ring id such as "350M" into "350". If no row had a
                ' RISK_SUM above zero, NetIDRS1 is still "" and is left empty.
                If NetIDRS1 <> "" Then NetIDRS1 = NetIDRS1.Remove(NetIDRS1.Length - 1, 1)
                ' Every id that reaches this point loses exactly one character, whatever that
                ' character is. An id one character long becomes "".
                stemp = stemp.Replace("@P02", NetIDRS1)
            End If

            ' The overall chronic hazard is rounded to two decimals before its id is handled; for
            ' example, 0.1349 gives 0.13.
            HazardR2 = System.Math.Round(HazardR2, 2)
            ' When the winning id is RES or a listed ring, @P03 equals that receptor's @R03 or @C
            ' value, because both hold the same maximum and are rounded the same way.
            stemp = stemp.Replace("@P03", HazardR2.ToString)
            ' Mirrors the @P02 choice for the chronic hazard. RES and WORK show the typed receptor
            ' distance, and ring ids lose their last character.
            If NetIDR2 = "RES" Then
                ' RES here means the resident chronic file's highest hazard came from its own RES
                ' row.
                stemp = stemp.Replace("@P04", GF.ReceptorScreen.txtResidentDist.Text)
            ElseIf NetIDR2 = "WORK" Then
                ' This branch runs only when the resident chronic file contains a WORK row whose
                ' hazard beat every other row.
                stemp = stemp.Replace("@P04", GF.ReceptorScreen.txtWorkerDist.Text)
            Else
                ' Same step as for @P02, applied to the resident chronic file: "1150M" becomes
                ' "1150". If no RESP value in that file was above zero, NetIDR2 is "" and is left
                ' empty.
                If NetIDR2 <> "" Then NetIDR2 = NetIDR2.Remove(NetIDR2.Length - 1, 1)
                stemp = stemp.Replace("@P04", NetIDR2)
            End If

            ' The fully filled template is written in one call. Close flushes it to disk before
            ' OpenSummaryFile runs.
            sw.Write(stemp)
            sw.Close()

        Catch ex As Exception
            ' The report file is released, the full exception text is shown first, then a generic
            ' message, and the report is not opened.
            If sw IsNot Nothing Then sw.Close()
            MsgBox(ex.ToString())
            ' MsgBox is modal, so this second box appears only after the user dismisses the first
            ' one.
            MsgBox("Error writing summary report.")
            ' If the failure came after the writer was created, the report file is left in place.
            ' It is empty unless sw.Write had already run.
            Return
        End Try

        ' This runs only after a successful write. Every failure above returns before it.
        OpenSummaryFile()
    End Sub
End Class

' Builds an HTML summary report from four comma-separated risk result files in the project output
' folder, and then opens it. CreateCancerRiskReport2 loads each file into its own DataTable and
' scans the rows for the largest value in each receptor group. It scales and rounds those maxima,
' then puts them and many screen inputs in place of @-prefixed tokens in a template read from the
' application folder. Both methods build the project folder path from the same two project-screen
' fields, so the report is written to the place OpenSummaryFile later looks. The report method
' calls OpenSummaryFile only after a successful write, and OpenSummaryFile checks for the file
' itself before opening it.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO


Partial Public Class RunAERMODHARPScreen


    ''' <summary>
    ''' A bad data line in any input file shows a format message and returns before the report file
    ''' is created. A failure after that, or a missing input file, is caught by the outer handler,
    ''' which shows the exception and returns before the report is opened.
    ''' </summary>
    Public Sub CreateCancerRiskReport2()



        ' These hold the maxima found by the row scans. Each starts at 0, so only a positive value
        ' can replace it, and a group with no positive row is reported as 0.
        Dim WorkerCancer As Double

        Dim ResAdjCancer As Double
        Dim FAH1Cancer As Double
        Dim FAH2Cancer As Double
        Dim FAH3Cancer As Double
        Dim FAH4Cancer As Double
        Dim FAH5Cancer As Double

        Dim ResAdjWorkerCancer As Double
        Dim FAH1WorkerCancer As Double
        Dim FAH2WorkerCancer As Double
        Dim FAH3WorkerCancer As Double
        Dim FAH4WorkerCancer As Double
        Dim FAH5WorkerCancer As Double

        ' ResChronic holds the overall chronic maximum across all groups. WorkerChronic holds the
        ' maximum over WORK rows only.
        Dim ResChronic As Double
        Dim WorkerChronic As Double

        Dim ResAdjChronic As Double
        Dim FAH1Chronic As Double
        Dim FAH2Chronic As Double
        Dim FAH3Chronic As Double
        Dim FAH4Chronic As Double
        Dim FAH5Chronic As Double
        Dim FAH6Chronic As Double

        Dim FAH1WorkerChronic As Double
        Dim FAH2WorkerChronic As Double
        Dim FAH3WorkerChronic As Double
        Dim FAH4WorkerChronic As Double
        Dim FAH5WorkerChronic As Double
        Dim FAH6WorkerChronic As Double


        Dim MaxResAdjCancer As Double 'Find max ground-level cancer risk for any population and show distance to stack.
        Dim MaxResCancer As Double
        ' Receptor ID of the row holding MaxResAdjCancer. It stays empty if no row in the resident
        ' cancer file has a positive RISK_SUM.
        Dim MaxResAdjNetID As String = ""


        ' Concentrations are taken from the same row as each resident cancer maximum, so a
        ' reported value and its risk always come from one line of the file.
        Dim ResAdjConc As Double
        Dim FAH1Conc As Double
        Dim FAH2Conc As Double
        Dim FAH3Conc As Double
        Dim FAH4Conc As Double
        Dim FAH5Conc As Double

        Dim RiskSum As Double
        Dim NetID As String
        Dim Conc As Double


        Dim Res1CancerRiskFile As String
        Dim Worker1CancerRiskFile As String
        Dim Res2NCChronicRiskFile As String
        Dim Worker2NCChronicRiskFile As String

        Dim ReportTemplate As String

        ' Each table starts with no columns and gets them from its file's header line below.
        Dim Res1Table As New DataTable With {.Locale = Globalization.CultureInfo.InvariantCulture}
        Dim Res2Table As New DataTable With {.Locale = Globalization.CultureInfo.InvariantCulture}
        Dim Worker1Table As New DataTable With {.Locale = Globalization.CultureInfo.InvariantCulture}
        Dim Worker2Table As New DataTable With {.Locale = Globalization.CultureInfo.InvariantCulture}


        Dim ProjectFolder As String
        ' All four input files and the report live in this folder. For example, output "D:\Out"
        ' and name "Site1" give "D:\Out\Site1". OpenSummaryFile rebuilds the same path, so the two
        ' must be changed together.
        ProjectFolder = GF.ProjectScreen.txtProjectOutput.Text + "\" + GF.ProjectScreen.txtProjectName.Text


        Res1CancerRiskFile = ProjectFolder + "\Res1CancerRisk.csv"
        Worker1CancerRiskFile = ProjectFolder + "\Worker1CancerRisk.csv"
        Res2NCChronicRiskFile = ProjectFolder + "\Res2NCChronicRisk.csv"
        Worker2NCChronicRiskFile = ProjectFolder + "\Worker2NCChronicRisk.csv"

        ' BeginLoadData suspends notifications, index upkeep and constraints while rows are added.
        ' The matching EndLoadData after each file turns them back on.
        Res1Table.Clear()
        Res1Table.BeginLoadData()

        Worker1Table.Clear()
        Worker1Table.BeginLoadData()

        Res2Table.Clear()
        Res2Table.BeginLoadData()

        Worker2Table.Clear()
        Worker2Table.BeginLoadData()

        ' Position of the current header field, used by the Select Case to choose a column type.
        ' It must be reset to 0 before each file's header is read, or the positions would run on
        ' from the previous file.
        Dim ColumnCounter As Integer = 0

        ' Declared outside the Try so that the Catch can close it if a later step throws.
        Dim ReportFile As StreamWriter = Nothing
        Try

            'Read and input File 1 - Res1CancerRisk
            Using Res1Parser As TextFieldParser = New TextFieldParser(Res1CancerRiskFile)
                Dim currentRow1 As String()
                'Set parser delimeters
                Res1Parser.TextFieldType = FieldType.Delimited
                Res1Parser.Delimiters = New String() {","}

                ' The first line of each file is read and thrown away. Only the second line
                ' supplies the column names used by the scans below.
                currentRow1 = Res1Parser.ReadFields()
                currentRow1 = Res1Parser.ReadFields()   '2nd read includes headers

                'Loop through fields in file storing line by line
                If Res1Table.Columns.Count = 0 Then
                    For Each field As String In currentRow1
                        Select Case ColumnCounter
                            ' Positions listed here become Double columns, and every other
                            ' position becomes String. For a ten-field header, positions 0, 3 to 6
                            ' and 8 are numeric, and positions 1, 2, 7 and 9 are text.
                            Case 0, 3, 4, 5, 6, 8, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22
                                Res1Table.Columns.Add(field, Type.GetType("System.Double"))
                            Case Else
                                Res1Table.Columns.Add(field, Type.GetType("System.String"))
                        End Select
                        ColumnCounter += 1
                    Next
                End If
                Do Until Res1Parser.EndOfData
                    ' A missing file is not caught by this Try, because the parser constructor
                    ' throws before the loop starts and the outer handler reports it.
                    Try
                        currentRow1 = Res1Parser.ReadFields()
                        ' Rows.Add converts each text field to its column's type. A field that
                        ' cannot be converted, or a line with more fields than the header has,
                        ' throws here. A shorter line leaves its trailing columns empty (DBNull).
                        Res1Table.Rows.Add(currentRow1)
                    Catch ex As Exception
                        ' The message appears at the first bad line and the method returns at
                        ' once. The Using block still disposes the parser, and no report file is
                        ' touched.
                        MessageBox.Show("This file does not appear to be in the correct format or is missing.")
                        Exit Sub
                    End Try
                Loop
            End Using

            Res1Table.AcceptChanges()
            Res1Table.EndLoadData()


            ColumnCounter = 0

            'Read and input File 2 - Worker1CancerRiskFile
            Using Worker1Parser As TextFieldParser = New TextFieldParser(Worker1CancerRiskFile)
                Dim currentRow1 As String()
                'Set parser delimeters
                Worker1Parser.TextFieldType = FieldType.Delimited
                Worker1Parser.Delimiters = New String() {","}


                ' Same layout as the resident cancer file: one discarded line, then the header,
                ' with the same numeric positions.
                currentRow1 = Worker1Parser.ReadFields()
                currentRow1 = Worker1Parser.ReadFields()   '2nd read includes headers

                'Loop through fields in file storing line by line
                If Worker1Table.Columns.Count = 0 Then
                    For Each field As String In currentRow1
                        Select Case ColumnCounter
                            Case 0, 3, 4, 5, 6, 8, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22
                                Worker1Table.Columns.Add(field, Type.GetType("System.Double"))
                            Case Else
                                Worker1Table.Columns.Add(field, Type.GetType("System.String"))
                        End Select
                        ColumnCounter += 1
                    Next
                End If
                Do Until Worker1Parser.EndOfData
                    Try
                        currentRow1 = Worker1Parser.ReadFields()
                        Worker1Table.Rows.Add(currentRow1)
                    Catch ex As Exception
                        MessageBox.Show("This file does not appear to be in the correct format or is missing")
                        Exit Sub
                    End Try
                Loop
            End Using

            Worker1Table.AcceptChanges()
            Worker1Table.EndLoadData()


            'Create column headers from first line of data.
            ColumnCounter = 0

            'Read and input File 3 - Res2NCChronicRiskFile
            Using Res2Parser As TextFieldParser = New TextFieldParser(Res2NCChronicRiskFile)
                Dim currentRow1 As String()
                'Set parser delimeters
                Res2Parser.TextFieldType = FieldType.Delimited
                Res2Parser.Delimiters = New String() {","}

                currentRow1 = Res2Parser.ReadFields()
                currentRow1 = Res2Parser.ReadFields()   '2nd read includes headers

                'Loop through fields in file storing line by line
                If Res2Table.Columns.Count = 0 Then
                    For Each field As String In currentRow1
                        Select Case ColumnCounter
                            ' This file type has a wider numeric set: 0, 3 to 6, 9 to 22 and 24 to
                            ' 35. Positions 1, 2, 7, 8 and 23, and any position past 35, stay
                            ' String.
                            Case 0, 3, 4, 5, 6, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35
                                Res2Table.Columns.Add(field, Type.GetType("System.Double"))
                            Case Else
                                Res2Table.Columns.Add(field, Type.GetType("System.String"))
                        End Select
                        ColumnCounter += 1
                    Next
                End If
                Do Until Res2Parser.EndOfData
                    Try
                        currentRow1 = Res2Parser.ReadFields()
                        Res2Table.Rows.Add(currentRow1)
                    Catch ex As Exception
                        MessageBox.Show("This file does not appear to be in the correct format or is missing")
                        Exit Sub
                    End Try
                Loop
            End Using

            Res2Table.AcceptChanges()
            Res2Table.EndLoadData()

            'Create column headers from first line of data.
            ColumnCounter = 0

            'Read and input File 4 - Worker2NCChronicRiskFile
            Using Worker2Parser As TextFieldParser = New TextFieldParser(Worker2NCChronicRiskFile)
                Dim currentRow1 As String()
                'Set parser delimeters
                Worker2Parser.TextFieldType = FieldType.Delimited
                Worker2Parser.Delimiters = New String() {","}


                ' Same header layout and numeric positions as the resident chronic file above.
                currentRow1 = Worker2Parser.ReadFields()
                currentRow1 = Worker2Parser.ReadFields()   '2nd read includes headers

                'Loop through fields in file storing line by line
                If Worker2Table.Columns.Count = 0 Then
                    For Each field As String In currentRow1
                        Select Case ColumnCounter
                            Case 0, 3, 4, 5, 6, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35
                                Worker2Table.Columns.Add(field, Type.GetType("System.Double"))
                            Case Else
                                Worker2Table.Columns.Add(field, Type.GetType("System.String"))
                        End Select
                        ColumnCounter += 1
                    Next
                End If
                Do Until Worker2Parser.EndOfData
                    Try
                        currentRow1 = Worker2Parser.ReadFields()
                        Worker2Table.Rows.Add(currentRow1)
                    Catch ex As Exception
                        MessageBox.Show("This file does not appear to be in the correct format or is missing")
                        Exit Sub
                    End Try
                Loop
            End Using

            Worker2Table.AcceptChanges()
            Worker2Table.EndLoadData()

            ' The template is read whole into memory. Each Replace returns a new string with every
            ' occurrence of its token filled, so a token may appear any number of times in the
            ' template.
            ReportTemplate = My.Computer.FileSystem.ReadAllText(GF.AppPath + "\DICEReportTemplate2.htm")

            ' Creating the writer creates or empties the report file at once, before any token is
            ' filled.
            ReportFile = New StreamWriter(ProjectFolder & "\DICESummaryReport.htm")

            ' Screen text is copied exactly as typed, with no number formatting or checking.
            ReportTemplate = ReportTemplate.Replace("@Q01", GF.ProjectScreen.txtProjectName.Text)
            ReportTemplate = ReportTemplate.Replace("@Q02", GF.ProjectScreen.cbAgency.Text)
            ReportTemplate = ReportTemplate.Replace("@Q03", GF.ProjectScreen.txtProjectOutput.Text)
            ' DateTime.Now.ToString formats the run time in the current culture's date and time
            ' pattern.
            ReportTemplate = ReportTemplate.Replace("@Q04", DateTime.Now.ToString)
            ReportTemplate = ReportTemplate.Replace("@Q05", GF.ProjectScreen.txtInventoryYear.Text)
            ReportTemplate = ReportTemplate.Replace("@Q06", GF.DICEVersion)


            ReportTemplate = ReportTemplate.Replace("@Q08", GF.ProjectScreen.txtSurfaceMet.Text)
            ReportTemplate = ReportTemplate.Replace("@Q09", GF.ProjectScreen.txtProfileMet.Text)
            ReportTemplate = ReportTemplate.Replace("@Q10", GF.ProjectScreen.txtBaseElev.Text)

            ' "Urban" is written whenever the rural option is not checked.
            If GF.ProjectScreen.rbRural.Checked = True Then
                ReportTemplate = ReportTemplate.Replace("@Q11", "Rural")
            Else
                ReportTemplate = ReportTemplate.Replace("@Q11", "Urban")
            End If


            If GF.ProjectScreen.chkBuildingDownwash.Checked = True Then
                Dim DownwashText As String
                Dim BuildingDistance As Double
                Dim XDimension As Double
                Dim YDimension As Double
                Dim BuildingHeight As Double
                Dim RelPos As Double

                ' Val reads the leading number in each text and gives 0 when there is none. So
                ' "12.5 m" gives 12.5, and an empty box gives 0.
                BuildingDistance = Val(GF.BuildingScreen.txtBuildingDistance.Text)
                XDimension = Val(GF.BuildingScreen.txtBuildingXdim.Text)
                YDimension = Val(GF.BuildingScreen.txtBuildingYdim.Text)
                BuildingHeight = Val(GF.BuildingScreen.txtBuildingHeight.Text)
                RelPos = Val(GF.BuildingScreen.cbBuildingPosition.SelectedItem)

                ' Pipe characters separate the building fields within the single value that
                ' replaces @Q12.
                DownwashText = "Yes | **Building Information** | Rel. Position from Stack: " + RelPos.ToString + " | Distance from Stack (m): " + BuildingDistance.ToString + _
                    " | Bldg Hgt (m): " + BuildingHeight.ToString + " | Bldg X Dim (m): " + XDimension.ToString + " | Bldg Y Dim (m): " + YDimension.ToString
                ReportTemplate = ReportTemplate.Replace("@Q12", DownwashText)

            Else
                ReportTemplate = ReportTemplate.Replace("@Q12", "No")
            End If


            ReportTemplate = ReportTemplate.Replace("@Q14", GF.EngineScreen.txtEngineHP.Text)
            ReportTemplate = ReportTemplate.Replace("@Q15", GF.EngineScreen.txtEngineLoadFactor.Text)
            ReportTemplate = ReportTemplate.Replace("@Q16", GF.EngineScreen.txtEngineAnnualUsage.Text)

            ' @Q7 is filled after the @Q1x tokens. Because Replace matches anywhere, @Q7 would
            ' also match the start of any @Q70 to @Q79 token, and this method fills none of those.
            ReportTemplate = ReportTemplate.Replace("@Q7", GF.EngineScreen.cbEngineAnnualUsageUnits.Text)

            ReportTemplate = ReportTemplate.Replace("@Q17", GF.EngineScreen.txtDieselEF.Text)
            ' @Q13 carries the emission factor units and is filled next to the factor itself.
            ReportTemplate = ReportTemplate.Replace("@Q13", GF.EngineScreen.cbDieselEFUnits.Text)
            ReportTemplate = ReportTemplate.Replace("@Q18", GF.EngineScreen.txtDieselEmissions.Text)
            ReportTemplate = ReportTemplate.Replace("@Q19", GF.EngineScreen.txtStackHeight.Text)
            ReportTemplate = ReportTemplate.Replace("@Q20", GF.EngineScreen.txtStackDiameter.Text)
            ReportTemplate = ReportTemplate.Replace("@Q21", GF.EngineScreen.txtStackTemp.Text)
            ReportTemplate = ReportTemplate.Replace("@Q22", GF.EngineScreen.txtStackVelocity.Text)

            If GF.ReceptorScreen.chkDistrictRiskDefaults.Checked = True Then
                ReportTemplate = ReportTemplate.Replace("@Q24", "Yes")
            Else
                ReportTemplate = ReportTemplate.Replace("@Q24", "No")
            End If

            ReportTemplate = ReportTemplate.Replace("@Q25", GF.RiskScreen.txtFlagpole.Text)
            ' @Q26 and the two "Inhalation Only" pathway tokens are fixed text, not screen values.
            ReportTemplate = ReportTemplate.Replace("@Q26", "NA")
            ReportTemplate = ReportTemplate.Replace("@Q27", GF.RiskScreen.cbResED.Text)
            ReportTemplate = ReportTemplate.Replace("@Q28", GF.RiskScreen.cbResIntakeRate.Text)

            If GF.RiskScreen.chkFAH16Less.Checked = True Then
                ReportTemplate = ReportTemplate.Replace("@Q29", "Yes")
            Else
                ReportTemplate = ReportTemplate.Replace("@Q29", "No")
            End If

            If GF.RiskScreen.chkFAH16Greater.Checked = True Then
                ReportTemplate = ReportTemplate.Replace("@Q30", "Yes")
            Else
                ReportTemplate = ReportTemplate.Replace("@Q30", "No")
            End If

            If GF.RiskScreen.chkRes8Hr.Checked = True Then
                ReportTemplate = ReportTemplate.Replace("@Q31", "Yes")
            Else
                ReportTemplate = ReportTemplate.Replace("@Q31", "No")
            End If

            ReportTemplate = ReportTemplate.Replace("@Q32", "Inhalation Only")
            ReportTemplate = ReportTemplate.Replace("@Q33", GF.RiskScreen.cbWorkerED.Text)
            ReportTemplate = ReportTemplate.Replace("@Q34", GF.RiskScreen.cbWorkerIntakeRate.Text)

            If GF.RiskScreen.chkWorker8Hr.Checked = True Then
                ReportTemplate = ReportTemplate.Replace("@Q35", "Yes")
            Else
                ReportTemplate = ReportTemplate.Replace("@Q35", "No")
            End If

            ReportTemplate = ReportTemplate.Replace("@Q36", "Inhalation Only")

            '**** Find max risk for FAH receptors

            Dim FAH1RiskName As String = ""
            Dim FAH2RiskName As String = ""
            Dim FAH3RiskName As String = ""
            Dim FAH4RiskName As String = ""
            Dim FAH5RiskName As String = ""
            Dim FAH6RiskName As String = ""

            ' Each checked distance becomes a receptor ID by adding "M" to its text, so "250"
            ' gives "250M". This must match the NETID text for a row to count in the scans below.
            ' An unchecked distance gets "NA", which only a row whose NETID reads "NA" would
            ' match.
            If GF.ReceptorScreen.chkDist1.Checked = True Then FAH1RiskName = GF.ReceptorScreen.txtDist1.Text + "M" Else FAH1RiskName = "NA"
            If GF.ReceptorScreen.chkDist2.Checked = True Then FAH2RiskName = GF.ReceptorScreen.txtDist2.Text + "M" Else FAH2RiskName = "NA"
            If GF.ReceptorScreen.chkDist3.Checked = True Then FAH3RiskName = GF.ReceptorScreen.txtDist3.Text + "M" Else FAH3RiskName = "NA"
            If GF.ReceptorScreen.chkDist4.Checked = True Then FAH4RiskName = GF.ReceptorScreen.txtDist4.Text + "M" Else FAH4RiskName = "NA"
            If GF.ReceptorScreen.chkDist5.Checked = True Then FAH5RiskName = GF.ReceptorScreen.txtDist5.Text + "M" Else FAH5RiskName = "NA"
            If GF.ReceptorScreen.chkDist6.Checked = True Then FAH6RiskName = GF.ReceptorScreen.txtDist6.Text + "M" Else FAH6RiskName = "NA"


            '------------------------------------------------------------


            'ALL RES

            For Each dRow As DataRow In Res1Table.Rows

                ' Reading a column by name throws if the header lacks that name. Converting an
                ' empty (DBNull) field to Double also throws. Both cases reach the outer handler.
                RiskSum = dRow("RISK_SUM")
                NetID = dRow("NETID")
                Conc = dRow("Conc")

                ' Keeps the largest RISK_SUM over every row, whatever its receptor group. Because
                ' the test is strict, the first row wins a tie. For example, rows RES 2E-06 and
                ' 250M 5E-06 leave 5E-06 with ID "250M".
                If RiskSum > MaxResAdjCancer Then
                    MaxResAdjCancer = RiskSum
                    MaxResAdjNetID = NetID
                End If

                ' MaxResCancer takes only RES rows and feeds the adjusted resident result @R01.
                If RiskSum > MaxResCancer And NetID = "RES" Then
                    MaxResCancer = RiskSum
                End If

                ' In this file the first distance receptor feeds ResAdjCancer and its
                ' concentration, the second feeds FAH1Cancer, and so on, until the sixth feeds
                ' FAH5Cancer.
                If RiskSum > ResAdjCancer And NetID = FAH1RiskName Then
                    ResAdjCancer = RiskSum
                    ResAdjConc = Conc
                End If

                If RiskSum > FAH1Cancer And NetID = FAH2RiskName Then
                    FAH1Cancer = RiskSum
                    FAH1Conc = Conc
                End If

                If RiskSum > FAH2Cancer And NetID = FAH3RiskName Then
                    FAH2Cancer = RiskSum
                    FAH2Conc = Conc
                End If

                If RiskSum > FAH3Cancer And NetID = FAH4RiskName Then
                    FAH3Cancer = RiskSum
                    FAH3Conc = Conc
                End If

                If RiskSum > FAH4Cancer And NetID = FAH5RiskName Then
                    FAH4Cancer = RiskSum
                    FAH4Conc = Conc
                End If

                If RiskSum > FAH5Cancer And NetID = FAH6RiskName Then
                    FAH5Cancer = RiskSum
                    FAH5Conc = Conc
                End If

            Next

            'ALL WORKER

            For Each dRow As DataRow In Worker1Table.Rows

                RiskSum = dRow("RISK_SUM")
                NetID = dRow("NETID")
                Conc = dRow("Conc")

                ' WorkerCancer takes only WORK rows and feeds @W01.
                If RiskSum > WorkerCancer And NetID = "WORK" Then
                    WorkerCancer = RiskSum
                End If

                ' The worker cancer scan uses the same pairing as the resident one: the first
                ' distance feeds ResAdjWorkerCancer, and the sixth feeds FAH5WorkerCancer.
                If RiskSum > ResAdjWorkerCancer And NetID = FAH1RiskName Then
                    ResAdjWorkerCancer = RiskSum
                End If

                If RiskSum > FAH1WorkerCancer And NetID = FAH2RiskName Then
                    FAH1WorkerCancer = RiskSum
                End If

                If RiskSum > FAH2WorkerCancer And NetID = FAH3RiskName Then
                    FAH2WorkerCancer = RiskSum
                End If

                If RiskSum > FAH3WorkerCancer And NetID = FAH4RiskName Then
                    FAH3WorkerCancer = RiskSum
                End If

                If RiskSum > FAH4WorkerCancer And NetID = FAH5RiskName Then
                    FAH4WorkerCancer = RiskSum
                End If

                If RiskSum > FAH5WorkerCancer And NetID = FAH6RiskName Then
                    FAH5WorkerCancer = RiskSum
                End If

            Next

            'NON-CANCER CHRONIC - RES

            Dim MaxResChronicRecp As String = ""

            For Each dRow As DataRow In Res2Table.Rows

                ' Chronic files are scanned on the RESP column rather than RISK_SUM, and RiskSum
                ' is reused to hold that value.
                RiskSum = dRow("RESP")
                NetID = dRow("NETID")
                Conc = dRow("Conc")

                ' Overall chronic maximum and its receptor ID, used later for @P03 and @P04. A tie
                ' keeps the first row's ID.
                If RiskSum > ResChronic Then
                    ResChronic = RiskSum
                    MaxResChronicRecp = NetID
                End If

                ' Here RES rows feed ResAdjChronic, and each distance n feeds FAHnChronic one to
                ' one, unlike the cancer scans above.
                If RiskSum > ResAdjChronic And NetID = "RES" Then
                    ResAdjChronic = RiskSum
                End If

                If RiskSum > FAH1Chronic And NetID = FAH1RiskName Then
                    FAH1Chronic = RiskSum
                End If

                If RiskSum > FAH2Chronic And NetID = FAH2RiskName Then
                    FAH2Chronic = RiskSum
                End If

                If RiskSum > FAH3Chronic And NetID = FAH3RiskName Then
                    FAH3Chronic = RiskSum
                End If

                If RiskSum > FAH4Chronic And NetID = FAH4RiskName Then
                    FAH4Chronic = RiskSum
                End If

                If RiskSum > FAH5Chronic And NetID = FAH5RiskName Then
                    FAH5Chronic = RiskSum
                End If

                If RiskSum > FAH6Chronic And NetID = FAH6RiskName Then
                    FAH6Chronic = RiskSum
                End If

            Next

            'NON-CANCER CHRONIC - WORK

            For Each dRow As DataRow In Worker2Table.Rows

                RiskSum = dRow("RESP")
                NetID = dRow("NETID")
                Conc = dRow("Conc")

                ' Worker chronic maxima: WORK rows go to WorkerChronic, and each distance n goes
                ' to FAHnWorkerChronic.
                If RiskSum > WorkerChronic And NetID = "WORK" Then
                    WorkerChronic = RiskSum
                End If

                If RiskSum > FAH1WorkerChronic And NetID = FAH1RiskName Then
                    FAH1WorkerChronic = RiskSum
                End If

                If RiskSum > FAH2WorkerChronic And NetID = FAH2RiskName Then
                    FAH2WorkerChronic = RiskSum
                End If

                If RiskSum > FAH3WorkerChronic And NetID = FAH3RiskName Then
                    FAH3WorkerChronic = RiskSum
                End If

                If RiskSum > FAH4WorkerChronic And NetID = FAH4RiskName Then
                    FAH4WorkerChronic = RiskSum
                End If

                If RiskSum > FAH5WorkerChronic And NetID = FAH5RiskName Then
                    FAH5WorkerChronic = RiskSum
                End If

                If RiskSum > FAH6WorkerChronic And NetID = FAH6RiskName Then
                    FAH6WorkerChronic = RiskSum
                End If

            Next

            'Cancer Risk

            ReportTemplate = ReportTemplate.Replace("@A01", ResAdjConc.ToString)
            ' These concentrations, and @A01 above, are written unrounded in the current culture's
            ' default Double format.
            ReportTemplate = ReportTemplate.Replace("@A02", FAH1Conc.ToString)
            ReportTemplate = ReportTemplate.Replace("@A03", FAH2Conc.ToString)
            ReportTemplate = ReportTemplate.Replace("@A04", FAH3Conc.ToString)
            ReportTemplate = ReportTemplate.Replace("@A05", FAH4Conc.ToString)
            ReportTemplate = ReportTemplate.Replace("@A06", FAH5Conc.ToString)

            ' Cancer risks are given per million and rounded to one decimal. For example,
            ' 3.456E-06 becomes 3.456 and then 3.5. Math.Round sends exact halves to the even
            ' digit.
            ResAdjCancer = Math.Round(ResAdjCancer * 1000000, 1)
            ReportTemplate = ReportTemplate.Replace("@B01", ResAdjCancer.ToString)

            FAH1Cancer = Math.Round(FAH1Cancer * 1000000, 1)
            ReportTemplate = ReportTemplate.Replace("@B02", FAH1Cancer.ToString)

            FAH2Cancer = Math.Round(FAH2Cancer * 1000000, 1)
            ReportTemplate = ReportTemplate.Replace("@B03", FAH2Cancer.ToString)

            FAH3Cancer = Math.Round(FAH3Cancer * 1000000, 1)
            ReportTemplate = ReportTemplate.Replace("@B04", FAH3Cancer.ToString)

            FAH4Cancer = Math.Round(FAH4Cancer * 1000000, 1)
            ReportTemplate = ReportTemplate.Replace("@B05", FAH4Cancer.ToString)

            FAH5Cancer = Math.Round(FAH5Cancer * 1000000, 1)
            ReportTemplate = ReportTemplate.Replace("@B06", FAH5Cancer.ToString)

            ResAdjWorkerCancer = Math.Round(ResAdjWorkerCancer * 1000000, 1)
            ReportTemplate = ReportTemplate.Replace("@D01", ResAdjWorkerCancer.ToString)

            FAH1WorkerCancer = Math.Round(FAH1WorkerCancer * 1000000, 1)
            ReportTemplate = ReportTemplate.Replace("@D02", FAH1WorkerCancer.ToString)

            FAH2WorkerCancer = Math.Round(FAH2WorkerCancer * 1000000, 1)
            ReportTemplate = ReportTemplate.Replace("@D03", FAH2WorkerCancer.ToString)

            FAH3WorkerCancer = Math.Round(FAH3WorkerCancer * 1000000, 1)
            ReportTemplate = ReportTemplate.Replace("@D04", FAH3WorkerCancer.ToString)

            FAH4WorkerCancer = Math.Round(FAH4WorkerCancer * 1000000, 1)
            ReportTemplate = ReportTemplate.Replace("@D05", FAH4WorkerCancer.ToString)

            FAH5WorkerCancer = Math.Round(FAH5WorkerCancer * 1000000, 1)
            ReportTemplate = ReportTemplate.Replace("@D06", FAH5WorkerCancer.ToString)

            'Chronic Haz Index
            FAH1Chronic = Math.Round(FAH1Chronic, 2)
            ' Chronic hazard indices are not scaled, only rounded to two decimals, so 0.0468 gives
            ' 0.05.
            ReportTemplate = ReportTemplate.Replace("@C01", FAH1Chronic.ToString)

            FAH2Chronic = Math.Round(FAH2Chronic, 2)
            ReportTemplate = ReportTemplate.Replace("@C02", FAH2Chronic.ToString)

            FAH3Chronic = Math.Round(FAH3Chronic, 2)
            ReportTemplate = ReportTemplate.Replace("@C03", FAH3Chronic.ToString)

            FAH4Chronic = Math.Round(FAH4Chronic, 2)
            ReportTemplate = ReportTemplate.Replace("@C04", FAH4Chronic.ToString)

            FAH5Chronic = Math.Round(FAH5Chronic, 2)
            ReportTemplate = ReportTemplate.Replace("@C05", FAH5Chronic.ToString)

            FAH6Chronic = Math.Round(FAH6Chronic, 2)
            ReportTemplate = ReportTemplate.Replace("@C06", FAH6Chronic.ToString)

            FAH1WorkerChronic = Math.Round(FAH1WorkerChronic, 2)
            ReportTemplate = ReportTemplate.Replace("@E01", FAH1WorkerChronic.ToString)

            FAH2WorkerChronic = Math.Round(FAH2WorkerChronic, 2)
            ReportTemplate = ReportTemplate.Replace("@E02", FAH2WorkerChronic.ToString)

            FAH3WorkerChronic = Math.Round(FAH3WorkerChronic, 2)
            ReportTemplate = ReportTemplate.Replace("@E03", FAH3WorkerChronic.ToString)

            FAH4WorkerChronic = Math.Round(FAH4WorkerChronic, 2)
            ReportTemplate = ReportTemplate.Replace("@E04", FAH4WorkerChronic.ToString)

            FAH5WorkerChronic = Math.Round(FAH5WorkerChronic, 2)
            ReportTemplate = ReportTemplate.Replace("@E05", FAH5WorkerChronic.ToString)

            FAH6WorkerChronic = Math.Round(FAH6WorkerChronic, 2)
            ReportTemplate = ReportTemplate.Replace("@E06", FAH6WorkerChronic.ToString)


            'Adjusted Risk Results

            MaxResCancer = Math.Round(MaxResCancer * 1000000, 1)

            ' The resident and worker results take their distance text from the receptor screen,
            ' not from the file rows.
            ReportTemplate = ReportTemplate.Replace("@R01", MaxResCancer.ToString)
            ReportTemplate = ReportTemplate.Replace("@R02", GF.ReceptorScreen.txtResidentDist.Text)

            ResAdjChronic = Math.Round(ResAdjChronic, 2)
            ReportTemplate = ReportTemplate.Replace("@R03", ResAdjChronic.ToString)

            ReportTemplate = ReportTemplate.Replace("@R04", GF.ReceptorScreen.txtResidentDist.Text)

            ' Worker results are scaled and rounded the same way as the resident ones: per million
            ' for cancer and two decimals for chronic.
            WorkerCancer = Math.Round(WorkerCancer * 1000000, 1)

            ReportTemplate = ReportTemplate.Replace("@W01", WorkerCancer.ToString)
            ReportTemplate = ReportTemplate.Replace("@W02", GF.ReceptorScreen.txtWorkerDist.Text)

            WorkerChronic = Math.Round(WorkerChronic, 2)

            ReportTemplate = ReportTemplate.Replace("@W03", WorkerChronic.ToString)
            ReportTemplate = ReportTemplate.Replace("@W04", GF.ReceptorScreen.txtWorkerDist.Text)


            ' Overall maximum across every receptor group in the resident cancer file, scaled the
            ' same way as the others.
            MaxResAdjCancer = Math.Round(MaxResAdjCancer * 1000000, 1)

            ReportTemplate = ReportTemplate.Replace("@P01", MaxResAdjCancer.ToString)

            'get rid of the trailing 1 for summary report max recp.

            If MaxResAdjNetID = "RES" Then

                ' A RES or WORK maximum is labelled with the resident or worker distance box. Any
                ' other ID is treated as a distance receptor ID.
                ReportTemplate = ReportTemplate.Replace("@P02", GF.ReceptorScreen.txtResidentDist.Text)

            ElseIf MaxResAdjNetID = "WORK" Then

                ReportTemplate = ReportTemplate.Replace("@P02", GF.ReceptorScreen.txtWorkerDist.Text)

            Else

                ' This drops the final character of the receptor ID, so a distance receptor named
                ' "100M" above becomes "100". MaxResAdjNetID is set only when some row's risk
                ' exceeds zero, and is otherwise left empty.
                If MaxResAdjNetID <> "" Then MaxResAdjNetID = MaxResAdjNetID.Remove((MaxResAdjNetID.Length - 1), 1)
                ReportTemplate = ReportTemplate.Replace("@P02", MaxResAdjNetID)

            End If

            ' @P03 and @P04 mirror @P01 and @P02 for the resident chronic file, using its overall
            ' RESP maximum.
            ResChronic = Math.Round(ResChronic, 2)

            ReportTemplate = ReportTemplate.Replace("@P03", ResChronic.ToString)

            If MaxResChronicRecp = "RES" Then

                ReportTemplate = ReportTemplate.Replace("@P04", GF.ReceptorScreen.txtResidentDist.Text)

            ElseIf MaxResChronicRecp = "WORK" Then

                ReportTemplate = ReportTemplate.Replace("@P04", GF.ReceptorScreen.txtWorkerDist.Text)

            Else

                ' The same trim applies here, and an empty ID is left empty in the same way.
                If MaxResChronicRecp <> "" Then MaxResChronicRecp = MaxResChronicRecp.Remove((MaxResChronicRecp.Length - 1), 1)
                ReportTemplate = ReportTemplate.Replace("@P04", MaxResChronicRecp)

            End If


            ' Distance texts fill the @DISTn headings. Unchecked distances show "NA", the same
            ' label given to their receptor IDs above.
            Dim DIST1, DIST2, DIST3, DIST4, DIST5, DIST6 As String
            DIST1 = GF.ReceptorScreen.txtDist1.Text
            DIST2 = GF.ReceptorScreen.txtDist2.Text
            DIST3 = GF.ReceptorScreen.txtDist3.Text
            DIST4 = GF.ReceptorScreen.txtDist4.Text
            DIST5 = GF.ReceptorScreen.txtDist5.Text
            DIST6 = GF.ReceptorScreen.txtDist6.Text


            If GF.ReceptorScreen.chkDist1.Checked = True Then
                ReportTemplate = ReportTemplate.Replace("@DIST1", DIST1)
            Else
                ReportTemplate = ReportTemplate.Replace("@DIST1", "NA")
            End If


            If GF.ReceptorScreen.chkDist2.Checked = True Then
                ReportTemplate = ReportTemplate.Replace("@DIST2", DIST2)
            Else
                ReportTemplate = ReportTemplate.Replace("@DIST2", "NA")
            End If


            If GF.ReceptorScreen.chkDist3.Checked = True Then
                ReportTemplate = ReportTemplate.Replace("@DIST3", DIST3)
            Else
                ReportTemplate = ReportTemplate.Replace("@DIST3", "NA")
            End If

            If GF.ReceptorScreen.chkDist4.Checked = True Then
                ReportTemplate = ReportTemplate.Replace("@DIST4", DIST4)
            Else
                ReportTemplate = ReportTemplate.Replace("@DIST4", "NA")
            End If

            If GF.ReceptorScreen.chkDist5.Checked = True Then
                ReportTemplate = ReportTemplate.Replace("@DIST5", DIST5)
            Else
                ReportTemplate = ReportTemplate.Replace("@DIST5", "NA")
            End If

            If GF.ReceptorScreen.chkDist6.Checked = True Then
                ReportTemplate = ReportTemplate.Replace("@DIST6", DIST6)
            Else
                ReportTemplate = ReportTemplate.Replace("@DIST6", "NA")
            End If

            ' The whole report is written at once and closed here. This point is reached only when
            ' every step above has succeeded.
            ReportFile.Write(ReportTemplate)
            ReportFile.Close()

        Catch ex As Exception
            ' Closing releases the file handle, which may leave the report empty. Exit Sub then
            ' skips OpenSummaryFile.
            If ReportFile IsNot Nothing Then ReportFile.Close()
            ' The full exception text, including its stack trace, is shown first, then a short
            ' summary line.
            MsgBox(ex.ToString)
            MsgBox("Error writing summary report.")
            Exit Sub
        End Try

        ' This runs only after a successful write, so a failed one does not open a report left by
        ' an earlier run.
        OpenSummaryFile()

    End Sub

    ''' <summary>
    ''' Opens the report only if it exists. The folder is rebuilt from the same project fields as in
    ''' CreateCancerRiskReport2, so it finds the file only while those fields are unchanged.
    ''' </summary>
    Public Sub OpenSummaryFile()

        Dim ProjectFolder As String
        ProjectFolder = GF.ProjectScreen.txtProjectOutput.Text + "\" + GF.ProjectScreen.txtProjectName.Text

        Dim SumFile As String
        SumFile = ProjectFolder + "\" + "DICESummaryReport.htm"

        If File.Exists(SumFile) Then
            ' Process.Start with a document path opens it in the program the system associates
            ' with .htm files.
            System.Diagnostics.Process.Start(SumFile)

        Else
            ' Shown when no report exists at that path, including when the project fields have
            ' changed since the report was written.
            MsgBox("The report has not been created.  Please complete Steps 1 and 2 first.")

        End If

    End Sub

End Class

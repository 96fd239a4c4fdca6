' Prepares and runs the risk step of a project: it reads header text from a plot file and met
' values from a met file, and drives an external risk calculator four times. CreatePeriodHeader
' copies the first eight lines of STK01.PLT into a header string, replacing some parts with fixed
' text and the current date and time. GetInfoSPCfile reads fixed-column numbers from the first two
' lines of a met file into GF fields as strings. RunRisk first checks for the step 1 concentration
' file, deletes old outputs and writes a list file. It then writes an input file and runs the
' calculator for each of four cases in a fixed order, stopping at the first failure. Every path is
' built from the project output folder and project name on GF.ProjectScreen.
Partial Public Class RunAERMODHARPScreen

    Public Function CreatePeriodHeader() As String

        ' create a header for the summary file
        Dim irec As Integer
        Dim strline As String
        Dim strheader As String

        irec = 1

        strheader = ""

        ' The file is read from the project folder, the same folder that RunRisk uses for its
        ' inputs and outputs.
        Dim sr As New System.IO.StreamReader(GF.ProjectScreen.txtProjectOutput.Text + "\" + GF.ProjectScreen.txtProjectName.Text + "\STK01.PLT")

        ' read each line of the file until end of file
        Do While sr.Peek() >= 0
            strline = sr.ReadLine()
            If irec = 1 Then
                strheader = Microsoft.VisualBasic.Left(strline, 18) + "  HARP GENERATED FILE                                                     " + Date.Now.ToString("MM/dd/y") + vbCrLf
            ElseIf irec = 2 Then
                strheader = strheader + Microsoft.VisualBasic.Left(strline, 92) + Date.Now.ToString("HH:mm:ss") + vbCrLf
            ElseIf irec < 4 Then
                strheader = strheader + strline + vbCrLf
            ElseIf irec = 4 Then
                strheader = strheader + "*         PLOT FILE OF PERIOD VALUES FOR SOURCE GROUP: ALL" + vbCrLf
            ElseIf irec > 4 And irec < 8 Then
                strheader = strheader + strline + vbCrLf
            ElseIf irec = 8 Then
                strheader = strheader + strline

            End If
            irec = irec + 1
            If irec = 9 Then Exit Do
        Loop

        sr.Close()

        Return strheader

    End Function

    ''' <summary>
    ''' Reads only the first two lines of the met file and stores the values in GF as strings for
    ''' later use.
    ''' </summary>
    Sub GetInfoSPCfile(ByVal filename As String)

        ' this is a bad assumption
        ' what if the version changed and that value is in a different position?
        ' try to be more dynamic in getting these values

        Dim isurf As Integer
        Dim iprof As Integer
        Dim ionsite As Integer
        Dim iversion As Integer

        Dim ysyear As Integer
        Dim ysmonth As Integer
        Dim ysday As Integer
        Dim yshour As Integer

        Dim strline As String

        Using sr As New System.IO.StreamReader(filename)

            strline = sr.ReadLine

            ' Mid is 1-based and Val reads leading digits after spaces, giving 0 for a blank
            ' field. For example, a field of "   12345   " becomes 12345 and then "12345".
            isurf = CInt(Val(Mid(strline, 54, 11)))
            iprof = CInt(Val(Mid(strline, 37, 11)))
            ionsite = CInt(Val(Mid(strline, 71, 11)))
            iversion = CInt(Val(Mid(strline, 93, 11)))

            GF.MetSurfaceNo = isurf.ToString
            GF.MetUpperNo = iprof.ToString
            GF.MetOnsiteNo = ionsite.ToString
            GF.MetVersion = iversion.ToString

            strline = sr.ReadLine

            ' This one uses CInt directly instead of Val, so two non-numeric characters here raise
            ' an error rather than giving 0.
            ysyear = CInt(Microsoft.VisualBasic.Left(strline, 2))
            ' Month, day and hour are parsed but never stored; only the year reaches GF.
            ysmonth = CInt(Val(Mid(strline, 3, 3)))
            ysday = CInt(Val(Mid(strline, 6, 3)))
            yshour = CInt(Val(Mid(strline, 13, 3)))

            ' Two-digit years below 70 go to the 2000s and the rest to the 1900s, so "12" becomes
            ' 2012 and "88" becomes 1988.
            If ysyear < 70 Then
                ysyear = ysyear + 2000
            Else
                ysyear = ysyear + 1900
            End If

            GF.MetYear = ysyear.ToString

        End Using

    End Sub

    Private Sub btnView_Click(sender As System.Object, e As System.EventArgs) Handles btnView.Click
        OpenSummaryFile()
    End Sub

    ''' <summary>
    ''' Each stage sets Label5 before it starts, and any stage that fails shows a message and
    ''' returns, so later stages and the Step2 flag are skipped.
    ''' </summary>
    Sub RunRisk()

        Dim projectpath As String

        projectpath = GF.ProjectScreen.txtProjectOutput.Text + "\" + GF.ProjectScreen.txtProjectName.Text

        ' make sure everything is done here
        Label5.Text = "Status:  Checking if concentration file exists"
        ' The concentration file written by step 1 must exist; without it nothing is deleted or
        ' run.
        If Not System.IO.File.Exists(projectpath + "\9901AnnualConc.txt") Then
            MsgBox("Cannot locate the concentration file.  Please complete Step 1 first.")
            Exit Sub
        End If

        Label5.Text = "Status:  Deleting old risk files"
        ' Each of the four cases has two outputs, a sum-by-receptor file and a per-receptor file.
        Dim fileresrisk As String = projectpath + "\ResCancerRiskSumByRec.csv"
        Dim fileresriskrec As String = projectpath + "\ResCancerRisk.csv"
        Dim fileworkcancerrisk As String = projectpath + "\WorkCancerRiskSumByRec.csv"
        Dim fileworkcancerriskrec As String = projectpath + "\WorkCancerRisk.csv"
        Dim fileresncrisk As String = projectpath + "\ResNCChronicRiskSumByRec.csv"
        Dim fileresncriskrec As String = projectpath + "\ResNCChronicRisk.csv"
        Dim fileworkncrisk As String = projectpath + "\WorkNCChronicRiskSumByRec.csv"
        Dim fileworkncriskrec As String = projectpath + "\WorkNCChronicRisk.csv"

        ' File.Delete does not throw for a missing file. One Try covers all eight deletes, so a
        ' failure on one, such as a file held open by another program, stops the run. Old outputs
        ' are cleared so stale results can't survive a failed run.
        Try
            System.IO.File.Delete(fileresrisk)
            System.IO.File.Delete(fileresriskrec)
            System.IO.File.Delete(fileworkcancerrisk)
            System.IO.File.Delete(fileworkcancerriskrec)
            System.IO.File.Delete(fileresncrisk)
            System.IO.File.Delete(fileresncriskrec)
            System.IO.File.Delete(fileworkncrisk)
            System.IO.File.Delete(fileworkncriskrec)
        Catch ex As Exception
            MsgBox("Operation stopped.  Error deleting old risk files.")
            Exit Sub
        End Try

        Dim strGLClist As String
        Dim filename As String

        Label5.Text = "Status:  Writing GLC list file"
        Try
            strGLClist = ""
            ' The list file goes in the application folder, not the project folder, and is
            ' overwritten on each run because append is False.
            filename = GF.AppPath() + "\DICEGLClist.csv"
            Dim strDICERecord As String = projectpath + "\9901AnnualConc.txt"
            Dim sw As New System.IO.StreamWriter(filename, False)
            ' The single line holds the concentration file path twice, then two empty fields, then
            ' 9901.
            strGLClist = strDICERecord + "," + strDICERecord + ",,,9901"
            sw.WriteLine(strGLClist)
            sw.Close()

        Catch ex As Exception
            MsgBox("Operation stopped.  Error writing GLC list file.")
            Exit Sub
        End Try

        Label5.Text = "Status:  Writing resident cancer HRA input file"
        BuildResHRAInputFileCancer()

        Label5.Text = "Status:  Running resident cancer risk calculations"
        Try
            ' The form is repainted so the new status text shows before the blocking wait below.
            Me.Refresh()

            Dim strFullFilePath As String = projectpath + "\ResCancerHRAInput.hra"
            Dim strHraFilePath As String

            strHraFilePath = GF.AppPath() + "\HRACalc.exe"

            Dim process As New Process
            ' The input path is wrapped in quotes so that spaces in the project folder don't split
            ' it into several arguments.
            Dim processStartInfo As New ProcessStartInfo(strHraFilePath, """" + strFullFilePath + """")

            process.StartInfo = processStartInfo
            process.Start()
            ' WaitForExit blocks the form until the calculator ends, so the four runs happen one
            ' after another and never overlap.
            process.WaitForExit()
            ' A calculator that ends with an error code is a failed run, like one that cannot start.
            If process.ExitCode <> 0 Then Throw New Exception("HRACalc exit code " & process.ExitCode)

        Catch ex As Exception
            MessageBox.Show("Error running resident cancer risk calculations")
            Exit Sub
        End Try

        Label5.Text = "Status:  Writing worker cancer HRA input file"
        BuildWorkerHRAInputFileCancer()

        Label5.Text = "Status:  Running worker cancer risk calculations"
        Try
            Me.Refresh()
            ' This repeats the resident cancer pattern, with the worker cancer input file.
            Dim strFullFilePath As String = projectpath + "\WorkerCancerHRAInput.hra"
            Dim strHraFilePath As String

            strHraFilePath = GF.AppPath() + "\HRACalc.exe"

            Dim process As New Process
            Dim processStartInfo As New ProcessStartInfo(strHraFilePath, """" + strFullFilePath + """")

            process.StartInfo = processStartInfo
            process.Start()
            process.WaitForExit()
            If process.ExitCode <> 0 Then Throw New Exception("HRACalc exit code " & process.ExitCode)

        Catch ex As Exception
            MessageBox.Show("Error running worker cancer risk calculations")
            Exit Sub
        End Try

        Label5.Text = "Status:  Writing resident chronic HRA input file"
        BuildResHRAInputFileChronic()

        Label5.Text = "Status:  Running resident chronic risk calculations"
        Try
            Me.Refresh()
            ' This repeats the same pattern, with the resident chronic input file.
            Dim strFullFilePath As String = projectpath + "\ResChronicHRAInput.hra"
            Dim strHraFilePath As String

            strHraFilePath = GF.AppPath() + "\HRACalc.exe"

            Dim process As New Process
            Dim processStartInfo As New ProcessStartInfo(strHraFilePath, """" + strFullFilePath + """")

            process.StartInfo = processStartInfo
            process.Start()
            process.WaitForExit()
            If process.ExitCode <> 0 Then Throw New Exception("HRACalc exit code " & process.ExitCode)

        Catch ex As Exception
            MessageBox.Show("Error running resident chronic risk calculations")
            Exit Sub
        End Try

        Label5.Text = "Status:  Writing worker chronic HRA input file"
        BuildWorkerHRAInputFileChronic()

        Label5.Text = "Status:  Running worker chronic risk calculations"
        Try
            Me.Refresh()
            ' This repeats the same pattern for the last case, the worker chronic input file.
            Dim strFullFilePath As String = projectpath + "\WorkerChronicHRAInput.hra"
            Dim strHraFilePath As String

            strHraFilePath = GF.AppPath() + "\HRACalc.exe"

            Dim process As New Process
            Dim processStartInfo As New ProcessStartInfo(strHraFilePath, """" + strFullFilePath + """")

            process.StartInfo = processStartInfo
            process.Start()
            process.WaitForExit()
            If process.ExitCode <> 0 Then Throw New Exception("HRACalc exit code " & process.ExitCode)

        Catch ex As Exception
            MessageBox.Show("Error running worker chronic risk calculations")
            Exit Sub
        End Try

        Label5.Text = "Status:  Completed"

        ' The finish button is enabled only on this path, after all four runs succeed.
        btnFinished.Enabled = True

        ' Step 2 is marked done only after all four calculations return without an error.
        INIConnect.INIWrite(projectpath + "\" + GF.ProjectScreen.txtProjectName.Text + ".dice", "STEPS", "Step2", "Y")

        ' The report is chosen by the receptor screen's default-grid option: report 1 when it is
        ' checked, report 2 otherwise.
        If GF.ReceptorScreen.rbDefaultGrid.Checked Then
            CreateCancerRiskReport1()
        Else
            CreateCancerRiskReport2()
        End If

    End Sub

    ''' <summary>
    ''' The Step 2 button runs the whole sequence on the UI thread.
    ''' </summary>
    Private Sub btnStep2_Click(sender As System.Object, e As System.EventArgs) Handles btnStep2.Click
        RunRisk()
    End Sub

End Class

Imports System.Globalization
Imports System.Text.RegularExpressions

Public Class Step2Tests

    ''' <summary>Rows of a risk file (after its title and header): NETID, Conc and the risk or hazard.</summary>
    Private Shared Function Risks(File As String) As List(Of (NetID As String, Conc As Double, Value As Double))
        ' The first two lines are skipped and fields are taken by position: index 2 as NetID, 5 as
        ' Conc and 6 as Value. Parsing uses the invariant culture, so the files are read with a
        ' decimal point whatever culture the calling thread has.
        Return IO.File.ReadAllLines(File).Skip(2).Select(Function(l) l.Split(","c)).Select(Function(f) (f(2), Double.Parse(f(5), CultureInfo.InvariantCulture), Double.Parse(f(6), CultureInfo.InvariantCulture))).ToList()
    End Function

    Private Shared Function Highest(File As String, NetID As String) As Double
        ' Max throws on an empty sequence, so an ID with no row in the file fails the test instead
        ' of returning a default.
        Return Risks(File).Where(Function(r) r.NetID = NetID).Max(Function(r) r.Value)
    End Function

    ''' <summary>The cells of the report's table row that starts with Label.</summary>
    Private Shared Function Cells(Report As String, Label As String) As String()
        ' The label must fill a whole th or td cell with no whitespace between tags, and only the
        ' first such row is used. Group 1 holds the row's remaining cells up to the first closing
        ' tr. When nothing matches, the value is empty and Cells returns an empty array.
        Dim Row = Regex.Match(Report, "<tr><t[hd]>" & Regex.Escape(Label) & "</t[hd]>(.*?)</tr>").Groups(1).Value
        Return Regex.Matches(Row, "<td>(.*?)</td>").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>Runs Step 1, then Step 2, whose report opening fails on this Mono.</summary>
    Private Shared Sub RunBothSteps()
        ' Finished and the status label are reset first, so the assertions below can only pass if
        ' this run's Step 2 set them again.
        GF.RunAERMODRiskScreen.btnFinished.Enabled = False
        GF.RunAERMODRiskScreen.Label5.Text = "Status:  Not completed"
        GF.RunAERMODRiskScreen.btnStep1.PerformClick()
        ' Step 2 throws when it opens the report it wrote. The two checks after this show that its
        ' work and status update were already done by then.
        Assert.Throws(Of System.ComponentModel.Win32Exception)(Sub() GF.RunAERMODRiskScreen.btnStep2.PerformClick())
        Assert.Equal("Status:  Completed", GF.RunAERMODRiskScreen.Label5.Text)
        Assert.True(GF.RunAERMODRiskScreen.btnFinished.Enabled)
    End Sub

    <Fact>
    Public Sub Step2AfterTheDefaultGridWritesTheRisksAndTheReport()
        ' Assigned inside the UI callback and read after it returns, so the file checks run
        ' outside the de-DE culture.
        Dim RunFolder As String = Nothing
        ' On a machine that writes a decimal comma, the report still reads the risk files' numbers.
        UI(Sub() InCulture("de-DE", Sub()
               ' An ampersand in the project name reaches the risk inputs as a name, not as markup.
               RunFolder = Step1Tests.FillRun("Risk & Co")
               RunBothSteps()
               ' Step 1's prompt is the only message recorded, so Step 2 raised no message box of
               ' its own.
               Assert.Equal({"GLCs have been calculated." & vbCrLf & "Would you like to calculate health risks now (Step 2)?"}, Messages)
               ' Step 3 opens the report that Step 2 wrote.
               Assert.Throws(Of System.ComponentModel.Win32Exception)(Sub() GF.RunAERMODRiskScreen.btnView.PerformClick())
           End Sub))
        Dim File = Function(Name As String) IO.Path.Combine(RunFolder, Name)
        For Each f In {"ResCancerHRAInput.hra", "WorkerCancerHRAInput.hra", "ResChronicHRAInput.hra", "WorkerChronicHRAInput.hra",
                       "Res1CancerRisk.csv", "Worker1CancerRisk.csv", "Res2NCChronicRisk.csv", "Worker2NCChronicRisk.csv"}
            Assert.True(IO.File.Exists(File(f)), f)
        Next
        Assert.Equal("Y", INIConnect.INIRead(File("Risk & Co.dice"), "STEPS", "Step2", ""))

        Dim Report = IO.File.ReadAllText(File("DICESummaryReport.htm"))
        ' The report shows its numbers as that machine writes them.
        Dim Shown = New CultureInfo("de-DE")
        Assert.DoesNotMatch("@[A-Z]", Report)
        ' Risk is scaled to per million, rounded to one decimal and written in German style, e.g.
        ' 1.27E-05 becomes 12.7 and is shown as "12,7".
        Dim PerMillion = Function(Risk As Double) Math.Round(Risk * 1000000, 1).ToString(Shown)
        ' The expected cell is the highest value among rows with NetID RES, followed by a fixed
        ' 100 m. The worker row below uses WORK rows and 200 m.
        Assert.Equal({PerMillion(Highest(File("Res1CancerRisk.csv"), "RES")) & " at 100 m"}, Cells(Report, "Resident Cancer Risk (per million)"))
        Assert.Equal({Math.Round(Highest(File("Worker2NCChronicRisk.csv"), "WORK"), 2).ToString(Shown) & " at 200 m"}, Cells(Report, "Worker Chronic Hazard Index"))
        ' The highest resident risk of all is shown with its ring's distance.
        Dim Top = Risks(File("Res1CancerRisk.csv")).OrderByDescending(Function(r) r.Value).First()
        Assert.EndsWith("M", Top.NetID)
        Assert.Equal({PerMillion(Top.Value) & " at " & Top.NetID.TrimEnd("M"c) & " m"}, Cells(Report, "Highest Cancer Risk (per million)"))
        ' Columns after the distance label hold, in order, the maximum concentration, resident
        ' cancer risk, resident chronic hazard, worker cancer risk and worker chronic hazard, so
        ' Ring(1) to Ring(4) are the four risk columns.
        Dim Ring = Cells(Report, "350")
        Assert.Equal(PerMillion(Highest(File("Res1CancerRisk.csv"), "350M")), Ring(1))
        Assert.Equal(Math.Round(Highest(File("Res2NCChronicRisk.csv"), "350M"), 2).ToString(Shown), Ring(2))
        Assert.Equal(PerMillion(Highest(File("Worker1CancerRisk.csv"), "350M")), Ring(3))
        Assert.Equal(Math.Round(Highest(File("Worker2NCChronicRisk.csv"), "350M"), 2).ToString(Shown), Ring(4))
        ' The concentration is formatted without rounding, unlike the risks.
        Assert.Equal(Risks(File("Res1CancerRisk.csv")).Where(Function(r) r.NetID = "4850M").Max(Function(r) r.Conc).ToString(Shown), Cells(Report, "4850")(0))
    End Sub

    <Fact>
    Public Sub Step2AfterACustomGridReportsTheSixDistances()
        Dim RunFolder As String = Nothing
        UI(Sub()
               RunFolder = Step1Tests.FillRun("CustomRisk")
               Dim r = GF.ReceptorScreen
               r.rbCustomGrid.Checked = True
               ' Each tuple is a checkbox, its distance box and the value to type. A box is
               ' checked only when its value is not empty, leaving three distances in use.
               Dim Boxes = {(r.chkDist1, r.txtDist1, "25"), (r.chkDist2, r.txtDist2, ""), (r.chkDist3, r.txtDist3, "60"),
                            (r.chkDist4, r.txtDist4, ""), (r.chkDist5, r.txtDist5, ""), (r.chkDist6, r.txtDist6, "900")}
               For Each b In Boxes
                   b.Item1.Checked = b.Item3 <> ""
                   b.Item2.Text = b.Item3
               Next
               RunBothSteps()
           End Sub)
        Dim Report = IO.File.ReadAllText(IO.Path.Combine(RunFolder, "DICESummaryReport.htm"))
        Assert.DoesNotMatch("@[A-Z]", Report)
        Dim Res = IO.Path.Combine(RunFolder, "Res1CancerRisk.csv")
        ' No InCulture wraps this test, so ToString() uses the current thread culture.
        Assert.Equal(Math.Round(Highest(Res, "60M") * 1000000, 1).ToString(), Cells(Report, "60")(1))
        Assert.Equal(Math.Round(Highest(IO.Path.Combine(RunFolder, "Worker2NCChronicRisk.csv"), "900M"), 2).ToString(), Cells(Report, "900")(4))
        ' Each unchecked distance gives a row labelled NA with five zero cells. Cells reads only
        ' the first such row, and the count below expects one row for each of the three blank
        ' boxes.
        Assert.Equal({"0", "0", "0", "0", "0"}, Cells(Report, "NA"))
        Assert.Equal(3, Regex.Matches(Report, "<tr><td>NA</td>").Count)
    End Sub

    <Fact>
    Public Sub Step2WithNoRiskAboveZeroStillWritesTheReport()
        Dim RunFolder As String = Nothing
        UI(Sub()
               RunFolder = Step1Tests.FillRun("NoRisk")
               ' Zero diesel emissions make every risk zero.
               GF.EngineScreen.txtDieselEmissions.Text = "0"
               RunBothSteps()
               Assert.Equal({"GLCs have been calculated." & vbCrLf & "Would you like to calculate health risks now (Step 2)?"}, Messages)
           End Sub)
        Dim Report = IO.File.ReadAllText(IO.Path.Combine(RunFolder, "DICESummaryReport.htm"))
        ' With no risk above zero, the distance is left blank, which gives two spaces before "m".
        Assert.Equal({"0 at  m"}, Cells(Report, "Highest Cancer Risk (per million)"))
    End Sub

    <Fact>
    Public Sub Step2AndStep3AskForTheStepsBeforeThem()
        UI(Sub()
               Step1Tests.FillRun("Early", False)
               ' Step 2 runs before Step 1, then View runs before Step 2. Each click records one
               ' message and goes no further.
               GF.RunAERMODRiskScreen.btnStep2.PerformClick()
               GF.RunAERMODRiskScreen.btnView.PerformClick()
               Assert.Equal({"Cannot locate the concentration file.  Please complete Step 1 first.",
                             "The report has not been created.  Please complete Steps 1 and 2 first."}, Messages)
           End Sub)
    End Sub

    <Fact>
    Public Sub FinishedClosesDICE()
        UI(Sub()
               Main.RunAERMODAndRiskToolStripMenuItem.PerformClick()
               ' Finished is enabled directly, so the test does not depend on a completed run.
               GF.RunAERMODRiskScreen.btnFinished.Enabled = True
               Assert.True(ClosesMain(Sub() GF.RunAERMODRiskScreen.btnFinished.PerformClick()))
           End Sub)
    End Sub

End Class

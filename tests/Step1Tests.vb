Imports System.Globalization

Public Class Step1Tests

    ''' <summary>Fills every screen for a run on the default grid with no flagpole and no downwash, and makes the run folder unless told not to.</summary>
    Friend Shared Function FillRun(Name As String, Optional MakeRunFolder As Boolean = True) As String
        ' Each call makes its own temp folder with both met files, so runs do not read each
        ' other's output.
        Dim Folder = ProjectFileTests.NewFolder(Name)
        ProjectFileTests.FillProject(Folder, Name, MakeRunFolder)
        GF.ProjectScreen.rbRural.Checked = True
        GF.ProjectScreen.chkBuildingDownwash.Checked = False
        Dim eng = GF.EngineScreen
        ' The 10 here is the emission rate that the concentration check in
        ' Step1OnTheDefaultGridWritesTheConcentrations scales by.
        eng.txtDieselEmissions.Text = "10"
        eng.cbStackOrientation.SelectedIndex = 1
        eng.txtStackHeight.Text = "3"
        eng.txtStackDiameter.Text = "0.11"
        eng.txtStackTemp.Text = "780"
        eng.txtStackVelocity.Text = "56.4"
        Dim r = GF.ReceptorScreen
        r.txtResidentDist.Text = "100"
        r.txtWorkerDist.Text = "200"
        r.rbDefaultGrid.Checked = True
        ' Checking the district defaults can overwrite risk settings, so the flagpole and 8-hour
        ' boxes are set after it.
        r.chkDistrictRiskDefaults.Checked = True
        GF.RiskScreen.txtFlagpole.Text = "0"
        For Each Box In {GF.RiskScreen.chkRes8Hr, GF.RiskScreen.chkWorker8Hr, GF.RiskScreen.chkResAF, GF.RiskScreen.chkWorkerAF}
            Box.Checked = False
        Next
        Main.RunAERMODAndRiskToolStripMenuItem.PerformClick()
        ' Checking the district defaults may have said that they were set.
        Messages.Clear()
        ' Returns the run folder Folder\Name, where Step 1 writes its files.
        Return IO.Path.Combine(Folder, Name)
    End Function

    ''' <summary>The receptor rows of an AERMOD plotfile or a file in its layout.</summary>
    Friend Shared Function Rows(File As String) As String()
        ' Lines starting with * are the plotfile header and blank lines are dropped, so index i is
        ' the i-th receptor.
        Return IO.File.ReadAllLines(File).Where(Function(l) Not l.StartsWith("*") AndAlso l.Trim() <> "").ToArray()
    End Function

    <Fact>
    Public Sub Step1OnTheDefaultGridWritesTheConcentrations()
        Dim RunFolder As String = Nothing
        ' On a machine that writes a decimal comma, the files for the other programs still use a point.
        UI(Sub() InCulture("de-DE", Sub()
               ' False leaves the run folder missing, so Step 1 first asks to create it, and the
               ' queued Yes answers that prompt.
               RunFolder = FillRun("Default", False)
               Answers.Enqueue(DialogResult.Yes)
               GF.RunAERMODRiskScreen.btnStep1.PerformClick()
               ' The expected prompt shows the run folder with a backslash before its name.
               Assert.Equal({RunFolder.Replace("/Default", "\Default") & " does not exist." & vbCr & "Do you want to create this directory?",
                             "GLCs have been calculated." & vbCrLf & "Would you like to calculate health risks now (Step 2)?"}, Messages)
               Assert.Equal("Status:  Completed", GF.RunAERMODRiskScreen.Label4.Text)
           End Sub))
        ' The project file is written into the run folder together with AERMOD's input, output and
        ' plotfile.
        For Each f In {"Default.dice", "AERMOD.inp", "AERMOD.out", "STK01.PLT"}
            Assert.True(IO.File.Exists(IO.Path.Combine(RunFolder, f)), f)
        Next
        ' A finished Step 1 records Y in the project file.
        Assert.Equal("Y", INIConnect.INIRead(IO.Path.Combine(RunFolder, "Default.dice"), "STEPS", "Step1", ""))
        Dim Plot = Rows(IO.Path.Combine(RunFolder, "STK01.PLT"))
        Dim Conc = Rows(IO.Path.Combine(RunFolder, "9901AnnualConc.txt"))
        ' Two rings of 72 for the resident and the worker, and 60 rings of the default grid.
        Assert.Equal(72 * 62, Plot.Length)
        Assert.Equal(Plot.Length, Conc.Length)
        ' Each row keeps the plotfile's first 28 characters (the X and Y columns) and everything
        ' from column 42 on; only the 14-character value between them is rewritten.
        For i = 0 To Plot.Length - 1
            Assert.Equal(Plot(i).Substring(0, 28), Conc(i).Substring(0, 28))
            Assert.Equal(Plot(i).Substring(42), Conc(i).Substring(42))
            ' The plotfile value is multiplied by 10 × 453.59 / 31,536,000, which turns 10 pounds
            ' per year into grams per second, so a plot value of 1 becomes about 0.00014384.
            Dim Expected = Double.Parse(Plot(i).Substring(28, 14), CultureInfo.InvariantCulture) * 10 * 453.59 / 31536000
            ' The ratio to the expected value must be 1 to five decimals, which leaves room for
            ' rounding in the written text.
            Assert.Equal(1, Double.Parse(Conc(i).Substring(28, 14), CultureInfo.InvariantCulture) / Expected, 5)
        Next
        ' Rows 0 to 143 are the resident and worker rings, so row 144 starts the default grid at
        ' 10M and the last row is its 4850M ring.
        Assert.EndsWith("10M", Conc(144).TrimEnd())
        Assert.EndsWith("4850M", Conc.Last().TrimEnd())
    End Sub

    <Fact>
    Public Sub Step1OnTheDefaultGridPutsTheFlagpoleIntoEveryRing()
        Dim RunFolder As String = Nothing
        UI(Sub()
               RunFolder = FillRun("DefaultFlag")
               ' Set after FillRun, so the district defaults checked there cannot reset it.
               GF.RiskScreen.txtFlagpole.Text = "1.2"
               GF.RunAERMODRiskScreen.btnStep1.PerformClick()
           End Sub)
        Dim Input = IO.File.ReadAllText(IO.Path.Combine(RunFolder, "AERMOD.inp"))
        ' The flagpole height replaces @FLAG on the GRIDPOLR lines, as the 4850M ring shows.
        Assert.DoesNotContain("@FLAG", Input)
        Assert.Contains("   GRIDPOLR 4850M FLAG  72 1.2", Input)
    End Sub

    <Fact>
    Public Sub Step1OnACustomGridWithAFlagpoleWritesOneNetworkPerDistance()
        Dim RunFolder As String = Nothing
        UI(Sub()
               RunFolder = FillRun("Custom")
               Dim r = GF.ReceptorScreen
               r.rbCustomGrid.Checked = True
               r.chkDist1.Checked = True
               r.txtDist1.Text = "25"
               r.chkDist2.Checked = False
               r.txtDist2.Text = "50"
               ' Only distances 1 and 5 stay checked; distance 2 has a value but is unchecked, so
               ' no 50M ring may appear.
               r.chkDist5.Checked = True
               r.txtDist5.Text = "75"
               For Each Box In {r.chkDist3, r.chkDist4, r.chkDist6}
                   Box.Checked = False
               Next
               GF.RiskScreen.txtFlagpole.Text = "1.5"
               GF.RunAERMODRiskScreen.btnStep1.PerformClick()
               Assert.Equal("Status:  Completed", GF.RunAERMODRiskScreen.Label4.Text)
           End Sub)
        Dim Input = IO.File.ReadAllText(IO.Path.Combine(RunFolder, "AERMOD.inp"))
        Assert.Contains("   FLAGPOLE 1.5", Input)
        Assert.Contains("   GRIDPOLR RES FLAG  72 1.5", Input)
        Assert.Contains("   GRIDPOLR 75M FLAG  01 1.5", Input)
        Assert.DoesNotContain("50M", Input)
        Dim Plot = Rows(IO.Path.Combine(RunFolder, "STK01.PLT"))
        ' Four rings of 72: resident, worker, 25M and 75M.
        Assert.Equal(72 * 4, Plot.Length)
        ' Exactly one ring of 72 receptors lies at 25M.
        Assert.Equal(72, Plot.Count(Function(l) l.TrimEnd().EndsWith(" 25M")))
    End Sub

    <Fact>
    Public Sub Step1WithDownwashRunsBPIPAndPutsTheBuildingIntoTheSources()
        Dim RunFolder As String = Nothing
        ' On a machine that writes a decimal comma, the files for the other programs still use a point.
        UI(Sub() InCulture("de-DE", Sub()
               RunFolder = FillRun("Downwash")
               GF.ProjectScreen.chkBuildingDownwash.Checked = True
               Dim b = GF.BuildingScreen
               b.cbBuildingPosition.SelectedIndex = 4
               b.txtBuildingDistance.Text = "10"
               b.txtBuildingHeight.Text = "8"
               b.txtBuildingXdim.Text = "20"
               b.txtBuildingYdim.Text = "15"
               GF.RunAERMODRiskScreen.btnStep1.PerformClick()
               ' Downwash is switched off again so that later fills of the project screen start
               ' without it.
               GF.ProjectScreen.chkBuildingDownwash.Checked = False
               Assert.Equal("Status:  Completed", GF.RunAERMODRiskScreen.Label4.Text)
           End Sub))
        ' Position 4 puts the building west of the stack, its near face 10 m away.
        Assert.Equal({"4  8", " -30 -7.5", " -30 7.5", " -10 7.5", " -10 -7.5"}, IO.File.ReadAllLines(IO.Path.Combine(RunFolder, "BPIP.inp")).Skip(6).Take(5))
        ' The building spans x from -10 to -30 (the 10 m distance plus the 20 m length) and y =
        ' ±7.5 (half of 15), with height 8.
        Dim Input = IO.File.ReadAllLines(IO.Path.Combine(RunFolder, "AERMOD.inp")).ToList()
        Dim Building = Input.FindIndex(Function(l) l.StartsWith("SO BUILDHGT STK01"))
        ' BUILDHGT for STK01 must fall between the SRCPARAM and SRCGROUP lines.
        Assert.InRange(Building, Input.FindIndex(Function(l) l.Contains("SRCPARAM")), Input.FindIndex(Function(l) l.Contains("SRCGROUP")))
    End Sub

    <Fact>
    Public Sub Step1StopsOnIncompleteInputsWithTheirMessages()
        ' Stop1 fills a fresh run, breaks one input, resets the status label, and expects exactly
        ' one message with the label still not completed, so the step stopped before finishing.
        Dim Stop1 = Sub(Change As Action, Message As String)
                        FillRun("Checks")
                        Change()
                        GF.RunAERMODRiskScreen.Label4.Text = "Status:  Not completed"
                        Messages.Clear()
                        GF.RunAERMODRiskScreen.btnStep1.PerformClick()
                        Assert.Equal({Message}, Messages)
                        Assert.Equal("Status:  Not completed", GF.RunAERMODRiskScreen.Label4.Text)
                    End Sub
        UI(Sub()
               Stop1(Sub() GF.ProjectScreen.txtBaseElev.Text = "", "Operation stopped.  Complete project information before proceeding.")
               Stop1(Sub() GF.EngineScreen.txtDieselEmissions.Text = "", "Operation stopped.  Complete diesel annual emissions before proceeding.")
               Stop1(Sub() GF.EngineScreen.cbStackOrientation.SelectedIndex = 0, "Operation stopped.  Complete engine and stack information before proceeding.")
               ' A worker distance of 0 is refused like a blank one.
               Stop1(Sub() GF.ReceptorScreen.txtWorkerDist.Text = "0", "Operation stopped.  Complete receptor information before proceeding and make sure the receptor distance is not zero.")
               Stop1(Sub()
                         GF.ReceptorScreen.rbCustomGrid.Checked = True
                         GF.ReceptorScreen.chkDist3.Checked = True
                         GF.ReceptorScreen.txtDist3.Text = ""
                     End Sub, "Operation stopped.  Complete custom receptor information before proceeding and make sure the receptor distance is not zero.")
               Stop1(Sub() GF.RiskScreen.txtFlagpole.Text = "", "Operation stopped.  Complete risk settings before proceeding.")
               Stop1(Sub()
                         GF.ProjectScreen.chkBuildingDownwash.Checked = True
                         ' Building position index 0 counts as incomplete once downwash is on.
                         GF.BuildingScreen.cbBuildingPosition.SelectedIndex = 0
                     End Sub, "Operation stopped.  Complete building information before proceeding.")
               ' Both are reset so the screens do not carry downwash or the third distance into
               ' the next fill.
               GF.ProjectScreen.chkBuildingDownwash.Checked = False
               GF.ReceptorScreen.chkDist3.Checked = False
           End Sub)
    End Sub

    <Fact>
    Public Sub Step1ReportsAnAERMODRunThatWroteNoPlotfile()
        Dim RunFolder As String = Nothing
        Dim NoPlotfile = "An error may have occured while running AERMOD.  Please check your project settings."
        UI(Sub()
               RunFolder = FillRun("NoMet")
               Dim Profile = GF.ProjectScreen.txtProfileMet.Text
               ' With the profile met file moved away, AERMOD writes no plotfile, which Step 1
               ' reports.
               IO.File.Move(Profile, Profile & ".gone")
               GF.RunAERMODRiskScreen.btnStep1.PerformClick()
               Assert.Equal({NoPlotfile}, Messages)
               Assert.Equal("Status:  Not completed", GF.RunAERMODRiskScreen.Label4.Text)
               ' The failed run leaves no concentration file behind.
               Assert.False(IO.File.Exists(IO.Path.Combine(RunFolder, "9901AnnualConc.txt")))

               ' A rerun that fails is not passed by the plotfile of the run before it.
               IO.File.Move(Profile & ".gone", Profile)
               ' The restored run succeeds and asks about Step 2, and the queued No declines it.
               Answers.Enqueue(DialogResult.No)
               GF.RunAERMODRiskScreen.btnStep1.PerformClick()
               ' Deleting the met file after a successful run leaves that run's STK01.PLT in place
               ' for the next attempt.
               IO.File.Delete(Profile)
               Messages.Clear()
               GF.RunAERMODRiskScreen.btnStep1.PerformClick()
               Assert.Equal({NoPlotfile}, Messages)
               Assert.Equal("Status:  Not completed", GF.RunAERMODRiskScreen.Label4.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub Step1StopsBeforeAERMODWhenItsInputCannotBeWritten()
        Dim RunFolder As String = Nothing
        UI(Sub()
               RunFolder = FillRun("BadFlag")
               ' A flagpole with a letter after it cannot be written as a number, so building the
               ' AERMOD input fails.
               GF.RiskScreen.txtFlagpole.Text = "1.5m"
               GF.RunAERMODRiskScreen.btnStep1.PerformClick()
               Assert.Equal({"An error occured while building the AERMOD input file."}, Messages)
           End Sub)
        ' No AERMOD.out means AERMOD did not run after the failure.
        Assert.False(IO.File.Exists(IO.Path.Combine(RunFolder, "AERMOD.out")))
    End Sub

End Class

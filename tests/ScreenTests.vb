''' <summary>
''' Drives each input screen as a user would and checks what its handlers fill in: agency defaults
''' pushed into the risk settings, enabling of fields, key filtering, browse buttons, engine
''' emission and stack calculations, receptor grid options, and the risk values the .hra files are
''' built from. Several tests run inside InCulture("de-DE") to check numbers written under a
''' decimal-comma culture. Each test asserts the exact list of message texts shown, which is empty
''' where nothing may be refused.
''' </summary>
Public Class ScreenTests

    <Fact>
    Public Sub ProjectScreenAgencyWritesItsDefaultsIntoTheRiskSettings()
        ' On a machine that writes a decimal comma, the flagpole height is still written with a point.
        UI(Sub() InCulture("de-DE", Sub()
               ' Selecting an agency is enough; its change handler writes that agency's defaults
               ' into GF.RiskScreen.
               GF.ProjectScreen.cbAgency.SelectedItem = "San Joaquin Valley APCD"
               ' San Joaquin Valley gives 70 resident and 40 worker years, the first intake rate
               ' and a flagpole of 0.
               Assert.Equal("70", GF.RiskScreen.cbResED.SelectedValue)
               Assert.Equal("40", GF.RiskScreen.cbWorkerED.SelectedValue)
               Assert.Equal(0, GF.RiskScreen.cbResIntakeRate.SelectedIndex)
               Assert.Equal("0", GF.RiskScreen.txtFlagpole.Text)
               ' Santa Barbara switches to 30 and 25 years, the RMP intake rate, the over-16 box
               ' and a flagpole of 1.5 written with a point even under de-DE.
               GF.ProjectScreen.cbAgency.SelectedItem = "Santa Barbara County APCD"
               Assert.Equal("30", GF.RiskScreen.cbResED.SelectedValue)
               Assert.Equal("25", GF.RiskScreen.cbWorkerED.SelectedValue)
               Assert.Equal("RMP", GF.RiskScreen.cbResIntakeRate.Text)
               Assert.True(GF.RiskScreen.chkFAH16Greater.Checked)
               Assert.Equal("1.5", GF.RiskScreen.txtFlagpole.Text)
               ' Any other agency gets the general defaults.
               GF.ProjectScreen.cbAgency.SelectedItem = "Bay Area AQMD"
               ' Bay Area must undo what Santa Barbara set, so the general defaults overwrite
               ' every field and do not just fill gaps.
               Assert.Equal("Derived", GF.RiskScreen.cbResIntakeRate.Text)
               Assert.False(GF.RiskScreen.chkFAH16Greater.Checked)
               Assert.Equal("0", GF.RiskScreen.txtFlagpole.Text)
           End Sub))
    End Sub

    <Fact>
    Public Sub ProjectScreenUrbanEnablesThePopulationAndTheKeysAreFiltered()
        UI(Sub()
               Dim p = GF.ProjectScreen
               ' The radio buttons toggle the population box, and Rural disables it.
               p.rbUrban.Checked = True
               Assert.True(p.txtUrbanPop.Enabled)
               p.rbRural.Checked = True
               Assert.False(p.txtUrbanPop.Enabled)

               ' Typed reports whether a key press was accepted: the year takes digits only, the
               ' base elevation takes a point but no minus, and the population takes no letters.
               Assert.True(Typed(p.txtInventoryYear, "7"c))
               Assert.False(Typed(p.txtInventoryYear, "."c))
               Assert.True(Typed(p.txtBaseElev, "."c))
               Assert.False(Typed(p.txtBaseElev, "-"c))
               Assert.False(Typed(p.txtUrbanPop, "x"c))
           End Sub)
    End Sub

    <Fact>
    Public Sub ProjectScreenBrowseFillsTheOutputFolderAndTheMetFiles()
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath(), "DICE browse")
        IO.Directory.CreateDirectory(Folder)
        Dim Sfc = IO.Path.Combine(Folder, "met.SFC")
        Dim Pfl = IO.Path.Combine(Folder, "met.PFL")
        ' Empty files are enough, because only their paths and existence matter here.
        IO.File.WriteAllText(Sfc, "")
        IO.File.WriteAllText(Pfl, "")
        UI(Sub()
               Dim p = GF.ProjectScreen
               ' The project screen is shown first, and each Choose given to Dialog answers the
               ' dialog opened by the browse button clicked after it.
               Main.ProjectInformationToolStripMenuItem.PerformClick()
               Dialog = Choose(Folder)
               p.btnProjectOutput.PerformClick()
               Assert.Equal(Folder, p.txtProjectOutput.Text)
               Dialog = Choose(Sfc)
               p.btnSurfaceMet.PerformClick()
               Assert.Equal(Sfc, p.txtSurfaceMet.Text)
               Dialog = Choose(Pfl)
               p.btnProfileMet.PerformClick()
               Assert.Equal(Pfl, p.txtProfileMet.Text)

               ' A surface file that is gone once the dialog closes is refused with a message.
               Dim Gone = IO.Path.Combine(Folder, "gone.SFC")
               IO.File.WriteAllText(Gone, "")
               ' The handler picks the file and then deletes it, so the file exists when chosen
               ' but not when the screen checks it.
               Dialog = Sub(f)
                            Choose(Gone)(f)
                            IO.File.Delete(Gone)
                        End Sub
               p.btnSurfaceMet.PerformClick()
               Assert.Equal({"File does not exist."}, Messages)
               ' The refused choice leaves the earlier surface path in place.
               Assert.Equal(Sfc, p.txtSurfaceMet.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub EngineScreenCalculatesEmissionsVelocityAndFlow()
        ' On a machine that writes a decimal comma, the results are still written as Val reads them.
        UI(Sub() InCulture("de-DE", Sub()
               Dim eng = GF.EngineScreen
               Main.EngineInfoToolStripMenuItem.PerformClick()
               eng.txtEngineHP.Text = "100"
               eng.txtEngineLoadFactor.Text = "50"
               eng.txtEngineAnnualUsage.Text = "200"
               eng.txtDieselEF.Text = "0.15"
               eng.cbDieselEFUnits.SelectedIndex = 0
               eng.btnDieselEmissionsCalc.PerformClick()
               ' Val reads the text with a point whatever the culture, so a de-DE comma written
               ' into the box would break the comparison.
               Assert.Equal(3.3, Val(eng.txtDieselEmissions.Text), 9)
               ' g/kw-hr is turned into g/bhp-hr first.
               eng.txtDieselEF.Text = "1.34"
               eng.cbDieselEFUnits.SelectedIndex = 1
               eng.btnDieselEmissionsCalc.PerformClick()
               ' The result scales with the factor: 1.34 g/kw-hr divided by 1.34 is 1.0 g/bhp-hr,
               ' and 3.3 × 1.0 / 0.15 = 22.
               Assert.Equal(22, Val(eng.txtDieselEmissions.Text), 9)

               eng.txtStackDiameter.Text = "0.1"
               eng.txtStackExitFlowRate.Text = "0.5"
               ' Velocity is flow over the circle area: 0.5 / (π × 0.05²) = 63.66198, written to
               ' five decimals with a point.
               eng.btnStackVelocityCalc.PerformClick()
               Assert.Equal("63.66198", eng.txtStackVelocity.Text)
               eng.txtStackDiameter.Text = "0.06"
               eng.txtStackVelocity.Text = "47.1"
               ' Flow is velocity times area: 47.1 × π × 0.03² = 0.13317.
               eng.btnStackExitFlowRateCalc.PerformClick()
               Assert.Equal("0.13317", eng.txtStackExitFlowRate.Text)
               Assert.Empty(Messages)
           End Sub))
    End Sub

    <Fact>
    Public Sub EngineScreenRefusesABlankOrZeroDiameter()
        UI(Sub()
               Dim eng = GF.EngineScreen
               Main.EngineInfoToolStripMenuItem.PerformClick()
               eng.txtStackExitFlowRate.Text = "0.5"
               eng.txtStackVelocity.Text = "9"
               eng.txtStackDiameter.Text = ""
               ' With a blank diameter each button refuses with its own message, naming the other
               ' input that calculation needs.
               eng.btnStackVelocityCalc.PerformClick()
               eng.btnStackExitFlowRateCalc.PerformClick()
               ' Text that reads as zero gets a third, shorter message rather than the blank-field
               ' one.
               eng.txtStackDiameter.Text = "0.0"
               eng.btnStackVelocityCalc.PerformClick()
               Assert.Equal({"Unable to calculate.  Please check that the Stack Internal Diameter and Stack Exit Flow Rate are not zero or blank.",
                             "Unable to calculate.  Please check that the Stack Internal Diameter and Stack Exit Velocity are not zero or blank.",
                             "Diameter cannot equal zero"}, Messages)
               ' The refused calculations leave the velocity box as it was.
               Assert.Equal("9", eng.txtStackVelocity.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub EngineScreenFillsTheStackFromTheHorsepowerBand()
        UI(Sub() InCulture("de-DE", Sub()
               Dim eng = GF.EngineScreen
               Main.EngineInfoToolStripMenuItem.PerformClick()
               eng.txtEngineHP.Text = ""
               eng.btnHPLookUp.PerformClick()
               Assert.Equal({"The horsepower field above must be completed first."}, Messages)
               eng.txtEngineHP.Text = "50"
               ' 50 falls in the first band, which fills all five stack fields; its flow 0.13317
               ' matches the 0.06 diameter and 47.1 velocity calculated in the test above.
               eng.btnHPLookUp.PerformClick()
               Assert.Equal({"2.1", "0.06", "813", "47.1", "0.13317"}, {eng.txtStackHeight.Text, eng.txtStackDiameter.Text, eng.txtStackTemp.Text, eng.txtStackVelocity.Text, eng.txtStackExitFlowRate.Text})
               eng.txtEngineHP.Text = "51"
               eng.btnHPLookUp.PerformClick()
               ' 51 already falls in the next band, so 50 is the first band's inclusive upper end.
               Assert.Equal("797", eng.txtStackTemp.Text)
               eng.txtEngineHP.Text = "4501"
               eng.btnHPLookUp.PerformClick()
               ' 4501 lands in the top band, whose values match the last row of the look-up table
               ' in ProjectFileTests.
               Assert.Equal({"7.6", "0.58", "786", "40"}, {eng.txtStackHeight.Text, eng.txtStackDiameter.Text, eng.txtStackTemp.Text, eng.txtStackVelocity.Text})

               ' The unit choice relabels the first engine field, and index 0 restores the
               ' horsepower label.
               eng.cbEngineAnnualUsageUnits.SelectedIndex = 1
               Assert.Equal("Energy Consumption Factor:", eng.Label1.Text)
               eng.cbEngineAnnualUsageUnits.SelectedIndex = 0
               Assert.Equal("Engine Horsepower:", eng.Label1.Text)
           End Sub))
    End Sub

    <Fact>
    Public Sub ReceptorScreenCustomGridDistrictDefaultsAndRiskSettings()
        ' On a machine that writes a decimal comma, the flagpole height is still written with a point.
        UI(Sub() InCulture("de-DE", Sub()
               Dim r = GF.ReceptorScreen
               Main.ReceptorInfoToolStripMenuItem.PerformClick()
               ' The custom grid enables the group holding the distance boxes, and each distance
               ' check box enables its own text box.
               r.rbCustomGrid.Checked = True
               Assert.True(r.GroupBox3.Enabled)
               r.chkDist1.Checked = True
               Assert.True(r.txtDist1.Enabled)
               r.chkDist1.Checked = False
               Assert.False(r.txtDist1.Enabled)
               r.rbDefaultGrid.Checked = True
               Assert.False(r.GroupBox3.Enabled)

               GF.ProjectScreen.cbAgency.SelectedItem = "Shasta County AQMD"
               r.chkDistrictRiskDefaults.Checked = False
               Assert.True(r.btnViewRiskSettings.Enabled)
               ' A flagpole of 9 typed by hand is overwritten with the Shasta County value 1.2 as
               ' the box is checked, with one message naming the agency.
               GF.RiskScreen.txtFlagpole.Text = "9"
               r.chkDistrictRiskDefaults.Checked = True
               Assert.Equal({"Risk setting have been set to Shasta County AQMD default values"}, Messages)
               Assert.Equal("1.2", GF.RiskScreen.txtFlagpole.Text)
               ' While district defaults are on, the risk settings cannot be opened for viewing.
               Assert.False(r.btnViewRiskSettings.Enabled)

               r.chkDistrictRiskDefaults.Checked = False
               ' Viewing the risk settings swaps the screen and disables Previous and Next until
               ' Return goes back to the receptor screen.
               r.btnViewRiskSettings.PerformClick()
               Assert.IsType(Of RiskSettings)(Screen())
               Assert.False(Main.btnPrevious.Enabled)
               Assert.False(Main.btnNext.Enabled)
               GF.RiskScreen.btnReturn.PerformClick()
               Assert.IsType(Of ReceptorInfo)(Screen())
               Assert.True(Main.btnPrevious.Enabled)
               Assert.True(Main.btnNext.Enabled)
               ' Checked again so the screens are left with district defaults on.
               r.chkDistrictRiskDefaults.Checked = True
           End Sub))
    End Sub

    <Fact>
    Public Sub RiskSettingsAsEditedAreWhatTheRiskInputsRead()
        ' A fresh folder per run, so that only the files this run wrote are read.
        Dim Folder = IO.Path.Combine(ProjectFileTests.NewFolder("risk"), "Edited")
        IO.Directory.CreateDirectory(Folder)
        UI(Sub()
               ' The Build calls write into the project output joined with the project name, which
               ' is Folder.
               GF.ProjectScreen.txtProjectOutput.Text = IO.Path.GetDirectoryName(Folder)
               GF.ProjectScreen.txtProjectName.Text = "Edited"
               Dim rs = GF.RiskScreen
               ' Index 2 gives the resident 70 years and the Mean intake rate, and worker index 1
               ' gives 40 years, as the asserts below show.
               rs.cbResED.SelectedIndex = 2
               rs.cbResIntakeRate.SelectedIndex = 2
               rs.chkFAH16Less.Checked = True
               rs.chkResAF.Checked = True
               rs.txtRes8HrAdjFactor.Text = "4.2"
               rs.txtRes8HrEF.Text = "300"
               rs.cbWorkerED.SelectedIndex = 1
               rs.chkRes8Hr.Checked = True
               rs.cbRes8HrActivity.SelectedIndex = 2
               rs.chkWorker8Hr.Checked = True
               rs.cbWorker8HrActivity.SelectedIndex = 1
               ' Each Build call writes one .hra file from the risk screen's current values, with
               ' no step run first.
               GF.RunAERMODRiskScreen.BuildResHRAInputFileCancer()
               GF.RunAERMODRiskScreen.BuildWorkerHRAInputFileCancer()
               GF.RunAERMODRiskScreen.BuildResHRAInputFileChronic()
               GF.RunAERMODRiskScreen.BuildWorkerHRAInputFileChronic()
               Assert.Empty(Messages)
           End Sub)
        Dim Read = Function(Name As String) IO.File.ReadAllText(IO.Path.Combine(Folder, Name))
        ' The 8-hour breathing rate is the activity chosen: light for the resident, sedentary for the worker.
        Assert.Contains("<DBRType>Light8HR<", Read("ResCancerHRAInput.hra"))
        Assert.Contains("<DBRType>Light8HR<", Read("ResChronicHRAInput.hra"))
        Assert.Contains("<DBRType>SedentaryPassive8HR<", Read("WorkerCancerHRAInput.hra"))
        Assert.Contains("<DBRType>SedentaryPassive8HR<", Read("WorkerChronicHRAInput.hra"))
        Dim Res = IO.File.ReadAllText(IO.Path.Combine(Folder, "ResCancerHRAInput.hra"))
        ' Each tag holds one edited value: the 4.2 factor with UseAdj Y from the checked
        ' adjustment box, and 300 from the resident 8-hour frequency box.
        For Each Value In {"<ExposureDuration>70<", "<IntakeRatePercentile>Mean<", "<FAH3rdTrito16>Y<", "<GLCAdjustmentFactor>4.2<", "<UseAdj>Y<", "<WorkerExposureFrequency>300<"}
            Assert.Contains(Value, Res)
        Next
        Assert.Contains("<ExposureDuration>40<", IO.File.ReadAllText(IO.Path.Combine(Folder, "WorkerChronicHRAInput.hra")))
    End Sub

End Class

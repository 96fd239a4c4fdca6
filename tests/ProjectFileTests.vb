''' <summary>
''' Tests that a project survives a save and reopen, that opening shows the saved step flags and
''' blanks met paths whose files are gone, and that the stack look-up table fills the engine screen.
''' NewFolder and FillProject give each test its own temp folder with copies of both met files and
''' fill the project screen from it; Step1Tests and ScreenTests reuse both helpers. Values takes a
''' snapshot of every saved field, so one assertion compares the whole state before saving with the
''' state after opening.
''' </summary>
Public Class ProjectFileTests

    ''' <summary>A folder with a surface and a profile met file (from data), new for each test.</summary>
    Friend Shared Function NewFolder(Name As String) As String
        ' The 32-hex-digit Guid in the name keeps each call's folder apart, so files left by
        ' earlier runs cannot be read back.
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath(), "DICE " & Name & " " & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        For Each Met In {"met.SFC", "met.PFL"}
            ' Both met files are copied from the data folder under GF.AppPath(), so a test that
            ' deletes or moves one touches only its own copy.
            IO.File.Copy(IO.Path.Combine(GF.AppPath(), "data", Met), IO.Path.Combine(Folder, Met))
        Next
        Return Folder
    End Function

    ''' <summary>Fills the project screen as a user would, and makes the run folder.</summary>
    Friend Shared Sub FillProject(Folder As String, Name As String, Optional MakeRunFolder As Boolean = True)
        Dim p = GF.ProjectScreen
        p.txtProjectName.Text = Name
        p.cbAgency.SelectedItem = "South Coast AQMD"
        p.txtProjectOutput.Text = Folder
        p.txtInventoryYear.Text = "2020"
        p.txtSurfaceMet.Text = IO.Path.Combine(Folder, "met.SFC")
        p.txtProfileMet.Text = IO.Path.Combine(Folder, "met.PFL")
        p.txtBaseElev.Text = "12"
        ' The run folder is Folder\Name, which is where the project file Name.dice is later
        ' written; Step1Tests passes False to reach the prompt that offers to create it.
        If MakeRunFolder Then IO.Directory.CreateDirectory(IO.Path.Combine(Folder, Name))
    End Sub

    ''' <summary>
    ''' Reads the saved fields of the five screens in a fixed order; the Checked flags become the
    ''' text "True" or "False" in the String array, so one Assert.Equal compares text boxes and
    ''' check boxes alike.
    ''' </summary>
    Private Shared Function Values() As String()
        Dim p = GF.ProjectScreen, eng = GF.EngineScreen, b = GF.BuildingScreen, r = GF.ReceptorScreen, rs = GF.RiskScreen
        Return {p.txtProjectName.Text, p.cbAgency.Text, p.txtProjectOutput.Text, p.txtInventoryYear.Text, p.txtSurfaceMet.Text, p.txtProfileMet.Text, p.txtBaseElev.Text,
                p.rbUrban.Checked, p.txtUrbanPop.Text, p.chkBuildingDownwash.Checked,
                eng.txtEngineHP.Text, eng.txtEngineLoadFactor.Text, eng.txtEngineAnnualUsage.Text, eng.cbEngineAnnualUsageUnits.Text, eng.txtDieselEF.Text, eng.cbDieselEFUnits.Text, eng.txtDieselEmissions.Text,
                eng.cbStackOrientation.Text, eng.txtStackHeight.Text, eng.txtStackDiameter.Text, eng.txtStackTemp.Text, eng.txtStackVelocity.Text, eng.txtStackExitFlowRate.Text,
                b.cbBuildingPosition.Text, b.txtBuildingDistance.Text, b.txtBuildingHeight.Text, b.txtBuildingXdim.Text, b.txtBuildingYdim.Text,
                r.txtResidentDist.Text, r.txtWorkerDist.Text, r.rbCustomGrid.Checked, r.chkDist1.Checked, r.txtDist1.Text, r.chkDist2.Checked, r.txtDist2.Text, r.chkDist6.Checked, r.txtDist6.Text, r.chkDistrictRiskDefaults.Checked,
                rs.txtFlagpole.Text, rs.cbResED.Text, rs.cbResIntakeRate.Text, rs.chkFAH16Less.Checked, rs.chkFAH16Greater.Checked, rs.chkRes8Hr.Checked, rs.cbRes8HrActivity.Text, rs.chkResAF.Checked, rs.txtRes8HrAdjFactor.Text, rs.txtRes8HrEF.Text,
                rs.cbWorkerED.Text, rs.cbWorkerIntakeRate.Text, rs.chkWorker8Hr.Checked, rs.cbWorker8HrActivity.Text, rs.chkWorkerAF.Checked, rs.txtWorker8HrAdjFactor.Text, rs.txtWorker8HrEF.Text}
    End Function

    <Fact>
    Public Sub SaveThenOpenRestoresEveryScreen()
        Dim Folder = NewFolder("save")
        Dim Saved As String() = Nothing
        UI(Sub()
               Dim p = GF.ProjectScreen, eng = GF.EngineScreen, b = GF.BuildingScreen, r = GF.ReceptorScreen, rs = GF.RiskScreen
               FillProject(Folder, "Site A")
               p.rbUrban.Checked = True
               p.txtUrbanPop.Text = "50000"
               p.chkBuildingDownwash.Checked = True
               eng.txtEngineHP.Text = "250"
               eng.txtEngineLoadFactor.Text = "60"
               eng.txtEngineAnnualUsage.Text = "500"
               eng.cbEngineAnnualUsageUnits.SelectedIndex = 0
               eng.txtDieselEF.Text = "0.2"
               eng.cbDieselEFUnits.SelectedIndex = 1
               eng.txtDieselEmissions.Text = "1.5"
               eng.cbStackOrientation.SelectedIndex = 2
               eng.txtStackHeight.Text = "3"
               eng.txtStackDiameter.Text = "0.11"
               eng.txtStackTemp.Text = "780"
               eng.txtStackVelocity.Text = "56.4"
               eng.txtStackExitFlowRate.Text = "0.53"
               b.cbBuildingPosition.SelectedIndex = 4
               b.txtBuildingDistance.Text = "10"
               b.txtBuildingHeight.Text = "8"
               b.txtBuildingXdim.Text = "20"
               b.txtBuildingYdim.Text = "15"
               r.txtResidentDist.Text = "100"
               r.txtWorkerDist.Text = "200"
               r.rbCustomGrid.Checked = True
               r.chkDist1.Checked = True
               r.txtDist1.Text = "25"
               r.chkDist2.Checked = False
               r.txtDist2.Text = "50"
               r.chkDist6.Checked = True
               r.txtDist6.Text = "900"
               r.chkDistrictRiskDefaults.Checked = False
               rs.txtFlagpole.Text = "1.8"
               rs.cbResED.SelectedIndex = 0
               rs.cbResIntakeRate.SelectedIndex = 1
               rs.chkFAH16Less.Checked = True
               rs.chkFAH16Greater.Checked = False
               rs.chkRes8Hr.Checked = True
               rs.cbRes8HrActivity.SelectedIndex = 2
               rs.chkResAF.Checked = True
               rs.txtRes8HrAdjFactor.Text = "2.5"
               rs.txtRes8HrEF.Text = "300"
               rs.cbWorkerED.SelectedIndex = 1
               rs.cbWorkerIntakeRate.SelectedIndex = 2
               rs.chkWorker8Hr.Checked = True
               rs.cbWorker8HrActivity.SelectedIndex = 1
               rs.chkWorkerAF.Checked = True
               rs.txtWorker8HrAdjFactor.Text = "1.7"
               rs.txtWorker8HrEF.Text = "200"
               ' The snapshot is taken just before WriteProjectFile, so it holds exactly what was
               ' written.
               Saved = Values()
               ' WriteProjectFile puts Site A.dice into the run folder that FillProject made.
               GF.RunAERMODRiskScreen.WriteProjectFile()

               ' Every screen is changed before the project is opened again.
               p.txtProjectName.Text = "Other"
               p.cbAgency.SelectedIndex = 1
               p.rbRural.Checked = True
               p.chkBuildingDownwash.Checked = False
               ' Blanking every text box means any field the open fails to restore shows up as a
               ' difference from Saved.
               For Each Box In {p.txtProjectOutput, p.txtInventoryYear, p.txtSurfaceMet, p.txtProfileMet, p.txtBaseElev, p.txtUrbanPop,
                                eng.txtEngineHP, eng.txtEngineLoadFactor, eng.txtEngineAnnualUsage, eng.txtDieselEF, eng.txtDieselEmissions,
                                eng.txtStackHeight, eng.txtStackDiameter, eng.txtStackTemp, eng.txtStackVelocity, eng.txtStackExitFlowRate,
                                b.txtBuildingDistance, b.txtBuildingHeight, b.txtBuildingXdim, b.txtBuildingYdim,
                                r.txtResidentDist, r.txtWorkerDist, r.txtDist1, r.txtDist2, r.txtDist6}
                   Box.Text = ""
               Next
               ' Index 0 differs from what each of these had (1, 2 and 4), so each must be
               ' restored by the open.
               For Each Box In {eng.cbDieselEFUnits, eng.cbStackOrientation, b.cbBuildingPosition}
                   Box.SelectedIndex = 0
               Next
               ' The units had index 0, so index 1 is a change.
               eng.cbEngineAnnualUsageUnits.SelectedIndex = 1
               r.rbDefaultGrid.Checked = True
               r.chkDist1.Checked = False
               r.chkDist6.Checked = False
               r.chkDistrictRiskDefaults.Checked = True

               ' Cleared so the open must show no message at all, since both met files still exist
               ' here.
               Messages.Clear()
               ' Choose is handed to Dialog before the Open menu click, so the open reads the file
               ' just saved.
               Dialog = Choose(IO.Path.Combine(Folder, "Site A", "Site A.dice"))
               Main.OpenProjectToolStripMenuItem.PerformClick()
               Assert.Empty(Messages)
               Assert.Equal(Saved, Values())
           End Sub)
        Dim Dice = IO.Path.Combine(Folder, "Site A", "Site A.dice")
        ' The diesel EF units are stored as the selected index, 1 as filled above; Step1 reads N
        ' because Step 1 was not run for this project.
        Assert.Equal("1", INIConnect.INIRead(Dice, "ENGINE", "EFUnits", ""))
        Assert.Equal("N", INIConnect.INIRead(Dice, "STEPS", "Step1", ""))
    End Sub

    <Fact>
    Public Sub OpeningShowsTheStepsDoneAndRefusesMetFilesThatAreGone()
        Dim Folder = NewFolder("open")
        ' The project file lies in the run folder Folder\Old that FillProject creates.
        Dim Dice = IO.Path.Combine(Folder, "Old", "Old.dice")
        UI(Sub()
               FillProject(Folder, "Old")
               GF.RunAERMODRiskScreen.WriteProjectFile()
               ' Both steps are marked done straight in the file, without running them.
               INIConnect.INIWrite(Dice, "STEPS", "Step1", "Y")
               INIConnect.INIWrite(Dice, "STEPS", "Step2", "Y")
               ' Only the profile met copy is removed, so the surface path must survive the open
               ' while the profile path is refused.
               IO.File.Delete(IO.Path.Combine(Folder, "met.PFL"))
               ' The labels start opposite to what the file says, so the asserts prove the open
               ' set them.
               GF.RunAERMODRiskScreen.Label4.Text = "Status:  Not completed"
               GF.RunAERMODRiskScreen.Label5.Text = "Status:  Not completed"

               Dialog = Choose(Dice)
               Main.OpenProjectToolStripMenuItem.PerformClick()
               ' The one message names the missing path, and the open still goes on, blanking only
               ' that field.
               Assert.Equal({"The profile met file does not appear to exists at this location. " & IO.Path.Combine(Folder, "met.PFL")}, Messages)
               Assert.Equal("", GF.ProjectScreen.txtProfileMet.Text)
               Assert.Equal(IO.Path.Combine(Folder, "met.SFC"), GF.ProjectScreen.txtSurfaceMet.Text)
               Assert.Equal("Status:  Completed", GF.RunAERMODRiskScreen.Label4.Text)
               Assert.Equal("Status:  Completed", GF.RunAERMODRiskScreen.Label5.Text)
               Assert.True(GF.RunAERMODRiskScreen.btnFinished.Enabled)

               ' A project whose steps are not done, opened next, shows them not done.
               INIConnect.INIWrite(Dice, "STEPS", "Step1", "N")
               INIConnect.INIWrite(Dice, "STEPS", "Step2", "N")
               ' Dialog still chooses the same file, so this reopens it with both steps now N, and
               ' the finish button must be disabled again.
               Main.OpenProjectToolStripMenuItem.PerformClick()
               Assert.Equal("Status:  Not completed", GF.RunAERMODRiskScreen.Label4.Text)
               Assert.Equal("Status:  Not completed", GF.RunAERMODRiskScreen.Label5.Text)
               Assert.False(GF.RunAERMODRiskScreen.btnFinished.Enabled)
           End Sub)
    End Sub

    <Fact>
    Public Sub LookUpTableFillsTheStackFromTheChosenRow()
        UI(Sub()
               Dim eng = GF.EngineScreen
               Main.EngineInfoToolStripMenuItem.PerformClick()
               eng.btnStackParamLookUp.PerformClick()
               ' Single also proves that exactly one table form opened.
               Dim Table = Application.OpenForms.OfType(Of SelectForm).Single()
               Assert.Equal(19, Table.DataGridView1.Rows.Count)
               ' Selecting row 2 and pressing Select copies height, diameter, temperature and
               ' velocity into the engine screen and closes the table.
               Table.DataGridView1.Rows(2).Selected = True
               Table.btnSelect.PerformClick()
               Assert.Equal({"2.4", "0.09", "755", "53"}, {eng.txtStackHeight.Text, eng.txtStackDiameter.Text, eng.txtStackTemp.Text, eng.txtStackVelocity.Text})
               Assert.Empty(Application.OpenForms.OfType(Of SelectForm))

               ' A double-click on a row does the same.
               eng.btnStackParamLookUp.PerformClick()
               Table = Application.OpenForms.OfType(Of SelectForm).Single()
               Table.DataGridView1.Rows(18).Selected = True
               ' OnMouseDoubleClick is protected, so it is called through reflection with a
               ' left-button, two-click event at (5, 30); row 18 is the last of the 19 rows, and
               ' its values match the top horsepower band in ScreenTests.
               GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Table.DataGridView1, New Object() {New MouseEventArgs(MouseButtons.Left, 2, 5, 30, 0)})
               Assert.Equal({"7.6", "0.58", "786", "40"}, {eng.txtStackHeight.Text, eng.txtStackDiameter.Text, eng.txtStackTemp.Text, eng.txtStackVelocity.Text})
               Assert.Empty(Application.OpenForms.OfType(Of SelectForm))

               ' Without the table file beside it, the form says so.
               Environment.CurrentDirectory = IO.Path.GetTempPath()
               Try
                   eng.btnStackParamLookUp.PerformClick()
               Finally
                   ' Finally puts the directory back even if the click throws, so later tests
                   ' still find the table.
                   Environment.CurrentDirectory = GF.AppPath()
               End Try
               Assert.Equal({"Cannot load.  Stack parameters file is missing."}, Messages)
               ' The form still opens after the message, so it is closed here to keep the next
               ' Single() at one form.
               Application.OpenForms.OfType(Of SelectForm).Single().Close()
           End Sub)
    End Sub

End Class

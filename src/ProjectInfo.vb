''' <summary>
''' Holds a project's top-level settings (name, agency, output folder, inventory year, met files,
''' base elevation, urban or rural and population) and restores a whole saved project into this and
''' the other screens. Numeric boxes filter keystrokes, and the browse buttons copy a chosen folder
''' or file into a text box. Load points the shared ProjectScreen at this form and sets
''' ProjectLoaded, and LoadInputFile then writes its values through ProjectScreen. Choosing an
''' agency pushes preset exposure values onto RiskScreen's controls. LoadInputFile reads the INI
''' sections PROJECT, MET, ENGINE, STACK, BUILDING, RECEPTOR, RISK and STEPS and fills
''' ProjectScreen, EngineScreen, BuildingScreen, ReceptorScreen, RiskScreen and RunAERMODRiskScreen
''' in that order.
''' </summary>
Public Class ProjectInfo

    ''' <summary>
    ''' The event fires when rbUrban gains or loses its check, so the population box can only be
    ''' edited while urban is selected.
    ''' </summary>
    Private Sub rbUrban_CheckedChanged(sender As Object, e As EventArgs) Handles rbUrban.CheckedChanged

        ' LoadInputFile sets rbRural or rbUrban from the file's Rural key, which raises this event
        ' whenever rbUrban's state changes, so the box's enabled state follows the loaded project.
        If rbUrban.Checked = True Then
            txtUrbanPop.Enabled = True
        Else
            txtUrbanPop.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Only digits and backspace are accepted. Pasted text is not filtered by KeyPress.
    ''' MaxLength limits the year to four characters.
    ''' </summary>
    Private Sub txtInventoryYear_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtInventoryYear.KeyPress
        ' check for a valid key.
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = Keys.Back)
    End Sub

    ''' <summary>
    ''' Accepts digits, "." and backspace. Asc of the backspace character is 8, the same as
    ''' Keys.Back, and that match lets the user delete. Any other key, including "-", is marked
    ''' handled and never reaches the box.
    ''' </summary>
    Private Sub txtBaseElev_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBaseElev.KeyPress
        ' check for a valid key.
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back)
    End Sub

    ''' <summary>
    ''' Uses the same rule as the base elevation box. Keys only arrive here while rbUrban is
    ''' checked, because the box is otherwise disabled.
    ''' </summary>
    Private Sub txtUrbanPop_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUrbanPop.KeyPress
        ' check for a valid key.
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back)
    End Sub

    Private Sub btnProjectOutput_Click(sender As Object, e As EventArgs) Handles btnProjectOutput.Click

        Dim folderDlg As New FolderBrowserDialog

        ' The dialog's result is not checked. Cancel leaves SelectedPath at its starting empty
        ' value, and the test below then leaves the current text unchanged.
        folderDlg.ShowDialog()

        If folderDlg.SelectedPath <> "" Then
            txtProjectOutput.Text = folderDlg.SelectedPath
        End If

    End Sub

    Private Sub btnSurfaceMet_Click(sender As Object, e As EventArgs) Handles btnSurfaceMet.Click

        Dim fg As New OpenFileDialog
        ' Each filter is a description and a pattern joined by "|". The first pair, *.sfc, is the
        ' one shown when the dialog opens.
        fg.Filter = "Surface Met Data (*.SFC)|*.sfc|All files (*.*)|*.*"
        ' RestoreDirectory puts the process's current directory back after the dialog closes, so
        ' browsing does not change where relative paths resolve.
        fg.RestoreDirectory = True

        If fg.ShowDialog() = DialogResult.OK Then

            ' Now let's test to see if the file exists.  If it doesn't let the user try again...
            If IO.File.Exists(fg.FileName) Then
                txtSurfaceMet.Text = fg.FileName
            Else
                ' The text box keeps its previous value, so the user can press the button again.
                MsgBox("File does not exist.")
            End If
        End If

    End Sub

    Private Sub btnProfileMet_Click(sender As Object, e As EventArgs) Handles btnProfileMet.Click

        Dim fg As New OpenFileDialog
        fg.Filter = "Profile Met Data (*.PFL)|*.pfl|All files (*.*)|*.*"
        fg.RestoreDirectory = True

        ' Unlike the surface met button, a missing file here gives no message and leaves the text
        ' box as it was.
        If fg.ShowDialog() = DialogResult.OK Then
            ' Now let's test to see if the file exists.  If it doesn't let the user try again...
            If IO.File.Exists(fg.FileName) Then
                txtProfileMet.Text = fg.FileName
            End If
        End If

    End Sub

    Private Sub ProjectInfo_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Setting index 0 raises cbAgency_SelectedIndexChanged, so RiskScreen receives the presets
        ' for the first listed agency while this form loads, before ProjectScreen is assigned.
        cbAgency.SelectedIndex = 0
        ' LoadInputFile writes through ProjectScreen rather than Me, so a project can only be read
        ' into this form after this line has run.
        ProjectScreen = Me
        ProjectLoaded = True

    End Sub

    ''' <summary>
    ''' Each branch writes the same fifteen RiskScreen controls. That means the last agency chosen
    ''' always replaces every preset, including values the user typed after an earlier choice.
    ''' </summary>
    Private Sub cbAgency_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbAgency.SelectedIndexChanged
        ' SelectedItem is matched against exact, case-sensitive text, and any item not named here
        ' takes the Else branch. Example: "San Joaquin Valley APCD" gives resident 70 and worker
        ' 40 with flagpole 0, while the Else branch gives 30 and 25 with flagpole 0.
        If cbAgency.SelectedItem = "Santa Barbara County APCD" Then
            ' Numbers are written into Text as strings. The decimal flagpole heights are written
            ' as literals, so they keep their point whatever the current culture.
            RiskScreen.cbResED.Text = 30
            ' Santa Barbara and South Coast share every preset except the flagpole height, 1.5
            ' here against 0 there. Both select intake rate index 3 and check chkFAH16Greater,
            ' which no other branch does.
            RiskScreen.cbWorkerED.Text = 25
            RiskScreen.cbResIntakeRate.SelectedIndex = 3
            RiskScreen.cbWorkerIntakeRate.SelectedIndex = 0
            RiskScreen.chkFAH16Less.Checked = False
            RiskScreen.chkFAH16Greater.Checked = True
            RiskScreen.chkRes8Hr.Checked = False
            RiskScreen.chkWorker8Hr.Checked = False
            RiskScreen.cbRes8HrActivity.SelectedIndex = 0
            RiskScreen.cbWorker8HrActivity.SelectedIndex = 0
            ' The 8-hour adjustment factors and exposure frequencies, 1, 350 and 250, are the same
            ' in every branch. Only exposure durations, resident intake index, chkFAH16Greater and
            ' flagpole differ between agencies.
            RiskScreen.txtRes8HrAdjFactor.Text = 1
            RiskScreen.txtWorker8HrAdjFactor.Text = 1
            RiskScreen.txtRes8HrEF.Text = 350
            RiskScreen.txtWorker8HrEF.Text = 250
            RiskScreen.txtFlagpole.Text = "1.5"
        ElseIf cbAgency.SelectedItem = "San Joaquin Valley APCD" Then
            ' The only branch with durations other than 30 and 25. Otherwise it matches the Else
            ' branch.
            RiskScreen.cbResED.Text = 70
            RiskScreen.cbWorkerED.Text = 40
            RiskScreen.cbResIntakeRate.SelectedIndex = 0
            RiskScreen.cbWorkerIntakeRate.SelectedIndex = 0
            RiskScreen.chkFAH16Less.Checked = False
            RiskScreen.chkFAH16Greater.Checked = False
            RiskScreen.chkRes8Hr.Checked = False
            RiskScreen.chkWorker8Hr.Checked = False
            RiskScreen.cbRes8HrActivity.SelectedIndex = 0
            RiskScreen.cbWorker8HrActivity.SelectedIndex = 0
            RiskScreen.txtRes8HrAdjFactor.Text = 1
            RiskScreen.txtWorker8HrAdjFactor.Text = 1
            RiskScreen.txtRes8HrEF.Text = 350
            RiskScreen.txtWorker8HrEF.Text = 250
            RiskScreen.txtFlagpole.Text = 0
        ElseIf cbAgency.SelectedItem = "South Coast AQMD" Then
            RiskScreen.cbResED.Text = 30
            RiskScreen.cbWorkerED.Text = 25
            RiskScreen.cbResIntakeRate.SelectedIndex = 3
            RiskScreen.cbWorkerIntakeRate.SelectedIndex = 0
            RiskScreen.chkFAH16Less.Checked = False
            RiskScreen.chkFAH16Greater.Checked = True
            RiskScreen.chkRes8Hr.Checked = False
            RiskScreen.chkWorker8Hr.Checked = False
            RiskScreen.cbRes8HrActivity.SelectedIndex = 0
            RiskScreen.cbWorker8HrActivity.SelectedIndex = 0
            RiskScreen.txtRes8HrAdjFactor.Text = 1
            RiskScreen.txtWorker8HrAdjFactor.Text = 1
            RiskScreen.txtRes8HrEF.Text = 350
            RiskScreen.txtWorker8HrEF.Text = 250
            RiskScreen.txtFlagpole.Text = 0
        ElseIf cbAgency.SelectedItem = "Shasta County AQMD" Then
            RiskScreen.cbResED.Text = 30
            RiskScreen.cbWorkerED.Text = 25
            RiskScreen.cbResIntakeRate.SelectedIndex = 0
            RiskScreen.cbWorkerIntakeRate.SelectedIndex = 0
            RiskScreen.chkFAH16Less.Checked = False
            RiskScreen.chkFAH16Greater.Checked = False
            RiskScreen.chkRes8Hr.Checked = False
            RiskScreen.chkWorker8Hr.Checked = False
            RiskScreen.cbRes8HrActivity.SelectedIndex = 0
            RiskScreen.cbWorker8HrActivity.SelectedIndex = 0
            RiskScreen.txtRes8HrAdjFactor.Text = 1
            RiskScreen.txtWorker8HrAdjFactor.Text = 1
            RiskScreen.txtRes8HrEF.Text = 350
            RiskScreen.txtWorker8HrEF.Text = 250
            ' Shasta and Yolo-Solano set identical presets, including this 1.2 flagpole.
            RiskScreen.txtFlagpole.Text = "1.2"
        ElseIf cbAgency.SelectedItem = "Yolo-Solano AQMD" Then
            RiskScreen.cbResED.Text = 30
            RiskScreen.cbWorkerED.Text = 25
            RiskScreen.cbResIntakeRate.SelectedIndex = 0
            RiskScreen.cbWorkerIntakeRate.SelectedIndex = 0
            RiskScreen.chkFAH16Less.Checked = False
            RiskScreen.chkFAH16Greater.Checked = False
            RiskScreen.chkRes8Hr.Checked = False
            RiskScreen.chkWorker8Hr.Checked = False
            RiskScreen.cbRes8HrActivity.SelectedIndex = 0
            RiskScreen.cbWorker8HrActivity.SelectedIndex = 0
            RiskScreen.txtRes8HrAdjFactor.Text = 1
            RiskScreen.txtWorker8HrAdjFactor.Text = 1
            RiskScreen.txtRes8HrEF.Text = 350
            RiskScreen.txtWorker8HrEF.Text = 250
            RiskScreen.txtFlagpole.Text = "1.2"
        Else
            RiskScreen.cbResED.Text = 30
            RiskScreen.cbWorkerED.Text = 25
            RiskScreen.cbResIntakeRate.SelectedIndex = 0
            RiskScreen.cbWorkerIntakeRate.SelectedIndex = 0
            RiskScreen.chkFAH16Less.Checked = False
            RiskScreen.chkFAH16Greater.Checked = False
            RiskScreen.chkRes8Hr.Checked = False
            RiskScreen.chkWorker8Hr.Checked = False
            RiskScreen.cbRes8HrActivity.SelectedIndex = 0
            RiskScreen.cbWorker8HrActivity.SelectedIndex = 0
            RiskScreen.txtRes8HrAdjFactor.Text = 1
            RiskScreen.txtWorker8HrAdjFactor.Text = 1
            RiskScreen.txtRes8HrEF.Text = 350
            RiskScreen.txtWorker8HrEF.Text = 250
            ' Unmatched agencies fall back to a zero flagpole height.
            RiskScreen.txtFlagpole.Text = 0
        End If
    End Sub

    Private Sub BtnOpen_Click(sender As Object, e As EventArgs) Handles BtnOpen.Click

        Dim fg As New OpenFileDialog
        ' Project files use the .dice extension, and they are read as INI text by LoadInputFile.
        fg.Filter = "DICE Project File (*.dice)|*.dice|All files (*.*)|*.*"
        fg.RestoreDirectory = True

        If fg.ShowDialog() = DialogResult.OK Then

            ' Now let's test to see if the file exists.  If it doesn't let the user try again...
            If IO.File.Exists(fg.FileName) Then
                ' LoadInputFile catches its own errors, so a bad file shows a message here instead
                ' of ending the click handler with an exception.
                LoadInputFile(fg.FileName)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Takes a path to an INI-style project file and copies each key into the matching control.
    ''' Every read passes an empty default as the last argument. Whenever a value cannot be
    ''' converted, such as non-numeric or empty text assigned to a SelectedIndex, the Try stops at
    ''' that line and shows one message. Controls already set keep their new values and the rest
    ''' keep their old ones, so a file that fails partway leaves the screens mixed.
    ''' </summary>
    Public Sub LoadInputFile(InputFilePath As String)

        Try
            ' The name is read first because the output folder below is derived from it.
            ProjectScreen.txtProjectName.Text = INIRead(InputFilePath, "PROJECT", "ProjectName", "")
            ' Setting the agency index raises cbAgency_SelectedIndexChanged, which writes
            ' RiskScreen presets. The RISK and flagpole values read later overwrite them, so this
            ' line must stay ahead of them for the saved values to win.
            ProjectScreen.cbAgency.SelectedIndex = INIRead(InputFilePath, "PROJECT", "Agency", "")
            Dim ProjectFileFolder = System.IO.Path.GetDirectoryName(InputFilePath)
            ' The output folder is the project file's folder with the folder separator ("\" on
            ' Windows) plus the project name removed. For example, C:\Runs\Site A\x.dice with
            ' name "Site A" gives C:\Runs.
            ' Replace removes every match and is case-sensitive, so a folder not named exactly
            ' after the project is left whole.
            ProjectScreen.txtProjectOutput.Text = Replace(ProjectFileFolder, System.IO.Path.DirectorySeparatorChar & ProjectScreen.txtProjectName.Text, "")

            ' The year is put into Text directly, so the KeyPress filter and MaxLength do not
            ' apply to what the file holds.
            ProjectScreen.txtInventoryYear.Text = INIRead(InputFilePath, "PROJECT", "InventoryYear", "")
            ProjectScreen.txtSurfaceMet.Text = INIRead(InputFilePath, "MET", "SurfaceMet", "")
            ' A missing surface met file is reported with its path and the box is cleared, so the
            ' user has to browse for it again.
            If System.IO.File.Exists(ProjectScreen.txtSurfaceMet.Text) = False Then
                MsgBox("The surface met file does not appear to exists at this location. " + ProjectScreen.txtSurfaceMet.Text)
                ProjectScreen.txtSurfaceMet.Text = ""
            End If

            ProjectScreen.txtProfileMet.Text = INIRead(InputFilePath, "MET", "ProfileMet", "")
            ' Same check as for surface met, but for the profile file.
            If System.IO.File.Exists(ProjectScreen.txtProfileMet.Text) = False Then
                MsgBox("The profile met file does not appear to exists at this location. " + ProjectScreen.txtProfileMet.Text)
                ProjectScreen.txtProfileMet.Text = ""
            End If

            ProjectScreen.txtBaseElev.Text = INIRead(InputFilePath, "MET", "BaseElev", "")
            ' Only the exact text "Y" selects rural. Any other value, including a missing key,
            ' selects urban and so enables the population box.
            If INIRead(InputFilePath, "MET", "Rural", "") = "Y" Then
                ProjectScreen.rbRural.Checked = True
            Else
                ProjectScreen.rbUrban.Checked = True
            End If
            ProjectScreen.txtUrbanPop.Text = INIRead(InputFilePath, "MET", "Pop", "")

            ' Engine and stack text is copied without conversion. Only the unit and orientation
            ' indexes need whole-number text.
            EngineScreen.txtEngineHP.Text = INIRead(InputFilePath, "ENGINE", "EngHP", "")
            EngineScreen.txtEngineLoadFactor.Text = INIRead(InputFilePath, "ENGINE", "EngLoadFactor", "")
            EngineScreen.txtEngineAnnualUsage.Text = INIRead(InputFilePath, "ENGINE", "EngAnnualUsage", "")
            EngineScreen.cbEngineAnnualUsageUnits.SelectedIndex = INIRead(InputFilePath, "ENGINE", "AnnualUnits", "")
            EngineScreen.txtDieselEF.Text = INIRead(InputFilePath, "ENGINE", "DieselEF", "")
            EngineScreen.cbDieselEFUnits.SelectedIndex = INIRead(InputFilePath, "ENGINE", "EFUnits", "")
            EngineScreen.txtDieselEmissions.Text = INIRead(InputFilePath, "ENGINE", "DieselEms", "")

            EngineScreen.cbStackOrientation.SelectedIndex = INIRead(InputFilePath, "STACK", "STKOrientation", "")
            EngineScreen.txtStackHeight.Text = INIRead(InputFilePath, "STACK", "STKHeight", "")
            EngineScreen.txtStackDiameter.Text = INIRead(InputFilePath, "STACK", "STKDiameter", "")
            EngineScreen.txtStackTemp.Text = INIRead(InputFilePath, "STACK", "STKTemp", "")
            EngineScreen.txtStackVelocity.Text = INIRead(InputFilePath, "STACK", "STKVelocity", "")
            EngineScreen.txtStackExitFlowRate.Text = INIRead(InputFilePath, "STACK", "STKFlowRate", "")

            ' The downwash checkbox lives on ProjectScreen, but the building details that go with
            ' it are on BuildingScreen.
            If INIRead(InputFilePath, "BUILDING", "IncludeDownwash", "") = "Y" Then
                ProjectScreen.chkBuildingDownwash.Checked = True
            Else
                ProjectScreen.chkBuildingDownwash.Checked = False
            End If
            BuildingScreen.cbBuildingPosition.SelectedIndex = INIRead(InputFilePath, "BUILDING", "Position", "")
            BuildingScreen.txtBuildingDistance.Text = INIRead(InputFilePath, "BUILDING", "Distance", "")
            BuildingScreen.txtBuildingHeight.Text = INIRead(InputFilePath, "BUILDING", "Height", "")
            BuildingScreen.txtBuildingXdim.Text = INIRead(InputFilePath, "BUILDING", "XDim", "")
            BuildingScreen.txtBuildingYdim.Text = INIRead(InputFilePath, "BUILDING", "YDim", "")

            ' Reading the flagpole height here replaces the preset that the agency change at the
            ' top of this method wrote.
            RiskScreen.txtFlagpole.Text = INIRead(InputFilePath, "RECEPTOR", "FlagPoleHgt", "")

            ReceptorScreen.txtResidentDist.Text = INIRead(InputFilePath, "RECEPTOR", "Res", "")
            ReceptorScreen.txtWorkerDist.Text = INIRead(InputFilePath, "RECEPTOR", "Worker", "")
            ' Any value other than "Y" selects the custom grid.
            If INIRead(InputFilePath, "RECEPTOR", "DefaultGrid", "") = "Y" Then
                ReceptorScreen.rbDefaultGrid.Checked = True
            Else
                ReceptorScreen.rbCustomGrid.Checked = True
            End If

            ' The six distance rings are each stored as a Y flag (Dist1 to Dist6) and a distance
            ' (Dist1M to Dist6M). A flag other than "Y" unchecks its ring, but its distance text
            ' is still loaded.
            If INIRead(InputFilePath, "RECEPTOR", "Dist1", "") = "Y" Then
                ReceptorScreen.chkDist1.Checked = True
            Else
                ReceptorScreen.chkDist1.Checked = False
            End If
            ReceptorScreen.txtDist1.Text = INIRead(InputFilePath, "RECEPTOR", "Dist1M", "")
            If INIRead(InputFilePath, "RECEPTOR", "Dist2", "") = "Y" Then
                ReceptorScreen.chkDist2.Checked = True
            Else
                ReceptorScreen.chkDist2.Checked = False
            End If
            ReceptorScreen.txtDist2.Text = INIRead(InputFilePath, "RECEPTOR", "Dist2M", "")
            If INIRead(InputFilePath, "RECEPTOR", "Dist3", "") = "Y" Then
                ReceptorScreen.chkDist3.Checked = True
            Else
                ReceptorScreen.chkDist3.Checked = False
            End If
            ReceptorScreen.txtDist3.Text = INIRead(InputFilePath, "RECEPTOR", "Dist3M", "")
            If INIRead(InputFilePath, "RECEPTOR", "Dist4", "") = "Y" Then
                ReceptorScreen.chkDist4.Checked = True
            Else
                ReceptorScreen.chkDist4.Checked = False
            End If
            ReceptorScreen.txtDist4.Text = INIRead(InputFilePath, "RECEPTOR", "Dist4M", "")
            If INIRead(InputFilePath, "RECEPTOR", "Dist5", "") = "Y" Then
                ReceptorScreen.chkDist5.Checked = True
            Else
                ReceptorScreen.chkDist5.Checked = False
            End If
            ReceptorScreen.txtDist5.Text = INIRead(InputFilePath, "RECEPTOR", "Dist5M", "")
            If INIRead(InputFilePath, "RECEPTOR", "Dist6", "") = "Y" Then
                ReceptorScreen.chkDist6.Checked = True
            Else
                ReceptorScreen.chkDist6.Checked = False
            End If
            ReceptorScreen.txtDist6.Text = INIRead(InputFilePath, "RECEPTOR", "Dist6M", "")

            ' The RISK section's UseDefault flag drives a checkbox on ReceptorScreen, not
            ' RiskScreen.
            If INIRead(InputFilePath, "RISK", "UseDefault", "") = "Y" Then
                ReceptorScreen.chkDistrictRiskDefaults.Checked = True
            Else
                ReceptorScreen.chkDistrictRiskDefaults.Checked = False
            End If
            ' Exposure durations are set through SelectedValue here, while the agency presets
            ' write them through Text.
            RiskScreen.cbResED.SelectedValue = INIRead(InputFilePath, "RISK", "ResED", "")
            RiskScreen.cbResIntakeRate.SelectedIndex = INIRead(InputFilePath, "RISK", "ResIntake", "")
            If INIRead(InputFilePath, "RISK", "ResFAH16", "") = "Y" Then
                RiskScreen.chkFAH16Less.Checked = True
            Else
                RiskScreen.chkFAH16Less.Checked = False
            End If
            If INIRead(InputFilePath, "RISK", "ResFAH16Greater", "") = "Y" Then
                RiskScreen.chkFAH16Greater.Checked = True
            Else
                RiskScreen.chkFAH16Greater.Checked = False
            End If
            If INIRead(InputFilePath, "RISK", "Res8HR", "") = "Y" Then
                RiskScreen.chkRes8Hr.Checked = True
            Else
                RiskScreen.chkRes8Hr.Checked = False
            End If
            ' chkResAF and chkWorkerAF are loaded from the file but are never set by the agency
            ' presets.
            If INIRead(InputFilePath, "RISK", "ResAFEF", "") = "Y" Then
                RiskScreen.chkResAF.Checked = True
            Else
                RiskScreen.chkResAF.Checked = False
            End If
            RiskScreen.cbRes8HrActivity.SelectedIndex = INIRead(InputFilePath, "RISK", "Res8Act", "")
            RiskScreen.txtRes8HrAdjFactor.Text = INIRead(InputFilePath, "RISK", "Res8AF", "")
            RiskScreen.txtRes8HrEF.Text = INIRead(InputFilePath, "RISK", "Res8EF", "")
            RiskScreen.cbWorkerED.SelectedValue = INIRead(InputFilePath, "RISK", "WorkerED", "")
            RiskScreen.cbWorkerIntakeRate.SelectedIndex = INIRead(InputFilePath, "RISK", "WorkerIntake", "")
            If INIRead(InputFilePath, "RISK", "Worker8HR", "") = "Y" Then
                RiskScreen.chkWorker8Hr.Checked = True
            Else
                RiskScreen.chkWorker8Hr.Checked = False
            End If
            If INIRead(InputFilePath, "RISK", "WorkerAFEF", "") = "Y" Then
                RiskScreen.chkWorkerAF.Checked = True
            Else
                RiskScreen.chkWorkerAF.Checked = False
            End If
            RiskScreen.cbWorker8HrActivity.SelectedIndex = INIRead(InputFilePath, "RISK", "Worker8Act", "")
            RiskScreen.txtWorker8HrAdjFactor.Text = INIRead(InputFilePath, "RISK", "Worker8AF", "")
            RiskScreen.txtWorker8HrEF.Text = INIRead(InputFilePath, "RISK", "Worker8EF", "")

            ' STEPS records which run steps were completed. Each one only changes a status label
            ' on RunAERMODRiskScreen.
            Dim step1 = INIRead(InputFilePath, "STEPS", "Step1", "")
            If step1 = "Y" Then
                RunAERMODRiskScreen.Label4.Text = "Status:  Completed"
            Else
                RunAERMODRiskScreen.Label4.Text = "Status:  Not completed"
            End If
            Dim step2 = INIRead(InputFilePath, "STEPS", "Step2", "")
            If step2 = "Y" Then
                RunAERMODRiskScreen.Label5.Text = "Status:  Completed"
            Else
                RunAERMODRiskScreen.Label5.Text = "Status:  Not completed"
            End If
            ' The finish button is enabled only for a project with both steps done, so a project
            ' opened after one that had them does not keep it.
            If step1 = "Y" And step2 = "Y" Then
                RunAERMODRiskScreen.btnFinished.Enabled = True
            Else
                RunAERMODRiskScreen.btnFinished.Enabled = False
            End If

        Catch ex As Exception
            ' Every failure in the Try gives this same message, with no detail of which key or
            ' conversion failed.
            MsgBox("Error reading DICE project file.")
        End Try


    End Sub

End Class

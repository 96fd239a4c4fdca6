''' <summary>
''' A Windows Forms screen for receptor settings. Check boxes and a radio button switch related
''' inputs on and off, and every distance text box filters its keystrokes. Its buttons and check
''' boxes either open the risk settings form or overwrite the risk screen's controls with per-agency
''' defaults. It shares state through Main, RiskScreen, ProjectScreen, ProjectLoaded and
''' ReceptorScreen. Defaults are only written once ProjectLoaded is True, and the agency is read
''' from ProjectScreen at the moment the box is checked. On load the form stores itself in
''' ReceptorScreen so other code reaches this same instance.
''' </summary>
Public Class ReceptorInfo
    ''' <summary>
    ''' GroupBox3 stays enabled exactly while the custom grid radio is checked. The handler also
    ''' runs when the radio is cleared, for example by choosing another radio in its group, and that
    ''' disables the box again.
    ''' </summary>
    Private Sub rbCustomGrid_CheckedChanged(sender As Object, e As EventArgs) Handles rbCustomGrid.CheckedChanged
        If rbCustomGrid.Checked Then
            Me.GroupBox3.Enabled = True
        Else
            Me.GroupBox3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each distance checkbox enables its own text box while it is checked.
    ''' </summary>
    Private Sub chkDist1_CheckedChanged(sender As Object, e As EventArgs) Handles chkDist1.CheckedChanged
        ' CheckedChanged fires only on a change, so txtDist1 keeps its designer Enabled state
        ' until the box is first toggled. The same holds for the other five distance pairs below.
        If chkDist1.Checked Then
            Me.txtDist1.Enabled = True
        Else
            Me.txtDist1.Enabled = False
        End If

    End Sub

    Private Sub chkDist2_CheckedChanged(sender As Object, e As EventArgs) Handles chkDist2.CheckedChanged
        If chkDist2.Checked Then
            Me.txtDist2.Enabled = True
        Else
            Me.txtDist2.Enabled = False
        End If

    End Sub

    Private Sub chkDist3_CheckedChanged(sender As Object, e As EventArgs) Handles chkDist3.CheckedChanged
        If chkDist3.Checked Then
            Me.txtDist3.Enabled = True
        Else
            Me.txtDist3.Enabled = False
        End If

    End Sub

    Private Sub chkDist4_CheckedChanged(sender As Object, e As EventArgs) Handles chkDist4.CheckedChanged
        If chkDist4.Checked Then
            Me.txtDist4.Enabled = True
        Else
            Me.txtDist4.Enabled = False
        End If

    End Sub

    Private Sub chkDist5_CheckedChanged(sender As Object, e As EventArgs) Handles chkDist5.CheckedChanged
        If chkDist5.Checked Then
            Me.txtDist5.Enabled = True
        Else
            Me.txtDist5.Enabled = False
        End If

    End Sub

    Private Sub chkDist6_CheckedChanged(sender As Object, e As EventArgs) Handles chkDist6.CheckedChanged
        If chkDist6.Checked Then
            Me.txtDist6.Enabled = True
        Else
            Me.txtDist6.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Shows the risk settings form and hides step 4. It disables Main's Previous and Next so
    ''' wizard navigation cannot move while the settings form is open. Nothing in this form turns
    ''' those buttons back on.
    ''' </summary>
    Private Sub btnViewRiskSettings_Click(sender As Object, e As EventArgs) Handles btnViewRiskSettings.Click
        Main.frmRiskSettings.Show()
        Main.frmStep4.Hide()
        Main.btnPrevious.Enabled = False
        Main.btnNext.Enabled = False

    End Sub

    ' only allow numeric or "." keypress on textbox for Resident Distances
    Private Sub txtResidentDist_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtResidentDist.KeyPress
        ' Setting e.Handled to True discards the keystroke. Typing "a" makes every test False, so
        ' the negation sets Handled True and the character is dropped. Backspace is allowed
        ' because Asc gives 8, the value of Keys.Back. Digits and "." pass.
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back)

    End Sub

    Private Sub txtWorkerDist_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWorkerDist.KeyPress
        ' Same filter as the resident distance box.
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back)

    End Sub

    ''' <summary>
    ''' Each of the six numbered distance boxes repeats this filter in its own handler, so a change
    ''' to the allowed characters must be made in every one of them.
    ''' </summary>
    Private Sub txtDist1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDist1.KeyPress
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back)

    End Sub

    Private Sub txtDist2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDist2.KeyPress
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back)

    End Sub

    Private Sub txtDist3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDist3.KeyPress
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back)

    End Sub

    Private Sub txtDist4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDist4.KeyPress
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back)

    End Sub

    Private Sub txtDist5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDist5.KeyPress
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back)

    End Sub

    Private Sub txtDist6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDist6.KeyPress
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back)

    End Sub

    ''' <summary>
    ''' Checking the box disables the manual settings button and may overwrite RiskScreen with
    ''' agency defaults. Unchecking only re-enables the button and does not restore the values that
    ''' were replaced.
    ''' </summary>
    Private Sub chkDistrictRiskDefaults_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDistrictRiskDefaults.CheckedChanged
        If chkDistrictRiskDefaults.Checked Then
            Me.btnViewRiskSettings.Enabled = False
            ' With no project loaded, checking only disables the button: no values are written and
            ' no message is shown. This handler does not run again until the box is toggled.
            If ProjectLoaded = True Then
                ' The agency is matched by exact text of the selected item. Any agency not named
                ' in a branch falls to the final Else. Every branch writes the same fifteen
                ' controls, so no earlier risk value survives whichever branch runs.
                If ProjectScreen.cbAgency.SelectedItem = "Santa Barbara County APCD" Then
                    RiskScreen.cbResED.Text = "30"
                    RiskScreen.cbWorkerED.Text = "25"
                    ' Index 3 requires the residential intake list to hold at least four items.
                    ' Otherwise setting SelectedIndex throws ArgumentOutOfRangeException.
                    RiskScreen.cbResIntakeRate.SelectedIndex = 3
                    RiskScreen.cbWorkerIntakeRate.SelectedIndex = 0
                    ' The two FAH16 boxes are set as a pair. This branch clears Less and ticks
                    ' Greater, while most other branches clear both.
                    RiskScreen.chkFAH16Less.Checked = False
                    RiskScreen.chkFAH16Greater.Checked = True
                    RiskScreen.chkRes8Hr.Checked = False
                    RiskScreen.chkWorker8Hr.Checked = False
                    RiskScreen.cbRes8HrActivity.SelectedIndex = 0
                    RiskScreen.cbWorker8HrActivity.SelectedIndex = 0
                    RiskScreen.txtRes8HrAdjFactor.Text = "1"
                    RiskScreen.txtWorker8HrAdjFactor.Text = "1"
                    RiskScreen.txtRes8HrEF.Text = "250"
                    RiskScreen.txtWorker8HrEF.Text = "250"
                    ' The flagpole value is what separates branches that otherwise match. It is
                    ' "1.5" here, "1.2" in two later branches and "0" elsewhere.
                    RiskScreen.txtFlagpole.Text = "1.5"
                    MsgBox("Risk setting have been set to Santa Barbara County APCD default values")
                ElseIf ProjectScreen.cbAgency.SelectedItem = "San Joaquin Valley APCD" Then
                    RiskScreen.cbResED.Text = "70"
                    RiskScreen.cbWorkerED.Text = "40"
                    RiskScreen.cbResIntakeRate.SelectedIndex = 0
                    RiskScreen.cbWorkerIntakeRate.SelectedIndex = 0
                    RiskScreen.chkFAH16Less.Checked = False
                    RiskScreen.chkFAH16Greater.Checked = False
                    RiskScreen.chkRes8Hr.Checked = False
                    RiskScreen.chkWorker8Hr.Checked = False
                    RiskScreen.cbRes8HrActivity.SelectedIndex = 0
                    RiskScreen.cbWorker8HrActivity.SelectedIndex = 0
                    RiskScreen.txtRes8HrAdjFactor.Text = "1"
                    RiskScreen.txtWorker8HrAdjFactor.Text = "1"
                    RiskScreen.txtRes8HrEF.Text = "250"
                    RiskScreen.txtWorker8HrEF.Text = "250"
                    RiskScreen.txtFlagpole.Text = "0"
                    MsgBox("Risk setting have been set to San Joaquin Valley APCD default values")
                ElseIf ProjectScreen.cbAgency.SelectedItem = "South Coast AQMD" Then
                    RiskScreen.cbResED.Text = "30"
                    RiskScreen.cbWorkerED.Text = "25"
                    RiskScreen.cbResIntakeRate.SelectedIndex = 3
                    RiskScreen.cbWorkerIntakeRate.SelectedIndex = 0
                    RiskScreen.chkFAH16Less.Checked = False
                    RiskScreen.chkFAH16Greater.Checked = True
                    RiskScreen.chkRes8Hr.Checked = False
                    RiskScreen.chkWorker8Hr.Checked = False
                    RiskScreen.cbRes8HrActivity.SelectedIndex = 0
                    RiskScreen.cbWorker8HrActivity.SelectedIndex = 0
                    RiskScreen.txtRes8HrAdjFactor.Text = "1"
                    RiskScreen.txtWorker8HrAdjFactor.Text = "1"
                    RiskScreen.txtRes8HrEF.Text = "250"
                    RiskScreen.txtWorker8HrEF.Text = "250"
                    RiskScreen.txtFlagpole.Text = "0"
                    MsgBox("Risk setting have been set to South Coast AQMD default values")
                ElseIf ProjectScreen.cbAgency.SelectedItem = "Shasta County AQMD" Then
                    RiskScreen.cbResED.Text = "30"
                    RiskScreen.cbWorkerED.Text = "25"
                    RiskScreen.cbResIntakeRate.SelectedIndex = 0
                    RiskScreen.cbWorkerIntakeRate.SelectedIndex = 0
                    RiskScreen.chkFAH16Less.Checked = False
                    RiskScreen.chkFAH16Greater.Checked = False
                    RiskScreen.chkRes8Hr.Checked = False
                    RiskScreen.chkWorker8Hr.Checked = False
                    RiskScreen.cbRes8HrActivity.SelectedIndex = 0
                    RiskScreen.cbWorker8HrActivity.SelectedIndex = 0
                    RiskScreen.txtRes8HrAdjFactor.Text = "1"
                    RiskScreen.txtWorker8HrAdjFactor.Text = "1"
                    RiskScreen.txtRes8HrEF.Text = "250"
                    RiskScreen.txtWorker8HrEF.Text = "250"
                    RiskScreen.txtFlagpole.Text = "1.2"
                    MsgBox("Risk setting have been set to Shasta County AQMD default values")
                ElseIf ProjectScreen.cbAgency.SelectedItem = "Yolo-Solano AQMD" Then
                    RiskScreen.cbResED.Text = "30"
                    RiskScreen.cbWorkerED.Text = "25"
                    RiskScreen.cbResIntakeRate.SelectedIndex = 0
                    RiskScreen.cbWorkerIntakeRate.SelectedIndex = 0
                    RiskScreen.chkFAH16Less.Checked = False
                    RiskScreen.chkFAH16Greater.Checked = False
                    RiskScreen.chkRes8Hr.Checked = False
                    RiskScreen.chkWorker8Hr.Checked = False
                    RiskScreen.cbRes8HrActivity.SelectedIndex = 0
                    RiskScreen.cbWorker8HrActivity.SelectedIndex = 0
                    RiskScreen.txtRes8HrAdjFactor.Text = "1"
                    RiskScreen.txtWorker8HrAdjFactor.Text = "1"
                    RiskScreen.txtRes8HrEF.Text = "250"
                    RiskScreen.txtWorker8HrEF.Text = "250"
                    RiskScreen.txtFlagpole.Text = "1.2"
                    MsgBox("Risk setting have been set to Yolo-Solano AQMD default values")
                Else
                    RiskScreen.cbResED.Text = "30"
                    RiskScreen.cbWorkerED.Text = "25"
                    RiskScreen.cbResIntakeRate.SelectedIndex = 0
                    RiskScreen.cbWorkerIntakeRate.SelectedIndex = 0
                    RiskScreen.chkFAH16Less.Checked = False
                    RiskScreen.chkFAH16Greater.Checked = False
                    RiskScreen.chkRes8Hr.Checked = False
                    RiskScreen.chkWorker8Hr.Checked = False
                    RiskScreen.cbRes8HrActivity.SelectedIndex = 0
                    RiskScreen.cbWorker8HrActivity.SelectedIndex = 0
                    RiskScreen.txtRes8HrAdjFactor.Text = "1"
                    RiskScreen.txtWorker8HrAdjFactor.Text = "1"
                    RiskScreen.txtRes8HrEF.Text = "250"
                    RiskScreen.txtWorker8HrEF.Text = "250"
                    RiskScreen.txtFlagpole.Text = "0"
                    MsgBox("Risk setting have been set to district default values")
                End If
            End If
        Else  'unchecked
            ' Unchecking returns manual control through the settings button, but whatever defaults
            ' were written stay on RiskScreen.
            btnViewRiskSettings.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Publishes this instance through the shared ReceptorScreen reference, so other screens read
    ''' and write the controls of the form actually loaded. The assignment happens on Load, so it is
    ''' not made by this form until the form is first shown.
    ''' </summary>
    Private Sub ReceptorInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ReceptorScreen = Me
    End Sub

End Class

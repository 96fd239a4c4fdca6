''' <summary>
''' Runs a step-by-step wizard inside one window: every step screen is added to Panel2 at load, and
''' navigation shows one screen at a time. iStep holds the position (0 intro, 1 project, 2 engine, 3
''' building, 4 receptor, 5 run). The Next and Previous buttons and the menu items update iStep, the
''' visible screen and the navigation buttons together. The building step is reached only when the
''' project screen's downwash box is checked. HideAll runs before every switch, so the screens never
''' need to track one another.
''' </summary>
Public Class Main
    Public frmRiskSettings As New RiskSettings
    ''' <summary>
    ''' Shared, so every Main instance uses this one engine screen.
    ''' </summary>
    Public Shared frmStep2 As New EngineInfo
    Dim frmIntro As New IntroScreen
    Dim frmStep1 As New ProjectInfo
    Dim frmStep3 As New BuildingInfo
    Public frmStep4 As New ReceptorInfo
    Dim frmStep5 As New RunAERMODHARPScreen
    ''' <summary>
    ''' Current wizard position; the Next and Previous logic branches on it, so it must stay in step
    ''' with whichever screen is shown.
    ''' </summary>
    Dim iStep As Integer = 0

    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Panel2.Controls.Add(frmRiskSettings)
        Me.Panel2.Controls.Add(frmStep1)
        Me.Panel2.Controls.Add(frmStep5)
        Me.Panel2.Controls.Add(frmStep3)
        Me.Panel2.Controls.Add(frmStep2)
        Me.Panel2.Controls.Add(frmStep4)
        Me.Panel2.Controls.Add(frmIntro)

        ' All seven screens start visible once added, so they are hidden before the intro is shown
        ' as the first step.
        HideAll()
        frmIntro.Show()
        iStep = 0
        ' There is nothing before the intro, so Previous stays hidden until NextStep first leaves
        ' step 0.
        Me.btnPrevious.Visible = False

        Me.Text = "DICE Tool v" & DICEVersion
    End Sub

    ''' <summary>
    ''' Adds one to iStep on each call, so iStep counts screens visited rather than naming a screen.
    ''' With downwash off, the receptor screen gets iStep 3 and the run screen gets 4, not 4 and 5.
    ''' </summary>
    Public Sub NextStep2()
        HideAll()
        Select Case iStep
            Case 0
                frmStep1.Show()
                iStep += 1
                Me.btnPrevious.Visible = True
                Me.btnPrevious.Enabled = True

            Case 1
                frmStep2.Show()
                iStep += 1

            Case 2
                If frmStep1.chkBuildingDownwash.Checked = True Then
                    frmStep3.Show()
                    iStep += 1
                Else
                    frmStep4.Show()
                    iStep += 1
                End If

            Case 3
                If frmStep1.chkBuildingDownwash.Checked = True Then
                    frmStep4.Show()
                    iStep += 1
                Else
                    frmStep5.Show()
                    iStep += 1
                    Me.btnNext.Enabled = False
                End If

            Case 4
                frmStep5.Show()
                iStep += 1
                Me.btnNext.Enabled = False

            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Walks back using the same counting as NextStep2. Case 4 with downwash off is therefore the
    ''' run screen returning to receptor, and case 5 occurs only with downwash on.
    ''' </summary>
    Public Sub PreviousStep2()
        HideAll()
        Select Case iStep
            Case 1
                frmIntro.Show()
                iStep -= 1
                Me.btnPrevious.Enabled = False

            Case 2
                frmStep1.Show()
                iStep -= 1

            Case 3
                frmStep2.Show()
                iStep -= 1

            Case 4
                If frmStep1.chkBuildingDownwash.Checked = True Then
                    frmStep3.Show()
                    iStep -= 1
                Else
                    frmStep4.Show()
                    iStep -= 1
                    Me.btnNext.Enabled = True
                End If

            Case 5
                frmStep4.Show()
                iStep -= 1
                Me.btnNext.Enabled = True

            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Sets absolute step numbers, so iStep always names the screen shown. With downwash off, 2
    ''' jumps straight to 4. The menu handlers rely on these same numbers.
    ''' </summary>
    Public Sub NextStep()
        HideAll()
        Select Case iStep
            Case 0
                frmStep1.Show()
                iStep = 1
                Me.btnPrevious.Visible = True
                Me.btnPrevious.Enabled = True

            Case 1
                frmStep2.Show()
                iStep = 2

            Case 2
                If frmStep1.chkBuildingDownwash.Checked = True Then
                    frmStep3.Show()
                    iStep = 3
                Else
                    frmStep4.Show()
                    iStep = 4
                End If

            Case 3
                frmStep4.Show()
                iStep = 4

            Case 4
                frmStep5.Show()
                iStep = 5
                ' Run is the last step, so Next is disabled here and re-enabled only by
                ' PreviousStep case 5 or a menu jump.
                Me.btnNext.Enabled = False

            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Mirrors NextStep. Each case returns to the screen whose number it assigns.
    ''' </summary>
    Public Sub PreviousStep()
        HideAll()
        Select Case iStep
            Case 1
                frmIntro.Show()
                iStep = 0
                Me.btnPrevious.Enabled = False

            Case 2
                frmStep1.Show()
                iStep = 1

            Case 3
                frmStep2.Show()
                iStep = 2

            Case 4
                ' Back from receptor goes to building only if downwash is on; otherwise it goes to
                ' engine (2), matching NextStep's skip from 2 to 4.
                If frmStep1.chkBuildingDownwash.Checked = True Then
                    frmStep3.Show()
                    iStep = 3
                Else
                    frmStep2.Show()
                    iStep = 2
                End If

            Case 5
                frmStep4.Show()
                iStep = 4
                Me.btnNext.Enabled = True
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Hides every screen, including the risk settings panel, which none of the navigation methods
    ''' here show again.
    ''' </summary>
    Public Sub HideAll()
        frmIntro.Hide()
        frmStep1.Hide()
        frmStep2.Hide()
        frmStep3.Hide()
        frmStep4.Hide()
        frmStep5.Hide()
        frmRiskSettings.Hide()
    End Sub

    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        PreviousStep()
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        NextStep()
    End Sub

    Private Sub btnConvert_Click(sender As Object, e As EventArgs) Handles btnConvert.Click

        ' Creates a new, separate window on each click and shows it modelessly, so several can be
        ' open at once.
        Dim frmConv As New Convert
        frmConv.Show()

    End Sub

    ''' <summary>
    ''' A direct jump. It sets iStep to the matching absolute number so later Next and Previous
    ''' clicks continue from here. It also re-enables Next, which may have been disabled at step 5.
    ''' </summary>
    Private Sub ProjectInformationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProjectInformationToolStripMenuItem.Click
        HideAll()
        frmStep1.Show()
        iStep = 1
        Me.btnPrevious.Visible = True
        Me.btnPrevious.Enabled = True
        Me.btnNext.Enabled = True

    End Sub


    Private Sub EngineInfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EngineInfoToolStripMenuItem.Click
        HideAll()
        frmStep2.Show()
        iStep = 2
        Me.btnPrevious.Visible = True
        Me.btnPrevious.Enabled = True
        Me.btnNext.Enabled = True

    End Sub

    Private Sub BuildingInfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BuildingInfoToolStripMenuItem.Click
        ' Reads the checkbox on ProjectScreen, not frmStep1, and refuses the jump when it is
        ' unchecked. This keeps the building screen reachable only with downwash on.
        If ProjectScreen.chkBuildingDownwash.Checked Then
            HideAll()
            frmStep3.Show()
            iStep = 3
            Me.btnPrevious.Visible = True
            Me.btnPrevious.Enabled = True
            Me.btnNext.Enabled = True
        Else
            MsgBox("Building downwash must be enabled in the Project Info screen.")
        End If

    End Sub

    Private Sub ReceptorInfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReceptorInfoToolStripMenuItem.Click
        HideAll()
        frmStep4.Show()
        iStep = 4
        Me.btnPrevious.Visible = True
        Me.btnPrevious.Enabled = True
        Me.btnNext.Enabled = True

    End Sub

    Private Sub RunAERMODAndRiskToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RunAERMODAndRiskToolStripMenuItem.Click
        HideAll()
        frmStep5.Show()
        iStep = 5
        Me.btnPrevious.Visible = True
        Me.btnPrevious.Enabled = True
        ' Run is the final step, so Next is turned off as NextStep does.
        Me.btnNext.Enabled = False

    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only a file that still exists after the dialog closes is passed to
    ''' ProjectScreen.LoadInputFile. Navigation state and the visible screen are left unchanged.
    ''' </summary>
    Private Sub OpenProjectToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenProjectToolStripMenuItem.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "DICE Project File (*.dice)|*.dice|All files (*.*)|*.*"
        ofd.RestoreDirectory = True
        If ofd.ShowDialog() = DialogResult.OK Then
            If System.IO.File.Exists(ofd.FileName) Then
                ProjectScreen.LoadInputFile(ofd.FileName)
            End If
        End If
    End Sub

End Class

''' <summary>
''' Drives the main wizard through its screens and checks which screen is shown and whether Next and
''' Previous are enabled. Next, Previous and the menu items all move between the same screens. The
''' building screen is reached only while the project screen's downwash box is checked. Tests that
''' check that box clear it again before they end, so each test starts with downwash off.
''' </summary>
Public Class WizardTests

    <Fact>
    Public Sub StartOpensTheIntroScreenWithTheVersionInTheTitle()
        UI(Sub()
               Assert.Equal("DICE Tool v" & GF.DICEVersion, StartTitle)
               Assert.IsType(Of IntroScreen)(StartScreen)
               Assert.False(StartPreviousVisible)
           End Sub)
    End Sub

    ''' <summary>
    ''' Each click must land on the next listed type. A wrong screen or a missing step fails at that
    ''' click.
    ''' </summary>
    Private Sub Walk(Button As Button, ParamArray Screens() As Type)
        For Each t As Type In Screens
            Button.PerformClick()
            Assert.IsType(t, Screen())
        Next
    End Sub

    <Fact>
    Public Sub NextAndPreviousWalkTheStepsAndSkipTheBuildingWithoutDownwash()
        UI(Sub()
               Main.ProjectInformationToolStripMenuItem.PerformClick()
               Walk(Main.btnPrevious, GetType(IntroScreen))
               ' Previous is disabled on the intro screen, which is the first step.
               Assert.False(Main.btnPrevious.Enabled)

               GF.ProjectScreen.chkBuildingDownwash.Checked = False
               Walk(Main.btnNext, GetType(ProjectInfo), GetType(EngineInfo), GetType(ReceptorInfo), GetType(RunAERMODHARPScreen))
               ' Next is disabled on the run screen, which is the last step.
               Assert.False(Main.btnNext.Enabled)
               Walk(Main.btnPrevious, GetType(ReceptorInfo), GetType(EngineInfo), GetType(ProjectInfo), GetType(IntroScreen))

               GF.ProjectScreen.chkBuildingDownwash.Checked = True
               Walk(Main.btnNext, GetType(ProjectInfo), GetType(EngineInfo), GetType(BuildingInfo), GetType(ReceptorInfo), GetType(RunAERMODHARPScreen))
               Walk(Main.btnPrevious, GetType(ReceptorInfo), GetType(BuildingInfo), GetType(EngineInfo))
               GF.ProjectScreen.chkBuildingDownwash.Checked = False
           End Sub)
    End Sub

    <Fact>
    Public Sub GoToJumpsToEachStepAndRefusesTheBuildingWithoutDownwash()
        UI(Sub()
               GF.ProjectScreen.chkBuildingDownwash.Checked = False
               Main.RunAERMODAndRiskToolStripMenuItem.PerformClick()
               Assert.IsType(Of RunAERMODHARPScreen)(Screen())
               Assert.False(Main.btnNext.Enabled)
               Main.BuildingInfoToolStripMenuItem.PerformClick()
               ' The refused jump shows this message and leaves the current screen in place.
               Assert.Equal({"Building downwash must be enabled in the Project Info screen."}, Messages)
               Assert.IsType(Of RunAERMODHARPScreen)(Screen())

               Main.EngineInfoToolStripMenuItem.PerformClick()
               Assert.IsType(Of EngineInfo)(Screen())
               ' Jumping back from the last step enables Next again.
               Assert.True(Main.btnNext.Enabled)
               Main.ReceptorInfoToolStripMenuItem.PerformClick()
               Assert.IsType(Of ReceptorInfo)(Screen())
               Main.ProjectInformationToolStripMenuItem.PerformClick()
               Assert.IsType(Of ProjectInfo)(Screen())
               GF.ProjectScreen.chkBuildingDownwash.Checked = True
               Main.BuildingInfoToolStripMenuItem.PerformClick()
               Assert.IsType(Of BuildingInfo)(Screen())
               ' Next goes on from the step that the menu jumped to.
               Main.btnNext.PerformClick()
               Assert.IsType(Of ReceptorInfo)(Screen())
               ' Downwash is cleared so the next test starts with it off.
               GF.ProjectScreen.chkBuildingDownwash.Checked = False
           End Sub)
    End Sub

    <Fact>
    Public Sub FileExitClosesDICE()
        UI(Sub()
               Assert.True(ClosesMain(Sub() Main.ExitToolStripMenuItem.PerformClick()))
           End Sub)
    End Sub

End Class

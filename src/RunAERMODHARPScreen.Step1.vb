Imports System.IO
Imports System.Text

Partial Public Class RunAERMODHARPScreen

    ' CALCULATE GLCS
    Private Sub btnStep1_Click(sender As Object, e As EventArgs) Handles btnStep1.Click

        ' build annual AERMOD for the source and calculate annual concentrations for each receptor

        If GF.ProjectScreen.txtProjectName.Text = "" Or GF.ProjectScreen.cbAgency.SelectedIndex = 0 Or GF.ProjectScreen.txtProjectOutput.Text = "" _
            Or GF.ProjectScreen.txtSurfaceMet.Text = "" Or GF.ProjectScreen.txtProfileMet.Text = "" Or GF.ProjectScreen.txtBaseElev.Text = "" Then
            ' Or evaluates all six tests, not just the first true one. That costs nothing here
            ' because each test only reads a text box or a list index. Any empty project field, or
            ' the agency list left at index 0, ends the handler before a folder is checked or any
            ' file is written.
            MsgBox("Operation stopped.  Complete project information before proceeding.")
            ' The user fills the missing field and clicks again. No state from this attempt
            ' carries over because nothing has been set yet.
            Exit Sub
        End If

        ' The run folder is the output folder plus the project name. Every per-run file, including
        ' the .dice project file, is placed there.
        Dim RunFolder As String = GF.ProjectScreen.txtProjectOutput.Text + "\" + GF.ProjectScreen.txtProjectName.Text
        ' RunFolder is plain concatenation. An output folder of C:\Runs and a project named Site1
        ' give C:\Runs\Site1. Directory.Exists also returns False for a path it cannot check, so
        ' that case reaches the same prompt.
        If Directory.Exists(RunFolder) = False Then
            ' The folder is created only with the user's consent. Declining ends the run before
            ' anything is written.
            If MessageBox.Show(RunFolder + " does not exist." + vbCr + "Do you want to create this directory?", "Create Directory", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' CreateDirectory also creates any missing parent folders along the path. A nested
                ' output location that does not exist yet is built in one call.
                Directory.CreateDirectory(RunFolder)
            Else
                Exit Sub
            End If
        End If

        ' Only presence is tested. The emissions text is not read as a number until the GLC step
        ' at the end, where Val turns it into the scaling factor for every concentration.
        If GF.EngineScreen.txtDieselEmissions.Text = "" Then
            MsgBox("Operation stopped.  Complete diesel annual emissions before proceeding.")
            Exit Sub
        End If

        ' Index 0 of the orientation list counts as no choice.
        If GF.EngineScreen.cbStackOrientation.SelectedIndex = 0 Or GF.EngineScreen.txtStackDiameter.Text = "" Or GF.EngineScreen.txtStackHeight.Text = "" Or GF.EngineScreen.txtStackTemp.Text = "" Or GF.EngineScreen.txtStackVelocity.Text = "" Then
            ' Diameter, height, temperature and velocity are later written into SRCPARAM as raw
            ' text. This check guarantees each field is present, not that it is numeric or in
            ' range.
            MsgBox("Operation stopped.  Complete engine and stack information before proceeding.")
            Exit Sub
        End If

        ' This flag gathers the six custom-distance tests below so that one message covers them
        ' all. It is read only after the whole block has run.
        Dim InvalidReceptorPresent As Boolean = False
        ' A blank entry or the exact text "0" for either distance stops the run.
        If GF.ReceptorScreen.txtResidentDist.Text = "" Or GF.ReceptorScreen.txtWorkerDist.Text = "" Or GF.ReceptorScreen.txtResidentDist.Text = "0" Or GF.ReceptorScreen.txtWorkerDist.Text = "0" Then
            ' The zero test compares text, not value. Exactly "0" is rejected, but "0.0" or "00"
            ' pass. Both distances are later written unchanged into the resident and worker
            ' GRIDPOLR DIST lines.
            MsgBox("Operation stopped.  Complete receptor information before proceeding and make sure the receptor distance is not zero.")
            Exit Sub
        End If

        ' The custom distances are checked only when the custom grid is selected, and only for
        ' boxes that are ticked.
        If GF.ReceptorScreen.rbCustomGrid.Checked = True Then
            ' Each test can only set the flag, never clear it. A single bad ticked row is enough
            ' to stop the run, and the rows after it cannot undo that.
            If GF.ReceptorScreen.chkDist1.Checked = True AndAlso (GF.ReceptorScreen.txtDist1.Text = "" Or GF.ReceptorScreen.txtDist1.Text = "0") Then
                InvalidReceptorPresent = True
            End If
            ' Rows 2 to 6 repeat the pattern of row 1, each pairing its own check box with its own
            ' text box.
            If GF.ReceptorScreen.chkDist2.Checked = True AndAlso (GF.ReceptorScreen.txtDist2.Text = "" Or GF.ReceptorScreen.txtDist2.Text = "0") Then
                InvalidReceptorPresent = True
            End If
            If GF.ReceptorScreen.chkDist3.Checked = True AndAlso (GF.ReceptorScreen.txtDist3.Text = "" Or GF.ReceptorScreen.txtDist3.Text = "0") Then
                InvalidReceptorPresent = True
            End If
            If GF.ReceptorScreen.chkDist4.Checked = True AndAlso (GF.ReceptorScreen.txtDist4.Text = "" Or GF.ReceptorScreen.txtDist4.Text = "0") Then
                InvalidReceptorPresent = True
            End If
            If GF.ReceptorScreen.chkDist5.Checked = True AndAlso (GF.ReceptorScreen.txtDist5.Text = "" Or GF.ReceptorScreen.txtDist5.Text = "0") Then
                InvalidReceptorPresent = True
            End If
            If GF.ReceptorScreen.chkDist6.Checked = True AndAlso (GF.ReceptorScreen.txtDist6.Text = "" Or GF.ReceptorScreen.txtDist6.Text = "0") Then
                InvalidReceptorPresent = True
            End If
        End If

        ' With the default grid selected, the block above is skipped and the flag stays False.
        ' Stale or empty custom entries therefore never stop a default-grid run.
        If InvalidReceptorPresent = True Then
            MsgBox("Operation stopped.  Complete custom receptor information before proceeding and make sure the receptor distance is not zero.")
            Exit Sub
        End If

        ' A flagpole height that is present but not numeric passes here. It fails later, while the
        ' AERMOD input is being written, and is reported as an input-file error.
        If GF.RiskScreen.txtFlagpole.Text = "" Then
            MsgBox("Operation stopped.  Complete risk settings before proceeding.")
            Exit Sub
        End If

        ' The 8-hour activity and factor are required only when that 8-hour option is checked. The
        ' worker check below follows the same rule.
        If GF.RiskScreen.chkRes8Hr.Checked = True AndAlso (GF.RiskScreen.cbRes8HrActivity.Text = "" Or GF.RiskScreen.txtRes8HrEF.Text = "") Then
            ' The activity list is tested by its Text, not its index. Any non-empty text satisfies
            ' it, and the factor only needs to be non-empty.
            MsgBox("Operation stopped.  Complete 8-hour risk settings before proceeding.")
            Exit Sub
        End If

        ' The worker test runs whether or not the resident one passed. Either one alone can stop
        ' the run with the same message.
        If GF.RiskScreen.chkWorker8Hr.Checked = True AndAlso (GF.RiskScreen.cbWorker8HrActivity.Text = "" Or GF.RiskScreen.txtWorker8HrEF.Text = "") Then
            MsgBox("Operation stopped.  Complete 8-hour risk settings before proceeding.")
            Exit Sub
        End If

        ' The project is saved before the building check. A run stopped for missing building data
        ' still keeps the other inputs on disk.
        WriteProjectFile()

        ' The BPIP and AERMOD input writers, declared here so that a failed write can close them.
        Dim inputFILE As StreamWriter = Nothing
        ' With downwash off, the building check, BPIP.inp, the BPIPPRM run and the building lines
        ' in the SO pathway are all skipped. Old BPIP files in the run folder are neither read nor
        ' removed.
        If GF.ProjectScreen.chkBuildingDownwash.Checked = True Then

            ' Building data is required only when downwash is switched on.
            If GF.BuildingScreen.cbBuildingPosition.SelectedIndex = 0 Or GF.BuildingScreen.txtBuildingDistance.Text = "" Or GF.BuildingScreen.txtBuildingHeight.Text = "" Or GF.BuildingScreen.txtBuildingXdim.Text = "" Or GF.BuildingScreen.txtBuildingYdim.Text = "" Then
                ' Position index 0 counts as no choice, as for the stack orientation. Each size
                ' field need only be non-empty, because Val below turns unreadable text into 0.
                MsgBox("Operation stopped.  Complete building information before proceeding.")
                Exit Sub
            End If

            ' The corner values are written to BPIP.inp as the pairs (X1dist, Y2dist), (X2dist,
            ' Y1dist), (X1coord, Y1coord) and (X2coord, Y2coord). Every branch must set all eight
            ' for the four points to form a closed rectangle.
            Dim X1dist As Double
            Dim Y1dist As Double
            Dim X1coord As Double
            Dim Y1coord As Double
            Dim X2dist As Double
            Dim Y2dist As Double
            Dim X2coord As Double
            Dim Y2coord As Double

            ' Val reads the leading number and returns 0 when there is none. "20m" gives 20 and
            ' "abc" gives 0, and a distance of 0 puts the building's near face or corner against
            ' the stack.
            Dim BuildingDist As Double = Val(GF.BuildingScreen.txtBuildingDistance.Text)
            Dim BuildingHeight As Double = Val(GF.BuildingScreen.txtBuildingHeight.Text)
            ' The X size always stretches the footprint along x and the Y size along y, whatever
            ' the position. The rectangle is never rotated to face the stack.
            Dim BuildingXdim As Double = Val(GF.BuildingScreen.txtBuildingXdim.Text)
            Dim BuildingYdim As Double = Val(GF.BuildingScreen.txtBuildingYdim.Text)
            ' The position is taken from the selected item's text as a number. A value outside 1–9
            ' matches no branch, and every corner stays at 0.
            Dim BuildingPosition As Double = Val(GF.BuildingScreen.cbBuildingPosition.SelectedItem)

            ' Positions 1–9 form a 3×3 layout around the stack at the origin. 1–3 lie on the +y
            ' side, 4 and 6 to the left and right, 7–9 on the −y side, and 5 is centered on the
            ' stack. In every case the left edge is X1dist = X2dist, the right edge X1coord =
            ' X2coord, the bottom Y2dist = Y2coord and the top Y1dist = Y1coord. The four corners
            ' are then written in clockwise order starting at the lower-left.
            If BuildingPosition = 1 Then
                ' For the diagonal positions, 0.5 ^ 0.5 (about 0.7071) puts the building's nearest
                ' corner on the 45° line at the entered distance. Example: a distance of 20 gives
                ' x = −14.14, y = 14.14, which is 20 m from the stack.
                X2coord = BuildingDist * -1 * (0.5 ^ 0.5)
                ' The same magnitude with a positive sign puts the nearest corner up and to the
                ' left of the stack. That point becomes the lower-right corner of the footprint.
                Y2coord = BuildingDist * (0.5 ^ 0.5)
                ' Subtracting the X size moves the left edge away from the stack. With distance 20
                ' and X size 10 it lies at −14.14 − 10 = −24.14.
                X1dist = X2coord - BuildingXdim
                Y2dist = Y2coord
                X2dist = X1dist
                ' The top is raised from the near corner by the Y size. With Y size 8 the
                ' footprint spans y from 14.14 to 22.14, and the corners are (−24.14, 14.14),
                ' (−24.14, 22.14), (−14.14, 22.14) and (−14.14, 14.14).
                Y1dist = Y2dist + BuildingYdim
                X1coord = X2coord
                Y1coord = Y1dist
            ElseIf BuildingPosition = 2 Then
                ' For the positions on an axis, the near face lies at the entered distance and the
                ' building is centered across that axis. Example: distance 20, X size 10, Y size 8
                ' gives corners (−5, 20), (−5, 28), (5, 28), (5, 20).
                X1dist = -1 * (BuildingXdim / 2)
                Y2dist = BuildingDist
                X2dist = X1dist
                Y1dist = Y2dist + BuildingYdim
                ' Adding the full X size to the left edge at −X/2 places the right edge at +X/2,
                ' so the footprint is symmetric about the y axis.
                X1coord = X2dist + BuildingXdim
                Y1coord = Y1dist
                X2coord = X1coord
                Y2coord = Y2dist
            ElseIf BuildingPosition = 3 Then
                ' The nearest corner, at +x and +y, is the lower-left corner of the footprint. The
                ' building extends right and up from it.
                X1dist = BuildingDist * (0.5 ^ 0.5)
                Y2dist = BuildingDist * (0.5 ^ 0.5)
                X2dist = X1dist
                Y1dist = Y2dist + BuildingYdim
                ' Example: distance 20, X size 10 and Y size 8 give x from 14.14 to 24.14 and y
                ' from 14.14 to 22.14. The corner at (14.14, 14.14) is 20 m from the stack.
                X1coord = X2dist + BuildingXdim
                Y1coord = Y1dist
                X2coord = X1coord
                Y2coord = Y2dist
            ElseIf BuildingPosition = 4 Then
                ' The near face is at x = −distance, and the building extends further in −x by its
                ' X size.
                X2coord = -1 * BuildingDist
                ' Half the Y size below the axis centres the footprint on the x axis. A Y size of
                ' 8 gives y from −4 to −4 + 8 = 4.
                Y2coord = -1 * (BuildingYdim / 2)
                X1coord = X2coord
                Y1coord = Y2coord + BuildingYdim
                ' The left edge is measured back from the near face. Distance 20 and X size 10
                ' give a right edge at −20 and a left edge at −30.
                X2dist = X1coord - BuildingXdim
                Y1dist = Y1coord
                X1dist = X2dist
                Y2dist = Y2coord
            ElseIf BuildingPosition = 5 Then
                ' Position 5 ignores the building distance. The footprint is centered on the
                ' stack, so the stack lies inside the building.
                X1dist = -1 * (BuildingXdim / 2)
                ' Each edge lies half a size from the origin. X size 10 and Y size 8 give x from
                ' −5 to 5 and y from −4 to 4.
                Y2dist = -1 * (BuildingYdim / 2)
                X2dist = X1dist
                Y1dist = BuildingYdim / 2
                X1coord = BuildingXdim / 2
                Y1coord = Y1dist
                X2coord = X1coord
                Y2coord = Y2dist
            ElseIf BuildingPosition = 6 Then
                ' The near face is at x = +distance, and the building extends further in +x by its
                ' X size.
                X1dist = BuildingDist
                ' As in position 4, the footprint is centred on the x axis, spanning half the Y
                ' size on each side.
                Y2dist = -1 * (BuildingYdim / 2)
                X2dist = X1dist
                Y1dist = Y2dist + BuildingYdim
                ' The right edge is the near face plus the X size. Distance 20 and X size 10 give
                ' x from 20 to 30.
                X1coord = X2dist + BuildingXdim
                Y1coord = Y1dist
                X2coord = X1coord
                Y2coord = Y2dist
            ElseIf BuildingPosition = 7 Then
                ' The nearest corner, at −x and −y, is the upper-right corner of the footprint.
                ' The building extends left and down from it.
                X1coord = BuildingDist * -1 * (0.5 ^ 0.5)
                ' Both near-corner coordinates are negative, so the corner lies on the diagonal
                ' below and to the left of the stack.
                Y1coord = BuildingDist * -1 * (0.5 ^ 0.5)
                X2coord = X1coord
                ' The bottom is measured down from the near corner. Distance 20 and Y size 8 give
                ' a top at −14.14 and a bottom at −22.14.
                Y2coord = Y1coord - BuildingYdim
                ' With X size 10 the left edge is −14.14 − 10 = −24.14. The corners come out as
                ' (−24.14, −22.14), (−24.14, −14.14), (−14.14, −14.14) and (−14.14, −22.14).
                X1dist = X2coord - BuildingXdim
                Y2dist = Y2coord
                X2dist = X1dist
                ' X1coord holds the same value as Y1coord here, because both are distance ×
                ' −0.7071, so the top edge comes out at the near corner's y.
                Y1dist = X1coord
            ElseIf BuildingPosition = 8 Then
                ' A left edge at minus half the X size centres the footprint across the y axis. X
                ' size 10 gives x from −5 to 5.
                X2dist = -1 * (BuildingXdim / 2)
                ' The near face is at y = −distance, and the building extends further in −y by its
                ' Y size.
                Y1dist = -1 * BuildingDist
                X1dist = X2dist
                ' The bottom is the near face minus the Y size. Distance 20 and Y size 8 give a
                ' top at −20 and a bottom at −28.
                Y2dist = Y1dist - BuildingYdim
                X1coord = BuildingXdim / 2
                Y1coord = Y1dist
                X2coord = X1coord
                Y2coord = Y2dist
            ElseIf BuildingPosition = 9 Then
                ' The nearest corner, at +x and −y, is the upper-left corner of the footprint. The
                ' building extends right and down from it.
                X2dist = BuildingDist * (0.5 ^ 0.5)
                ' The near corner has positive x and negative y, so it lies below and to the right
                ' of the stack.
                Y1dist = BuildingDist * -1 * (0.5 ^ 0.5)
                X1coord = X2dist + BuildingXdim
                Y1coord = Y1dist
                X2coord = X1coord
                ' Example: distance 20, X size 10 and Y size 8 give x from 14.14 to 24.14, with
                ' the top at −14.14 and the bottom at −22.14.
                Y2coord = Y1coord - BuildingYdim
                X1dist = X2dist
                Y2dist = Y2coord
            End If

            ' Label4 is the only progress display. Each stage sets it before starting, so an early
            ' exit leaves it naming the stage that was reached.
            Label4.Text = "Status:  Writing BPIP input file"

            ' The BPIP.inp lines are written in a fixed sequence: title, option, units, UTM line,
            ' building count, building, tier, four corners, stack count and stack. Each line's
            ' position gives it its meaning, so adding or dropping one shifts every field after
            ' it.
            Try
                Dim ln As String = ""
                ' The BPIP files live in the run folder, while the AERMOD input is written to the
                ' application folder.
                Dim BPIPinputfile = RunFolder + "\BPIP.inp"

                ' The second argument, False, opens the file for overwrite. An earlier BPIP.inp in
                ' the run folder is replaced, not appended to.
                inputFILE = New StreamWriter(BPIPinputfile, False)

                ' The title line is the project name in single quotes, taken from the same text
                ' box that names the run folder.
                ln = "'" + GF.ProjectScreen.txtProjectName.Text + "'"
                inputFILE.WriteLine(ln)

                ln = "'" + "p" + "'"
                inputFILE.WriteLine(ln)

                ' Coordinates are in meters with a scale factor of 1.0, so the corner values above
                ' are used as-is.
                ln = "'" + "METERS" + "' 1.0"
                inputFILE.WriteLine(ln)

                ln = "'UTMN' 0.00"
                inputFILE.WriteLine(ln)

                ' This count must match the single building record that follows.
                ln = "1"
                inputFILE.WriteLine(ln)

                ' There is one building with one tier, at base elevation 0.
                ln = "'BLD_1'  1  0"
                inputFILE.WriteLine(ln)

                ' "4" is the corner count for this single tier, followed by the building height
                ' exactly as typed.
                ln = "4" + "  " + GF.BuildingScreen.txtBuildingHeight.Text
                inputFILE.WriteLine(ln)

                ' The four corner lines are written in the clockwise order set up above:
                ' lower-left, upper-left, upper-right, lower-right.
                ln = " " + X1dist.ToString(Globalization.CultureInfo.InvariantCulture) + " " + Y2dist.ToString(Globalization.CultureInfo.InvariantCulture)
                ' InvariantCulture forces a period as the decimal separator. A comma-decimal
                ' regional setting therefore cannot turn −14.14 into −14,14 and split the
                ' space-separated x and y fields.
                inputFILE.WriteLine(ln)

                ' The second corner pairs the left edge with the top edge.
                ln = " " + X2dist.ToString(Globalization.CultureInfo.InvariantCulture) + " " + Y1dist.ToString(Globalization.CultureInfo.InvariantCulture)
                inputFILE.WriteLine(ln)

                ' The third corner pairs the right edge with the top edge.
                ln = " " + X1coord.ToString(Globalization.CultureInfo.InvariantCulture) + " " + Y1coord.ToString(Globalization.CultureInfo.InvariantCulture)
                inputFILE.WriteLine(ln)

                ' The fourth corner pairs the right edge with the bottom edge, which leads back to
                ' the first corner and closes the rectangle.
                ln = " " + X2coord.ToString(Globalization.CultureInfo.InvariantCulture) + " " + Y2coord.ToString(Globalization.CultureInfo.InvariantCulture)
                inputFILE.WriteLine(ln)

                ' This count must match the single stack record that follows.
                ln = "1"
                inputFILE.WriteLine(ln)

                ' The stack ID must be STK01, the same source ID used in the AERMOD SO pathway, so
                ' the downwash lines BPIPPRM emits attach to the right source. It has base
                ' elevation 0, the stack height as typed, and sits at x = 0, y = 0 like the AERMOD
                ' LOCATION.
                ln = "'" + "STK01" + "' 0 " + GF.EngineScreen.txtStackHeight.Text + " 0 0"
                ' The stack height is the same text box that SRCPARAM uses later, so BPIPPRM and
                ' AERMOD receive identical stack height text.
                inputFILE.WriteLine(ln)

                ' Close flushes the buffered lines to disk. BPIPPRM is launched only after this
                ' point, so it reads the finished file.
                inputFILE.Close()

            Catch ex As Exception
                ' Closing in the handler releases the handle on BPIP.inp even when a write failed
                ' part way through.
                If inputFILE IsNot Nothing Then inputFILE.Close()
                MessageBox.Show("An error occured while building the BPIP input file.")
                ' BPIP is not run on a missing or partial input.
                Exit Sub
            End Try

            'RUN BPIP
            Label4.Text = "Status:  Running BPIP"

            Try

                ' All three paths are rebuilt from RunFolder, so they match the BPIP.inp written
                ' above.
                Dim InputFilePath As String = RunFolder + "\BPIP.inp"
                Dim OutputFilePath As String = RunFolder + "\BPIP.out"
                Dim SummaryFilePath As String = RunFolder + "\BPIP.sum"

                ' Any earlier output and summary are removed first, so a BPIP.out left from a
                ' previous run cannot be mistaken for this run's result. File.Delete does nothing
                ' when the file does not exist.
                File.Delete(OutputFilePath)
                File.Delete(SummaryFilePath)

                ' AppPath() gives the application folder, and BPIPPRM.exe is expected there. If it
                ' is absent, Start throws and the handler below stops the run.
                Dim BPIPpath As String = AppPath() + "\BPIPPRM.exe"

                Dim BPIPprocess As Process = New Process()

                ' Each path is wrapped in double quotes so folders with spaces pass as single
                ' arguments. BPIPPRM takes them in the order input, output, summary.
                Dim BPIPStartInfo As New System.Diagnostics.ProcessStartInfo(BPIPpath, Chr(34) + InputFilePath + Chr(34) + " " + Chr(34) + OutputFilePath + Chr(34) + " " + Chr(34) + SummaryFilePath + Chr(34))

                BPIPprocess.StartInfo = BPIPStartInfo
                ' The process exit code is never read. Whether BPIPPRM produced usable output
                ' shows up only later, when the AERMOD step opens BPIP.out.
                BPIPprocess.Start()
                ' This blocks until BPIPPRM exits, because the AERMOD input step below reads
                ' BPIP.out.
                BPIPprocess.WaitForExit()

            Catch ex As Exception
                MessageBox.Show("An error occured while running BPIP.")
                ' A BPIP launch failure ends the run here, before an AERMOD input that depends on
                ' BPIP.out is written.
                Exit Sub
            End Try

        End If

        ' BUILD AERMOD ANNUAL INPUT FILE
        Label4.Text = "Status:  Writing AERMOD input file"
        Dim AERMODinputfileAnnual As String = ""

        ' The AERMOD input is written beside AERMOD.exe. The run below passes no arguments, and
        ' the input and output are then copied into the run folder.
        AERMODinputfileAnnual = AppPath() + "\AERMOD.inp"

        Try
            ' Whether downwash ran or not, the variable holds no open writer at this point: it is
            ' Nothing, or the BPIP writer already closed. The handler below therefore closes only
            ' this AERMOD writer.
            inputFILE = New StreamWriter(AERMODinputfileAnnual, False)

            ' Lines beginning with ** are comments to AERMOD. The version and creation date here
            ' are informational and do not affect the run.
            inputFILE.WriteLine("**AERMOD INPUT FILE CREATED BY HARP DICE TOOL VERSION " + GF.DICEVersion)

            ' DateTime.Now.ToString uses the machine's culture. Its format does not matter because
            ' it sits inside a comment line.
            inputFILE.WriteLine("**DATE CREATED: " + DateTime.Now.ToString)

            inputFILE.WriteLine("**")

            ' Each pathway, CO here and SO, RE, ME and OU below, is opened with STARTING and
            ' closed with FINISHED. Keywords between those lines belong to that pathway only.
            inputFILE.WriteLine("CO STARTING")
            ' The run title is the project name as typed, the same text used for the run folder
            ' and the .dice file name.
            inputFILE.WriteLine("   TITLEONE  " + GF.ProjectScreen.txtProjectName.Text)
            ' FLAT terrain means receptor elevations are not used. The base elevation enters only
            ' through PROFBASE.
            inputFILE.WriteLine("   MODELOPT CONC FLAT")
            ' Only the annual average is requested, and that is what the plotfile and the GLC file
            ' hold.
            inputFILE.WriteLine("   AVERTIME ANNUAL")
            ' URBANOPT here and URBANSRC ALL in the SO pathway are both tied to the urban option,
            ' so they are always written together. The urban population is passed as typed.
            If GF.ProjectScreen.rbUrban.Checked = True Then
                ' When the rural option is chosen, neither this line nor URBANSRC is written, and
                ' AERMOD treats the source as rural.
                inputFILE.WriteLine("   URBANOPT " + GF.ProjectScreen.txtUrbanPop.Text)
            End If
            ' The pollutant is labelled generically. The link to diesel emissions is made only in
            ' the GLC step, through the emissions scaling.
            inputFILE.WriteLine("   POLLUTID OTHER")
            ' RUNORNOT RUN asks AERMOD to carry out the calculations, not just check the input.
            inputFILE.WriteLine("   RUNORNOT RUN")
            ' CDbl raises an error for non-numeric flagpole text. Here that lands in the
            ' input-file handler below. Zero leaves FLAGPOLE out of the CO pathway altogether.
            If CDbl(GF.RiskScreen.txtFlagpole.Text) <> 0 Then
                ' The original text is written, not the CDbl result, so "1.50" appears in the file
                ' as "1.50".
                inputFILE.WriteLine("   FLAGPOLE " + GF.RiskScreen.txtFlagpole.Text)
            End If
            ' The error file has a relative name. It is not among the files copied into the run
            ' folder after AERMOD finishes.
            inputFILE.WriteLine("   ERRORFIL AERMODERROR.ERR")
            inputFILE.WriteLine("CO FINISHED")
            inputFILE.WriteLine("**")

            inputFILE.WriteLine("**SOURCES")
            inputFILE.WriteLine("SO STARTING")
            inputFILE.WriteLine("**SOURCES LOCATION")
            ' Index 0 was rejected during validation. Any index other than 1–3 would write no
            ' LOCATION line at all.
            Select Case GF.EngineScreen.cbStackOrientation.SelectedIndex
                Case 1 'POINT
                    ' The stack sits at the origin (0, 0, 0). The receptor network origins and the
                    ' BPIP stack record use the same point, so distances entered on the receptor
                    ' and building screens are measured from the stack.
                    inputFILE.WriteLine("   LOCATION " + "STK01" + " POINT" + "  " + "0" + "  " + "0" + "  " + "0")
                ' POINTCAP uses the same origin and the same SRCPARAM values as the plain POINT
                ' case. Only the source type word differs.
                Case 2 'POINTCAP
                    inputFILE.WriteLine("   LOCATION " + "STK01" + " POINTCAP" + "  " + "0" + "  " + "0" + "  " + "0")
                ' The list index, not the item text, selects the source type. Reordering the
                ' orientation list would change which AERMOD type each choice writes.
                Case 3 'POINTHOR
                    inputFILE.WriteLine("   LOCATION " + "STK01" + " POINTHOR" + "  " + "0" + "  " + "0" + "  " + "0")
            End Select
            inputFILE.WriteLine("**SOURCES PARAMETERS")
            Dim STKH As String
            Dim STKT As String
            Dim STKV As String
            Dim STKD As String
            STKH = GF.EngineScreen.txtStackHeight.Text
            STKT = GF.EngineScreen.txtStackTemp.Text
            STKV = GF.EngineScreen.txtStackVelocity.Text
            STKD = GF.EngineScreen.txtStackDiameter.Text

            ' The emission rate is fixed at 1 so AERMOD produces unit-rate results. The real
            ' emissions are applied only when the GLC file is built. Height, temperature, velocity
            ' and diameter go in that order, exactly as typed on the engine screen.
            inputFILE.WriteLine("   SRCPARAM " + "STK01" + " 1 " + STKH + " " + STKT + "  " + STKV + "  " + STKD)
            If GF.ProjectScreen.rbUrban.Checked = True Then
                inputFILE.WriteLine("   URBANSRC ALL")
            End If

            ' The downwash lines must sit inside the SO pathway, after SRCPARAM and before
            ' SRCGROUP. They are taken from BPIP.out, so BPIPPRM must have finished first.
            If GF.ProjectScreen.chkBuildingDownwash.Checked = True Then
                ' If BPIP.out is missing, this reader throws. The outer handler then reports an
                ' input-file error.
                Dim bpipFILE As New StreamReader(RunFolder + "\BPIP.out")

                ' EndOfStream is checked before each read. An empty BPIP.out copies nothing, and
                ' the SO pathway then has no building lines at all.
                While Not bpipFILE.EndOfStream
                    Dim bpipLN As String = bpipFILE.ReadLine
                    ' BPIPPRM output lines carry five leading spaces before the SO keyword. The
                    ' 16-character prefix includes them, and the padded XBADJ and YBADJ forms
                    ' match that same width.
                    Dim sbpipLN As String = Strings.Left(bpipLN, 16)
                    ' Only the five building-dimension keywords are copied. Every other line of
                    ' BPIP.out is ignored.
                    If sbpipLN = "     SO BUILDHGT" Or sbpipLN = "     SO BUILDWID" Or sbpipLN = "     SO BUILDLEN" _
                        Or sbpipLN = "     SO XBADJ   " Or sbpipLN = "     SO YBADJ   " Then
                        ' Dropping the first five characters leaves each line starting at "SO
                        ' ...", ready to place in the AERMOD SO pathway.
                        bpipLN = Strings.Right(bpipLN, bpipLN.Length - 5)
                        ' Lines are copied in the order BPIPPRM wrote them, so each keyword's
                        ' per-direction values stay together. The spacing after the removed prefix
                        ' is kept.
                        inputFILE.WriteLine(bpipLN)
                    End If
                End While

                ' Closing releases BPIP.out before AERMOD starts. The same file is also kept in
                ' the run folder for inspection.
                bpipFILE.Close()
            End If

            ' The group ID STK01 must match the one named on the OU PLOTFILE line, or no annual
            ' plotfile is produced for it.
            inputFILE.WriteLine("   SRCGROUP " + "STK01" + " " + "STK01")
            inputFILE.WriteLine("SO FINISHED")
            inputFILE.WriteLine("**")

            inputFILE.WriteLine("**RECEPTORS")
            inputFILE.WriteLine("RE STARTING")
            inputFILE.WriteLine("**RESIDENT RECEPTORS")
            ' STA opens the resident polar network named RES. Every GRIDPOLR line that follows, up
            ' to RES END, describes that one ring.
            inputFILE.WriteLine("   GRIDPOLR " + "RES STA")
            inputFILE.WriteLine("   GRIDPOLR " + "RES ORIG  " + "0" + "  " + "0")
            ' The resident distance text is written unchanged as the ring radius in meters.
            inputFILE.WriteLine("   GRIDPOLR " + "RES DIST" + "  " + GF.ReceptorScreen.txtResidentDist.Text)
            ' The ring has 72 directions, starting at 0° and 5° apart, so 72 × 5 = 360 covers the
            ' full circle at the single distance above.
            inputFILE.WriteLine("   GRIDPOLR " + "RES GDIR  72  0  5")
            ' A flagpole height of 0 writes no FLAG lines, and receptors stay at ground level.
            If CDbl(GF.RiskScreen.txtFlagpole.Text) <> 0 Then
                ' GRIDPOLR FLAG takes one row per direction. The 72 rows, numbered 01–72, must
                ' match the 72 directions in GDIR, with one flagpole value each for the single
                ' distance.
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  01 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  02 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  03 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  04 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  05 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  06 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  07 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  08 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  09 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  10 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  11 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  12 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  13 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  14 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  15 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  16 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  17 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  18 " + GF.RiskScreen.txtFlagpole.Text)
                ' Row 19 is the 90° direction, since row n falls at (n − 1) × 5 degrees: (19 − 1)
                ' × 5 = 90.
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  19 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  20 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  21 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  22 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  23 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  24 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  25 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  26 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  27 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  28 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  29 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  30 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  31 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  32 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  33 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  34 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  35 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  36 " + GF.RiskScreen.txtFlagpole.Text)
                ' Row 37 is the 180° direction: (37 − 1) × 5 = 180.
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  37 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  38 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  39 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  40 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  41 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  42 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  43 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  44 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  45 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  46 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  47 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  48 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  49 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  50 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  51 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  52 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  53 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  54 " + GF.RiskScreen.txtFlagpole.Text)
                ' Row 55 is the 270° direction: (55 − 1) × 5 = 270.
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  55 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  56 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  57 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  58 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  59 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  60 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  61 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  62 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  63 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  64 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  65 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  66 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  67 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  68 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  69 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  70 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  71 " + GF.RiskScreen.txtFlagpole.Text)
                ' Row 72 is the last direction, (72 − 1) × 5 = 355°. With it, the rows account for
                ' every one of the 72 directions that GDIR declares.
                inputFILE.WriteLine("   GRIDPOLR " + "RES FLAG  72 " + GF.RiskScreen.txtFlagpole.Text)
            End If
            ' Each network must be closed with END before the next network's STA line.
            inputFILE.WriteLine("   GRIDPOLR " + "RES END")

            inputFILE.WriteLine("**WORKER RECEPTORS")
            ' The worker network is built exactly like the resident one, with its own ID and
            ' distance.
            inputFILE.WriteLine("   GRIDPOLR " + "WORK STA")
            inputFILE.WriteLine("   GRIDPOLR " + "WORK ORIG  " + "0" + "  " + "0")
            ' If the resident and worker distances are equal, two rings of identical receptors are
            ' written under different IDs, and both appear in the plotfile.
            inputFILE.WriteLine("   GRIDPOLR " + "WORK DIST" + "  " + GF.ReceptorScreen.txtWorkerDist.Text)
            inputFILE.WriteLine("   GRIDPOLR " + "WORK GDIR  72  0  5")
            ' The same 72-row rule applies here: one FLAG row per GDIR direction.
            If CDbl(GF.RiskScreen.txtFlagpole.Text) <> 0 Then
                ' Each row names WORK, the ID opened by WORK STA. A row naming a different ID
                ' would not belong to this ring.
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  01 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  02 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  03 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  04 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  05 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  06 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  07 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  08 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  09 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  10 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  11 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  12 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  13 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  14 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  15 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  16 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  17 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  18 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  19 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  20 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  21 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  22 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  23 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  24 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  25 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  26 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  27 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  28 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  29 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  30 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  31 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  32 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  33 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  34 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  35 " + GF.RiskScreen.txtFlagpole.Text)
                ' Row 36 here is 175°, one step short of the opposite side of the ring, matching
                ' the resident row of the same number.
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  36 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  37 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  38 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  39 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  40 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  41 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  42 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  43 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  44 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  45 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  46 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  47 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  48 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  49 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  50 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  51 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  52 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  53 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  54 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  55 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  56 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  57 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  58 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  59 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  60 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  61 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  62 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  63 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  64 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  65 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  66 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  67 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  68 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  69 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  70 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  71 " + GF.RiskScreen.txtFlagpole.Text)
                inputFILE.WriteLine("   GRIDPOLR " + "WORK FLAG  72 " + GF.RiskScreen.txtFlagpole.Text)
            End If
            ' Closing WORK ends the two fixed rings. Everything after this point is either the
            ' template grid or the custom rings, depending on the grid option.
            inputFILE.WriteLine("   GRIDPOLR " + "WORK END")

            ' The default grid comes from fixed template files. Template 1 is used with no
            ' flagpole, and template 2 is used with one, its @FLAG markers being filled in after
            ' the file is closed.
            If GF.ReceptorScreen.rbDefaultGrid.Checked = True Then
                ' The same flagpole text is converted again. Text such as "0.0" has the value 0
                ' and so selects template 1.
                If CDbl(GF.RiskScreen.txtFlagpole.Text) = 0 Then
                    ' The template is read from the application folder. If it is missing, the
                    ' reader throws and the outer handler reports an input-file error.
                    Dim recFile As New StreamReader(AppPath() + "\ReceptorGridTemplate1.txt")
                    Dim recLN As String

                    ' Template lines are copied in file order, so whatever the template holds
                    ' lands between WORK END and RE FINISHED.
                    Do
                        recLN = recFile.ReadLine
                        ' At end of file ReadLine returns Nothing. That value still reaches
                        ' WriteLine, which writes an empty line, before the loop test ends the
                        ' copy.
                        inputFILE.WriteLine(recLN)
                    Loop While recLN IsNot Nothing

                    ' Closing here releases the template before the RE pathway is finished.
                    recFile.Close()
                Else
                    Dim recFile As New StreamReader(AppPath() + "\ReceptorGridTemplate2.txt")
                    Dim recLN As String

                    Do
                        recLN = recFile.ReadLine
                        Replace(recLN, "@FLAG", GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine(recLN)
                    Loop While recLN IsNot Nothing

                    recFile.Close()
                End If
            Else
                ' Each checked custom distance becomes its own single-ring polar network. The
                ' network ID is the distance text followed by M, so an entry of 50 gives the ID
                ' 50M.
                inputFILE.WriteLine("**CUSTOM RECEPTOR GRID")
                ' Rings are written in check-box order, 1 to 6, whether or not the distances
                ' increase. Only ticked boxes write anything.
                If GF.ReceptorScreen.chkDist1.Checked = True Then
                    ' The distance text is used as typed inside the ID. Two ticked boxes both
                    ' holding 50 would both open 50M, and an entry of 12.5 opens 12.5M.
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M STA")
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M ORIG  " + "0" + "  " + "0")
                    ' The same text serves as both the radius and part of the ID, so any spacing
                    ' or decimal form typed in the box shows up in both.
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M DIST" + "  " + GF.ReceptorScreen.txtDist1.Text)
                    ' Each custom ring uses the same 72 directions, 5° apart, as the resident and
                    ' worker rings.
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M GDIR  72  0  5")
                    ' As with the resident and worker rings, there are 72 FLAG rows to match the
                    ' 72 GDIR directions.
                    If CDbl(GF.RiskScreen.txtFlagpole.Text) <> 0 Then
                        ' Each row repeats the distance-plus-M ID from the STA line above, so the
                        ' flagpole heights attach to this ring.
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  01 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  02 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  03 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  04 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  05 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  06 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  07 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  08 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  09 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  10 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  11 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  12 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  13 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  14 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  15 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  16 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  17 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  18 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  19 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  20 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  21 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  22 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  23 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  24 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  25 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  26 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  27 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  28 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  29 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  30 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  31 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  32 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  33 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  34 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  35 " + GF.RiskScreen.txtFlagpole.Text)
                        ' Row 36 falls at 175°, the same direction as row 36 in every other ring.
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  36 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  37 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  38 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  39 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  40 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  41 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  42 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  43 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  44 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  45 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  46 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  47 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  48 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  49 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  50 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  51 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  52 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  53 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  54 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  55 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  56 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  57 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  58 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  59 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  60 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  61 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  62 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  63 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  64 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  65 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  66 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  67 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  68 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  69 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  70 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  71 " + GF.RiskScreen.txtFlagpole.Text)
                        ' After row 72 every GDIR direction of this ring has a height.
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M FLAG  72 " + GF.RiskScreen.txtFlagpole.Text)
                    End If
                    ' END closes this ring before the next ticked box opens its own network.
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist1.Text + "M END")
                End If
                ' Box 2 repeats the box 1 block using its own text box. Any subset of the six
                ' boxes can appear, in box order.
                If GF.ReceptorScreen.chkDist2.Checked = True Then
                    ' Example: an entry of 100 opens a network with the ID 100M.
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M STA")
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M ORIG  " + "0" + "  " + "0")
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M DIST" + "  " + GF.ReceptorScreen.txtDist2.Text)
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M GDIR  72  0  5")
                    ' The flagpole test is repeated for each ring, and every ring in one run gets
                    ' the same height.
                    If CDbl(GF.RiskScreen.txtFlagpole.Text) <> 0 Then
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  01 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  02 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  03 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  04 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  05 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  06 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  07 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  08 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  09 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  10 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  11 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  12 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  13 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  14 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  15 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  16 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  17 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  18 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  19 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  20 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  21 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  22 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  23 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  24 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  25 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  26 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  27 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  28 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  29 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  30 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  31 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  32 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  33 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  34 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  35 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  36 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  37 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  38 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  39 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  40 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  41 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  42 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  43 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  44 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  45 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  46 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  47 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  48 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  49 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  50 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  51 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  52 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  53 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  54 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  55 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  56 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  57 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  58 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  59 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  60 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  61 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  62 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  63 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  64 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  65 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  66 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  67 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  68 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  69 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  70 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  71 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M FLAG  72 " + GF.RiskScreen.txtFlagpole.Text)
                    End If
                    ' END closes the box 2 ring.
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist2.Text + "M END")
                End If
                ' Box 3 follows the same layout, with its distance text used as both ID prefix and
                ' radius.
                If GF.ReceptorScreen.chkDist3.Checked = True Then
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M STA")
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M ORIG  " + "0" + "  " + "0")
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M DIST" + "  " + GF.ReceptorScreen.txtDist3.Text)
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M GDIR  72  0  5")
                    ' As for the earlier rings, no FLAG rows are written when the height is 0.
                    If CDbl(GF.RiskScreen.txtFlagpole.Text) <> 0 Then
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  01 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  02 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  03 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  04 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  05 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  06 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  07 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  08 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  09 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  10 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  11 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  12 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  13 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  14 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  15 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  16 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  17 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  18 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  19 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  20 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  21 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  22 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  23 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  24 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  25 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  26 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  27 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  28 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  29 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  30 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  31 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  32 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  33 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  34 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  35 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  36 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  37 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  38 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  39 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  40 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  41 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  42 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  43 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  44 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  45 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  46 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  47 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  48 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  49 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  50 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  51 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  52 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  53 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  54 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  55 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  56 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  57 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  58 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  59 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  60 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  61 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  62 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  63 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  64 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  65 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  66 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  67 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  68 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  69 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  70 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  71 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M FLAG  72 " + GF.RiskScreen.txtFlagpole.Text)
                    End If
                    ' END closes the box 3 ring.
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist3.Text + "M END")
                End If
                ' Box 4 follows the same layout as boxes 1 to 3.
                If GF.ReceptorScreen.chkDist4.Checked = True Then
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M STA")
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M ORIG  " + "0" + "  " + "0")
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M DIST" + "  " + GF.ReceptorScreen.txtDist4.Text)
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M GDIR  72  0  5")
                    ' Same flagpole test as for the other rings.
                    If CDbl(GF.RiskScreen.txtFlagpole.Text) <> 0 Then
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  01 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  02 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  03 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  04 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  05 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  06 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  07 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  08 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  09 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  10 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  11 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  12 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  13 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  14 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  15 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  16 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  17 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  18 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  19 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  20 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  21 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  22 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  23 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  24 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  25 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  26 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  27 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  28 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  29 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  30 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  31 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  32 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  33 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  34 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  35 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  36 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  37 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  38 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  39 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  40 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  41 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  42 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  43 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  44 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  45 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  46 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  47 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  48 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  49 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  50 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  51 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  52 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  53 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  54 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  55 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  56 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  57 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  58 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  59 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  60 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  61 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  62 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  63 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  64 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  65 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  66 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  67 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  68 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  69 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  70 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  71 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M FLAG  72 " + GF.RiskScreen.txtFlagpole.Text)
                    End If
                    ' END closes the box 4 ring.
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist4.Text + "M END")
                End If
                ' Box 5 follows the same layout.
                If GF.ReceptorScreen.chkDist5.Checked = True Then
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M STA")
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M ORIG  " + "0" + "  " + "0")
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M DIST" + "  " + GF.ReceptorScreen.txtDist5.Text)
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M GDIR  72  0  5")
                    ' Same flagpole test as for the other rings.
                    If CDbl(GF.RiskScreen.txtFlagpole.Text) <> 0 Then
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  01 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  02 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  03 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  04 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  05 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  06 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  07 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  08 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  09 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  10 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  11 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  12 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  13 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  14 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  15 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  16 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  17 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  18 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  19 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  20 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  21 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  22 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  23 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  24 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  25 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  26 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  27 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  28 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  29 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  30 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  31 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  32 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  33 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  34 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  35 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  36 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  37 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  38 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  39 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  40 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  41 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  42 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  43 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  44 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  45 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  46 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  47 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  48 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  49 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  50 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  51 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  52 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  53 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  54 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  55 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  56 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  57 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  58 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  59 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  60 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  61 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  62 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  63 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  64 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  65 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  66 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  67 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  68 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  69 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  70 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  71 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M FLAG  72 " + GF.RiskScreen.txtFlagpole.Text)
                    End If
                    ' END closes the box 5 ring.
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist5.Text + "M END")
                End If
                ' Box 6 is the last custom ring, in the same layout.
                If GF.ReceptorScreen.chkDist6.Checked = True Then
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M STA")
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M ORIG  " + "0" + "  " + "0")
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M DIST" + "  " + GF.ReceptorScreen.txtDist6.Text)
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M GDIR  72  0  5")
                    ' Same flagpole test as for the other rings.
                    If CDbl(GF.RiskScreen.txtFlagpole.Text) <> 0 Then
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  01 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  02 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  03 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  04 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  05 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  06 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  07 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  08 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  09 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  10 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  11 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  12 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  13 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  14 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  15 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  16 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  17 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  18 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  19 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  20 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  21 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  22 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  23 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  24 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  25 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  26 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  27 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  28 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  29 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  30 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  31 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  32 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  33 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  34 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  35 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  36 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  37 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  38 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  39 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  40 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  41 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  42 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  43 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  44 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  45 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  46 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  47 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  48 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  49 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  50 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  51 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  52 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  53 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  54 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  55 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  56 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  57 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  58 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  59 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  60 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  61 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  62 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  63 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  64 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  65 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  66 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  67 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  68 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  69 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  70 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  71 " + GF.RiskScreen.txtFlagpole.Text)
                        inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M FLAG  72 " + GF.RiskScreen.txtFlagpole.Text)
                    End If
                    ' END closes the box 6 ring.
                    inputFILE.WriteLine("   GRIDPOLR " + GF.ReceptorScreen.txtDist6.Text + "M END")
                End If
            End If
            ' RE FINISHED closes the receptor pathway after whichever grid branch ran. With the
            ' custom grid chosen and no box ticked, only the resident and worker rings are
            ' defined.
            inputFILE.WriteLine("RE FINISHED")
            inputFILE.WriteLine("**")

            inputFILE.WriteLine("**MET PATHWAY")
            inputFILE.WriteLine("ME STARTING")

            ' The met file paths are quoted so paths with spaces stay whole.
            inputFILE.WriteLine("ME SURFFILE " + Chr(34) + GF.ProjectScreen.txtSurfaceMet.Text + Chr(34))
            ' The profile file path is quoted in the same way as the surface file.
            inputFILE.WriteLine("ME PROFFILE " + Chr(34) + GF.ProjectScreen.txtProfileMet.Text + Chr(34))
            ' This call comes before the SURFDATA, UAIRDATA and SITEDATA lines, which read
            ' GF.MetSurfaceNo, MetUpperNo, MetOnsiteNo and MetYear.
            GetInfoSPCfile(GF.ProjectScreen.txtSurfaceMet.Text)
            ' The station number and year are whatever GetInfoSPCfile left in GF. The same year is
            ' written on all three station lines.
            inputFILE.WriteLine("ME SURFDATA " + GF.MetSurfaceNo + " " + GF.MetYear)
            ' The upper-air station number comes from the same GetInfoSPCfile call.
            inputFILE.WriteLine("ME UAIRDATA " + GF.MetUpperNo + " " + GF.MetYear)
            ' The on-site station number also comes from that call and carries the same year.
            inputFILE.WriteLine("ME SITEDATA " + GF.MetOnsiteNo + " " + GF.MetYear)
            ' PROFBASE takes the base elevation exactly as typed on the project screen.
            inputFILE.WriteLine("ME PROFBASE " + GF.ProjectScreen.txtBaseElev.Text)

            inputFILE.WriteLine("ME FINISHED")
            inputFILE.WriteLine("**")

            inputFILE.WriteLine("**OUTPUT PATHWAY")
            inputFILE.WriteLine("OU STARTING")

            ' The plotfile goes straight into the run folder, and its presence there is the
            ' success test after AERMOD returns. 31 is the file unit number passed to AERMOD with
            ' the plotfile request.
            inputFILE.WriteLine("OU PLOTFILE ANNUAL STK01 " + Chr(34) + RunFolder + "\STK01.PLT" + Chr(34) + " 31")

            ' Only the annual plotfile is requested in OU. It is the single result file this
            ' method reads back, alongside the AERMOD.out listing that is copied.
            inputFILE.WriteLine("OU FINISHED")

            inputFILE.Close()

            ' @FLAG placeholders can only come from the default-grid templates. The lines this
            ' method writes itself already contain the height.
            Dim strAERMODtxt As String
            ' The file is read back from the same AppPath location it was written to above.
            strAERMODtxt = File.ReadAllText(AppPath() + "\AERMOD.inp")
            ' This runs after the writer is closed, so the whole flushed file is searched. It puts
            ' the flagpole height into every @FLAG placeholder, including those copied from
            ' ReceptorGridTemplate2.txt.
            strAERMODtxt = strAERMODtxt.Replace("@FLAG", GF.RiskScreen.txtFlagpole.Text)
            ' WriteAllText overwrites the file in place and writes UTF-8 without a byte-order mark
            ' by default. In a run with no @FLAG markers, the same content is rewritten unchanged.
            File.WriteAllText(AppPath() + "\AERMOD.inp", strAERMODtxt)

        Catch ex As Exception
            ' Closing releases AERMOD.inp after a partial write. The failure may come from CDbl, a
            ' missing BPIP.out, a missing template or the read-back.
            If inputFILE IsNot Nothing Then inputFILE.Close()
            MessageBox.Show("An error occured while building the AERMOD input file.")
            ' AERMOD is not run on a partial input or one left by an earlier run.
            Exit Sub
        End Try

        ' RUN AERMOD
        Label4.Text = "Status:  Running AERMOD"
        Try
            ' AERMOD.exe is expected in the same application folder as the input written above.
            Dim AERMODpath As String = AppPath() + "\AERMOD.exe"

            Dim AERMODprocess As Process = New Process()

            ' No file name is passed, so AERMOD uses its default input and output names,
            ' AERMOD.inp and AERMOD.out. The copies below expect both in AppPath.
            Dim AERMODStartInfo As New System.Diagnostics.ProcessStartInfo(AERMODpath)

            AERMODprocess.StartInfo = AERMODStartInfo
            ' A plotfile left by an earlier run is removed first, so only this run's can pass the
            ' check below.
            File.Delete(RunFolder + "\STK01.PLT")
            ' The delete comes before Start, inside the same handler. If a locked plotfile cannot
            ' be removed, the run stops before AERMOD is launched.
            AERMODprocess.Start()
            ' This blocks until AERMOD exits, because the copies and the plotfile check depend on
            ' its output.
            AERMODprocess.WaitForExit()

            ' True allows overwriting. The run folder gets the input with the flagpole heights
            ' already filled in, because the read-back replacement ran earlier.
            File.Copy(AppPath() + "\AERMOD.inp", RunFolder + "\AERMOD.inp", True)
            ' If AERMOD did not leave AERMOD.out in AppPath, this copy throws and the handler
            ' stops the run. Both copies overwrite files from earlier runs.
            File.Copy(AppPath() + "\AERMOD.out", RunFolder + "\AERMOD.out", True)
        Catch ex As Exception
            ' This message covers both a launch failure and a missing AERMOD.out. The status label
            ' still reads Running AERMOD after this exit.
            MsgBox("The AERMOD run appears to have failed.  Please check the AERMOD output file for details.")
            Exit Sub
        End Try

        Dim PltResultsFile As String = RunFolder + "\STK01.PLT"

        ' A missing plotfile is the only sign, from the files, that AERMOD produced no results.
        ' The status is set to "Not completed" so a later step does not treat this run as done.
        If Not File.Exists(PltResultsFile) Then
            MsgBox("An error may have occured while running AERMOD.  Please check your project settings.")
            Label4.Text = "Status:  Not completed"
            Exit Sub
        End If

        ' CALCULATE RESIDENT CONCENTRATIONS
        Label4.Text = "Status:  Calculating GLCs"

        Try

            Dim Lines As Integer = 0
            Dim Line As String
            Dim GLC As String

            Lines = 0
            ' This pass counts the receptor rows in the plotfile. The file is then reopened from
            ' the start for the rewrite.
            Dim ResultsFILE1 As New StreamReader(PltResultsFile)
            ' Peek returns −1 at end of file, so every line is read once before the file is
            ' closed.
            While ResultsFILE1.Peek() >= 0
                Line = ResultsFILE1.ReadLine()
                ' Plotfile header lines begin with "*" and are skipped. Only receptor rows are
                ' rewritten.
                If Strings.Left(Line, 1) <> "*" Then
                    Lines = Lines + 1
                End If
            End While

            ResultsFILE1.Close()

            ' Create an annual concentration file with the header for later use with OU RECTABLE in the HRA run
            Dim sbAnnualConc As New StringBuilder
            ' The header goes before all receptor rows, so the rows follow it in plotfile order.
            sbAnnualConc.AppendLine(CreatePeriodHeader)

            Dim counter As Integer = 0
            ' The plotfile is opened a second time from the start. Each receptor row is rebuilt
            ' and appended to the builder in the order read.
            Dim AERMODresultsfile As New StreamReader(PltResultsFile)
            ' A plotfile holding only header lines leaves the builder with just the header from
            ' CreatePeriodHeader.
            While AERMODresultsfile.Peek() >= 0
                Line = AERMODresultsfile.ReadLine()
                ' The plotfile's own * header lines are dropped here, so the header from
                ' CreatePeriodHeader is the only one in the output.
                If Strings.Left(Line, 1) <> "*" Then
                    ' The first 28 characters are the two 14-wide coordinate fields, copied
                    ' unchanged so receptor locations in the output match the plotfile exactly.
                    Dim Coordinates As String = Strings.Left(Line, 28)
                    ' AERMOD ran with an emission rate of 1 (see SRCPARAM), so each plotfile value
                    ' is a concentration per unit emission rate. It is scaled here by the engine's
                    ' yearly emissions. 453.59 converts pounds to grams, and 31,536,000 is the
                    ' seconds in a 365-day year. Example: 10 lb/yr gives 10 × 453.59 / 31,536,000
                    ' ≈ 1.4383e-4, and a plotfile value of 5.0 becomes about 7.1916e-4. Val
                    ' returns 0 for text that does not start with a number, and that would make
                    ' every concentration zero.
                    Dim Concentration As Single = Single.Parse(Mid(Line, 29, 14), Globalization.CultureInfo.InvariantCulture) * Val(GF.EngineScreen.txtDieselEmissions.Text) * 453.59 / 31536000
                    ' Everything after the 14-character concentration field, starting at column
                    ' 43, is carried over as-is so the columns after it keep their positions.
                    Dim TrailingColumns As String = Mid(Line, 43, 65)
                    ' The width-14 format keeps the new concentration in the same columns as the
                    ' one it replaces. Example: 7.1916e-4 is written as " 7.1916000e-04", which is
                    ' 13 characters padded to 14 on the left.
                    GLC = Coordinates + String.Format(Globalization.CultureInfo.InvariantCulture, "{0,14:0.0000000e+00}", Concentration) + TrailingColumns
                    ' AppendLine ends each rebuilt row with the platform newline, so every
                    ' receptor takes one line in the output file.
                    sbAnnualConc.AppendLine(GLC)
                    counter = counter + 1
                End If
            End While

            ' Closing frees STK01.PLT. The output goes to a different file name, so the plotfile
            ' itself is left unchanged.
            AERMODresultsfile.Close()

            ' write the string to a file
            Using outfile As New StreamWriter(RunFolder + "\9901AnnualConc.txt")
                ' Without an append flag, StreamWriter replaces any earlier 9901AnnualConc.txt.
                ' Using closes the writer even if Write throws, and the exception still reaches
                ' the handler below.
                outfile.Write(sbAnnualConc.ToString())
            End Using

        Catch ex As Exception
            ' The status label still reads Calculating GLCs after this exit.
            MsgBox("Creation of the GLC file appears to have failed.")
            Exit Sub
        End Try

        ' Completed is set only on this path. Other stops leave the label at the stage reached, or
        ' at Not completed when the plotfile is missing.
        Label4.Text = "Status:  Completed"
        ' Step1 is marked "Y" in the project's .dice file only after the GLC file is written.
        ' Every earlier exit leaves the flag unchanged.
        Call INIWrite(RunFolder + "\" + GF.ProjectScreen.txtProjectName.Text + ".dice", "STEPS", "Step1", "Y")
        ' The risk step starts only if the user agrees. Otherwise Step 2 can be run later from the
        ' saved GLC file.
        If MessageBox.Show("GLCs have been calculated." + vbCrLf + "Would you like to calculate health risks now (Step 2)?", "Finished", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            ' RunRisk is called only after the GLC file and the Step1 flag have been written, so
            ' both exist on disk when it starts.
            RunRisk()
        End If

    End Sub

End Class

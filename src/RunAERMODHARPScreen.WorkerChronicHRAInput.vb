' Writes the HARP risk input file for a worker chronic non-cancer run, as an XML document named
' WorkerChronicHRAInput.hra in the project's output folder. BuildWorkerHRAInputFileChronic reads
' values from the project, receptor and risk screens through GF and turns combo box indexes into
' keywords. It appends each element as one line to a single StringBuilder, so the element order in
' the file is exactly the order of the statements. The text is written to disk in one step at the
' end. The form's Load handler stores the form instance in GF.RunAERMODRiskScreen.
Imports System.IO
Imports System.Text

Partial Public Class RunAERMODHARPScreen

    ''' <summary>
    ''' Builds the whole file in memory and then writes it, so an exception thrown while building
    ''' stops the method before the output file is opened, and any existing file is left as it was.
    ''' Inhalation is the only pathway set to Y. Apart from the user-entered values, the pathway and
    ''' Tier2 contents below are fixed text.
    ''' </summary>
    Public Sub BuildWorkerHRAInputFileChronic()

        ' Every step, including reading the screen controls and writing to disk, is inside this
        ' Try. Any exception ends the method with a message box instead of reaching the caller.
        Try

            Dim file, Inputpath, GLCFile, PolFile As String
            ' One buffer collects every line. AppendLine adds Environment.NewLine after each line,
            ' so the file uses the platform line ending.
            Dim linedata As StringBuilder
            ' Holds the double-quote character so the XML declaration's attribute values can be
            ' quoted inside a VB string.
            Dim quote As String = ControlChars.Quote
            Dim line As String
            ' Selected index of the worker intake-rate combo box. It is read once and used twice:
            ' first for IntakeRatePercentile and then, when the 8-hour option is off, for the
            ' DBRType choice.
            Dim idx As Integer
            ' Set only when the 8-hour worker checkbox is checked; otherwise it is never read.
            Dim worker8HR As Integer

            Dim DBR8HRTYPE As String

            ' The output folder is the project output directory joined to the project name with a
            ' backslash. The folder is not created here, so if it is missing, the StreamWriter
            ' below throws and the Catch shows its message.
            Inputpath = GF.ProjectScreen.txtProjectOutput.Text & "\" & GF.ProjectScreen.txtProjectName.Text

            ' The file name is fixed. Each run overwrites the same file in the project folder.
            file = Inputpath & "\WorkerChronicHRAInput.hra"

            ' Both lists are written as full paths built from GF.AppPath(). The files are not
            ' opened or checked here, so a missing list only shows up when the file is consumed.
            GLCFile = GF.AppPath() & "\DICEGLClist.csv"
            PolFile = GF.AppPath() & "\DICEPolDB.csv"

            'Create the Input File
            linedata = New StringBuilder
            '=====================================================
            line = "<?xml version=" & quote & "1.0" & quote & " encoding=" & quote & "UTF-8" & quote & "?>"
            ' The declaration says UTF-8, which matches the StreamWriter(path) constructor used
            ' below: it writes UTF-8 without a byte order mark.
            linedata.AppendLine(line)
            line = "<!--HARP RISK INPUT FILE-->"
            linedata.AppendLine(line)
            ' In a custom format string, "/" and ":" are replaced by the current culture's date
            ' and time separators, so the stamp's separators can differ between machines. The
            ' string is split around "<" and "!--" only in the source; the output is an ordinary
            ' XML comment.
            line = "<" & "!--Created " & Date.Now.ToString("yyyy/MM/dd HH:mm:ss") & "--" & ">"
            linedata.AppendLine(line)
            line = "<HRA>"
            linedata.AppendLine(line)
            line = "  <HRAVERSION>" & GF.DICEVersion & "</HRAVERSION>"
            linedata.AppendLine(line)
            line = "  <Title>Worker2</Title>"
            linedata.AppendLine(line)
            line = "  <AERMODMode>Y</AERMODMode><!--Read AERMOD plot file (Y) or read CSV file (N)-->"
            linedata.AppendLine(line)
            ' SecurityElement.Escape replaces <, >, &, " and ' with XML entities, so a path
            ' containing, for example, an ampersand keeps the document well formed. The three path
            ' elements are escaped this way, unlike the screen values written further down.
            line = "  <GLCList>" & System.Security.SecurityElement.Escape(GLCFile) & "</GLCList>"
            linedata.AppendLine(line)
            line = "  <PollutantList>" & System.Security.SecurityElement.Escape(PolFile) & "</PollutantList>"
            linedata.AppendLine(line)
            line = "  <PathwayRecConc>NA</PathwayRecConc>"
            linedata.AppendLine(line)
            line = "  <Output>" & System.Security.SecurityElement.Escape(Inputpath) & "</Output>"
            linedata.AppendLine(line)
            line = "  <PollutantNum>1</PollutantNum>"
            linedata.AppendLine(line)
            line = "  <Append>N</Append>"
            linedata.AppendLine(line)
            line = "  <ReceptorIndex>NA</ReceptorIndex>"
            linedata.AppendLine(line)
            line = "  <SourceName>NA</SourceName>"
            linedata.AppendLine(line)
            line = "  <RiskScenario>"
            linedata.AppendLine(line)
            line = "	<ReceptorType>Worker</ReceptorType><!--Resident, Population, School, or Worker-->"
            linedata.AppendLine(line)
            ' UDEDOn is the inverse of the district-defaults checkbox: checked writes N, unchecked
            ' writes Y.
            If GF.ReceptorScreen.chkDistrictRiskDefaults.Checked = True Then
                line = "  	<UDEDOn>N</UDEDOn><!--Y or N-->"
            Else
                line = "  	<UDEDOn>Y</UDEDOn><!--Y or N-->"
            End If
            linedata.AppendLine(line)
            ' The combo box text is inserted as it is, with no escaping or numeric check. An empty
            ' box produces an empty ExposureDuration element.
            line = "	<ExposureDuration>" & GF.RiskScreen.cbWorkerED.Text & "</ExposureDuration><!--years-->"
            linedata.AppendLine(line)
            ' The scenario stays NCChronic even when the 8-hour worker option is checked. That
            ' option only changes the DBRType written in the Inhalation section.
            line = "	<Scenario>NCChronic</Scenario><!--Cancer, NCChronic, NCChronic8HR, NCAcute, All-->"
            linedata.AppendLine(line)
            line = "	<StartAge>16</StartAge><!--years-->"
            linedata.AppendLine(line)
            ' The exposure frequency is taken as raw text from the 8-hour exposure-frequency box,
            ' whether or not the 8-hour option is checked.
            line = "	<WorkerExposureFrequency>" & GF.RiskScreen.txtWorker8HrEF.Text & "</WorkerExposureFrequency><!--days/year-->"
            linedata.AppendLine(line)
            line = "	<WorkerNote>NA</WorkerNote>"
            linedata.AppendLine(line)
            line = "	<Tier2On>N</Tier2On>"
            linedata.AppendLine(line)
            Dim IR_s As String = ""
            idx = GF.RiskScreen.cbWorkerIntakeRate.SelectedIndex

            ' Maps the combo index to the keyword HARP expects. Any index outside 0 to 3, such as
            ' -1 when nothing is selected, leaves IR_s empty and writes an empty
            ' IntakeRatePercentile element. Indexes 1 and 3 both give HighEnd; they differ only in
            ' the DBRType chosen below.
            Select Case idx

                Case 0
                    IR_s = "Derived"
                Case 1
                    IR_s = "HighEnd"
                Case 2
                    IR_s = "Mean"
                Case 3 'HarpIntakeHighEnd
                    IR_s = "HighEnd"

            End Select

            line = "	<IntakeRatePercentile>" & IR_s & "</IntakeRatePercentile><!--HighEnd, Mean, Derived-->"
            linedata.AppendLine(line)
            line = "  </RiskScenario>"
            linedata.AppendLine(line)
            line = "<Pathways>"
            linedata.AppendLine(line)
            line = "  <Type>1</Type>"
            linedata.AppendLine(line)
            line = "  <PathwaysEnabled><!--Y or N-->"
            linedata.AppendLine(line)
            line = "	<Inhalation>Y</Inhalation>"
            linedata.AppendLine(line)
            line = "	<Soil>N</Soil>"
            linedata.AppendLine(line)
            line = "	<Dermal>N</Dermal>"
            linedata.AppendLine(line)
            line = "	<MothersMilk>N</MothersMilk>"
            linedata.AppendLine(line)
            line = "	<Water>N</Water>"
            linedata.AppendLine(line)
            line = "	<Fish>N</Fish>"
            linedata.AppendLine(line)
            line = "	<HomegrownCrop>N</HomegrownCrop>"
            linedata.AppendLine(line)
            line = "	<Beef>N</Beef>"
            linedata.AppendLine(line)
            line = "	<Dairy>N</Dairy>"
            linedata.AppendLine(line)
            line = "	<Pig>N</Pig>"
            linedata.AppendLine(line)
            line = "	<Chicken>N</Chicken>"
            linedata.AppendLine(line)
            line = "	<Egg>N</Egg>"
            linedata.AppendLine(line)
            line = "  </PathwaysEnabled>"
            linedata.AppendLine(line)
            line = "  <Inhalation>"
            linedata.AppendLine(line)
            line = "	<FAH3rdTrito16>N</FAH3rdTrito16><!--Y or N-->"
            linedata.AppendLine(line)
            line = "	<FAH16to70>N</FAH16to70><!--Y or N-->"
            linedata.AppendLine(line)

            ' Chooses the DBRType. If the 8-hour option is checked, the activity combo decides it.
            ' Otherwise intake index 3 gives RMP and every other index gives LongTerm24HR. For
            ' example, with the option unchecked, index 1 writes HighEnd with LongTerm24HR, while
            ' index 3 writes HighEnd with RMP.
            If GF.RiskScreen.chkWorker8Hr.Checked = True Then

                'worker8HR is the activity chosen on the risk settings screen
                worker8HR = GF.RiskScreen.cbWorker8HrActivity.SelectedIndex
                DBR8HRTYPE = ""

                ' Any value other than 0, 1 or 2 leaves DBR8HRTYPE empty, which writes an empty
                ' DBRType element.
                Select Case worker8HR

                    Case 0
                        DBR8HRTYPE = "Moderate8HR"

                    Case 1
                        DBR8HRTYPE = "SedentaryPassive8HR"

                    Case 2
                        DBR8HRTYPE = "Light8HR"

                End Select

                ' Exactly one DBRType line is written on every path through this If, so the
                ' Inhalation section always has one.
                line = "	<DBRType>" & DBR8HRTYPE & "</DBRType><!--LongTerm24HR, RMP, SedentaryPassive8HR, Light8HR, or Moderate8HR-->"
                linedata.AppendLine(line)

            Else

                ' idx still holds the intake-rate index read before the percentile mapping.
                If idx = 3 Then 'HarpIntakeHighEnd
                    line = "	<DBRType>RMP</DBRType><!--LongTerm24HR, RMP, SedentaryPassive8HR, Light8HR, or Moderate8HR-->"
                    linedata.AppendLine(line)
                Else
                    line = "	<DBRType>LongTerm24HR</DBRType><!--LongTerm24HR, RMP, SedentaryPassive8HR, Light8HR, or Moderate8HR-->"
                    linedata.AppendLine(line)
                End If

            End If

            ' When the adjustment checkbox is checked, the factor text is written as entered and
            ' UseAdj is Y. When it is unchecked, the factor is written as 1 and UseAdj is N,
            ' whatever the text box holds.
            If GF.RiskScreen.chkWorkerAF.Checked = True Then
                line = "	<GLCAdjustmentFactor>" & GF.RiskScreen.txtWorker8HrAdjFactor.Text & "</GLCAdjustmentFactor>"
                linedata.AppendLine(line)
                line = "  	<UseAdj>Y</UseAdj><!--Y or N-->"
                linedata.AppendLine(line)
            Else
                line = "	<GLCAdjustmentFactor>1</GLCAdjustmentFactor>"
                linedata.AppendLine(line)
                line = "  	<UseAdj>N</UseAdj><!--Y or N-->"
                linedata.AppendLine(line)
            End If
            ' Both post-file switches are always N in this file.
            line = "  	<USEPOSTFILE8REL>N</USEPOSTFILE8REL><!--Y or N-->"
            linedata.AppendLine(line)
            line = "  	<USEPOSTFILECAN>N</USEPOSTFILECAN><!--Y or N-->"
            linedata.AppendLine(line)
            line = "  </Inhalation>"
            linedata.AppendLine(line)
            ' Everything from here to the end of Pathways is the same on every run; no screen
            ' value is read.
            line = "  <Deposition>0.05</Deposition><!--This section and below are not used for the DICE tool-->"
            linedata.AppendLine(line)
            line = "  <SoilMixingRate>0.01</SoilMixingRate>"
            linedata.AppendLine(line)
            line = "  <DermalClimate>Mixed</DermalClimate><!--Cold, Mixed, or Warm-->"
            linedata.AppendLine(line)
            line = "  <HumanWater>"
            linedata.AppendLine(line)
            line = "	<SurfaceArea>0</SurfaceArea><!--m^2-->"
            linedata.AppendLine(line)
            line = "	<WaterVolume>0</WaterVolume><!--kg-->"
            linedata.AppendLine(line)
            line = "	<VolumeChangesPerYear>0</VolumeChangesPerYear>"
            linedata.AppendLine(line)
            line = "	<FractionFromContamSource>0</FractionFromContamSource>"
            linedata.AppendLine(line)
            line = "	<RecPhysicallyActiveLivesWorkHotClimates>N</RecPhysicallyActiveLivesWorkHotClimates><!--Y or N-->"
            linedata.AppendLine(line)
            line = "  </HumanWater>"
            linedata.AppendLine(line)
            line = "  <Homegrown>"
            linedata.AppendLine(line)
            ' The household fractions below are fixed literals and do not depend on the
            ' HouseholdType keyword written here.
            line = "	<HouseholdType>HouseholdsthatGarden</HouseholdType><!--HouseholdsthatGarden, HouseholdsthatFarm, or UserDefined-->"
            linedata.AppendLine(line)
            line = "	<Leafy>0.137</Leafy>"
            linedata.AppendLine(line)
            line = "	<Exposed>0.137</Exposed>"
            linedata.AppendLine(line)
            line = "	<Protected>0.137</Protected>"
            linedata.AppendLine(line)
            line = "	<Root>0.137</Root>"
            linedata.AppendLine(line)
            line = "  </Homegrown>"
            linedata.AppendLine(line)
            line = "  <Fish>"
            linedata.AppendLine(line)
            line = "	<SurfaceArea>0</SurfaceArea><!--m^2-->"
            linedata.AppendLine(line)
            line = "	<WaterVolume>0</WaterVolume><!--kg-->"
            linedata.AppendLine(line)
            line = "	<VolumeChangesPerYear>0</VolumeChangesPerYear>"
            linedata.AppendLine(line)
            line = "	<FractionFromContamSource>0</FractionFromContamSource>"
            linedata.AppendLine(line)
            line = "  </Fish>"
            linedata.AppendLine(line)
            line = "  <AnimalFractions>"
            linedata.AppendLine(line)
            ' The animal fractions below are written as fixed literals alongside the RaiseHunt
            ' household types.
            line = "	<HouseholdTypeBD>RaiseHunt</HouseholdTypeBD><!--RaiseHunt, Farm, or UserDefined-->"
            linedata.AppendLine(line)
            line = "	<HouseholdTypePCE>RaiseHunt</HouseholdTypePCE><!--RaiseHunt, Farm, or UserDefined-->"
            linedata.AppendLine(line)
            line = "	<Beef>0.485</Beef>"
            linedata.AppendLine(line)
            line = "	<Pork>0.242</Pork>"
            linedata.AppendLine(line)
            line = "	<Poultry>0.156</Poultry>"
            linedata.AppendLine(line)
            line = "	<Eggs>0.146</Eggs>"
            linedata.AppendLine(line)
            line = "	<Dairy>0.207</Dairy>"
            linedata.AppendLine(line)
            line = "  </AnimalFractions>"
            linedata.AppendLine(line)
            line = "  <BeefDairyWater>"
            linedata.AppendLine(line)
            line = "	<SurfaceArea>0</SurfaceArea><!--m^2-->"
            linedata.AppendLine(line)
            line = "	<WaterVolume>0</WaterVolume><!--kg-->"
            linedata.AppendLine(line)
            line = "	<VolumeChangesPerYear>0</VolumeChangesPerYear>"
            linedata.AppendLine(line)
            line = "	<FractionFromContamSourceBeef>0</FractionFromContamSourceBeef>"
            linedata.AppendLine(line)
            line = "	<FractionFromContamSourceDairy>0</FractionFromContamSourceDairy>"
            linedata.AppendLine(line)
            line = "  </BeefDairyWater>"
            linedata.AppendLine(line)
            line = "  <BeefFractionFromGrazing>0</BeefFractionFromGrazing>"
            linedata.AppendLine(line)
            line = "  <DairyFractionFromGrazing>0</DairyFractionFromGrazing>"
            linedata.AppendLine(line)
            line = "  <PigChickenEggsWater>"
            linedata.AppendLine(line)
            line = "	<SurfaceArea>0</SurfaceArea><!--m^2-->"
            linedata.AppendLine(line)
            line = "	<WaterVolume>0</WaterVolume><!--kg-->"
            linedata.AppendLine(line)
            line = "	<VolumeChangesPerYear>0</VolumeChangesPerYear>"
            linedata.AppendLine(line)
            line = "	<FractionFromContamSourcePig>0</FractionFromContamSourcePig>"
            linedata.AppendLine(line)
            line = "	<FractionFromContamSourceChicken>0</FractionFromContamSourceChicken>"
            linedata.AppendLine(line)
            line = "	<FractionFromContamSourceEggs>0</FractionFromContamSourceEggs>"
            linedata.AppendLine(line)
            line = "  </PigChickenEggsWater>"
            linedata.AppendLine(line)
            line = "  <Pig>"
            linedata.AppendLine(line)
            line = "	<FractionEatenOffGround>0</FractionEatenOffGround>"
            linedata.AppendLine(line)
            line = "	<FractionFeedOnsiteContaminated>0</FractionFeedOnsiteContaminated>"
            linedata.AppendLine(line)
            line = "	<Leafy>0</Leafy>"
            linedata.AppendLine(line)
            line = "	<Exposed>0</Exposed>"
            linedata.AppendLine(line)
            line = "	<Protected>0</Protected>"
            linedata.AppendLine(line)
            line = "	<Root>0</Root>"
            linedata.AppendLine(line)
            line = "  </Pig>"
            linedata.AppendLine(line)
            line = "  <Chicken>"
            linedata.AppendLine(line)
            line = "	<FractionEatenOffGround>0</FractionEatenOffGround>"
            linedata.AppendLine(line)
            line = "	<FractionFeedOnsiteContaminated>0</FractionFeedOnsiteContaminated>"
            linedata.AppendLine(line)
            line = "	<Leafy>0</Leafy>"
            linedata.AppendLine(line)
            line = "	<Exposed>0</Exposed>"
            linedata.AppendLine(line)
            line = "	<Protected>0</Protected>"
            linedata.AppendLine(line)
            line = "	<Root>0</Root>"
            linedata.AppendLine(line)
            line = "  </Chicken>"
            linedata.AppendLine(line)
            line = "  <Egg>"
            linedata.AppendLine(line)
            line = "	<FractionEatenOffGround>0</FractionEatenOffGround>"
            linedata.AppendLine(line)
            line = "	<FractionFeedOnsiteContaminated>0</FractionFeedOnsiteContaminated>"
            linedata.AppendLine(line)
            line = "	<Leafy>0</Leafy>"
            linedata.AppendLine(line)
            line = "	<Exposed>0</Exposed>"
            linedata.AppendLine(line)
            line = "	<Protected>0</Protected>"
            linedata.AppendLine(line)
            line = "	<Root>0</Root>"
            linedata.AppendLine(line)
            line = "  </Egg>"
            linedata.AppendLine(line)
            line = "</Pathways>"
            linedata.AppendLine(line)
            ' Every On switch in this Tier2 block is N. Most value lists hold six comma-separated
            ' numbers, while the MothersMilk entries hold one each. All of them are fixed text,
            ' and none is computed or read from the screens.
            line = "<Tier2>"
            linedata.AppendLine(line)
            line = "  	<EFOn>N</EFOn><!--Y or N-->"
            linedata.AppendLine(line)
            ' EF is written as a fixed 350 with EFOn set to N. It is separate from the
            ' WorkerExposureFrequency taken from the risk screen above.
            line = "	<EF>350</EF>"
            linedata.AppendLine(line)
            line = "	<Inhalation>"
            linedata.AppendLine(line)
            line = "  		<IROn>N</IROn><!--Y or N-->"
            linedata.AppendLine(line)
            line = "		<Mean>225,658,535,452,210,185</Mean>"
            linedata.AppendLine(line)
            line = "		<HighEnd>361,1090,861,745,335,290</HighEnd>"
            linedata.AppendLine(line)
            line = "  		<FAHOn>N</FAHOn><!--Y or N-->"
            linedata.AppendLine(line)
            line = "		<FAH>0.85,0.85,0.72,0.72,0.73,0.73</FAH>"
            linedata.AppendLine(line)
            line = "	</Inhalation>"
            linedata.AppendLine(line)
            line = "	<Soil>"
            linedata.AppendLine(line)
            line = "  		<IROn>N</IROn><!--Y or N-->"
            linedata.AppendLine(line)
            line = "		<Mean>0.7,20,5,3,0.7,0.6</Mean>"
            linedata.AppendLine(line)
            line = "		<HighEnd>3,40,20,10,3,3</HighEnd>"
            linedata.AppendLine(line)
            line = "  		<TfOn>N</TfOn><!--Y or N-->"
            linedata.AppendLine(line)
            line = "		<Tf>25550</Tf>"
            linedata.AppendLine(line)
            line = "	</Soil>"
            linedata.AppendLine(line)
            line = "	<Dermal>"
            linedata.AppendLine(line)
            line = "  		<TfOn>N</TfOn><!--Y or N-->"
            linedata.AppendLine(line)
            line = "		<Mean>1100,2200,6600,5700,1100,1100</Mean>"
            linedata.AppendLine(line)
            line = "		<HighEnd>2400,2900,8700,8100,2400,2400</HighEnd>"
            linedata.AppendLine(line)
            line = "	</Dermal>"
            linedata.AppendLine(line)
            line = "	<MothersMilk>"
            linedata.AppendLine(line)
            line = "  		<TfOn>N</TfOn><!--Y or N-->"
            linedata.AppendLine(line)
            line = "		<Mean>101</Mean>"
            linedata.AppendLine(line)
            line = "		<HighEnd>139</HighEnd>"
            linedata.AppendLine(line)
            line = "	</MothersMilk>"
            linedata.AppendLine(line)
            line = "	<Water>"
            linedata.AppendLine(line)
            line = "  		<TfOn>N</TfOn><!--Y or N-->"
            linedata.AppendLine(line)
            line = "		<Mean>18,113,26,24,18,18</Mean>"
            linedata.AppendLine(line)
            line = "		<HighEnd>47,196,66,61,47,45</HighEnd>"
            linedata.AppendLine(line)
            line = "	</Water>"
            linedata.AppendLine(line)
            line = "	<Fish>"
            linedata.AppendLine(line)
            line = "  		<TfOn>N</TfOn><!--Y or N-->"
            linedata.AppendLine(line)
            line = "		<Mean>0.38,0.18,0.36,0.36,0.38,0.36</Mean>"
            linedata.AppendLine(line)
            line = "		<HighEnd>1.22,0.58,1.16,1.16,1.22,1.16</HighEnd>"
            linedata.AppendLine(line)
            line = "	</Fish>"
            linedata.AppendLine(line)
            line = "  	<CropIROn>N</CropIROn><!--Y or N-->"
            linedata.AppendLine(line)
            line = "  	<BDIROn>N</BDIROn><!--Y or N-->"
            linedata.AppendLine(line)
            line = "  	<PCEIROn>N</PCEIROn><!--Y or N-->"
            linedata.AppendLine(line)
            line = "	<Leafy>"
            linedata.AppendLine(line)
            line = "		<Mean>0.9,3.8,2.5,0.9,0.9,1.1</Mean>"
            linedata.AppendLine(line)
            line = "		<HighEnd>3.2,10.8,7.9,3.2,3.2,3.4</HighEnd>"
            linedata.AppendLine(line)
            line = "	</Leafy>"
            linedata.AppendLine(line)
            line = "	<Exposed>"
            linedata.AppendLine(line)
            line = "		<Mean>1.9,11.7,7.4,1.9,1.9,1.8</Mean>"
            linedata.AppendLine(line)
            line = "		<HighEnd>5.9,30.2,21.7,5.9,5.9,5.6</HighEnd>"
            linedata.AppendLine(line)
            line = "	</Exposed>"
            linedata.AppendLine(line)
            line = "	<Protected>"
            linedata.AppendLine(line)
            line = "		<Mean>1.7,5.9,4.7,1.7,1.7,1.6</Mean>"
            linedata.AppendLine(line)
            line = "		<HighEnd>5.8,17.5,13.3,5.8,5.8,5.2</HighEnd>"
            linedata.AppendLine(line)
            line = "	</Protected>"
            linedata.AppendLine(line)
            line = "	<Root>"
            linedata.AppendLine(line)
            line = "		<Mean>1.7,5.7,3.9,1.7,1.7,1.5</Mean>"
            linedata.AppendLine(line)
            line = "		<HighEnd>4.6,15.3,10.8,4.6,4.6,4.2</HighEnd>"
            linedata.AppendLine(line)
            line = "	</Root>"
            linedata.AppendLine(line)
            line = "	<Beef>"
            linedata.AppendLine(line)
            line = "		<Mean>2,3.9,3.5,2,2,1.7</Mean>"
            linedata.AppendLine(line)
            line = "		<HighEnd>4.8,11.3,8.6,4.8,4.8,4.4</HighEnd>"
            linedata.AppendLine(line)
            line = "	</Beef>"
            linedata.AppendLine(line)
            line = "	<Dairy>"
            linedata.AppendLine(line)
            line = "		<Mean>5.4,50.9,23.3,5.4,5.4,4.3</Mean>"
            linedata.AppendLine(line)
            line = "		<HighEnd>15.9,116,61.4,15.9,15.9,13.2</HighEnd>"
            linedata.AppendLine(line)
            line = "	</Dairy>"
            linedata.AppendLine(line)
            line = "	<Pig>"
            linedata.AppendLine(line)
            line = "		<Mean>1.8,4.5,3.7,1.8,1.8,1.5</Mean>"
            linedata.AppendLine(line)
            line = "		<HighEnd>4.7,11.4,9,4.7,4.7,3.8</HighEnd>"
            linedata.AppendLine(line)
            line = "	</Pig>"
            linedata.AppendLine(line)
            line = "	<Chicken>"
            linedata.AppendLine(line)
            line = "		<Mean>0.9,2.9,2.2,0.9,0.9,0.9</Mean>"
            linedata.AppendLine(line)
            line = "		<HighEnd>2.9,10.5,7.8,2.9,2.9,2.8</HighEnd>"
            linedata.AppendLine(line)
            line = "	</Chicken>"
            linedata.AppendLine(line)
            line = "	<Egg>"
            linedata.AppendLine(line)
            line = "		<Mean>1.6,6.1,3.9,1.6,1.6,1.3</Mean>"
            linedata.AppendLine(line)
            line = "		<HighEnd>4.2,15,9.4,4.2,4.2,3.4</HighEnd>"
            linedata.AppendLine(line)
            line = "	</Egg>"
            linedata.AppendLine(line)
            ' WhatWasChanged is NA because no Tier2 value is edited here.
            line = "	<WhatWasChanged>NA</WhatWasChanged>"
            linedata.AppendLine(line)
            line = "</Tier2>"
            linedata.AppendLine(line)
            ' Closes the root element opened after the header comments. Every element opened above
            ' is closed before this line, so the document has a single root.
            line = "</HRA>"
            linedata.AppendLine(line)

            ' StreamWriter(path) creates the file or replaces an existing one, so nothing from an
            ' earlier run is kept. Using closes and flushes the writer even if Write throws.
            Using outfile As New StreamWriter(file)
                outfile.Write(linedata.ToString)
            End Using

        Catch ex As Exception
            ' The message is the same for every failure, whether the output folder is missing, a
            ' control access fails or the disk write fails. The exception's own text is not shown,
            ' and control returns to the caller normally.
            MessageBox.Show("An error occured while writing the HRA input file")
        End Try

    End Sub

    ''' <summary>
    ''' Runs each time the form loads and replaces whatever GF.RunAERMODRiskScreen held before with
    ''' this instance.
    ''' </summary>
    Private Sub RunAERMODHARPScreen_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        GF.RunAERMODRiskScreen = Me

    End Sub

End Class

' Writes the resident cancer-risk HRA input file for a project as one XML document, named
' ResCancerHRAInput.hra, in a folder made from the project screen's output and name text boxes.
' BuildResHRAInputFileCancer builds every line in a StringBuilder. A handful of values come from
' ReceptorScreen and RiskScreen controls, while most elements, including the whole Tier2 block,
' are fixed text. Only after the closing HRA tag is appended does it open the output file and
' write the buffer in one call, replacing any earlier file. Any exception along the way is caught
' and reported with a generic message box instead of reaching the caller.
Partial Public Class RunAERMODHARPScreen

    '*******************************************************
    'Build the HRA input file for resident cancer risk
    '*******************************************************
    Sub BuildResHRAInputFileCancer()
        ' Everything from reading the controls to writing the file is inside this Try, so an
        ' exception at any step jumps to the Catch below; if it happens before the StreamWriter is
        ' opened, nothing on disk has been touched yet.
        Try

            ' InputString1 is reused for every line: each element is assigned to it and then
            ' appended, so it only ever holds the most recent line.
            Dim InputString1 As String
            Dim InputPath As String
            Dim GLCListPath As String
            Dim PollutantPath As String

            Dim ResCancerHRAInputFileName As String

            'Build path
            InputPath = GF.ProjectScreen.txtProjectOutput.Text & "\" & GF.ProjectScreen.txtProjectName.Text


            ' The file name is fixed, so each call targets the same file in the project folder.
            ' The folder is the output text plus a backslash plus the project name, for example an
            ' output of C:\Runs and a name Site1 give C:\Runs\Site1\ResCancerHRAInput.hra. The
            ' folder is not created here; if it does not exist, the StreamWriter later throws and
            ' the Catch handles it.
            ResCancerHRAInputFileName = InputPath & "\" & "ResCancerHRAInput.hra"
            ' Both list paths are joined to whatever AppPath() returns, with fixed file names;
            ' they are only written into the document as text and are not checked for existence
            ' here.
            GLCListPath = AppPath() & "\" & "DICEGLClist.csv"
            PollutantPath = AppPath() & "\" & "DICEPolDB.csv"

            ' The whole document is gathered in memory first; AppendLine adds Environment.NewLine
            ' after each string, so every element lands on its own line.
            Dim sb As New System.Text.StringBuilder

            Dim Quotes As String
            ' Chr(34) is the double-quote character, used so the XML declaration can carry quoted
            ' attribute values.
            Quotes = Chr(34)

            ' The declared UTF-8 encoding matches what StreamWriter uses by default when, as
            ' below, no encoding is passed.
            InputString1 = "<?xml version=" & Quotes & "1.0" & Quotes & " encoding=" & Quotes & "UTF-8" & Quotes & "?>"
            sb.AppendLine(InputString1)

            InputString1 = "<!--HARP RISK INPUT FILE-->"
            sb.AppendLine(InputString1)

            ' In a .NET custom format the slash stands for the current culture's date separator,
            ' so the written separator can differ between machines; the stamp sits inside an XML
            ' comment and does not affect the document's data.
            InputString1 = "<!--Created " & Date.Now.ToString("yyyy/MM/dd HH:mm:ss") & "-->"
            sb.AppendLine(InputString1)

            InputString1 = "<HRA>"
            sb.AppendLine(InputString1)

            ' DICEVersion is inserted as it stands, without escaping.
            InputString1 = "  <HRAVERSION>" & DICEVersion & "</HRAVERSION>"
            sb.AppendLine(InputString1)

            InputString1 = "  <Title>Res1</Title>"
            sb.AppendLine(InputString1)

            InputString1 = "  <AERMODMode>Y</AERMODMode><!--Read AERMOD plot file (Y) or read CSV file (N)-->"
            sb.AppendLine(InputString1)

            ' SecurityElement.Escape replaces &, <, >, the double quote and the apostrophe with
            ' XML entities, so a folder name containing & still yields well-formed XML. Only the
            ' three path values pass through it; the RiskScreen text values further down are
            ' written as they stand.
            InputString1 = "  <GLCList>" & System.Security.SecurityElement.Escape(GLCListPath) & "</GLCList>"
            sb.AppendLine(InputString1)

            InputString1 = "  <PollutantList>" & System.Security.SecurityElement.Escape(PollutantPath) & "</PollutantList>"
            sb.AppendLine(InputString1)

            InputString1 = "  <PathwayRecConc>NA</PathwayRecConc>"
            sb.AppendLine(InputString1)

            InputString1 = "  <Output>" & System.Security.SecurityElement.Escape(InputPath) & "</Output>"
            sb.AppendLine(InputString1)

            ' PollutantNum 1 and Append N are constants; no control on any screen changes them.
            InputString1 = "  <PollutantNum>1</PollutantNum>"
            sb.AppendLine(InputString1)

            InputString1 = "  <Append>N</Append>"
            sb.AppendLine(InputString1)

            InputString1 = "  <ReceptorIndex>NA</ReceptorIndex>"
            sb.AppendLine(InputString1)

            InputString1 = "  <SourceName>NA</SourceName>"
            sb.AppendLine(InputString1)

            'Risk Scenario
            InputString1 = "  <RiskScenario>"
            ' Inside RiskScenario, only UDEDOn, ExposureDuration, WorkerExposureFrequency and
            ' IntakeRatePercentile come from the UI. Receptor type, scenario, start age, worker
            ' note and Tier2On are fixed.
            sb.AppendLine(InputString1)

            InputString1 = "	<ReceptorType>Resident</ReceptorType><!--Resident, Population, School, or Worker-->"
            sb.AppendLine(InputString1)

            ' The check box maps inversely: when district risk defaults are checked, UDEDOn is N,
            ' and when it is unchecked, UDEDOn is Y.
            If ReceptorScreen.chkDistrictRiskDefaults.Checked = True Then
                InputString1 = "  	<UDEDOn>N</UDEDOn><!--Y or N-->"
            Else
                InputString1 = "  	<UDEDOn>Y</UDEDOn><!--Y or N-->"
            End If
            sb.AppendLine(InputString1)

            ' The combo box's displayed text goes straight in, so whatever it shows, including an
            ' empty string when nothing is selected, becomes the ExposureDuration value.
            InputString1 = "	<ExposureDuration>" & RiskScreen.cbResED.Text & "</ExposureDuration><!--years-->"
            sb.AppendLine(InputString1)

            InputString1 = "	<Scenario>Cancer</Scenario><!--Cancer, NCChronic, NCChronic8HR, NCAcute, All-->"
            sb.AppendLine(InputString1)

            ' The start age is a literal and does not depend on any control.
            InputString1 = "	<StartAge>-0.25</StartAge><!--years-->"
            sb.AppendLine(InputString1)

            ' The frequency comes from the resident 8-hour text box. It is written on every call,
            ' even when the 8-hour check box used further down is unchecked, because this line is
            ' not conditional.
            InputString1 = "	<WorkerExposureFrequency>" & RiskScreen.txtRes8HrEF.Text & "</WorkerExposureFrequency><!--days/year-->"
            sb.AppendLine(InputString1)

            InputString1 = "	<WorkerNote>NA</WorkerNote>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Tier2On>N</Tier2On>"
            sb.AppendLine(InputString1)

            Dim strInTakeRatePercentile As String = ""
            ' The index maps to a percentile: 0 gives Derived, 1 gives HighEnd, 2 gives Mean, and
            ' 3 also gives HighEnd. Index 3 additionally selects RMP as the DBRType further down.
            ' With no Case Else, any other index, such as -1 when nothing is selected, leaves the
            ' string empty and writes an empty element.
            Select Case RiskScreen.cbResIntakeRate.SelectedIndex
                Case 0 'derived intake rates
                    strInTakeRatePercentile = "Derived"
                Case 1
                    strInTakeRatePercentile = "HighEnd"
                Case 2
                    strInTakeRatePercentile = "Mean"
                Case 3
                    strInTakeRatePercentile = "HighEnd"
            End Select
            InputString1 = "	<IntakeRatePercentile>" & strInTakeRatePercentile & "</IntakeRatePercentile><!--HighEnd, Mean, Derived-->"
            sb.AppendLine(InputString1)

            InputString1 = "  </RiskScenario>"
            sb.AppendLine(InputString1)

            'Pathways

            InputString1 = "<Pathways>"
            ' Pathways follows RiskScenario as another child of HRA. The spaces and tab characters
            ' at the start of each string only set the layout of the text.
            sb.AppendLine(InputString1)

            InputString1 = "  <Type>1</Type>"
            sb.AppendLine(InputString1)

            InputString1 = "  <PathwaysEnabled><!--Y or N-->"
            sb.AppendLine(InputString1)

            ' Inhalation is the only pathway written as Y; every other pathway flag is a literal
            ' N, so the later pathway blocks hold constants that no control reaches.
            InputString1 = "	<Inhalation>Y</Inhalation>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Soil>N</Soil>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Dermal>N</Dermal>"
            sb.AppendLine(InputString1)

            InputString1 = "	<MothersMilk>N</MothersMilk>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Water>N</Water>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Fish>N</Fish>"
            sb.AppendLine(InputString1)

            InputString1 = "	<HomegrownCrop>N</HomegrownCrop>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Beef>N</Beef>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Dairy>N</Dairy>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Pig>N</Pig>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Chicken>N</Chicken>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Egg>N</Egg>"
            sb.AppendLine(InputString1)

            InputString1 = "  </PathwaysEnabled>"
            sb.AppendLine(InputString1)

            InputString1 = "  <Inhalation>"
            sb.AppendLine(InputString1)

            ' Each FAH flag mirrors its own check box, Y when checked and N otherwise. The two are
            ' independent, so both, one or neither may be Y.
            If RiskScreen.chkFAH16Less.Checked = True Then
                InputString1 = "	<FAH3rdTrito16>Y</FAH3rdTrito16><!--Y or N-->"
            Else
                InputString1 = "	<FAH3rdTrito16>N</FAH3rdTrito16><!--Y or N-->"
            End If
            sb.AppendLine(InputString1)

            If RiskScreen.chkFAH16Greater.Checked = True Then
                InputString1 = "	<FAH16to70>Y</FAH16to70><!--Y or N-->"
            Else
                InputString1 = "	<FAH16to70>N</FAH16to70><!--Y or N-->"
            End If
            sb.AppendLine(InputString1)


            ' DBRType is chosen in priority order: the 8-hour check box first, then intake rate
            ' index 3. For example, 8-hour checked with activity index 1 writes
            ' SedentaryPassive8HR. With 8-hour unchecked, intake index 3 writes RMP and any other
            ' intake index writes LongTerm24HR.
            If RiskScreen.chkRes8Hr.Checked = True Then

                Dim Activity As Integer = RiskScreen.cbRes8HrActivity.SelectedIndex
                Dim strActivity As String = ""

                ' Activity index 0 gives Moderate8HR, 1 gives SedentaryPassive8HR and 2 gives
                ' Light8HR. Any other index, including -1 with no selection, leaves strActivity
                ' empty and writes an empty DBRType.
                Select Case Activity
                    Case 0
                        strActivity = "Moderate8HR"
                    Case 1
                        strActivity = "SedentaryPassive8HR"
                    Case 2
                        strActivity = "Light8HR"
                End Select
                InputString1 = "	<DBRType>" & strActivity & "</DBRType><!--LongTerm24HR, RMP, SedentaryPassive8HR, Light8HR, or Moderate8HR-->"
                sb.AppendLine(InputString1)
            Else
                If RiskScreen.cbResIntakeRate.SelectedIndex = 3 Then
                    InputString1 = "	<DBRType>RMP</DBRType><!--LongTerm24HR, RMP, SedentaryPassive8HR, Light8HR, or Moderate8HR-->"
                    sb.AppendLine(InputString1)
                Else
                    InputString1 = "	<DBRType>LongTerm24HR</DBRType><!--LongTerm24HR, RMP, SedentaryPassive8HR, Light8HR, or Moderate8HR-->"
                    sb.AppendLine(InputString1)
                End If
            End If

            ' The factor and UseAdj are set together. When checked, the text box value is written
            ' with UseAdj Y. When unchecked, the factor is pinned to 1 with UseAdj N, whatever the
            ' text box holds.
            If RiskScreen.chkResAF.Checked Then
                InputString1 = "	<GLCAdjustmentFactor>" & RiskScreen.txtRes8HrAdjFactor.Text & "</GLCAdjustmentFactor>"
                sb.AppendLine(InputString1)
                InputString1 = "  	<UseAdj>Y</UseAdj><!--Y or N-->"
            Else 'not checked the adjust factor
                InputString1 = "	<GLCAdjustmentFactor>1</GLCAdjustmentFactor>"
                sb.AppendLine(InputString1)
                InputString1 = "  	<UseAdj>N</UseAdj><!--Y or N-->"
            End If

            ' This single append writes the UseAdj line prepared in either branch, after the
            ' factor line each branch has already appended; moving it into one branch would drop
            ' UseAdj from the other.
            sb.AppendLine(InputString1)

            ' Both post-file switches are literal N on every call.
            InputString1 = "  	<USEPOSTFILE8REL>N</USEPOSTFILE8REL><!--Y or N-->"
            sb.AppendLine(InputString1)

            InputString1 = "  	<USEPOSTFILECAN>N</USEPOSTFILECAN><!--Y or N-->"
            sb.AppendLine(InputString1)

            InputString1 = "  </Inhalation>"
            sb.AppendLine(InputString1)

            InputString1 = "  <Deposition>0.05</Deposition><!--This section and below are not used for the DICE tool-->"
            sb.AppendLine(InputString1)

            InputString1 = "  <SoilMixingRate>0.01</SoilMixingRate>"
            sb.AppendLine(InputString1)

            InputString1 = "  <DermalClimate>Mixed</DermalClimate><!--Cold, Mixed, or Warm-->"
            sb.AppendLine(InputString1)

            ' HumanWater, Fish, BeefDairyWater and PigChickenEggsWater repeat the same zero-valued
            ' surface area, volume, change-rate and fraction fields. All of them are literals that
            ' no control reaches.
            InputString1 = "  <HumanWater>"
            sb.AppendLine(InputString1)

            InputString1 = "	<SurfaceArea>0</SurfaceArea><!--m^2-->"
            sb.AppendLine(InputString1)

            InputString1 = "	<WaterVolume>0</WaterVolume><!--kg-->"
            sb.AppendLine(InputString1)

            InputString1 = "	<VolumeChangesPerYear>0</VolumeChangesPerYear>"
            sb.AppendLine(InputString1)

            InputString1 = "	<FractionFromContamSource>0</FractionFromContamSource>"
            sb.AppendLine(InputString1)

            InputString1 = "	<RecPhysicallyActiveLivesWorkHotClimates>N</RecPhysicallyActiveLivesWorkHotClimates><!--Y or N-->"
            sb.AppendLine(InputString1)

            InputString1 = "  </HumanWater>"
            sb.AppendLine(InputString1)

            InputString1 = "  <Homegrown>"
            sb.AppendLine(InputString1)


            ' The gardening household type is paired with one shared fraction for all four crop
            ' categories, all written as literal text.
            InputString1 = "	<HouseholdType>HouseholdsthatGarden</HouseholdType><!--HouseholdsthatGarden, HouseholdsthatFarm, or UserDefined-->"
            sb.AppendLine(InputString1)

            InputString1 = "	<Leafy>0.137</Leafy>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Exposed>0.137</Exposed>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Protected>0.137</Protected>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Root>0.137</Root>"
            sb.AppendLine(InputString1)

            InputString1 = "  </Homegrown>"
            sb.AppendLine(InputString1)

            InputString1 = "  <Fish>"
            sb.AppendLine(InputString1)

            InputString1 = "	<SurfaceArea>0</SurfaceArea><!--m^2-->"
            sb.AppendLine(InputString1)

            InputString1 = "	<WaterVolume>0</WaterVolume><!--kg-->"
            sb.AppendLine(InputString1)

            InputString1 = "	<VolumeChangesPerYear>0</VolumeChangesPerYear>"
            sb.AppendLine(InputString1)

            InputString1 = "	<FractionFromContamSource>0</FractionFromContamSource>"
            sb.AppendLine(InputString1)

            InputString1 = "  </Fish>"
            sb.AppendLine(InputString1)

            InputString1 = "  <AnimalFractions>"
            sb.AppendLine(InputString1)

            ' Both animal household types are RaiseHunt, and the five product fractions that
            ' follow are literals unchanged by any control.
            InputString1 = "	<HouseholdTypeBD>RaiseHunt</HouseholdTypeBD><!--RaiseHunt, Farm, or UserDefined-->"
            sb.AppendLine(InputString1)

            InputString1 = "	<HouseholdTypePCE>RaiseHunt</HouseholdTypePCE><!--RaiseHunt, Farm, or UserDefined-->"
            sb.AppendLine(InputString1)

            InputString1 = "	<Beef>0.485</Beef>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Pork>0.242</Pork>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Poultry>0.156</Poultry>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Eggs>0.146</Eggs>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Dairy>0.207</Dairy>"
            sb.AppendLine(InputString1)

            InputString1 = "  </AnimalFractions>"
            sb.AppendLine(InputString1)

            InputString1 = "  <BeefDairyWater>"
            sb.AppendLine(InputString1)

            InputString1 = "	<SurfaceArea>0</SurfaceArea><!--m^2-->"
            sb.AppendLine(InputString1)

            InputString1 = "	<WaterVolume>0</WaterVolume><!--kg-->"
            sb.AppendLine(InputString1)

            InputString1 = "	<VolumeChangesPerYear>0</VolumeChangesPerYear>"
            sb.AppendLine(InputString1)

            InputString1 = "	<FractionFromContamSourceBeef>0</FractionFromContamSourceBeef>"
            sb.AppendLine(InputString1)

            InputString1 = "	<FractionFromContamSourceDairy>0</FractionFromContamSourceDairy>"
            sb.AppendLine(InputString1)

            InputString1 = "  </BeefDairyWater>"
            sb.AppendLine(InputString1)

            InputString1 = "  <BeefFractionFromGrazing>0</BeefFractionFromGrazing>"
            sb.AppendLine(InputString1)

            InputString1 = "  <DairyFractionFromGrazing>0</DairyFractionFromGrazing>"
            sb.AppendLine(InputString1)

            InputString1 = "  <PigChickenEggsWater>"
            sb.AppendLine(InputString1)

            InputString1 = "	<SurfaceArea>0</SurfaceArea><!--m^2-->"
            sb.AppendLine(InputString1)

            InputString1 = "	<WaterVolume>0</WaterVolume><!--kg-->"
            sb.AppendLine(InputString1)

            InputString1 = "	<VolumeChangesPerYear>0</VolumeChangesPerYear>"
            sb.AppendLine(InputString1)

            InputString1 = "	<FractionFromContamSourcePig>0</FractionFromContamSourcePig>"
            sb.AppendLine(InputString1)

            InputString1 = "	<FractionFromContamSourceChicken>0</FractionFromContamSourceChicken>"
            sb.AppendLine(InputString1)

            InputString1 = "	<FractionFromContamSourceEggs>0</FractionFromContamSourceEggs>"
            sb.AppendLine(InputString1)

            InputString1 = "  </PigChickenEggsWater>"
            sb.AppendLine(InputString1)

            ' The Pig, Chicken and Egg blocks have the same six zero-valued fields in the same
            ' order.
            InputString1 = "  <Pig>"
            sb.AppendLine(InputString1)

            InputString1 = "	<FractionEatenOffGround>0</FractionEatenOffGround>"
            sb.AppendLine(InputString1)

            InputString1 = "	<FractionFeedOnsiteContaminated>0</FractionFeedOnsiteContaminated>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Leafy>0</Leafy>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Exposed>0</Exposed>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Protected>0</Protected>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Root>0</Root>"
            sb.AppendLine(InputString1)

            InputString1 = "  </Pig>"
            sb.AppendLine(InputString1)

            InputString1 = "  <Chicken>"
            sb.AppendLine(InputString1)

            InputString1 = "	<FractionEatenOffGround>0</FractionEatenOffGround>"
            sb.AppendLine(InputString1)

            InputString1 = "	<FractionFeedOnsiteContaminated>0</FractionFeedOnsiteContaminated>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Leafy>0</Leafy>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Exposed>0</Exposed>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Protected>0</Protected>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Root>0</Root>"
            sb.AppendLine(InputString1)

            InputString1 = "  </Chicken>"
            sb.AppendLine(InputString1)

            InputString1 = "  <Egg>"
            sb.AppendLine(InputString1)

            InputString1 = "	<FractionEatenOffGround>0</FractionEatenOffGround>"
            sb.AppendLine(InputString1)

            InputString1 = "	<FractionFeedOnsiteContaminated>0</FractionFeedOnsiteContaminated>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Leafy>0</Leafy>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Exposed>0</Exposed>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Protected>0</Protected>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Root>0</Root>"
            sb.AppendLine(InputString1)

            InputString1 = "  </Egg>"
            sb.AppendLine(InputString1)

            InputString1 = "</Pathways>"
            sb.AppendLine(InputString1)
            'end of Pathways section


            'Tier2 section
            InputString1 = "<Tier2>"
            ' The Tier2 block is written entirely from literals. Every switch in it (EFOn, IROn,
            ' FAHOn, TfOn, CropIROn, BDIROn, PCEIROn) is N, matching the Tier2On of N written in
            ' RiskScenario, so its value lists go in unchanged on every call.
            sb.AppendLine(InputString1)

            InputString1 = "  	<EFOn>N</EFOn><!--Y or N-->"
            sb.AppendLine(InputString1)

            InputString1 = "	<EF>350</EF>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Inhalation>"
            sb.AppendLine(InputString1)

            InputString1 = "  		<IROn>N</IROn><!--Y or N-->"
            sb.AppendLine(InputString1)

            ' Most Mean and HighEnd lists are six comma-separated numbers in a single string,
            ' while MothersMilk below holds one value. Nothing here parses or counts them, so an
            ' edited list with the wrong number of entries would be written without complaint.
            InputString1 = "		<Mean>225,658,535,452,210,185</Mean>"
            sb.AppendLine(InputString1)

            InputString1 = "		<HighEnd>361,1090,861,745,335,290</HighEnd>"
            sb.AppendLine(InputString1)

            InputString1 = "  		<FAHOn>N</FAHOn><!--Y or N-->"
            sb.AppendLine(InputString1)

            InputString1 = "		<FAH>0.85,0.85,0.72,0.72,0.73,0.73</FAH>"
            sb.AppendLine(InputString1)

            InputString1 = "	</Inhalation>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Soil>"
            sb.AppendLine(InputString1)

            InputString1 = "  		<IROn>N</IROn><!--Y or N-->"
            sb.AppendLine(InputString1)

            InputString1 = "		<Mean>0.7,20,5,3,0.7,0.6</Mean>"
            sb.AppendLine(InputString1)

            InputString1 = "		<HighEnd>3,40,20,10,3,3</HighEnd>"
            sb.AppendLine(InputString1)

            InputString1 = "  		<TfOn>N</TfOn><!--Y or N-->"
            sb.AppendLine(InputString1)

            InputString1 = "		<Tf>25550</Tf>"
            sb.AppendLine(InputString1)

            InputString1 = "	</Soil>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Dermal>"
            sb.AppendLine(InputString1)

            InputString1 = "  		<TfOn>N</TfOn><!--Y or N-->"
            sb.AppendLine(InputString1)

            InputString1 = "		<Mean>1100,2200,6600,5700,1100,1100</Mean>"
            sb.AppendLine(InputString1)

            InputString1 = "		<HighEnd>2400,2900,8700,8100,2400,2400</HighEnd>"
            sb.AppendLine(InputString1)

            InputString1 = "	</Dermal>"
            sb.AppendLine(InputString1)

            InputString1 = "	<MothersMilk>"
            sb.AppendLine(InputString1)

            InputString1 = "  		<TfOn>N</TfOn><!--Y or N-->"
            sb.AppendLine(InputString1)

            InputString1 = "		<Mean>101</Mean>"
            sb.AppendLine(InputString1)

            InputString1 = "		<HighEnd>139</HighEnd>"
            sb.AppendLine(InputString1)

            InputString1 = "	</MothersMilk>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Water>"
            sb.AppendLine(InputString1)

            InputString1 = "  		<TfOn>N</TfOn><!--Y or N-->"
            sb.AppendLine(InputString1)

            InputString1 = "		<Mean>18,113,26,24,18,18</Mean>"
            sb.AppendLine(InputString1)

            InputString1 = "		<HighEnd>47,196,66,61,47,45</HighEnd>"
            sb.AppendLine(InputString1)

            InputString1 = "	</Water>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Fish>"
            sb.AppendLine(InputString1)

            InputString1 = "  		<TfOn>N</TfOn><!--Y or N-->"
            sb.AppendLine(InputString1)

            InputString1 = "		<Mean>0.38,0.18,0.36,0.36,0.38,0.36</Mean>"
            sb.AppendLine(InputString1)

            InputString1 = "		<HighEnd>1.22,0.58,1.16,1.16,1.22,1.16</HighEnd>"
            sb.AppendLine(InputString1)

            InputString1 = "	</Fish>"
            sb.AppendLine(InputString1)

            InputString1 = "  	<CropIROn>N</CropIROn><!--Y or N-->"
            sb.AppendLine(InputString1)

            InputString1 = "  	<BDIROn>N</BDIROn><!--Y or N-->"
            sb.AppendLine(InputString1)

            InputString1 = "  	<PCEIROn>N</PCEIROn><!--Y or N-->"
            sb.AppendLine(InputString1)

            InputString1 = "	<Leafy>"
            sb.AppendLine(InputString1)

            InputString1 = "		<Mean>0.9,3.8,2.5,0.9,0.9,1.1</Mean>"
            sb.AppendLine(InputString1)

            InputString1 = "		<HighEnd>3.2,10.8,7.9,3.2,3.2,3.4</HighEnd>"
            sb.AppendLine(InputString1)

            InputString1 = "	</Leafy>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Exposed>"
            sb.AppendLine(InputString1)

            InputString1 = "		<Mean>1.9,11.7,7.4,1.9,1.9,1.8</Mean>"
            sb.AppendLine(InputString1)

            InputString1 = "		<HighEnd>5.9,30.2,21.7,5.9,5.9,5.6</HighEnd>"
            sb.AppendLine(InputString1)

            InputString1 = "	</Exposed>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Protected>"
            sb.AppendLine(InputString1)

            InputString1 = "		<Mean>1.7,5.9,4.7,1.7,1.7,1.6</Mean>"
            sb.AppendLine(InputString1)

            InputString1 = "		<HighEnd>5.8,17.5,13.3,5.8,5.8,5.2</HighEnd>"
            sb.AppendLine(InputString1)

            InputString1 = "	</Protected>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Root>"
            sb.AppendLine(InputString1)

            InputString1 = "		<Mean>1.7,5.7,3.9,1.7,1.7,1.5</Mean>"
            sb.AppendLine(InputString1)

            InputString1 = "		<HighEnd>4.6,15.3,10.8,4.6,4.6,4.2</HighEnd>"
            sb.AppendLine(InputString1)

            InputString1 = "	</Root>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Beef>"
            sb.AppendLine(InputString1)

            InputString1 = "		<Mean>2,3.9,3.5,2,2,1.7</Mean>"
            sb.AppendLine(InputString1)

            InputString1 = "		<HighEnd>4.8,11.3,8.6,4.8,4.8,4.4</HighEnd>"
            sb.AppendLine(InputString1)

            InputString1 = "	</Beef>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Dairy>"
            sb.AppendLine(InputString1)

            InputString1 = "		<Mean>5.4,50.9,23.3,5.4,5.4,4.3</Mean>"
            sb.AppendLine(InputString1)

            InputString1 = "		<HighEnd>15.9,116,61.4,15.9,15.9,13.2</HighEnd>"
            sb.AppendLine(InputString1)

            InputString1 = "	</Dairy>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Pig>"
            sb.AppendLine(InputString1)

            InputString1 = "		<Mean>1.8,4.5,3.7,1.8,1.8,1.5</Mean>"
            sb.AppendLine(InputString1)

            InputString1 = "		<HighEnd>4.7,11.4,9,4.7,4.7,3.8</HighEnd>"
            sb.AppendLine(InputString1)

            InputString1 = "	</Pig>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Chicken>"
            sb.AppendLine(InputString1)

            InputString1 = "		<Mean>0.9,2.9,2.2,0.9,0.9,0.9</Mean>"
            sb.AppendLine(InputString1)

            InputString1 = "		<HighEnd>2.9,10.5,7.8,2.9,2.9,2.8</HighEnd>"
            sb.AppendLine(InputString1)

            InputString1 = "	</Chicken>"
            sb.AppendLine(InputString1)

            InputString1 = "	<Egg>"
            sb.AppendLine(InputString1)

            InputString1 = "		<Mean>1.6,6.1,3.9,1.6,1.6,1.3</Mean>"
            sb.AppendLine(InputString1)

            InputString1 = "		<HighEnd>4.2,15,9.4,4.2,4.2,3.4</HighEnd>"
            sb.AppendLine(InputString1)

            InputString1 = "	</Egg>"
            sb.AppendLine(InputString1)

            ' WhatWasChanged stays NA, consistent with every Tier2 switch above being N.
            InputString1 = "	<WhatWasChanged>NA</WhatWasChanged>"
            sb.AppendLine(InputString1)

            InputString1 = "</Tier2>"
            sb.AppendLine(InputString1)
            'End of Tier2

            InputString1 = "</HRA>"
            ' The closing tag has to be the last append, because the buffer is written to disk
            ' exactly as built.
            sb.AppendLine(InputString1)

            ' A StreamWriter given only a path creates the file or overwrites an existing one,
            ' using UTF-8 without a byte order mark. The Using block disposes it, which flushes
            ' and closes the file even when Write throws.
            Using outfile As New System.IO.StreamWriter(ResCancerHRAInputFileName)
                outfile.Write(sb.ToString)
            End Using

        Catch ex As Exception
            ' The exception is neither rethrown nor logged, and its details are not shown, so the
            ' caller sees the method return normally whether or not the file was written.
            MessageBox.Show("An error occured while writing the HRA input file")
        End Try
    End Sub
End Class

Partial Public Class RunAERMODHARPScreen

    ''' <summary>
    ''' Builds the whole worker cancer input file in memory and writes it in one step at the end, so
    ''' a failure before the write leaves any earlier file at that path as it was. Only the
    ''' inhalation pathway is switched on; the later pathway and Tier2 blocks hold fixed values that
    ''' no setting here changes.
    ''' </summary>
    Public Sub BuildWorkerHRAInputFileCancer()

        ' Line is a scratch variable. Each statement below overwrites it with one complete line of
        ' XML and then appends it to the builder, so no earlier value is ever read again.
        Dim Line As String
        Dim OutputDir As String
        Dim HRAInputFile As String
        Dim pollist As String
        Dim glclist As String
        ' FromIndexADult is assigned and read only inside the branch taken when the 8-hour box is
        ' checked. On the other path it keeps its default of 0 and plays no part in the output.
        Dim FromIndexADult As Integer

        Try

            ' The output folder is the project output folder joined to the project name. For
            ' example, "C:\Runs" and "Site1" give "C:\Runs\Site1\WorkerCancerHRAInput.hra", and
            ' the same folder is written into the Output element.
            OutputDir = GF.ProjectScreen.txtProjectOutput.Text & "\" & GF.ProjectScreen.txtProjectName.Text
            ' The StreamWriter at the end creates this file or overwrites an existing one, but it
            ' does not create folders. If the output folder joined to the project name does not
            ' exist, opening the file throws and the handler at the end reports it.
            HRAInputFile = OutputDir & "\WorkerCancerHRAInput.hra"  'set output input file name
            ' Both lists are taken from the application folder, not the project folder, so every
            ' project points at the same two files.
            glclist = GF.AppPath & "\DICEGLClist.csv" 'GLC list
            pollist = GF.AppPath & "\DICEPolDB.csv" 'pollutant list

            'Initialize stringbuilder
            Dim bldr As New System.Text.StringBuilder

            ' Chr(34) is the double quote character, needed to quote the values inside the XML
            ' declaration.
            Dim Q As String = Chr(34)

            ' The declaration says UTF-8, and a StreamWriter opened on a path writes UTF-8 by
            ' default, so the declared and actual encodings agree.
            Line = "<?xml version=" & Q & "1.0" & Q & " encoding=" & Q & "UTF-8" & Q & "?>" 'XML format
            ' AppendLine ends every line with Environment.NewLine, which is CRLF on Windows, so
            ' the finished file uses that line ending throughout.
            bldr.AppendLine(Line)
            ' XML allows comments between the declaration and the root element, so the two comment
            ' lines written before HRA do not affect how the document is read.
            Line = "<!--HARP RISK INPUT FILE-->"
            bldr.AppendLine(Line)
            ' Date.Now gives local time. The stamp sits inside an XML comment, so its format has
            ' no effect on how the file is parsed.
            Line = "<!--Created " & Date.Now.ToString("yyyy/MM/dd HH:mm:ss") & "-->" 'datestamp
            ' In a custom format string the slash and colon stand for the current culture's date
            ' and time separators, not literal characters, so the stamp can look different on
            ' machines with other regional settings.
            bldr.AppendLine(Line)
            ' Everything appended from here on is a child of this HRA element, which is closed by
            ' the last line before the write. That includes the Pathways and Tier2 blocks, even
            ' though they are written with less indentation.
            Line = "<HRA>"
            bldr.AppendLine(Line)
            ' Apart from GF.DICEVersion and the three escaped paths, the header elements down to
            ' SourceName are literals, and each NA is written as the text NA rather than as an
            ' empty element.
            Line = "  <HRAVERSION>" & GF.DICEVersion & "</HRAVERSION>"
            bldr.AppendLine(Line)
            Line = "  <Title>Worker1</Title>"
            bldr.AppendLine(Line)
            Line = "  <AERMODMode>Y</AERMODMode><!--Read AERMOD plot file (Y) or read CSV file (N)-->"
            bldr.AppendLine(Line)
            ' SecurityElement.Escape replaces the XML special characters with entities. For
            ' example, C:\R&D\DICEGLClist.csv is written as C:\R&amp;D\DICEGLClist.csv, and a
            ' parser reads the original path back; a path without such characters passes through
            ' unchanged.
            Line = "  <GLCList>" & System.Security.SecurityElement.Escape(glclist) & "</GLCList>"
            bldr.AppendLine(Line)
            Line = "  <PollutantList>" & System.Security.SecurityElement.Escape(pollist) & "</PollutantList>"
            bldr.AppendLine(Line)
            Line = "  <PathwayRecConc>NA</PathwayRecConc>"
            bldr.AppendLine(Line)
            ' The Output folder is escaped the same way as the two lists, so a project name
            ' holding an ampersand or an angle bracket still gives a well-formed element here.
            Line = "  <Output>" & System.Security.SecurityElement.Escape(OutputDir) & "</Output>"
            bldr.AppendLine(Line)
            ' PollutantNum is always 1 and Append is always N here, whatever the project holds.
            Line = "  <PollutantNum>1</PollutantNum>"
            bldr.AppendLine(Line)
            Line = "  <Append>N</Append>"
            bldr.AppendLine(Line)
            Line = "  <ReceptorIndex>NA</ReceptorIndex>"
            bldr.AppendLine(Line)
            Line = "  <SourceName>NA</SourceName>"
            bldr.AppendLine(Line)

            ' Risk Scenario section
            Line = "  <RiskScenario>"
            bldr.AppendLine(Line)
            ' These lines mix leading tabs and spaces. The whitespace lies between elements, so it
            ' changes only how the file looks, not the values inside any element.
            Line = "	<ReceptorType>Worker</ReceptorType><!--Resident, Population, School, or Worker-->" 'set receptor type
            bldr.AppendLine(Line)

            'Get UDEDOn value from UseDistRiskDefaults value
            If GF.ReceptorScreen.chkDistrictRiskDefaults.Checked = True Then 'set UDED to no
                ' The written value is the inverse of the checkbox: ticking the district risk
                ' defaults writes N, and leaving it clear writes Y.
                Line = "  	<UDEDOn>N</UDEDOn><!--Y or N-->"
            Else
                Line = "  	<UDEDOn>Y</UDEDOn><!--Y or N-->" 'set UDED to yes
            End If
            bldr.AppendLine(Line)

            ' Exposure duration and exposure frequency are copied as the text shown on the risk
            ' screen. Nothing here checks that they are numbers, so an empty box writes an empty
            ' element.
            Line = "	<ExposureDuration>" & GF.RiskScreen.cbWorkerED.Text & "</ExposureDuration><!--years-->" 'set exposure duration
            bldr.AppendLine(Line)
            ' This method always writes Cancer as the scenario; none of the other options named in
            ' the inline list is ever produced here.
            Line = "	<Scenario>Cancer</Scenario><!--Cancer, NCChronic, NCChronic8HR, NCAcute, All-->" 'set scenario to cancer
            bldr.AppendLine(Line)
            ' The start age is fixed at 16 for this worker file, whatever the other settings are.
            Line = "	<StartAge>16</StartAge><!--years-->" 'start age = 16
            bldr.AppendLine(Line)
            ' The frequency is copied from its text box exactly as typed, so 250 or 250.5 passes
            ' through unchanged, and a blank box gives an empty WorkerExposureFrequency element.
            Line = "	<WorkerExposureFrequency>" & GF.RiskScreen.txtWorker8HrEF.Text & "</WorkerExposureFrequency><!--days/year-->" 'worker exposure frequency
            bldr.AppendLine(Line)
            Line = "	<WorkerNote>NA</WorkerNote>"
            bldr.AppendLine(Line)
            ' Tier2On is always N, and the Tier2 block written after the pathways is still emitted
            ' in full, with every one of its own switches also set to N.
            Line = "	<Tier2On>N</Tier2On>"
            bldr.AppendLine(Line)

            'Get intake rate
            Dim intakerateperc As String = ""
            ' The selected index is kept in a variable because it is read twice. It picks the
            ' percentile here, and it is checked again when the 8-hour box is clear to choose
            ' between RMP and LongTerm24HR.
            Dim IntakeRateIndex As Integer = GF.RiskScreen.cbWorkerIntakeRate.SelectedIndex
            ' Index 1 and index 3 both write HighEnd; they differ only in the DBRType chosen below
            ' when the 8-hour box is cleared, where index 3 gives RMP. If nothing is selected,
            ' SelectedIndex is -1, no case matches and the element is written empty.
            Select Case IntakeRateIndex
                ' The cases cover indexes 0 to 3 only, so a list holding more entries would also
                ' leave the percentile empty for anything past index 3.
                Case 0 'use derived
                    intakerateperc = "Derived"
                Case 1 'use Scenario Default (high end)
                    intakerateperc = "HighEnd"
                Case 2 'use mean
                    intakerateperc = "Mean"
                Case 3 'use default
                    intakerateperc = "HighEnd"
            End Select
            ' Example: index 2 writes Mean. Index 3 writes HighEnd, the same text as index 1, so
            ' in the finished file the two can be told apart only through the DBRType element.
            Line = "	<IntakeRatePercentile>" & intakerateperc & "</IntakeRatePercentile><!--HighEnd, Mean, Derived-->" 'set intake rate percentile
            bldr.AppendLine(Line)
            Line = "  </RiskScenario>"
            bldr.AppendLine(Line)

            ' Pathways section
            Line = "<Pathways>"
            bldr.AppendLine(Line)
            ' Type is always 1 and every enable flag below is a literal, so no setting on any
            ' screen can switch on a pathway other than Inhalation.
            Line = "  <Type>1</Type>" 'set pathways string
            bldr.AppendLine(Line)
            Line = "  <PathwaysEnabled><!--Y or N-->" 'enable inhalation pathway only
            bldr.AppendLine(Line)
            Line = "	<Inhalation>Y</Inhalation>"
            bldr.AppendLine(Line)
            Line = "	<Soil>N</Soil>"
            bldr.AppendLine(Line)
            Line = "	<Dermal>N</Dermal>"
            bldr.AppendLine(Line)
            Line = "	<MothersMilk>N</MothersMilk>"
            bldr.AppendLine(Line)
            Line = "	<Water>N</Water>"
            bldr.AppendLine(Line)
            Line = "	<Fish>N</Fish>"
            bldr.AppendLine(Line)
            Line = "	<HomegrownCrop>N</HomegrownCrop>"
            bldr.AppendLine(Line)
            Line = "	<Beef>N</Beef>"
            bldr.AppendLine(Line)
            Line = "	<Dairy>N</Dairy>"
            bldr.AppendLine(Line)
            Line = "	<Pig>N</Pig>"
            bldr.AppendLine(Line)
            Line = "	<Chicken>N</Chicken>"
            bldr.AppendLine(Line)
            Line = "	<Egg>N</Egg>"
            bldr.AppendLine(Line)
            Line = "  </PathwaysEnabled>"
            bldr.AppendLine(Line)

            'Inhalation section
            Line = "  <Inhalation>"
            bldr.AppendLine(Line)
            ' Both fraction-of-time-at-home flags are written as N on every run; no control is
            ' consulted for them.
            Line = "	<FAH3rdTrito16>N</FAH3rdTrito16><!--Y or N-->" 'use fraction of time at home?
            bldr.AppendLine(Line)
            Line = "	<FAH16to70>N</FAH16to70><!--Y or N-->" 'use fraction of time at home?
            bldr.AppendLine(Line)

            'Get DBRType based on whether user wants to use 8-hr adjustment factor
            If GF.RiskScreen.chkWorker8Hr.Checked = True Then
                ' DBRType is declared inside this branch and starts empty, so an activity index
                ' outside 0 to 2, such as -1 with nothing selected, writes an empty DBRType
                ' element. The index order differs from the inline list: index 0 is Moderate8HR
                ' and index 1 is SedentaryPassive8HR.
                Dim DBRType As String = "" 'energy level to use
                FromIndexADult = GF.RiskScreen.cbWorker8HrActivity.SelectedIndex
                Select Case FromIndexADult
                    Case 0 'Moderate8HR
                        DBRType = "Moderate8HR"
                    Case 1 'SedentaryPassive8HR
                        DBRType = "SedentaryPassive8HR"
                    Case 2 'Light8HR
                        DBRType = "Light8HR"
                End Select

                ' Every path through the surrounding If appends exactly one DBRType line, so the
                ' Inhalation block always holds a single DBRType element.
                Line = "	<DBRType>" & DBRType & "</DBRType><!--LongTerm24HR, RMP, SedentaryPassive8HR, Light8HR, or Moderate8HR-->"
                bldr.AppendLine(Line)
            Else
                'If user wants to use worker-specific screening levels, set DBRType to RMP, otherwise set to LongTerm24HR 
                If IntakeRateIndex = 3 Then
                    Line = "	<DBRType>RMP</DBRType><!--LongTerm24HR, RMP, SedentaryPassive8HR, Light8HR, or Moderate8HR-->"
                Else
                    Line = "	<DBRType>LongTerm24HR</DBRType><!--LongTerm24HR, RMP, SedentaryPassive8HR, Light8HR, or Moderate8HR-->"
                End If
                bldr.AppendLine(Line)
            End If

            'Add 8-hr adjustment factor
            If GF.RiskScreen.chkWorkerAF.Checked = True Then
                ' The adjustment-factor box is read independently of the 8-hour box, so either can
                ' be on without the other. When it is on, the factor is the raw text of its box,
                ' so a blank box gives an empty GLCAdjustmentFactor next to UseAdj Y.
                Line = "	<GLCAdjustmentFactor>" & GF.RiskScreen.txtWorker8HrAdjFactor.Text & "</GLCAdjustmentFactor>"
                bldr.AppendLine(Line)
                Line = "  	<UseAdj>Y</UseAdj><!--Y or N-->"
                bldr.AppendLine(Line)
            Else 'no adjustment factor used
                ' When no factor is used, the element is still written, with the literal 1, so the
                ' file always holds both a GLCAdjustmentFactor and a UseAdj element.
                Line = "	<GLCAdjustmentFactor>1</GLCAdjustmentFactor>"
                bldr.AppendLine(Line)
                Line = "  	<UseAdj>N</UseAdj><!--Y or N-->"
                bldr.AppendLine(Line)
            End If

            ' Both post-file flags are fixed at N, and no post-file path is written anywhere in
            ' this file.
            Line = "  	<USEPOSTFILE8REL>N</USEPOSTFILE8REL><!--Y or N-->"
            bldr.AppendLine(Line)

            Line = "  	<USEPOSTFILECAN>N</USEPOSTFILECAN><!--Y or N-->"
            bldr.AppendLine(Line)
            Line = "  </Inhalation>"
            bldr.AppendLine(Line)
            ' From here to the end of Pathways every value is a literal and reads the same on
            ' every run. The Homegrown block gives all four crop fractions as 0.137, and the water
            ' and feed blocks are all zero.
            Line = "  <Deposition>0.05</Deposition><!--This section and below are not used for the DICE tool-->"
            bldr.AppendLine(Line)
            Line = "  <SoilMixingRate>0.01</SoilMixingRate>"
            bldr.AppendLine(Line)
            Line = "  <DermalClimate>Mixed</DermalClimate><!--Cold, Mixed, or Warm-->"
            bldr.AppendLine(Line)
            Line = "  <HumanWater>"
            bldr.AppendLine(Line)
            Line = "	<SurfaceArea>0</SurfaceArea><!--m^2-->"
            bldr.AppendLine(Line)
            Line = "	<WaterVolume>0</WaterVolume><!--kg-->"
            bldr.AppendLine(Line)
            Line = "	<VolumeChangesPerYear>0</VolumeChangesPerYear>"
            bldr.AppendLine(Line)
            Line = "	<FractionFromContamSource>0</FractionFromContamSource>"
            bldr.AppendLine(Line)
            Line = "	<RecPhysicallyActiveLivesWorkHotClimates>N</RecPhysicallyActiveLivesWorkHotClimates><!--Y or N-->"
            bldr.AppendLine(Line)
            Line = "  </HumanWater>"
            bldr.AppendLine(Line)
            Line = "  <Homegrown>"
            bldr.AppendLine(Line)
            Line = "	<HouseholdType>HouseholdsthatGarden</HouseholdType><!--HouseholdsthatGarden, HouseholdsthatFarm, or UserDefined-->"
            bldr.AppendLine(Line)
            Line = "	<Leafy>0.137</Leafy>"
            bldr.AppendLine(Line)
            Line = "	<Exposed>0.137</Exposed>"
            bldr.AppendLine(Line)
            Line = "	<Protected>0.137</Protected>"
            bldr.AppendLine(Line)
            Line = "	<Root>0.137</Root>"
            bldr.AppendLine(Line)
            Line = "  </Homegrown>"
            bldr.AppendLine(Line)
            Line = "  <Fish>"
            bldr.AppendLine(Line)
            Line = "	<SurfaceArea>0</SurfaceArea><!--m^2-->"
            bldr.AppendLine(Line)
            Line = "	<WaterVolume>0</WaterVolume><!--kg-->"
            bldr.AppendLine(Line)
            Line = "	<VolumeChangesPerYear>0</VolumeChangesPerYear>"
            bldr.AppendLine(Line)
            Line = "	<FractionFromContamSource>0</FractionFromContamSource>"
            bldr.AppendLine(Line)
            Line = "  </Fish>"
            bldr.AppendLine(Line)
            Line = "  <AnimalFractions>"
            bldr.AppendLine(Line)
            ' Both animal household types are fixed to RaiseHunt, and the five product fractions
            ' that follow are constants.
            Line = "	<HouseholdTypeBD>RaiseHunt</HouseholdTypeBD><!--RaiseHunt, Farm, or UserDefined-->"
            bldr.AppendLine(Line)
            Line = "	<HouseholdTypePCE>RaiseHunt</HouseholdTypePCE><!--RaiseHunt, Farm, or UserDefined-->"
            bldr.AppendLine(Line)
            Line = "	<Beef>0.485</Beef>"
            bldr.AppendLine(Line)
            Line = "	<Pork>0.242</Pork>"
            bldr.AppendLine(Line)
            Line = "	<Poultry>0.156</Poultry>"
            bldr.AppendLine(Line)
            Line = "	<Eggs>0.146</Eggs>"
            bldr.AppendLine(Line)
            Line = "	<Dairy>0.207</Dairy>"
            bldr.AppendLine(Line)
            Line = "  </AnimalFractions>"
            bldr.AppendLine(Line)
            Line = "  <BeefDairyWater>"
            bldr.AppendLine(Line)
            Line = "	<SurfaceArea>0</SurfaceArea><!--m^2-->"
            bldr.AppendLine(Line)
            Line = "	<WaterVolume>0</WaterVolume><!--kg-->"
            bldr.AppendLine(Line)
            Line = "	<VolumeChangesPerYear>0</VolumeChangesPerYear>"
            bldr.AppendLine(Line)
            Line = "	<FractionFromContamSourceBeef>0</FractionFromContamSourceBeef>"
            bldr.AppendLine(Line)
            Line = "	<FractionFromContamSourceDairy>0</FractionFromContamSourceDairy>"
            bldr.AppendLine(Line)
            Line = "  </BeefDairyWater>"
            bldr.AppendLine(Line)
            Line = "  <BeefFractionFromGrazing>0</BeefFractionFromGrazing>"
            bldr.AppendLine(Line)
            Line = "  <DairyFractionFromGrazing>0</DairyFractionFromGrazing>"
            bldr.AppendLine(Line)
            Line = "  <PigChickenEggsWater>"
            bldr.AppendLine(Line)
            Line = "	<SurfaceArea>0</SurfaceArea><!--m^2-->"
            bldr.AppendLine(Line)
            Line = "	<WaterVolume>0</WaterVolume><!--kg-->"
            bldr.AppendLine(Line)
            Line = "	<VolumeChangesPerYear>0</VolumeChangesPerYear>"
            bldr.AppendLine(Line)
            Line = "	<FractionFromContamSourcePig>0</FractionFromContamSourcePig>"
            bldr.AppendLine(Line)
            Line = "	<FractionFromContamSourceChicken>0</FractionFromContamSourceChicken>"
            bldr.AppendLine(Line)
            Line = "	<FractionFromContamSourceEggs>0</FractionFromContamSourceEggs>"
            bldr.AppendLine(Line)
            Line = "  </PigChickenEggsWater>"
            bldr.AppendLine(Line)
            Line = "  <Pig>"
            bldr.AppendLine(Line)
            Line = "	<FractionEatenOffGround>0</FractionEatenOffGround>"
            bldr.AppendLine(Line)
            Line = "	<FractionFeedOnsiteContaminated>0</FractionFeedOnsiteContaminated>"
            bldr.AppendLine(Line)
            Line = "	<Leafy>0</Leafy>"
            bldr.AppendLine(Line)
            Line = "	<Exposed>0</Exposed>"
            bldr.AppendLine(Line)
            Line = "	<Protected>0</Protected>"
            bldr.AppendLine(Line)
            Line = "	<Root>0</Root>"
            bldr.AppendLine(Line)
            Line = "  </Pig>"
            bldr.AppendLine(Line)
            Line = "  <Chicken>"
            bldr.AppendLine(Line)
            Line = "	<FractionEatenOffGround>0</FractionEatenOffGround>"
            bldr.AppendLine(Line)
            Line = "	<FractionFeedOnsiteContaminated>0</FractionFeedOnsiteContaminated>"
            bldr.AppendLine(Line)
            Line = "	<Leafy>0</Leafy>"
            bldr.AppendLine(Line)
            Line = "	<Exposed>0</Exposed>"
            bldr.AppendLine(Line)
            Line = "	<Protected>0</Protected>"
            bldr.AppendLine(Line)
            Line = "	<Root>0</Root>"
            bldr.AppendLine(Line)
            Line = "  </Chicken>"
            bldr.AppendLine(Line)
            Line = "  <Egg>"
            bldr.AppendLine(Line)
            Line = "	<FractionEatenOffGround>0</FractionEatenOffGround>"
            bldr.AppendLine(Line)
            Line = "	<FractionFeedOnsiteContaminated>0</FractionFeedOnsiteContaminated>"
            bldr.AppendLine(Line)
            Line = "	<Leafy>0</Leafy>"
            bldr.AppendLine(Line)
            Line = "	<Exposed>0</Exposed>"
            bldr.AppendLine(Line)
            Line = "	<Protected>0</Protected>"
            bldr.AppendLine(Line)
            Line = "	<Root>0</Root>"
            bldr.AppendLine(Line)
            Line = "  </Egg>"
            bldr.AppendLine(Line)
            Line = "</Pathways>"
            bldr.AppendLine(Line)

            'Tier2 section
            Line = "<Tier2>"
            ' Every switch in this block is N, matching Tier2On N in the risk scenario. Each list
            ' holds six comma-separated values, except MothersMilk, which holds one Mean and one
            ' HighEnd value.
            bldr.AppendLine(Line)
            ' EF is written as 350, but EFOn is N. The same pattern of a value next to an N switch
            ' repeats for each IROn, FAHOn and TfOn below.
            Line = "  	<EFOn>N</EFOn><!--Y or N-->"
            bldr.AppendLine(Line)
            Line = "	<EF>350</EF>"
            bldr.AppendLine(Line)
            Line = "	<Inhalation>"
            bldr.AppendLine(Line)
            Line = "  		<IROn>N</IROn><!--Y or N-->"
            bldr.AppendLine(Line)
            ' In each Mean and HighEnd pair the two lists hold the same count of values, so
            ' position n in one lines up with position n in the other.
            Line = "		<Mean>225,658,535,452,210,185</Mean>"
            bldr.AppendLine(Line)
            Line = "		<HighEnd>361,1090,861,745,335,290</HighEnd>"
            bldr.AppendLine(Line)
            Line = "  		<FAHOn>N</FAHOn><!--Y or N-->"
            bldr.AppendLine(Line)
            Line = "		<FAH>0.85,0.85,0.72,0.72,0.73,0.73</FAH>"
            bldr.AppendLine(Line)
            Line = "	</Inhalation>"
            bldr.AppendLine(Line)
            Line = "	<Soil>"
            bldr.AppendLine(Line)
            Line = "  		<IROn>N</IROn><!--Y or N-->"
            bldr.AppendLine(Line)
            Line = "		<Mean>0.7,20,5,3,0.7,0.6</Mean>"
            bldr.AppendLine(Line)
            Line = "		<HighEnd>3,40,20,10,3,3</HighEnd>"
            bldr.AppendLine(Line)
            Line = "  		<TfOn>N</TfOn><!--Y or N-->"
            bldr.AppendLine(Line)
            Line = "		<Tf>25550</Tf>"
            bldr.AppendLine(Line)
            Line = "	</Soil>"
            bldr.AppendLine(Line)
            Line = "	<Dermal>"
            bldr.AppendLine(Line)
            Line = "  		<TfOn>N</TfOn><!--Y or N-->"
            bldr.AppendLine(Line)
            Line = "		<Mean>1100,2200,6600,5700,1100,1100</Mean>"
            bldr.AppendLine(Line)
            Line = "		<HighEnd>2400,2900,8700,8100,2400,2400</HighEnd>"
            bldr.AppendLine(Line)
            Line = "	</Dermal>"
            bldr.AppendLine(Line)
            Line = "	<MothersMilk>"
            bldr.AppendLine(Line)
            Line = "  		<TfOn>N</TfOn><!--Y or N-->"
            bldr.AppendLine(Line)
            Line = "		<Mean>101</Mean>"
            bldr.AppendLine(Line)
            Line = "		<HighEnd>139</HighEnd>"
            bldr.AppendLine(Line)
            Line = "	</MothersMilk>"
            bldr.AppendLine(Line)
            Line = "	<Water>"
            bldr.AppendLine(Line)
            Line = "  		<TfOn>N</TfOn><!--Y or N-->"
            bldr.AppendLine(Line)
            Line = "		<Mean>18,113,26,24,18,18</Mean>"
            bldr.AppendLine(Line)
            Line = "		<HighEnd>47,196,66,61,47,45</HighEnd>"
            bldr.AppendLine(Line)
            Line = "	</Water>"
            bldr.AppendLine(Line)
            Line = "	<Fish>"
            bldr.AppendLine(Line)
            Line = "  		<TfOn>N</TfOn><!--Y or N-->"
            bldr.AppendLine(Line)
            Line = "		<Mean>0.38,0.18,0.36,0.36,0.38,0.36</Mean>"
            bldr.AppendLine(Line)
            Line = "		<HighEnd>1.22,0.58,1.16,1.16,1.22,1.16</HighEnd>"
            bldr.AppendLine(Line)
            Line = "	</Fish>"
            bldr.AppendLine(Line)
            ' The three intake switches for crops and animals are all N, and the Leafy through Egg
            ' lists that follow are written next to them with fixed values.
            Line = "  	<CropIROn>N</CropIROn><!--Y or N-->"
            bldr.AppendLine(Line)
            Line = "  	<BDIROn>N</BDIROn><!--Y or N-->"
            bldr.AppendLine(Line)
            Line = "  	<PCEIROn>N</PCEIROn><!--Y or N-->"
            bldr.AppendLine(Line)
            Line = "	<Leafy>"
            bldr.AppendLine(Line)
            Line = "		<Mean>0.9,3.8,2.5,0.9,0.9,1.1</Mean>"
            bldr.AppendLine(Line)
            Line = "		<HighEnd>3.2,10.8,7.9,3.2,3.2,3.4</HighEnd>"
            bldr.AppendLine(Line)
            Line = "	</Leafy>"
            bldr.AppendLine(Line)
            Line = "	<Exposed>"
            bldr.AppendLine(Line)
            Line = "		<Mean>1.9,11.7,7.4,1.9,1.9,1.8</Mean>"
            bldr.AppendLine(Line)
            Line = "		<HighEnd>5.9,30.2,21.7,5.9,5.9,5.6</HighEnd>"
            bldr.AppendLine(Line)
            Line = "	</Exposed>"
            bldr.AppendLine(Line)
            Line = "	<Protected>"
            bldr.AppendLine(Line)
            Line = "		<Mean>1.7,5.9,4.7,1.7,1.7,1.6</Mean>"
            bldr.AppendLine(Line)
            Line = "		<HighEnd>5.8,17.5,13.3,5.8,5.8,5.2</HighEnd>"
            bldr.AppendLine(Line)
            Line = "	</Protected>"
            bldr.AppendLine(Line)
            Line = "	<Root>"
            bldr.AppendLine(Line)
            Line = "		<Mean>1.7,5.7,3.9,1.7,1.7,1.5</Mean>"
            bldr.AppendLine(Line)
            Line = "		<HighEnd>4.6,15.3,10.8,4.6,4.6,4.2</HighEnd>"
            bldr.AppendLine(Line)
            Line = "	</Root>"
            bldr.AppendLine(Line)
            Line = "	<Beef>"
            bldr.AppendLine(Line)
            Line = "		<Mean>2,3.9,3.5,2,2,1.7</Mean>"
            bldr.AppendLine(Line)
            Line = "		<HighEnd>4.8,11.3,8.6,4.8,4.8,4.4</HighEnd>"
            bldr.AppendLine(Line)
            Line = "	</Beef>"
            bldr.AppendLine(Line)
            Line = "	<Dairy>"
            bldr.AppendLine(Line)
            Line = "		<Mean>5.4,50.9,23.3,5.4,5.4,4.3</Mean>"
            bldr.AppendLine(Line)
            Line = "		<HighEnd>15.9,116,61.4,15.9,15.9,13.2</HighEnd>"
            bldr.AppendLine(Line)
            Line = "	</Dairy>"
            bldr.AppendLine(Line)
            Line = "	<Pig>"
            bldr.AppendLine(Line)
            Line = "		<Mean>1.8,4.5,3.7,1.8,1.8,1.5</Mean>"
            bldr.AppendLine(Line)
            Line = "		<HighEnd>4.7,11.4,9,4.7,4.7,3.8</HighEnd>"
            bldr.AppendLine(Line)
            Line = "	</Pig>"
            bldr.AppendLine(Line)
            Line = "	<Chicken>"
            bldr.AppendLine(Line)
            Line = "		<Mean>0.9,2.9,2.2,0.9,0.9,0.9</Mean>"
            bldr.AppendLine(Line)
            Line = "		<HighEnd>2.9,10.5,7.8,2.9,2.9,2.8</HighEnd>"
            bldr.AppendLine(Line)
            Line = "	</Chicken>"
            bldr.AppendLine(Line)
            Line = "	<Egg>"
            bldr.AppendLine(Line)
            Line = "		<Mean>1.6,6.1,3.9,1.6,1.6,1.3</Mean>"
            bldr.AppendLine(Line)
            Line = "		<HighEnd>4.2,15,9.4,4.2,4.2,3.4</HighEnd>"
            bldr.AppendLine(Line)
            Line = "	</Egg>"
            bldr.AppendLine(Line)
            ' WhatWasChanged is always the literal NA, because nothing in this method alters the
            ' Tier2 values.
            Line = "	<WhatWasChanged>NA</WhatWasChanged>"
            bldr.AppendLine(Line)
            Line = "</Tier2>"
            bldr.AppendLine(Line)
            ' This closes the root element. At this point the builder holds the complete document,
            ' and nothing has been written to disk yet.
            Line = "</HRA>"
            bldr.AppendLine(Line)

            'Write the file
            Using outfile As New System.IO.StreamWriter(HRAInputFile)
                ' The whole text goes out in one call. Leaving the Using block disposes the
                ' writer, which flushes and closes the file even if Write throws, and a
                ' StreamWriter opened on a path writes UTF-8 without a byte order mark.
                outfile.Write(bldr.ToString)
            End Using

        Catch ex As Exception
            ' Any exception from building or writing lands here. The message shows no detail from
            ' the exception, which is not rethrown, so the Sub returns normally and a caller
            ' cannot tell from the call itself that the write failed.
            MessageBox.Show("An error occured while writing the HRA input file")
        End Try

    End Sub

End Class

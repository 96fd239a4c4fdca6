' Writes the chronic residential risk input file, an XML document named ResChronicHRAInput.hra,
' into a subfolder of the project output path. The single method builds the whole document in
' memory, line by line, in a StringBuilder and opens the file only after every line is appended,
' so a failure while building leaves any earlier file at that path untouched. Most elements are
' fixed literals; a few take their values from settings read through GF, such as the
' district-defaults box, exposure duration, intake-rate choice, fraction-at-home boxes, eight-hour
' activity and adjustment factor. Any exception ends the method with a message box and no rethrow,
' so nothing is returned to the caller to signal failure.
Imports System.IO

Partial Public Class RunAERMODHARPScreen

    ''' <summary>
    ''' Build HRA input file
    ''' </summary>
    Sub BuildResHRAInputFileChronic()

        ' Everything from path building to the final write sits in one Try, so an exception at any
        ' step skips all later steps and goes straight to the message box at the end.
        Try
            'Variables
            Dim strLine, OutputFolder, OutputFile, GLCList, PolDBList As String
            ' The folder is the project output path with the project name appended as a subfolder,
            ' e.g. D:\Out and Site1 give D:\Out\Site1\ResChronicHRAInput.hra; nothing here creates
            ' the folder, so if it does not exist the StreamWriter below throws and no file is
            ' written.
            OutputFolder = GF.ProjectScreen.txtProjectOutput.Text & "\" & GF.ProjectScreen.txtProjectName.Text
            OutputFile = OutputFolder & "\" & "ResChronicHRAInput.hra"
            ' Both list files are taken from the application folder rather than the project
            ' folder, so each file written here points at the same shared CSV files whatever the
            ' project.
            GLCList = GF.AppPath & "\" & "DICEGLClist.csv"
            PolDBList = GF.AppPath & "\" & "DICEPolDB.csv"

            'String builder
            Dim PInput As New Text.StringBuilder

            ' Chr(34) is the double quote, needed to quote the attribute values of the XML
            ' declaration inside a VB string; tabs used for indentation later come from Chr(9).
            Dim sng As String = Chr(34)

            'Add Header
            strLine = "<?xml version=" & sng & "1.0" & sng & " encoding=" & sng & "UTF-8" & sng & "?>"
            ' The declaration must stay the first line written, since XML allows nothing before
            ' it; it declares UTF-8, which matches the default encoding of the StreamWriter used
            ' at the end.
            PInput.AppendLine(strLine)

            strLine = "<!--HARP RISK INPUT FILE-->"
            PInput.AppendLine(strLine)
            ' The timestamp sits inside an XML comment, so it carries no data; the / in the custom
            ' format is replaced by the current culture's date separator, so the separator in the
            ' stamp can differ between machines.
            strLine = "<!--Created " & Date.Now.ToString("yyyy/MM/dd HH:mm:ss") & "-->"
            PInput.AppendLine(strLine)
            ' HRA is the root element; it stays open through every section below and is closed
            ' only by the last line before the file is saved.
            strLine = "<HRA>"
            PInput.AppendLine(strLine)
            strLine = "  <HRAVERSION>" & GF.DICEVersion & "</HRAVERSION>"
            PInput.AppendLine(strLine)
            strLine = "  <Title>Res2</Title>"
            PInput.AppendLine(strLine)
            strLine = "  <AERMODMode>Y</AERMODMode><!--Read AERMOD plot file (Y) or read CSV file (N)-->"
            PInput.AppendLine(strLine)
            ' The paths are escaped, so a folder or project name with &, < or > keeps the document
            ' well formed.
            strLine = "  <GLCList>" & System.Security.SecurityElement.Escape(GLCList) & "</GLCList>"
            PInput.AppendLine(strLine)
            strLine = "  <PollutantList>" & System.Security.SecurityElement.Escape(PolDBList) & "</PollutantList>"
            PInput.AppendLine(strLine)
            strLine = "  <PathwayRecConc>NA</PathwayRecConc>"
            PInput.AppendLine(strLine)
            ' Output holds the folder, not the file path; the .hra file itself is written to
            ' OutputFile inside that folder.
            strLine = "  <Output>" & System.Security.SecurityElement.Escape(OutputFolder) & "</Output>"
            PInput.AppendLine(strLine)
            ' Pollutant count, Append, receptor index and source name are fixed values, identical
            ' on every run of this method.
            strLine = "  <PollutantNum>1</PollutantNum>"
            PInput.AppendLine(strLine)
            strLine = "  <Append>N</Append>"
            PInput.AppendLine(strLine)
            strLine = "  <ReceptorIndex>NA</ReceptorIndex>"
            PInput.AppendLine(strLine)
            strLine = "  <SourceName>NA</SourceName>"
            PInput.AppendLine(strLine)

            'Risk Settings
            strLine = "  <RiskScenario>"
            PInput.AppendLine(strLine)
            ' The receptor type is fixed to Resident in this file whatever the receptor screen
            ' holds; only the settings read below vary between runs.
            strLine = Chr(9) & "<ReceptorType>Resident</ReceptorType><!--Resident, Population, School, or Worker-->"
            PInput.AppendLine(strLine)

            ' The checkbox and the written flag are inverted: with the district defaults box
            ' ticked UDEDOn is written as N, and with it cleared UDEDOn is Y.
            If GF.ReceptorScreen.chkDistrictRiskDefaults.Checked = True Then
                strLine = "  " & Chr(9) & "<UDEDOn>N</UDEDOn><!--Y or N-->"
            Else
                strLine = "  " & Chr(9) & "<UDEDOn>Y</UDEDOn><!--Y or N-->"
            End If
            PInput.AppendLine(strLine)

            ' The exposure duration is copied verbatim from the combo box text, so whatever text
            ' it shows becomes the element content without any number check.
            strLine = Chr(9) & "<ExposureDuration>" & GF.RiskScreen.cbResED.Text & "</ExposureDuration><!--years-->"
            PInput.AppendLine(strLine)
            ' Scenario is fixed to NCChronic, and StartAge below is a fixed -0.25; none of these
            ' depend on the risk screen.
            strLine = Chr(9) & "<Scenario>NCChronic</Scenario><!--Cancer, NCChronic, NCChronic8HR, NCAcute, All-->"

            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<StartAge>-0.25</StartAge><!--years-->"
            PInput.AppendLine(strLine)
            ' The worker exposure frequency comes from the residential eight-hour text box and is
            ' written on every run, even when the eight-hour box further down is cleared.
            strLine = Chr(9) & "<WorkerExposureFrequency>" & GF.RiskScreen.txtRes8HrEF.Text & "</WorkerExposureFrequency><!--days/year-->"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<WorkerNote>NA</WorkerNote>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Tier2On>N</Tier2On>"
            PInput.AppendLine(strLine)
            ' IntakeRate starts empty and stays empty if the combo has no selection (index -1) or
            ' an index above 3, which yields an empty IntakeRatePercentile element.
            Dim IntakeRate As String = ""
            Select Case GF.RiskScreen.cbResIntakeRate.SelectedIndex
                Case 0 'Derived
                    IntakeRate = "Derived"
                Case 1 'High End
                    IntakeRate = "HighEnd"
                Case 2 'Mean
                    IntakeRate = "Mean"
                ' Index 3 writes HighEnd here, and the same index is tested again in the
                ' Inhalation section: with the eight-hour box cleared it sets DBRType to RMP, so
                ' index 3 gives HighEnd plus RMP while index 1 gives HighEnd plus LongTerm24HR.
                Case 3 'RMP
                    IntakeRate = "HighEnd"
            End Select
            strLine = Chr(9) & "<IntakeRatePercentile>" & IntakeRate & "</IntakeRatePercentile><!--HighEnd, Mean, Derived-->"
            PInput.AppendLine(strLine)
            strLine = "  </RiskScenario>"
            PInput.AppendLine(strLine)

            'Selects all relevant pathways
            strLine = "<Pathways>"
            PInput.AppendLine(strLine)
            strLine = "  <Type>1</Type>"
            PInput.AppendLine(strLine)
            strLine = "  <PathwaysEnabled><!--Y or N-->"
            PInput.AppendLine(strLine)
            ' Inhalation is the only pathway set to Y; every other pathway is N, which is why all
            ' later pathway sections hold fixed values only.
            strLine = Chr(9) & "<Inhalation>Y</Inhalation>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Soil>N</Soil>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Dermal>N</Dermal>"

            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<MothersMilk>N</MothersMilk>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Water>N</Water>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Fish>N</Fish>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<HomegrownCrop>N</HomegrownCrop>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Beef>N</Beef>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Dairy>N</Dairy>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Pig>N</Pig>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Chicken>N</Chicken>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Egg>N</Egg>"
            PInput.AppendLine(strLine)
            strLine = "  </PathwaysEnabled>"
            PInput.AppendLine(strLine)

            'Inhalation
            strLine = "  <Inhalation>"
            PInput.AppendLine(strLine)
            ' The two fraction-at-home flags are independent: each box maps straight to Y or N for
            ' its own element, so both, either or neither can be on.
            If GF.RiskScreen.chkFAH16Less.Checked = True Then
                'From 3rd Trimester to 16
                strLine = Chr(9) & "<FAH3rdTrito16>" & "Y" & "</FAH3rdTrito16><!--Y or N-->"
            Else
                strLine = Chr(9) & "<FAH3rdTrito16>" & "N" & "</FAH3rdTrito16><!--Y or N-->"
            End If
            PInput.AppendLine(strLine)

            If GF.RiskScreen.chkFAH16Greater.Checked = True Then
                'From 16 to 70
                strLine = Chr(9) & "<FAH16to70>" & "Y" & "</FAH16to70><!--Y or N-->"
            Else
                strLine = Chr(9) & "<FAH16to70>" & "N" & "</FAH16to70><!--Y or N-->"
            End If
            PInput.AppendLine(strLine)

            ' DBRType is chosen in priority order: a ticked eight-hour box wins and uses the
            ' activity combo; otherwise the intake-rate combo decides between RMP and
            ' LongTerm24HR. Exactly one DBRType element is written on each path.
            If GF.RiskScreen.chkRes8Hr.Checked = True Then
                ' DBRType stays empty if the activity combo has no selection or an index above 2;
                ' e.g. box ticked and activity index 1 writes SedentaryPassive8HR regardless of
                ' the intake-rate choice.
                Dim DBRType As String = ""
                Select Case GF.RiskScreen.cbRes8HrActivity.SelectedIndex
                    Case 0 'Moderate
                        DBRType = "Moderate8HR"
                    Case 1 'Sedentary
                        DBRType = "SedentaryPassive8HR"
                    Case 2 'Light
                        DBRType = "Light8HR"
                End Select
                strLine = Chr(9) & "<DBRType>" & DBRType & "</DBRType><!--LongTerm24HR, RMP, SedentaryPassive8HR, Light8HR, or Moderate8HR-->"
                PInput.AppendLine(strLine)
            Else
                'If RMP metric is selected
                If GF.RiskScreen.cbResIntakeRate.SelectedIndex = 3 Then
                    strLine = Chr(9) & "<DBRType>" & "RMP" & "</DBRType><!--LongTerm24HR, RMP, SedentaryPassive8HR, Light8HR, or Moderate8HR-->"
                    PInput.AppendLine(strLine)
                Else
                    strLine = Chr(9) & "<DBRType>" & "LongTerm24HR" & "</DBRType><!--LongTerm24HR, RMP, SedentaryPassive8HR, Light8HR, or Moderate8HR-->"
                    PInput.AppendLine(strLine)
                End If
            End If
            ' With the adjustment box ticked the factor text is written verbatim and UseAdj is Y,
            ' e.g. text 4.2 gives a factor of 4.2; cleared, the factor is forced to 1 and UseAdj
            ' is N, so both elements appear in either case.
            If GF.RiskScreen.chkResAF.Checked = True Then
                strLine = Chr(9) & "<GLCAdjustmentFactor>" & GF.RiskScreen.txtRes8HrAdjFactor.Text & "</GLCAdjustmentFactor>"
                PInput.AppendLine(strLine)
                ' The leading spaces and tabs differ from line to line; they are whitespace
                ' between elements and do not change the parsed content.
                strLine = "  " & Chr(9) & "<UseAdj>Y</UseAdj><!--Y or N-->"
                PInput.AppendLine(strLine)

            Else
                strLine = Chr(9) & "<GLCAdjustmentFactor>1</GLCAdjustmentFactor>"
                PInput.AppendLine(strLine)
                strLine = "  " & Chr(9) & "<UseAdj>N</UseAdj><!--Y or N-->"
                PInput.AppendLine(strLine)

            End If
            ' Both post-file options are fixed at N, independent of any screen setting.
            strLine = "  " & Chr(9) & "<USEPOSTFILE8REL>N</USEPOSTFILE8REL><!--Y or N-->"
            PInput.AppendLine(strLine)
            strLine = "  " & Chr(9) & "<USEPOSTFILECAN>N</USEPOSTFILECAN><!--Y or N-->"
            PInput.AppendLine(strLine)

            strLine = "  </Inhalation>"
            PInput.AppendLine(strLine)


            ' From here to the end of the document every value is a fixed literal; no screen
            ' setting reaches the remaining Pathways sections or the Tier2 block, so changing one
            ' of them means editing its string here.
            strLine = "  <Deposition>0.05</Deposition><!--This section and below are not used for the DICE tool-->"
            PInput.AppendLine(strLine)
            strLine = "  <SoilMixingRate>0.01</SoilMixingRate>"
            PInput.AppendLine(strLine)
            strLine = "  <DermalClimate>Mixed</DermalClimate><!--Cold, Mixed, or Warm-->"
            PInput.AppendLine(strLine)
            strLine = "  <HumanWater>"
            PInput.AppendLine(strLine)
            ' Water, fish and animal sections carry zero areas, volumes and fractions, and belong
            ' to pathways written as N above.
            strLine = Chr(9) & "<SurfaceArea>0</SurfaceArea><!--m^2-->"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<WaterVolume>0</WaterVolume><!--kg-->"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<VolumeChangesPerYear>0</VolumeChangesPerYear>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<FractionFromContamSource>0</FractionFromContamSource>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<RecPhysicallyActiveLivesWorkHotClimates>N</RecPhysicallyActiveLivesWorkHotClimates><!--Y or N-->"
            PInput.AppendLine(strLine)
            strLine = "  </HumanWater>"
            PInput.AppendLine(strLine)

            strLine = "  <Homegrown>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<HouseholdType>HouseholdsthatGarden</HouseholdType><!--HouseholdsthatGarden, HouseholdsthatFarm, or UserDefined-->"
            PInput.AppendLine(strLine)
            ' All four homegrown crop types get the same fixed fraction.
            strLine = Chr(9) & "<Leafy>0.137</Leafy>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Exposed>0.137</Exposed>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Protected>0.137</Protected>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Root>0.137</Root>"
            PInput.AppendLine(strLine)
            strLine = "  </Homegrown>"
            PInput.AppendLine(strLine)
            strLine = "  <Fish>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<SurfaceArea>0</SurfaceArea><!--m^2-->"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<WaterVolume>0</WaterVolume><!--kg-->"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<VolumeChangesPerYear>0</VolumeChangesPerYear>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<FractionFromContamSource>0</FractionFromContamSource>"
            PInput.AppendLine(strLine)
            strLine = "  </Fish>"
            PInput.AppendLine(strLine)

            strLine = "  <AnimalFractions>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<HouseholdTypeBD>RaiseHunt</HouseholdTypeBD><!--RaiseHunt, Farm, or UserDefined-->"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<HouseholdTypePCE>RaiseHunt</HouseholdTypePCE><!--RaiseHunt, Farm, or UserDefined-->"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Beef>0.485</Beef>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Pork>0.242</Pork>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Poultry>0.156</Poultry>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Eggs>0.146</Eggs>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Dairy>0.207</Dairy>"
            PInput.AppendLine(strLine)
            strLine = "  </AnimalFractions>"
            PInput.AppendLine(strLine)

            strLine = "  <BeefDairyWater>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<SurfaceArea>0</SurfaceArea><!--m^2-->"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<WaterVolume>0</WaterVolume><!--kg-->"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<VolumeChangesPerYear>0</VolumeChangesPerYear>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<FractionFromContamSourceBeef>0</FractionFromContamSourceBeef>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<FractionFromContamSourceDairy>0</FractionFromContamSourceDairy>"
            PInput.AppendLine(strLine)

            strLine = "  </BeefDairyWater>"
            PInput.AppendLine(strLine)
            strLine = "  <BeefFractionFromGrazing>0</BeefFractionFromGrazing>"
            PInput.AppendLine(strLine)
            strLine = "  <DairyFractionFromGrazing>0</DairyFractionFromGrazing>"
            PInput.AppendLine(strLine)
            strLine = "  <PigChickenEggsWater>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<SurfaceArea>0</SurfaceArea><!--m^2-->"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<WaterVolume>0</WaterVolume><!--kg-->"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<VolumeChangesPerYear>0</VolumeChangesPerYear>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<FractionFromContamSourcePig>0</FractionFromContamSourcePig>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<FractionFromContamSourceChicken>0</FractionFromContamSourceChicken>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<FractionFromContamSourceEggs>0</FractionFromContamSourceEggs>"
            PInput.AppendLine(strLine)
            strLine = "  </PigChickenEggsWater>"
            PInput.AppendLine(strLine)

            ' Pig, Chicken and Egg each repeat the same six zero-valued elements under their own
            ' tag.
            strLine = "  <Pig>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<FractionEatenOffGround>0</FractionEatenOffGround>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<FractionFeedOnsiteContaminated>0</FractionFeedOnsiteContaminated>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Leafy>0</Leafy>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Exposed>0</Exposed>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Protected>0</Protected>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Root>0</Root>"
            PInput.AppendLine(strLine)
            strLine = "  </Pig>"
            PInput.AppendLine(strLine)

            strLine = "  <Chicken>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<FractionEatenOffGround>0</FractionEatenOffGround>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<FractionFeedOnsiteContaminated>0</FractionFeedOnsiteContaminated>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Leafy>0</Leafy>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Exposed>0</Exposed>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Protected>0</Protected>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Root>0</Root>"
            PInput.AppendLine(strLine)
            strLine = "  </Chicken>"
            PInput.AppendLine(strLine)

            strLine = "  <Egg>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<FractionEatenOffGround>0</FractionEatenOffGround>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<FractionFeedOnsiteContaminated>0</FractionFeedOnsiteContaminated>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Leafy>0</Leafy>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Exposed>0</Exposed>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Protected>0</Protected>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Root>0</Root>"
            PInput.AppendLine(strLine)
            strLine = "  </Egg>"
            PInput.AppendLine(strLine)

            ' This closes the Pathways block; every opening tag in the method is matched by a
            ' separate hand-written closing string, so adding or removing an element means keeping
            ' both strings in step or the file will not parse as XML.
            strLine = "</Pathways>"
            PInput.AppendLine(strLine)

            'Tier 2 Default Parameters
            strLine = "<Tier2>"
            PInput.AppendLine(strLine)
            ' Each Tier 2 switch in this block is written as N, and Tier2On was written as N in
            ' the risk scenario, so the default lists below are present but not switched on by
            ' this file.
            strLine = "  " & Chr(9) & "<EFOn>N</EFOn><!--Y or N-->"
            PInput.AppendLine(strLine)
            ' EF is given a value even though EFOn just above is N.
            strLine = Chr(9) & "<EF>350</EF>"
            PInput.AppendLine(strLine)

            strLine = Chr(9) & "<Inhalation>"
            PInput.AppendLine(strLine)
            strLine = "  " & Chr(9) & Chr(9) & "<IROn>N</IROn><!--Y or N-->"
            PInput.AppendLine(strLine)
            ' Each Mean and HighEnd list is six comma-separated values in the element text;
            ' nothing labels them, so they are told apart only by their order.
            strLine = Chr(9) & Chr(9) & "<Mean>225,658,535,452,210,185</Mean>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<HighEnd>361,1090,861,745,335,290</HighEnd>"
            PInput.AppendLine(strLine)
            strLine = "  " & Chr(9) & Chr(9) & "<FAHOn>N</FAHOn><!--Y or N-->"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<FAH>0.85,0.85,0.72,0.72,0.73,0.73</FAH>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "</Inhalation>"
            PInput.AppendLine(strLine)

            strLine = Chr(9) & "<Soil>"
            PInput.AppendLine(strLine)
            strLine = "  " & Chr(9) & Chr(9) & "<IROn>N</IROn><!--Y or N-->"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<Mean>0.7,20,5,3,0.7,0.6</Mean>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<HighEnd>3,40,20,10,3,3</HighEnd>"
            PInput.AppendLine(strLine)
            strLine = "  " & Chr(9) & Chr(9) & "<TfOn>N</TfOn><!--Y or N-->"
            PInput.AppendLine(strLine)
            ' Tf is a single value rather than a six-value list, unlike the intake lists beside
            ' it.
            strLine = Chr(9) & Chr(9) & "<Tf>25550</Tf>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "</Soil>"
            PInput.AppendLine(strLine)

            strLine = Chr(9) & "<Dermal>"
            PInput.AppendLine(strLine)
            strLine = "  " & Chr(9) & Chr(9) & "<TfOn>N</TfOn><!--Y or N-->"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<Mean>1100,2200,6600,5700,1100,1100</Mean>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<HighEnd>2400,2900,8700,8100,2400,2400</HighEnd>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "</Dermal>"
            PInput.AppendLine(strLine)

            strLine = Chr(9) & "<MothersMilk>"
            PInput.AppendLine(strLine)
            strLine = "  " & Chr(9) & Chr(9) & "<TfOn>N</TfOn><!--Y or N-->"
            PInput.AppendLine(strLine)
            ' MothersMilk has a single Mean and HighEnd value, the only intake entry here that is
            ' not a six-value list.
            strLine = Chr(9) & Chr(9) & "<Mean>101</Mean>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<HighEnd>139</HighEnd>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "</MothersMilk>"
            PInput.AppendLine(strLine)


            strLine = Chr(9) & "<Water>"
            PInput.AppendLine(strLine)
            strLine = "  " & Chr(9) & Chr(9) & "<TfOn>N</TfOn><!--Y or N-->"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<Mean>18,113,26,24,18,18</Mean>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<HighEnd>47,196,66,61,47,45</HighEnd>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "</Water>"
            PInput.AppendLine(strLine)

            strLine = Chr(9) & "<Fish>"
            PInput.AppendLine(strLine)
            strLine = "  " & Chr(9) & Chr(9) & "<TfOn>N</TfOn><!--Y or N-->"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<Mean>0.38,0.18,0.36,0.36,0.38,0.36</Mean>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<HighEnd>1.22,0.58,1.16,1.16,1.22,1.16</HighEnd>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "</Fish>"
            PInput.AppendLine(strLine)

            ' The crop, beef-dairy and pig-chicken-egg overrides are one flag each, sitting
            ' directly under Tier2, while the per-food Mean and HighEnd lists that follow have no
            ' On flag of their own.
            strLine = "  " & Chr(9) & "<CropIROn>N</CropIROn><!--Y or N-->"
            PInput.AppendLine(strLine)
            strLine = "  " & Chr(9) & "<BDIROn>N</BDIROn><!--Y or N-->"
            PInput.AppendLine(strLine)
            strLine = "  " & Chr(9) & "<PCEIROn>N</PCEIROn><!--Y or N-->"
            PInput.AppendLine(strLine)

            strLine = Chr(9) & "<Leafy>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<Mean>0.9,3.8,2.5,0.9,0.9,1.1</Mean>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<HighEnd>3.2,10.8,7.9,3.2,3.2,3.4</HighEnd>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "</Leafy>"
            PInput.AppendLine(strLine)

            strLine = Chr(9) & "<Exposed>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<Mean>1.9,11.7,7.4,1.9,1.9,1.8</Mean>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<HighEnd>5.9,30.2,21.7,5.9,5.9,5.6</HighEnd>"

            PInput.AppendLine(strLine)
            strLine = Chr(9) & "</Exposed>"
            PInput.AppendLine(strLine)

            strLine = Chr(9) & "<Protected>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<Mean>1.7,5.9,4.7,1.7,1.7,1.6</Mean>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<HighEnd>5.8,17.5,13.3,5.8,5.8,5.2</HighEnd>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "</Protected>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "<Root>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<Mean>1.7,5.7,3.9,1.7,1.7,1.5</Mean>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<HighEnd>4.6,15.3,10.8,4.6,4.6,4.2</HighEnd>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "</Root>"
            PInput.AppendLine(strLine)

            strLine = Chr(9) & "<Beef>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<Mean>2,3.9,3.5,2,2,1.7</Mean>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<HighEnd>4.8,11.3,8.6,4.8,4.8,4.4</HighEnd>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "</Beef>"
            PInput.AppendLine(strLine)

            strLine = Chr(9) & "<Dairy>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<Mean>5.4,50.9,23.3,5.4,5.4,4.3</Mean>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<HighEnd>15.9,116,61.4,15.9,15.9,13.2</HighEnd>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "</Dairy>"
            PInput.AppendLine(strLine)

            strLine = Chr(9) & "<Pig>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<Mean>1.8,4.5,3.7,1.8,1.8,1.5</Mean>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<HighEnd>4.7,11.4,9,4.7,4.7,3.8</HighEnd>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "</Pig>"
            PInput.AppendLine(strLine)

            strLine = Chr(9) & "<Chicken>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<Mean>0.9,2.9,2.2,0.9,0.9,0.9</Mean>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<HighEnd>2.9,10.5,7.8,2.9,2.9,2.8</HighEnd>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "</Chicken>"
            PInput.AppendLine(strLine)

            strLine = Chr(9) & "<Egg>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<Mean>1.6,6.1,3.9,1.6,1.6,1.3</Mean>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & Chr(9) & "<HighEnd>4.2,15,9.4,4.2,4.2,3.4</HighEnd>"
            PInput.AppendLine(strLine)
            strLine = Chr(9) & "</Egg>"
            PInput.AppendLine(strLine)

            ' WhatWasChanged is fixed as NA, like the other placeholder fields in the file.
            strLine = Chr(9) & "<WhatWasChanged>NA</WhatWasChanged>"
            PInput.AppendLine(strLine)
            strLine = "</Tier2>"
            PInput.AppendLine(strLine)


            'End XML - file
            strLine = "</HRA>"
            ' Closing the root completes the document; nothing has touched the disk until after
            ' this line.
            PInput.AppendLine(strLine)

            'Save file
            Using outfile As New StreamWriter(OutputFile)
                ' A StreamWriter opened on a path alone overwrites an existing file and writes
                ' UTF-8 without a byte order mark; the Using block closes it even if Write throws,
                ' so the handle is released before the Catch runs, though a partly written file
                ' may then remain.
                outfile.Write(PInput.ToString)
            End Using

        Catch ex As Exception
            ' The message carries no exception detail and the method then returns normally, so the
            ' cause of the failure is neither shown nor passed on.
            MessageBox.Show("An error occured while writing the HRA input file")
        End Try

    End Sub

End Class

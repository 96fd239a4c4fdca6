<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class EngineInfo
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDieselEmissionsCalc = New System.Windows.Forms.Button()
        Me.cbDieselEFUnits = New System.Windows.Forms.ComboBox()
        Me.cbEngineAnnualUsageUnits = New System.Windows.Forms.ComboBox()
        Me.txtDieselEmissions = New System.Windows.Forms.TextBox()
        Me.txtDieselEF = New System.Windows.Forms.TextBox()
        Me.txtEngineAnnualUsage = New System.Windows.Forms.TextBox()
        Me.txtEngineLoadFactor = New System.Windows.Forms.TextBox()
        Me.txtEngineHP = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnHPLookUp = New System.Windows.Forms.Button()
        Me.cbStackOrientation = New DICE.CenteredComboBox()
        Me.btnStackExitFlowRateCalc = New System.Windows.Forms.Button()
        Me.txtStackExitFlowRate = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnStackParamLookUp = New System.Windows.Forms.Button()
        Me.btnStackVelocityCalc = New System.Windows.Forms.Button()
        Me.txtStackVelocity = New System.Windows.Forms.TextBox()
        Me.txtStackTemp = New System.Windows.Forms.TextBox()
        Me.txtStackDiameter = New System.Windows.Forms.TextBox()
        Me.txtStackHeight = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDieselEmissionsCalc)
        Me.GroupBox1.Controls.Add(Me.cbDieselEFUnits)
        Me.GroupBox1.Controls.Add(Me.cbEngineAnnualUsageUnits)
        Me.GroupBox1.Controls.Add(Me.txtDieselEmissions)
        Me.GroupBox1.Controls.Add(Me.txtDieselEF)
        Me.GroupBox1.Controls.Add(Me.txtEngineAnnualUsage)
        Me.GroupBox1.Controls.Add(Me.txtEngineLoadFactor)
        Me.GroupBox1.Controls.Add(Me.txtEngineHP)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 37)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(758, 204)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Engine Data"
        '
        'btnDieselEmissionsCalc
        '
        Me.btnDieselEmissionsCalc.Location = New System.Drawing.Point(433, 163)
        Me.btnDieselEmissionsCalc.Name = "btnDieselEmissionsCalc"
        Me.btnDieselEmissionsCalc.Size = New System.Drawing.Size(75, 23)
        Me.btnDieselEmissionsCalc.TabIndex = 7
        Me.btnDieselEmissionsCalc.Text = "Calculate"
        Me.btnDieselEmissionsCalc.UseVisualStyleBackColor = True
        '
        'cbDieselEFUnits
        '
        Me.cbDieselEFUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDieselEFUnits.FormattingEnabled = True
        Me.cbDieselEFUnits.Items.AddRange(New Object() {"g/bhp-hr", "g/kw-hr"})
        Me.cbDieselEFUnits.Location = New System.Drawing.Point(433, 131)
        Me.cbDieselEFUnits.Name = "cbDieselEFUnits"
        Me.cbDieselEFUnits.Size = New System.Drawing.Size(95, 21)
        Me.cbDieselEFUnits.TabIndex = 5
        '
        'cbEngineAnnualUsageUnits
        '
        Me.cbEngineAnnualUsageUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbEngineAnnualUsageUnits.FormattingEnabled = True
        Me.cbEngineAnnualUsageUnits.Items.AddRange(New Object() {"hours", "gallons"})
        Me.cbEngineAnnualUsageUnits.Location = New System.Drawing.Point(433, 98)
        Me.cbEngineAnnualUsageUnits.Name = "cbEngineAnnualUsageUnits"
        Me.cbEngineAnnualUsageUnits.Size = New System.Drawing.Size(95, 21)
        Me.cbEngineAnnualUsageUnits.TabIndex = 3
        '
        'txtDieselEmissions
        '
        Me.txtDieselEmissions.Location = New System.Drawing.Point(299, 164)
        Me.txtDieselEmissions.Name = "txtDieselEmissions"
        Me.txtDieselEmissions.Size = New System.Drawing.Size(128, 20)
        Me.txtDieselEmissions.TabIndex = 6
        Me.txtDieselEmissions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDieselEF
        '
        Me.txtDieselEF.Location = New System.Drawing.Point(299, 131)
        Me.txtDieselEF.Name = "txtDieselEF"
        Me.txtDieselEF.Size = New System.Drawing.Size(128, 20)
        Me.txtDieselEF.TabIndex = 4
        Me.txtDieselEF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtEngineAnnualUsage
        '
        Me.txtEngineAnnualUsage.Location = New System.Drawing.Point(299, 98)
        Me.txtEngineAnnualUsage.Name = "txtEngineAnnualUsage"
        Me.txtEngineAnnualUsage.Size = New System.Drawing.Size(128, 20)
        Me.txtEngineAnnualUsage.TabIndex = 2
        Me.txtEngineAnnualUsage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtEngineLoadFactor
        '
        Me.txtEngineLoadFactor.Location = New System.Drawing.Point(299, 65)
        Me.txtEngineLoadFactor.Name = "txtEngineLoadFactor"
        Me.txtEngineLoadFactor.Size = New System.Drawing.Size(128, 20)
        Me.txtEngineLoadFactor.TabIndex = 1
        Me.txtEngineLoadFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtEngineHP
        '
        Me.txtEngineHP.Location = New System.Drawing.Point(299, 32)
        Me.txtEngineHP.Name = "txtEngineHP"
        Me.txtEngineHP.Size = New System.Drawing.Size(128, 20)
        Me.txtEngineHP.TabIndex = 0
        Me.txtEngineHP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(145, 167)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(149, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Diesel PM10 Emissions (lb/yr):"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(147, 134)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(147, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Diesel PM10 Emission Factor:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(181, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Engine Annual Usage:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(174, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Engine Load Factor (%):"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(141, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(153, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Engine Horsepower:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.btnHPLookUp)
        Me.GroupBox2.Controls.Add(Me.cbStackOrientation)
        Me.GroupBox2.Controls.Add(Me.btnStackExitFlowRateCalc)
        Me.GroupBox2.Controls.Add(Me.txtStackExitFlowRate)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.btnStackParamLookUp)
        Me.GroupBox2.Controls.Add(Me.btnStackVelocityCalc)
        Me.GroupBox2.Controls.Add(Me.txtStackVelocity)
        Me.GroupBox2.Controls.Add(Me.txtStackTemp)
        Me.GroupBox2.Controls.Add(Me.txtStackDiameter)
        Me.GroupBox2.Controls.Add(Me.txtStackHeight)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 247)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(758, 237)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Exhaust Stack Parameters"
        '
        'btnHPLookUp
        '
        Me.btnHPLookUp.Location = New System.Drawing.Point(480, 100)
        Me.btnHPLookUp.Name = "btnHPLookUp"
        Me.btnHPLookUp.Size = New System.Drawing.Size(75, 47)
        Me.btnHPLookUp.TabIndex = 14
        Me.btnHPLookUp.Text = "Fill-in Based on HP"
        Me.btnHPLookUp.UseVisualStyleBackColor = True
        '
        'cbStackOrientation
        '
        Me.cbStackOrientation.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbStackOrientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStackOrientation.FormattingEnabled = True
        Me.cbStackOrientation.Items.AddRange(New Object() {"<-Select->", "Vertical", "Capped", "Horizontal"})
        Me.cbStackOrientation.Location = New System.Drawing.Point(299, 34)
        Me.cbStackOrientation.Name = "cbStackOrientation"
        Me.cbStackOrientation.Size = New System.Drawing.Size(128, 21)
        Me.cbStackOrientation.TabIndex = 0
        '
        'btnStackExitFlowRateCalc
        '
        Me.btnStackExitFlowRateCalc.Location = New System.Drawing.Point(480, 196)
        Me.btnStackExitFlowRateCalc.Name = "btnStackExitFlowRateCalc"
        Me.btnStackExitFlowRateCalc.Size = New System.Drawing.Size(75, 23)
        Me.btnStackExitFlowRateCalc.TabIndex = 8
        Me.btnStackExitFlowRateCalc.Text = "Calculate"
        Me.ToolTip1.SetToolTip(Me.btnStackExitFlowRateCalc, "Calculate stack exit flow rate using stack diameter and stack exit velocity")
        Me.btnStackExitFlowRateCalc.UseVisualStyleBackColor = True
        '
        'txtStackExitFlowRate
        '
        Me.txtStackExitFlowRate.Location = New System.Drawing.Point(299, 198)
        Me.txtStackExitFlowRate.Name = "txtStackExitFlowRate"
        Me.txtStackExitFlowRate.Size = New System.Drawing.Size(128, 20)
        Me.txtStackExitFlowRate.TabIndex = 5
        Me.txtStackExitFlowRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(145, 201)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(148, 13)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "Stack Exit Flow Rate (m^3/s):"
        '
        'btnStackParamLookUp
        '
        Me.btnStackParamLookUp.Location = New System.Drawing.Point(603, 112)
        Me.btnStackParamLookUp.Name = "btnStackParamLookUp"
        Me.btnStackParamLookUp.Size = New System.Drawing.Size(98, 23)
        Me.btnStackParamLookUp.TabIndex = 6
        Me.btnStackParamLookUp.Text = "Look Up Table"
        Me.btnStackParamLookUp.UseVisualStyleBackColor = True
        '
        'btnStackVelocityCalc
        '
        Me.btnStackVelocityCalc.Location = New System.Drawing.Point(480, 164)
        Me.btnStackVelocityCalc.Name = "btnStackVelocityCalc"
        Me.btnStackVelocityCalc.Size = New System.Drawing.Size(75, 23)
        Me.btnStackVelocityCalc.TabIndex = 7
        Me.btnStackVelocityCalc.Text = "Calculate"
        Me.ToolTip1.SetToolTip(Me.btnStackVelocityCalc, "Calculate stack exit velocity using stack diameter and stack exit flow rate")
        Me.btnStackVelocityCalc.UseVisualStyleBackColor = True
        '
        'txtStackVelocity
        '
        Me.txtStackVelocity.Location = New System.Drawing.Point(299, 166)
        Me.txtStackVelocity.Name = "txtStackVelocity"
        Me.txtStackVelocity.Size = New System.Drawing.Size(128, 20)
        Me.txtStackVelocity.TabIndex = 4
        Me.txtStackVelocity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtStackTemp
        '
        Me.txtStackTemp.Location = New System.Drawing.Point(299, 133)
        Me.txtStackTemp.Name = "txtStackTemp"
        Me.txtStackTemp.Size = New System.Drawing.Size(128, 20)
        Me.txtStackTemp.TabIndex = 3
        Me.txtStackTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtStackDiameter
        '
        Me.txtStackDiameter.Location = New System.Drawing.Point(299, 100)
        Me.txtStackDiameter.Name = "txtStackDiameter"
        Me.txtStackDiameter.Size = New System.Drawing.Size(128, 20)
        Me.txtStackDiameter.TabIndex = 2
        Me.txtStackDiameter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtStackHeight
        '
        Me.txtStackHeight.Location = New System.Drawing.Point(299, 67)
        Me.txtStackHeight.Name = "txtStackHeight"
        Me.txtStackHeight.Size = New System.Drawing.Size(128, 20)
        Me.txtStackHeight.TabIndex = 1
        Me.txtStackHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(168, 169)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(125, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Stack Exit Velocity (m/s):"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(135, 136)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(158, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Stack Exhaust Temperature (K):"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(155, 103)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(138, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Stack Internal Diameter (m):"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(204, 70)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(89, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Stack Height (m):"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(201, 37)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(92, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Stack Orientation:"
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Yi Baiti", 125.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label12.Location = New System.Drawing.Point(405, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(114, 168)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "}"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(211, 20)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Enter Engine Information"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(561, 117)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(36, 13)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "or use"
        '
        'EngineInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "EngineInfo"
        Me.Size = New System.Drawing.Size(780, 500)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents btnDieselEmissionsCalc As Button
    Friend WithEvents cbDieselEFUnits As ComboBox
    Friend WithEvents cbEngineAnnualUsageUnits As ComboBox
    Friend WithEvents txtDieselEmissions As TextBox
    Friend WithEvents txtDieselEF As TextBox
    Friend WithEvents txtEngineAnnualUsage As TextBox
    Friend WithEvents txtEngineLoadFactor As TextBox
    Friend WithEvents txtEngineHP As TextBox
    Friend WithEvents btnStackParamLookUp As Button
    Friend WithEvents btnStackVelocityCalc As Button
    Friend WithEvents txtStackVelocity As TextBox
    Friend WithEvents txtStackTemp As TextBox
    Friend WithEvents txtStackDiameter As TextBox
    Friend WithEvents txtStackHeight As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents btnStackExitFlowRateCalc As Button
    Friend WithEvents txtStackExitFlowRate As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cbStackOrientation As CenteredComboBox
    Friend WithEvents btnHPLookUp As Button
    Friend WithEvents Label14 As Label
End Class

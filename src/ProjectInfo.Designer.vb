<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjectInfo
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbAgency = New DICE.CenteredComboBox()
        Me.txtInventoryYear = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnProjectOutput = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtProjectOutput = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtProjectName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtUrbanPop = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.rbUrban = New System.Windows.Forms.RadioButton()
        Me.rbRural = New System.Windows.Forms.RadioButton()
        Me.btnProfileMet = New System.Windows.Forms.Button()
        Me.btnSurfaceMet = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtBaseElev = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtProfileMet = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSurfaceMet = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkBuildingDownwash = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.BtnOpen = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbAgency)
        Me.GroupBox1.Controls.Add(Me.txtInventoryYear)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.btnProjectOutput)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtProjectOutput)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtProjectName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 35)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(747, 163)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Project Information"
        '
        'cbAgency
        '
        Me.cbAgency.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbAgency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAgency.FormattingEnabled = True
        Me.cbAgency.Items.AddRange(New Object() {"<-Select->", "Amador County APCD", "Antelope Valley AQMD", "Bay Area AQMD", "Butte County AQMD", "Calaveras County APCD", "Colusa County APCD", "Eastern Kern APCD", "El Dorado County AQMD", "Feather River AQMD", "Glenn County APCD", "Great Basin Unified APCD", "Imperial County APCD", "Lake County AQMD", "Lassen County APCD", "Mariposa County APCD", "Mendocino County AQMD", "Modoc County APCD", "Mojave Desert AQMD", "Monterey Bay Air Resources District", "North Coast Unified AQMD", "Northern Sierra AQMD", "Northern Sonoma County APCD", "Placer County APCD", "Sacramento Metropolitan AQMD", "San Diego County APCD", "San Joaquin Valley APCD", "San Luis Obispo County APCD", "Santa Barbara County APCD", "Shasta County AQMD", "Siskiyou County APCD", "South Coast AQMD", "Tehama County APCD", "Tuolumne County APCD", "Ventura county APCD", "Yolo-Solano AQMD"})
        Me.cbAgency.Location = New System.Drawing.Point(207, 60)
        Me.cbAgency.Name = "cbAgency"
        Me.cbAgency.Size = New System.Drawing.Size(211, 21)
        Me.cbAgency.TabIndex = 1
        '
        'txtInventoryYear
        '
        Me.txtInventoryYear.Location = New System.Drawing.Point(206, 126)
        Me.txtInventoryYear.MaxLength = 4
        Me.txtInventoryYear.Name = "txtInventoryYear"
        Me.txtInventoryYear.Size = New System.Drawing.Size(67, 20)
        Me.txtInventoryYear.TabIndex = 4
        Me.txtInventoryYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(121, 129)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Inventory Year:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnProjectOutput
        '
        Me.btnProjectOutput.Location = New System.Drawing.Point(543, 91)
        Me.btnProjectOutput.Name = "btnProjectOutput"
        Me.btnProjectOutput.Size = New System.Drawing.Size(75, 23)
        Me.btnProjectOutput.TabIndex = 3
        Me.btnProjectOutput.Text = "Browse"
        Me.btnProjectOutput.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(77, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(123, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Project Output Directory:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProjectOutput
        '
        Me.txtProjectOutput.Location = New System.Drawing.Point(207, 93)
        Me.txtProjectOutput.Name = "txtProjectOutput"
        Me.txtProjectOutput.ReadOnly = True
        Me.txtProjectOutput.Size = New System.Drawing.Size(330, 20)
        Me.txtProjectOutput.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(100, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Agency Jurisdiction:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProjectName
        '
        Me.txtProjectName.Location = New System.Drawing.Point(207, 26)
        Me.txtProjectName.Name = "txtProjectName"
        Me.txtProjectName.Size = New System.Drawing.Size(330, 20)
        Me.txtProjectName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(127, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Project Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtUrbanPop)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.rbUrban)
        Me.GroupBox2.Controls.Add(Me.rbRural)
        Me.GroupBox2.Controls.Add(Me.btnProfileMet)
        Me.GroupBox2.Controls.Add(Me.btnSurfaceMet)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtBaseElev)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtProfileMet)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtSurfaceMet)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 208)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(747, 209)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Meteorological Data"
        '
        'txtUrbanPop
        '
        Me.txtUrbanPop.Enabled = False
        Me.txtUrbanPop.Location = New System.Drawing.Point(380, 168)
        Me.txtUrbanPop.Name = "txtUrbanPop"
        Me.txtUrbanPop.Size = New System.Drawing.Size(97, 20)
        Me.txtUrbanPop.TabIndex = 8
        Me.txtUrbanPop.Text = "100000"
        Me.txtUrbanPop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(279, 171)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 13)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Urban Population:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rbUrban
        '
        Me.rbUrban.AutoSize = True
        Me.rbUrban.Location = New System.Drawing.Point(262, 137)
        Me.rbUrban.Name = "rbUrban"
        Me.rbUrban.Size = New System.Drawing.Size(54, 17)
        Me.rbUrban.TabIndex = 6
        Me.rbUrban.TabStop = True
        Me.rbUrban.Text = "Urban"
        Me.rbUrban.UseVisualStyleBackColor = True
        '
        'rbRural
        '
        Me.rbRural.AutoSize = True
        Me.rbRural.Checked = True
        Me.rbRural.Location = New System.Drawing.Point(206, 137)
        Me.rbRural.Name = "rbRural"
        Me.rbRural.Size = New System.Drawing.Size(50, 17)
        Me.rbRural.TabIndex = 5
        Me.rbRural.TabStop = True
        Me.rbRural.Text = "Rural"
        Me.rbRural.UseVisualStyleBackColor = True
        '
        'btnProfileMet
        '
        Me.btnProfileMet.Location = New System.Drawing.Point(543, 65)
        Me.btnProfileMet.Name = "btnProfileMet"
        Me.btnProfileMet.Size = New System.Drawing.Size(75, 23)
        Me.btnProfileMet.TabIndex = 3
        Me.btnProfileMet.Text = "Browse"
        Me.btnProfileMet.UseVisualStyleBackColor = True
        '
        'btnSurfaceMet
        '
        Me.btnSurfaceMet.Location = New System.Drawing.Point(543, 32)
        Me.btnSurfaceMet.Name = "btnSurfaceMet"
        Me.btnSurfaceMet.Size = New System.Drawing.Size(75, 23)
        Me.btnSurfaceMet.TabIndex = 1
        Me.btnSurfaceMet.Text = "Browse"
        Me.btnSurfaceMet.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(86, 139)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(117, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Dispersion Coefficients:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBaseElev
        '
        Me.txtBaseElev.Location = New System.Drawing.Point(206, 100)
        Me.txtBaseElev.Name = "txtBaseElev"
        Me.txtBaseElev.Size = New System.Drawing.Size(97, 20)
        Me.txtBaseElev.TabIndex = 4
        Me.txtBaseElev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(105, 103)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(98, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Base Elevation (m):"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProfileMet
        '
        Me.txtProfileMet.Location = New System.Drawing.Point(206, 67)
        Me.txtProfileMet.Name = "txtProfileMet"
        Me.txtProfileMet.ReadOnly = True
        Me.txtProfileMet.Size = New System.Drawing.Size(330, 20)
        Me.txtProfileMet.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(63, 70)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(140, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Profile Met Data File (*.PFL):"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSurfaceMet
        '
        Me.txtSurfaceMet.Location = New System.Drawing.Point(206, 34)
        Me.txtSurfaceMet.Name = "txtSurfaceMet"
        Me.txtSurfaceMet.ReadOnly = True
        Me.txtSurfaceMet.Size = New System.Drawing.Size(330, 20)
        Me.txtSurfaceMet.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(57, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(149, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Surface Met Data File (*.SFC):"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkBuildingDownwash)
        Me.GroupBox3.Location = New System.Drawing.Point(16, 425)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(745, 59)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Building Downwash"
        '
        'chkBuildingDownwash
        '
        Me.chkBuildingDownwash.AutoSize = True
        Me.chkBuildingDownwash.Location = New System.Drawing.Point(42, 29)
        Me.chkBuildingDownwash.Name = "chkBuildingDownwash"
        Me.chkBuildingDownwash.Size = New System.Drawing.Size(157, 17)
        Me.chkBuildingDownwash.TabIndex = 0
        Me.chkBuildingDownwash.Text = "Include Building Downwash"
        Me.chkBuildingDownwash.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(211, 20)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Enter Project Information"
        '
        'BtnOpen
        '
        Me.BtnOpen.Location = New System.Drawing.Point(674, 10)
        Me.BtnOpen.Name = "BtnOpen"
        Me.BtnOpen.Size = New System.Drawing.Size(89, 23)
        Me.BtnOpen.TabIndex = 0
        Me.BtnOpen.Text = "Open Project"
        Me.BtnOpen.UseVisualStyleBackColor = True
        Me.BtnOpen.Visible = False
        '
        'ProjectInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BtnOpen)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ProjectInfo"
        Me.Size = New System.Drawing.Size(780, 500)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtProjectName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents btnProjectOutput As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents txtProjectOutput As TextBox
    Friend WithEvents txtInventoryYear As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtBaseElev As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtProfileMet As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtSurfaceMet As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtUrbanPop As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents rbUrban As RadioButton
    Friend WithEvents rbRural As RadioButton
    Friend WithEvents btnProfileMet As Button
    Friend WithEvents btnSurfaceMet As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents chkBuildingDownwash As CheckBox
    Friend WithEvents Label11 As Label
    Friend WithEvents cbAgency As CenteredComboBox
    Friend WithEvents BtnOpen As Button
End Class

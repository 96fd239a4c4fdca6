<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReceptorInfo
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReceptorInfo))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtResidentDist = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtWorkerDist = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtDist6 = New System.Windows.Forms.TextBox()
        Me.txtDist5 = New System.Windows.Forms.TextBox()
        Me.txtDist4 = New System.Windows.Forms.TextBox()
        Me.chkDist6 = New System.Windows.Forms.CheckBox()
        Me.chkDist5 = New System.Windows.Forms.CheckBox()
        Me.chkDist4 = New System.Windows.Forms.CheckBox()
        Me.txtDist3 = New System.Windows.Forms.TextBox()
        Me.txtDist2 = New System.Windows.Forms.TextBox()
        Me.txtDist1 = New System.Windows.Forms.TextBox()
        Me.chkDist3 = New System.Windows.Forms.CheckBox()
        Me.chkDist2 = New System.Windows.Forms.CheckBox()
        Me.chkDist1 = New System.Windows.Forms.CheckBox()
        Me.rbCustomGrid = New System.Windows.Forms.RadioButton()
        Me.rbDefaultGrid = New System.Windows.Forms.RadioButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnViewRiskSettings = New System.Windows.Forms.Button()
        Me.chkDistrictRiskDefaults = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtResidentDist)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtWorkerDist)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 38)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(752, 90)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Receptor Distances"
        '
        'txtResidentDist
        '
        Me.txtResidentDist.Location = New System.Drawing.Point(333, 23)
        Me.txtResidentDist.Name = "txtResidentDist"
        Me.txtResidentDist.Size = New System.Drawing.Size(128, 20)
        Me.txtResidentDist.TabIndex = 0
        Me.txtResidentDist.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(258, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Resident (m):"
        '
        'txtWorkerDist
        '
        Me.txtWorkerDist.Location = New System.Drawing.Point(333, 56)
        Me.txtWorkerDist.Name = "txtWorkerDist"
        Me.txtWorkerDist.Size = New System.Drawing.Size(128, 20)
        Me.txtWorkerDist.TabIndex = 1
        Me.txtWorkerDist.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(265, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Worker (m):"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.rbCustomGrid)
        Me.GroupBox2.Controls.Add(Me.rbDefaultGrid)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 133)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(752, 244)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Receptor Grid"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtDist6)
        Me.GroupBox3.Controls.Add(Me.txtDist5)
        Me.GroupBox3.Controls.Add(Me.txtDist4)
        Me.GroupBox3.Controls.Add(Me.chkDist6)
        Me.GroupBox3.Controls.Add(Me.chkDist5)
        Me.GroupBox3.Controls.Add(Me.chkDist4)
        Me.GroupBox3.Controls.Add(Me.txtDist3)
        Me.GroupBox3.Controls.Add(Me.txtDist2)
        Me.GroupBox3.Controls.Add(Me.txtDist1)
        Me.GroupBox3.Controls.Add(Me.chkDist3)
        Me.GroupBox3.Controls.Add(Me.chkDist2)
        Me.GroupBox3.Controls.Add(Me.chkDist1)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Location = New System.Drawing.Point(26, 82)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(700, 143)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Distances (m)"
        '
        'txtDist6
        '
        Me.txtDist6.Enabled = False
        Me.txtDist6.Location = New System.Drawing.Point(566, 80)
        Me.txtDist6.Name = "txtDist6"
        Me.txtDist6.Size = New System.Drawing.Size(128, 20)
        Me.txtDist6.TabIndex = 11
        Me.txtDist6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDist5
        '
        Me.txtDist5.Enabled = False
        Me.txtDist5.Location = New System.Drawing.Point(325, 80)
        Me.txtDist5.Name = "txtDist5"
        Me.txtDist5.Size = New System.Drawing.Size(128, 20)
        Me.txtDist5.TabIndex = 9
        Me.txtDist5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDist4
        '
        Me.txtDist4.Enabled = False
        Me.txtDist4.Location = New System.Drawing.Point(89, 80)
        Me.txtDist4.Name = "txtDist4"
        Me.txtDist4.Size = New System.Drawing.Size(128, 20)
        Me.txtDist4.TabIndex = 7
        Me.txtDist4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkDist6
        '
        Me.chkDist6.AutoSize = True
        Me.chkDist6.Location = New System.Drawing.Point(483, 80)
        Me.chkDist6.Name = "chkDist6"
        Me.chkDist6.Size = New System.Drawing.Size(77, 17)
        Me.chkDist6.TabIndex = 10
        Me.chkDist6.Text = "Distance 6"
        Me.chkDist6.UseVisualStyleBackColor = True
        '
        'chkDist5
        '
        Me.chkDist5.AutoSize = True
        Me.chkDist5.Location = New System.Drawing.Point(242, 80)
        Me.chkDist5.Name = "chkDist5"
        Me.chkDist5.Size = New System.Drawing.Size(77, 17)
        Me.chkDist5.TabIndex = 8
        Me.chkDist5.Text = "Distance 5"
        Me.chkDist5.UseVisualStyleBackColor = True
        '
        'chkDist4
        '
        Me.chkDist4.AutoSize = True
        Me.chkDist4.Location = New System.Drawing.Point(6, 80)
        Me.chkDist4.Name = "chkDist4"
        Me.chkDist4.Size = New System.Drawing.Size(77, 17)
        Me.chkDist4.TabIndex = 6
        Me.chkDist4.Text = "Distance 4"
        Me.chkDist4.UseVisualStyleBackColor = True
        '
        'txtDist3
        '
        Me.txtDist3.Enabled = False
        Me.txtDist3.Location = New System.Drawing.Point(566, 34)
        Me.txtDist3.Name = "txtDist3"
        Me.txtDist3.Size = New System.Drawing.Size(128, 20)
        Me.txtDist3.TabIndex = 5
        Me.txtDist3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDist2
        '
        Me.txtDist2.Enabled = False
        Me.txtDist2.Location = New System.Drawing.Point(325, 34)
        Me.txtDist2.Name = "txtDist2"
        Me.txtDist2.Size = New System.Drawing.Size(128, 20)
        Me.txtDist2.TabIndex = 3
        Me.txtDist2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDist1
        '
        Me.txtDist1.Enabled = False
        Me.txtDist1.Location = New System.Drawing.Point(89, 34)
        Me.txtDist1.Name = "txtDist1"
        Me.txtDist1.Size = New System.Drawing.Size(128, 20)
        Me.txtDist1.TabIndex = 1
        Me.txtDist1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkDist3
        '
        Me.chkDist3.AutoSize = True
        Me.chkDist3.Location = New System.Drawing.Point(483, 34)
        Me.chkDist3.Name = "chkDist3"
        Me.chkDist3.Size = New System.Drawing.Size(77, 17)
        Me.chkDist3.TabIndex = 4
        Me.chkDist3.Text = "Distance 3"
        Me.chkDist3.UseVisualStyleBackColor = True
        '
        'chkDist2
        '
        Me.chkDist2.AutoSize = True
        Me.chkDist2.Location = New System.Drawing.Point(242, 34)
        Me.chkDist2.Name = "chkDist2"
        Me.chkDist2.Size = New System.Drawing.Size(77, 17)
        Me.chkDist2.TabIndex = 2
        Me.chkDist2.Text = "Distance 2"
        Me.chkDist2.UseVisualStyleBackColor = True
        '
        'chkDist1
        '
        Me.chkDist1.AutoSize = True
        Me.chkDist1.Location = New System.Drawing.Point(6, 34)
        Me.chkDist1.Name = "chkDist1"
        Me.chkDist1.Size = New System.Drawing.Size(77, 17)
        Me.chkDist1.TabIndex = 0
        Me.chkDist1.Text = "Distance 1"
        Me.chkDist1.UseVisualStyleBackColor = True
        '
        'rbCustomGrid
        '
        Me.rbCustomGrid.AutoSize = True
        Me.rbCustomGrid.Location = New System.Drawing.Point(26, 59)
        Me.rbCustomGrid.Name = "rbCustomGrid"
        Me.rbCustomGrid.Size = New System.Drawing.Size(146, 17)
        Me.rbCustomGrid.TabIndex = 1
        Me.rbCustomGrid.Text = "Use Custom Grid Spacing"
        Me.rbCustomGrid.UseVisualStyleBackColor = True
        '
        'rbDefaultGrid
        '
        Me.rbDefaultGrid.AutoSize = True
        Me.rbDefaultGrid.Checked = True
        Me.rbDefaultGrid.Location = New System.Drawing.Point(26, 24)
        Me.rbDefaultGrid.Name = "rbDefaultGrid"
        Me.rbDefaultGrid.Size = New System.Drawing.Size(145, 17)
        Me.rbDefaultGrid.TabIndex = 0
        Me.rbDefaultGrid.TabStop = True
        Me.rbDefaultGrid.Text = "Use Default Grid Spacing"
        Me.ToolTip1.SetToolTip(Me.rbDefaultGrid, resources.GetString("rbDefaultGrid.ToolTip"))
        Me.rbDefaultGrid.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnViewRiskSettings)
        Me.GroupBox4.Controls.Add(Me.chkDistrictRiskDefaults)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 380)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(752, 103)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Risk Settings"
        '
        'btnViewRiskSettings
        '
        Me.btnViewRiskSettings.Enabled = False
        Me.btnViewRiskSettings.Location = New System.Drawing.Point(154, 41)
        Me.btnViewRiskSettings.Name = "btnViewRiskSettings"
        Me.btnViewRiskSettings.Size = New System.Drawing.Size(106, 23)
        Me.btnViewRiskSettings.TabIndex = 4
        Me.btnViewRiskSettings.Text = "View/Edit Settings"
        Me.btnViewRiskSettings.UseVisualStyleBackColor = True
        '
        'chkDistrictRiskDefaults
        '
        Me.chkDistrictRiskDefaults.AutoSize = True
        Me.chkDistrictRiskDefaults.Checked = True
        Me.chkDistrictRiskDefaults.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDistrictRiskDefaults.Location = New System.Drawing.Point(26, 45)
        Me.chkDistrictRiskDefaults.Name = "chkDistrictRiskDefaults"
        Me.chkDistrictRiskDefaults.Size = New System.Drawing.Size(122, 17)
        Me.chkDistrictRiskDefaults.TabIndex = 3
        Me.chkDistrictRiskDefaults.Text = "Use District Defaults"
        Me.chkDistrictRiskDefaults.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(229, 20)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Enter Receptor Information"
        '
        'ReceptorInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ReceptorInfo"
        Me.Size = New System.Drawing.Size(780, 500)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtWorkerDist As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtResidentDist As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCustomGrid As System.Windows.Forms.RadioButton
    Friend WithEvents rbDefaultGrid As System.Windows.Forms.RadioButton
    Friend WithEvents txtDist6 As System.Windows.Forms.TextBox
    Friend WithEvents txtDist5 As System.Windows.Forms.TextBox
    Friend WithEvents txtDist4 As System.Windows.Forms.TextBox
    Friend WithEvents chkDist6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDist5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDist4 As System.Windows.Forms.CheckBox
    Friend WithEvents txtDist3 As System.Windows.Forms.TextBox
    Friend WithEvents txtDist2 As System.Windows.Forms.TextBox
    Friend WithEvents txtDist1 As System.Windows.Forms.TextBox
    Friend WithEvents chkDist3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDist2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDist1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDistrictRiskDefaults As System.Windows.Forms.CheckBox
    Friend WithEvents btnViewRiskSettings As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label

End Class

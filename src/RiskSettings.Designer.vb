<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RiskSettings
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
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFlagpole = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbResED = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbResIntakeRate = New System.Windows.Forms.ComboBox()
        Me.chkFAH16Less = New System.Windows.Forms.CheckBox()
        Me.chkFAH16Greater = New System.Windows.Forms.CheckBox()
        Me.chkRes8Hr = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbRes8HrActivity = New System.Windows.Forms.ComboBox()
        Me.chkResAF = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRes8HrAdjFactor = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtRes8HrEF = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cbWorkerED = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbWorkerIntakeRate = New System.Windows.Forms.ComboBox()
        Me.chkWorker8Hr = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cbWorker8HrActivity = New System.Windows.Forms.ComboBox()
        Me.chkWorkerAF = New System.Windows.Forms.CheckBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtWorker8HrAdjFactor = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtWorker8HrEF = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnReturn = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Risk Settings"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Receptor Flagpole Height (m):"
        '
        'txtFlagpole
        '
        Me.txtFlagpole.Location = New System.Drawing.Point(211, 47)
        Me.txtFlagpole.Name = "txtFlagpole"
        Me.txtFlagpole.Size = New System.Drawing.Size(80, 20)
        Me.txtFlagpole.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Exposure Duration (years):"
        '
        'cbResED
        '
        Me.cbResED.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbResED.Location = New System.Drawing.Point(190, 25)
        Me.cbResED.Name = "cbResED"
        Me.cbResED.Size = New System.Drawing.Size(150, 21)
        Me.cbResED.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Intake Rate:"
        '
        'cbResIntakeRate
        '
        Me.cbResIntakeRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbResIntakeRate.Items.AddRange(New Object() {"Derived", "High End", "Mean", "RMP"})
        Me.cbResIntakeRate.Location = New System.Drawing.Point(190, 55)
        Me.cbResIntakeRate.Name = "cbResIntakeRate"
        Me.cbResIntakeRate.Size = New System.Drawing.Size(150, 21)
        Me.cbResIntakeRate.TabIndex = 6
        '
        'chkFAH16Less
        '
        Me.chkFAH16Less.AutoSize = True
        Me.chkFAH16Less.Location = New System.Drawing.Point(15, 88)
        Me.chkFAH16Less.Name = "chkFAH16Less"
        Me.chkFAH16Less.TabIndex = 7
        Me.chkFAH16Less.Text = "Fraction of Time at Home, 3rd Trimester to 16"
        '
        'chkFAH16Greater
        '
        Me.chkFAH16Greater.AutoSize = True
        Me.chkFAH16Greater.Location = New System.Drawing.Point(15, 113)
        Me.chkFAH16Greater.Name = "chkFAH16Greater"
        Me.chkFAH16Greater.TabIndex = 8
        Me.chkFAH16Greater.Text = "Fraction of Time at Home, 16 to 70"
        '
        'chkRes8Hr
        '
        Me.chkRes8Hr.AutoSize = True
        Me.chkRes8Hr.Location = New System.Drawing.Point(15, 143)
        Me.chkRes8Hr.Name = "chkRes8Hr"
        Me.chkRes8Hr.TabIndex = 9
        Me.chkRes8Hr.Text = "Use 8-Hour Breathing Rate"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 173)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "8-Hour Activity:"
        '
        'cbRes8HrActivity
        '
        Me.cbRes8HrActivity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRes8HrActivity.Items.AddRange(New Object() {"Moderate", "Sedentary/Passive", "Light"})
        Me.cbRes8HrActivity.Location = New System.Drawing.Point(190, 170)
        Me.cbRes8HrActivity.Name = "cbRes8HrActivity"
        Me.cbRes8HrActivity.Size = New System.Drawing.Size(150, 21)
        Me.cbRes8HrActivity.TabIndex = 11
        '
        'chkResAF
        '
        Me.chkResAF.AutoSize = True
        Me.chkResAF.Location = New System.Drawing.Point(15, 203)
        Me.chkResAF.Name = "chkResAF"
        Me.chkResAF.TabIndex = 12
        Me.chkResAF.Text = "Use GLC Adjustment Factor"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 233)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "GLC Adjustment Factor:"
        '
        'txtRes8HrAdjFactor
        '
        Me.txtRes8HrAdjFactor.Location = New System.Drawing.Point(190, 230)
        Me.txtRes8HrAdjFactor.Name = "txtRes8HrAdjFactor"
        Me.txtRes8HrAdjFactor.Size = New System.Drawing.Size(80, 20)
        Me.txtRes8HrAdjFactor.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 263)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Exposure Frequency (days/year):"
        '
        'txtRes8HrEF
        '
        Me.txtRes8HrEF.Location = New System.Drawing.Point(190, 260)
        Me.txtRes8HrEF.Name = "txtRes8HrEF"
        Me.txtRes8HrEF.Size = New System.Drawing.Size(80, 20)
        Me.txtRes8HrEF.TabIndex = 16
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(15, 28)
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "Exposure Duration (years):"
        '
        'cbWorkerED
        '
        Me.cbWorkerED.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbWorkerED.Location = New System.Drawing.Point(190, 25)
        Me.cbWorkerED.Name = "cbWorkerED"
        Me.cbWorkerED.Size = New System.Drawing.Size(150, 21)
        Me.cbWorkerED.TabIndex = 18
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(15, 58)
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "Intake Rate:"
        '
        'cbWorkerIntakeRate
        '
        Me.cbWorkerIntakeRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbWorkerIntakeRate.Items.AddRange(New Object() {"Derived", "High End", "Mean", "RMP"})
        Me.cbWorkerIntakeRate.Location = New System.Drawing.Point(190, 55)
        Me.cbWorkerIntakeRate.Name = "cbWorkerIntakeRate"
        Me.cbWorkerIntakeRate.Size = New System.Drawing.Size(150, 21)
        Me.cbWorkerIntakeRate.TabIndex = 20
        '
        'chkWorker8Hr
        '
        Me.chkWorker8Hr.AutoSize = True
        Me.chkWorker8Hr.Location = New System.Drawing.Point(15, 88)
        Me.chkWorker8Hr.Name = "chkWorker8Hr"
        Me.chkWorker8Hr.TabIndex = 21
        Me.chkWorker8Hr.Text = "Use 8-Hour Breathing Rate"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(15, 118)
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "8-Hour Activity:"
        '
        'cbWorker8HrActivity
        '
        Me.cbWorker8HrActivity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbWorker8HrActivity.Items.AddRange(New Object() {"Moderate", "Sedentary/Passive", "Light"})
        Me.cbWorker8HrActivity.Location = New System.Drawing.Point(190, 115)
        Me.cbWorker8HrActivity.Name = "cbWorker8HrActivity"
        Me.cbWorker8HrActivity.Size = New System.Drawing.Size(150, 21)
        Me.cbWorker8HrActivity.TabIndex = 23
        '
        'chkWorkerAF
        '
        Me.chkWorkerAF.AutoSize = True
        Me.chkWorkerAF.Location = New System.Drawing.Point(15, 148)
        Me.chkWorkerAF.Name = "chkWorkerAF"
        Me.chkWorkerAF.TabIndex = 24
        Me.chkWorkerAF.Text = "Use GLC Adjustment Factor"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(15, 178)
        Me.Label15.Name = "Label15"
        Me.Label15.TabIndex = 25
        Me.Label15.Text = "GLC Adjustment Factor:"
        '
        'txtWorker8HrAdjFactor
        '
        Me.txtWorker8HrAdjFactor.Location = New System.Drawing.Point(190, 175)
        Me.txtWorker8HrAdjFactor.Name = "txtWorker8HrAdjFactor"
        Me.txtWorker8HrAdjFactor.Size = New System.Drawing.Size(80, 20)
        Me.txtWorker8HrAdjFactor.TabIndex = 26
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(15, 208)
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 27
        Me.Label16.Text = "Exposure Frequency (days/year):"
        '
        'txtWorker8HrEF
        '
        Me.txtWorker8HrEF.Location = New System.Drawing.Point(190, 205)
        Me.txtWorker8HrEF.Name = "txtWorker8HrEF"
        Me.txtWorker8HrEF.Size = New System.Drawing.Size(80, 20)
        Me.txtWorker8HrEF.TabIndex = 28
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cbResED)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cbResIntakeRate)
        Me.GroupBox1.Controls.Add(Me.chkFAH16Less)
        Me.GroupBox1.Controls.Add(Me.chkFAH16Greater)
        Me.GroupBox1.Controls.Add(Me.chkRes8Hr)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cbRes8HrActivity)
        Me.GroupBox1.Controls.Add(Me.chkResAF)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtRes8HrAdjFactor)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtRes8HrEF)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(370, 320)
        Me.GroupBox1.TabIndex = 29
        Me.GroupBox1.Text = "Resident"
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.cbWorkerED)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.cbWorkerIntakeRate)
        Me.GroupBox2.Controls.Add(Me.chkWorker8Hr)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.cbWorker8HrActivity)
        Me.GroupBox2.Controls.Add(Me.chkWorkerAF)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txtWorker8HrAdjFactor)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.txtWorker8HrEF)
        Me.GroupBox2.Location = New System.Drawing.Point(392, 80)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(370, 320)
        Me.GroupBox2.TabIndex = 30
        Me.GroupBox2.Text = "Worker"
        Me.GroupBox2.TabStop = False
        '
        'btnReturn
        '
        Me.btnReturn.UseVisualStyleBackColor = True
        Me.btnReturn.Location = New System.Drawing.Point(600, 450)
        Me.btnReturn.Name = "btnReturn"
        Me.btnReturn.Size = New System.Drawing.Size(160, 23)
        Me.btnReturn.TabIndex = 31
        Me.btnReturn.Text = "Return to Receptor Info"
        '
        'RiskSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnReturn)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtFlagpole)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label11)
        Me.Name = "RiskSettings"
        Me.Size = New System.Drawing.Size(780, 500)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label11 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtFlagpole As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cbResED As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cbResIntakeRate As ComboBox
    Friend WithEvents chkFAH16Less As CheckBox
    Friend WithEvents chkFAH16Greater As CheckBox
    Friend WithEvents chkRes8Hr As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cbRes8HrActivity As ComboBox
    Friend WithEvents chkResAF As CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtRes8HrAdjFactor As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtRes8HrEF As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents cbWorkerED As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents cbWorkerIntakeRate As ComboBox
    Friend WithEvents chkWorker8Hr As CheckBox
    Friend WithEvents Label14 As Label
    Friend WithEvents cbWorker8HrActivity As ComboBox
    Friend WithEvents chkWorkerAF As CheckBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txtWorker8HrAdjFactor As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txtWorker8HrEF As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents btnReturn As Button
End Class

' Provides the final step of a wizard, a page with Run buttons for the concentration and
' health-risk steps, a View button, status labels and a Finished button that closes Main.
' WriteProjectFile saves the project as an INI-style ".dice" file. It first copies a template into
' the project folder, then writes one key at a time through INIConnect.INIWrite, reading the
' values from the other wizard screens reached through GF (ProjectScreen, EngineScreen,
' BuildingScreen, ReceptorScreen, RiskScreen). Those screens must still hold their controls when
' it runs. Any failure stops the remaining writes and shows one message box.
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RunAERMODHARPScreen
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base class dispose even if disposing the component container
        ' throws.
        Try
            ' InitializeComponent never assigns components, so it can be Nothing here, and the
            ' check avoids calling Dispose on Nothing.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RunAERMODHARPScreen))
        Me.btnStep1 = New System.Windows.Forms.Button()
        Me.btnStep2 = New System.Windows.Forms.Button()
        Me.btnView = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnFinished = New System.Windows.Forms.Button()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.SuspendLayout()
        '
        'btnStep1
        '
        Me.btnStep1.Location = New System.Drawing.Point(191, 134)
        Me.btnStep1.Name = "btnStep1"
        Me.btnStep1.Size = New System.Drawing.Size(75, 23)
        Me.btnStep1.TabIndex = 0
        Me.btnStep1.Text = "Run"
        Me.btnStep1.UseVisualStyleBackColor = True
        '
        'btnStep2
        '
        Me.btnStep2.Location = New System.Drawing.Point(191, 217)
        Me.btnStep2.Name = "btnStep2"
        Me.btnStep2.Size = New System.Drawing.Size(75, 23)
        Me.btnStep2.TabIndex = 1
        Me.btnStep2.Text = "Run"
        Me.btnStep2.UseVisualStyleBackColor = True
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(191, 300)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(75, 23)
        Me.btnView.TabIndex = 2
        Me.btnView.Text = "View"
        Me.btnView.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(186, 20)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Run and View Results"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(283, 139)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(318, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Step 1.  Calculate ground level pollutant concentration"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(283, 222)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(172, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Step 2.  Calculate health risk"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(283, 305)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(207, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Step 3.  View screening risk results"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(283, 169)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(115, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Status:  Not completed"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(283, 258)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(115, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Status:  Not completed"
        '
        'btnFinished
        '
        Me.btnFinished.Enabled = False
        Me.btnFinished.Location = New System.Drawing.Point(676, 450)
        Me.btnFinished.Name = "btnFinished"
        Me.btnFinished.Size = New System.Drawing.Size(75, 23)
        Me.btnFinished.TabIndex = 9
        Me.btnFinished.Text = "Finished"
        Me.btnFinished.UseVisualStyleBackColor = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'RunAERMODHARPScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnFinished)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.btnStep2)
        Me.Controls.Add(Me.btnStep1)
        Me.Name = "RunAERMODHARPScreen"
        Me.Size = New System.Drawing.Size(780, 500)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' These designer-created control fields are declared WithEvents so that Handles clauses such
    ''' as btnFinished_Click can attach to their events.
    ''' </summary>
    Friend WithEvents btnStep1 As Button
    Friend WithEvents btnStep2 As Button
    Friend WithEvents btnView As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    ''' <summary>
    ''' Label4 and Label5 are the status lines under Step 1 and Step 2 and start as "Status:  Not
    ''' completed".
    ''' </summary>
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    ''' <summary>
    ''' The Finished button starts disabled in InitializeComponent, so it cannot be clicked until
    ''' its Enabled property is set to True.
    ''' </summary>
    Friend WithEvents btnFinished As Button
    Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog

    Private Sub btnFinished_Click(sender As Object, e As EventArgs) Handles btnFinished.Click
        ' This closes Main, not just this user control.
        Main.Close()
    End Sub

    ''' <summary>
    ''' The key order below does not matter for the INI format, but the template copy must come
    ''' first because every write goes into the copied file.
    ''' </summary>
    Public Sub WriteProjectFile()
        Try
            ' The project file lives in a folder named after the project, inside the output
            ' directory. For example, output "C:\Out" and name "Mill" give
            ' "C:\Out\Mill\Mill.dice". That folder must already exist; otherwise File.Copy throws
            ' and the Catch below reports the error.
            Dim f As String = GF.ProjectScreen.txtProjectOutput.Text + "\" + GF.ProjectScreen.txtProjectName.Text + "\" + GF.ProjectScreen.txtProjectName.Text + ".dice"
            ' The True argument lets the copy overwrite an existing project file, so each save
            ' starts again from the template. Any keys not written below keep the template's
            ' values.
            File.Copy(GF.AppPath + "\ProjectTemplate.dice", f, True)
            INIConnect.INIWrite(f, "PROJECT", "ProjectName", GF.ProjectScreen.txtProjectName.Text)
            ' Combo boxes are stored by SelectedIndex, not by text. Reading them back therefore
            ' depends on the same item order, and an empty selection stores -1.
            INIConnect.INIWrite(f, "PROJECT", "Agency", GF.ProjectScreen.cbAgency.SelectedIndex)
            INIConnect.INIWrite(f, "PROJECT", "ProjectOutputDir", GF.ProjectScreen.txtProjectOutput.Text)
            INIConnect.INIWrite(f, "PROJECT", "InventoryYear", GF.ProjectScreen.txtInventoryYear.Text)
            INIConnect.INIWrite(f, "MET", "SurfaceMet", GF.ProjectScreen.txtSurfaceMet.Text)
            INIConnect.INIWrite(f, "MET", "ProfileMet", GF.ProjectScreen.txtProfileMet.Text)
            INIConnect.INIWrite(f, "MET", "BaseElev", GF.ProjectScreen.txtBaseElev.Text)
            ' Yes/no choices are stored as the strings "Y" or "N", a pattern repeated throughout
            ' this method.
            If GF.ProjectScreen.rbRural.Checked = True Then
                INIConnect.INIWrite(f, "MET", "Rural", "Y")
            Else
                INIConnect.INIWrite(f, "MET", "Rural", "N")
            End If
            ' The urban population is written whether or not Rural is chosen.
            INIConnect.INIWrite(f, "MET", "Pop", GF.ProjectScreen.txtUrbanPop.Text)

            INIConnect.INIWrite(f, "ENGINE", "EngHP", GF.EngineScreen.txtEngineHP.Text)
            INIConnect.INIWrite(f, "ENGINE", "EngLoadFactor", GF.EngineScreen.txtEngineLoadFactor.Text)
            INIConnect.INIWrite(f, "ENGINE", "EngAnnualUsage", GF.EngineScreen.txtEngineAnnualUsage.Text)
            INIConnect.INIWrite(f, "ENGINE", "AnnualUnits", GF.EngineScreen.cbEngineAnnualUsageUnits.SelectedIndex)
            INIConnect.INIWrite(f, "ENGINE", "DieselEF", GF.EngineScreen.txtDieselEF.Text)
            INIConnect.INIWrite(f, "ENGINE", "EFUnits", GF.EngineScreen.cbDieselEFUnits.SelectedIndex)
            INIConnect.INIWrite(f, "ENGINE", "DieselEms", GF.EngineScreen.txtDieselEmissions.Text)
            INIConnect.INIWrite(f, "STACK", "STKOrientation", GF.EngineScreen.cbStackOrientation.SelectedIndex)
            INIConnect.INIWrite(f, "STACK", "STKHeight", GF.EngineScreen.txtStackHeight.Text)
            INIConnect.INIWrite(f, "STACK", "STKDiameter", GF.EngineScreen.txtStackDiameter.Text)
            INIConnect.INIWrite(f, "STACK", "STKTemp", GF.EngineScreen.txtStackTemp.Text)
            INIConnect.INIWrite(f, "STACK", "STKVelocity", GF.EngineScreen.txtStackVelocity.Text)
            INIConnect.INIWrite(f, "STACK", "STKFlowRate", GF.EngineScreen.txtStackExitFlowRate.Text)

            ' The downwash flag is read from ProjectScreen, while the other BUILDING keys come
            ' from BuildingScreen.
            If GF.ProjectScreen.chkBuildingDownwash.Checked = True Then
                INIConnect.INIWrite(f, "BUILDING", "IncludeDownwash", "Y")
            Else
                INIConnect.INIWrite(f, "BUILDING", "IncludeDownwash", "N")
            End If
            INIConnect.INIWrite(f, "BUILDING", "Position", GF.BuildingScreen.cbBuildingPosition.SelectedIndex)
            INIConnect.INIWrite(f, "BUILDING", "Distance", GF.BuildingScreen.txtBuildingDistance.Text)
            INIConnect.INIWrite(f, "BUILDING", "Height", GF.BuildingScreen.txtBuildingHeight.Text)
            INIConnect.INIWrite(f, "BUILDING", "XDim", GF.BuildingScreen.txtBuildingXdim.Text)
            INIConnect.INIWrite(f, "BUILDING", "YDim", GF.BuildingScreen.txtBuildingYdim.Text)
            ' The flagpole height goes into the RECEPTOR section but is read from RiskScreen.
            INIConnect.INIWrite(f, "RECEPTOR", "FlagPoleHgt", GF.RiskScreen.txtFlagpole.Text)
            INIConnect.INIWrite(f, "RECEPTOR", "Res", GF.ReceptorScreen.txtResidentDist.Text)
            INIConnect.INIWrite(f, "RECEPTOR", "Worker", GF.ReceptorScreen.txtWorkerDist.Text)

            If GF.ReceptorScreen.rbDefaultGrid.Checked = True Then
                INIConnect.INIWrite(f, "RECEPTOR", "DefaultGrid", "Y")
            Else
                INIConnect.INIWrite(f, "RECEPTOR", "DefaultGrid", "N")
            End If

            ' Each of the six distance rings is stored as a pair: DistN holds the checkbox flag
            ' and DistNM holds the textbox value. The value is written even when its box is
            ' unchecked.
            If GF.ReceptorScreen.chkDist1.Checked = True Then
                INIConnect.INIWrite(f, "RECEPTOR", "Dist1", "Y")
            Else
                INIConnect.INIWrite(f, "RECEPTOR", "Dist1", "N")
            End If
            INIConnect.INIWrite(f, "RECEPTOR", "Dist1M", GF.ReceptorScreen.txtDist1.Text)

            If GF.ReceptorScreen.chkDist2.Checked = True Then
                INIConnect.INIWrite(f, "RECEPTOR", "Dist2", "Y")
            Else
                INIConnect.INIWrite(f, "RECEPTOR", "Dist2", "N")
            End If
            INIConnect.INIWrite(f, "RECEPTOR", "Dist2M", GF.ReceptorScreen.txtDist2.Text)

            If GF.ReceptorScreen.chkDist3.Checked = True Then
                INIConnect.INIWrite(f, "RECEPTOR", "Dist3", "Y")
            Else
                INIConnect.INIWrite(f, "RECEPTOR", "Dist3", "N")
            End If
            INIConnect.INIWrite(f, "RECEPTOR", "Dist3M", GF.ReceptorScreen.txtDist3.Text)

            If GF.ReceptorScreen.chkDist4.Checked = True Then
                INIConnect.INIWrite(f, "RECEPTOR", "Dist4", "Y")
            Else
                INIConnect.INIWrite(f, "RECEPTOR", "Dist4", "N")
            End If
            INIConnect.INIWrite(f, "RECEPTOR", "Dist4M", GF.ReceptorScreen.txtDist4.Text)

            If GF.ReceptorScreen.chkDist5.Checked = True Then
                INIConnect.INIWrite(f, "RECEPTOR", "Dist5", "Y")
            Else
                INIConnect.INIWrite(f, "RECEPTOR", "Dist5", "N")
            End If
            INIConnect.INIWrite(f, "RECEPTOR", "Dist5M", GF.ReceptorScreen.txtDist5.Text)

            If GF.ReceptorScreen.chkDist6.Checked = True Then
                INIConnect.INIWrite(f, "RECEPTOR", "Dist6", "Y")
            Else
                INIConnect.INIWrite(f, "RECEPTOR", "Dist6", "N")
            End If
            INIConnect.INIWrite(f, "RECEPTOR", "Dist6M", GF.ReceptorScreen.txtDist6.Text)

            ' UseDefault in the RISK section is taken from a checkbox on ReceptorScreen.
            If GF.ReceptorScreen.chkDistrictRiskDefaults.Checked = True Then
                INIConnect.INIWrite(f, "RISK", "UseDefault", "Y")
            Else
                INIConnect.INIWrite(f, "RISK", "UseDefault", "N")
            End If
            ' Exposure duration is stored by SelectedValue, unlike the neighbouring combos that
            ' store SelectedIndex, so its saved form depends on how cbResED's values are bound.
            INIConnect.INIWrite(f, "RISK", "ResED", GF.RiskScreen.cbResED.SelectedValue)
            INIConnect.INIWrite(f, "RISK", "ResIntake", GF.RiskScreen.cbResIntakeRate.SelectedIndex)

            If GF.RiskScreen.chkFAH16Less.Checked = True Then
                INIConnect.INIWrite(f, "RISK", "ResFAH16", "Y")
            Else
                INIConnect.INIWrite(f, "RISK", "ResFAH16", "N")
            End If
            If GF.RiskScreen.chkFAH16Greater.Checked = True Then
                INIConnect.INIWrite(f, "RISK", "ResFAH16Greater", "Y")
            Else
                INIConnect.INIWrite(f, "RISK", "ResFAH16Greater", "N")
            End If
            If GF.RiskScreen.chkRes8Hr.Checked = True Then
                INIConnect.INIWrite(f, "RISK", "Res8HR", "Y")
            Else
                INIConnect.INIWrite(f, "RISK", "Res8HR", "N")
            End If
            ' The activity choice is stored as an index even when Res8HR is "N".
            INIConnect.INIWrite(f, "RISK", "Res8Act", GF.RiskScreen.cbRes8HrActivity.SelectedIndex)
            If GF.RiskScreen.chkResAF.Checked = True Then
                INIConnect.INIWrite(f, "RISK", "ResAFEF", "Y")
            Else
                INIConnect.INIWrite(f, "RISK", "ResAFEF", "N")
            End If
            ' The adjustment factor and 8-hour factor text are written as typed, whatever the
            ' ResAFEF flag is.
            INIConnect.INIWrite(f, "RISK", "Res8AF", GF.RiskScreen.txtRes8HrAdjFactor.Text)
            INIConnect.INIWrite(f, "RISK", "Res8EF", GF.RiskScreen.txtRes8HrEF.Text)

            ' The worker keys mirror the resident ones, except that the worker section has no
            ' FAH16 flags.
            INIConnect.INIWrite(f, "RISK", "WorkerED", GF.RiskScreen.cbWorkerED.SelectedValue)
            INIConnect.INIWrite(f, "RISK", "WorkerIntake", GF.RiskScreen.cbWorkerIntakeRate.SelectedIndex)
            If GF.RiskScreen.chkWorker8Hr.Checked = True Then
                INIConnect.INIWrite(f, "RISK", "Worker8HR", "Y")
            Else
                INIConnect.INIWrite(f, "RISK", "Worker8HR", "N")
            End If
            INIConnect.INIWrite(f, "RISK", "Worker8Act", GF.RiskScreen.cbWorker8HrActivity.SelectedIndex)
            If GF.RiskScreen.chkWorkerAF.Checked = True Then
                INIConnect.INIWrite(f, "RISK", "WorkerAFEF", "Y")
            Else
                INIConnect.INIWrite(f, "RISK", "WorkerAFEF", "N")
            End If
            INIConnect.INIWrite(f, "RISK", "Worker8AF", GF.RiskScreen.txtWorker8HrAdjFactor.Text)
            INIConnect.INIWrite(f, "RISK", "Worker8EF", GF.RiskScreen.txtWorker8HrEF.Text)

        Catch ex As Exception
            ' The exception detail is discarded. Writes made before the failure stay in the file,
            ' and later keys keep the template values.
            MsgBox("Error writing to DICE project file.")
        End Try
    End Sub

End Class

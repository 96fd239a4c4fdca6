''' <summary>
''' The first screen of the wizard: a title and the five steps that follow.
''' </summary>
Public Class IntroScreen
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Label11 As Label
    Friend WithEvents Label1 As Label

    Public Sub New()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        ' The last argument is the GDI character set byte that this Font constructor requires.
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Diesel Internal Combustion Engine (DICE) Tool"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(750, 300)
        ' Each vbCrLf pair leaves a blank line between paragraphs. The step names are plain text
        ' here and do not follow any change to the other screens.
        Me.Label1.Text = "This tool screens the health risk of a diesel engine in five steps. Use Next and Previous, or the GoTo menu, to move between them." & vbCrLf & vbCrLf &
            "Step 1: Project Info - name the project, pick the air district, the output folder and the meteorological files." & vbCrLf & vbCrLf &
            "Step 2: Engine Info - enter the engine, its annual emissions and its stack." & vbCrLf & vbCrLf &
            "Step 3: Building Info - describe a nearby building, when building downwash is included." & vbCrLf & vbCrLf &
            "Step 4: Receptor Info - set the resident and worker distances, the receptor grid and the risk settings." & vbCrLf & vbCrLf &
            "Step 5: Run and View Results - run AERMOD for ground level concentrations, calculate the health risk and view the summary report."
        '
        'IntroScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        ' Font scaling with the 6 by 13 design dimensions resizes the child controls when the
        ' system font differs.
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label11)
        Me.Name = "IntroScreen"
        ' At 780 wide, the label's span from 10 to 760 fits inside the control.
        Me.Size = New System.Drawing.Size(780, 500)
        ' ResumeLayout(False) followed by PerformLayout applies the pending layout once, after
        ' both labels are added.
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class

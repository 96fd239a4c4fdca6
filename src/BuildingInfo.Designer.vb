<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BuildingInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BuildingInfo))
        Me.txtBuildingYdim = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtBuildingXdim = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBuildingHeight = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtBuildingDistance = New System.Windows.Forms.TextBox()
        Me.cbBuildingPosition = New DICE.CenteredComboBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtBuildingYdim
        '
        Me.txtBuildingYdim.Location = New System.Drawing.Point(356, 474)
        Me.txtBuildingYdim.Name = "txtBuildingYdim"
        Me.txtBuildingYdim.Size = New System.Drawing.Size(80, 20)
        Me.txtBuildingYdim.TabIndex = 4
        Me.txtBuildingYdim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(223, 477)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Building Y Dimension (m):"
        '
        'txtBuildingXdim
        '
        Me.txtBuildingXdim.Location = New System.Drawing.Point(356, 441)
        Me.txtBuildingXdim.Name = "txtBuildingXdim"
        Me.txtBuildingXdim.Size = New System.Drawing.Size(80, 20)
        Me.txtBuildingXdim.TabIndex = 3
        Me.txtBuildingXdim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(223, 444)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Building X Dimension (m):"
        '
        'txtBuildingHeight
        '
        Me.txtBuildingHeight.Location = New System.Drawing.Point(356, 408)
        Me.txtBuildingHeight.Name = "txtBuildingHeight"
        Me.txtBuildingHeight.Size = New System.Drawing.Size(80, 20)
        Me.txtBuildingHeight.TabIndex = 2
        Me.txtBuildingHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(251, 411)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(98, 13)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Building Height (m):"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(177, 345)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(172, 13)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Building Position Relative to Stack:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(170, 20)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "Building Information"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(246, 57)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(270, 270)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 15
        Me.PictureBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(197, 378)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(152, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Buidling Distance to Stack (m):"
        '
        'txtBuildingDistance
        '
        Me.txtBuildingDistance.Location = New System.Drawing.Point(356, 375)
        Me.txtBuildingDistance.Name = "txtBuildingDistance"
        Me.txtBuildingDistance.Size = New System.Drawing.Size(80, 20)
        Me.txtBuildingDistance.TabIndex = 1
        Me.txtBuildingDistance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cbBuildingPosition
        '
        Me.cbBuildingPosition.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbBuildingPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBuildingPosition.FormattingEnabled = True
        Me.cbBuildingPosition.Items.AddRange(New Object() {"<-Select->", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.cbBuildingPosition.Location = New System.Drawing.Point(355, 342)
        Me.cbBuildingPosition.Name = "cbBuildingPosition"
        Me.cbBuildingPosition.Size = New System.Drawing.Size(81, 21)
        Me.cbBuildingPosition.TabIndex = 0
        '
        'BuildingInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbBuildingPosition)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtBuildingDistance)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtBuildingYdim)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtBuildingXdim)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtBuildingHeight)
        Me.Name = "BuildingInfo"
        Me.Size = New System.Drawing.Size(780, 500)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label10 As Windows.Forms.Label
    Friend WithEvents txtBuildingYdim As Windows.Forms.TextBox
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents txtBuildingXdim As Windows.Forms.TextBox
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents txtBuildingHeight As Windows.Forms.TextBox
    Friend WithEvents Label9 As Windows.Forms.Label
    Friend WithEvents Label11 As Windows.Forms.Label
    Friend WithEvents PictureBox1 As Windows.Forms.PictureBox
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents txtBuildingDistance As Windows.Forms.TextBox
    Friend WithEvents cbBuildingPosition As CenteredComboBox
End Class

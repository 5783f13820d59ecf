Namespace minesweeper
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HighscoreForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HighscoreForm))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblExpertDate = New System.Windows.Forms.Label()
        Me.lblIntermediateDate = New System.Windows.Forms.Label()
        Me.lblBeginnerDate = New System.Windows.Forms.Label()
        Me.lblExpertName = New System.Windows.Forms.Label()
        Me.lblIntermediateName = New System.Windows.Forms.Label()
        Me.lblBeginnerName = New System.Windows.Forms.Label()
        Me.lblExpertScore = New System.Windows.Forms.Label()
        Me.lblIntermediateScore = New System.Windows.Forms.Label()
        Me.lblBeginnerScore = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(197, 119)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 11
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(12, 119)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(113, 23)
        Me.btnReset.TabIndex = 10
        Me.btnReset.Text = "&Reset Highscores"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblExpertDate)
        Me.GroupBox1.Controls.Add(Me.lblIntermediateDate)
        Me.GroupBox1.Controls.Add(Me.lblBeginnerDate)
        Me.GroupBox1.Controls.Add(Me.lblExpertName)
        Me.GroupBox1.Controls.Add(Me.lblIntermediateName)
        Me.GroupBox1.Controls.Add(Me.lblBeginnerName)
        Me.GroupBox1.Controls.Add(Me.lblExpertScore)
        Me.GroupBox1.Controls.Add(Me.lblIntermediateScore)
        Me.GroupBox1.Controls.Add(Me.lblBeginnerScore)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(260, 100)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Classic"
        '
        'lblExpertDate
        '
        Me.lblExpertDate.AutoSize = True
        Me.lblExpertDate.Location = New System.Drawing.Point(113, 75)
        Me.lblExpertDate.Name = "lblExpertDate"
        Me.lblExpertDate.Size = New System.Drawing.Size(0, 13)
        Me.lblExpertDate.TabIndex = 10
        '
        'lblIntermediateDate
        '
        Me.lblIntermediateDate.AutoSize = True
        Me.lblIntermediateDate.Location = New System.Drawing.Point(113, 48)
        Me.lblIntermediateDate.Name = "lblIntermediateDate"
        Me.lblIntermediateDate.Size = New System.Drawing.Size(0, 13)
        Me.lblIntermediateDate.TabIndex = 9
        '
        'lblBeginnerDate
        '
        Me.lblBeginnerDate.AutoSize = True
        Me.lblBeginnerDate.Location = New System.Drawing.Point(113, 21)
        Me.lblBeginnerDate.Name = "lblBeginnerDate"
        Me.lblBeginnerDate.Size = New System.Drawing.Size(0, 13)
        Me.lblBeginnerDate.TabIndex = 8
        '
        'lblExpertName
        '
        Me.lblExpertName.AutoSize = True
        Me.lblExpertName.Location = New System.Drawing.Point(186, 75)
        Me.lblExpertName.Name = "lblExpertName"
        Me.lblExpertName.Size = New System.Drawing.Size(62, 13)
        Me.lblExpertName.TabIndex = 7
        Me.lblExpertName.Text = "Anonymous"
        '
        'lblIntermediateName
        '
        Me.lblIntermediateName.AutoSize = True
        Me.lblIntermediateName.Location = New System.Drawing.Point(186, 48)
        Me.lblIntermediateName.Name = "lblIntermediateName"
        Me.lblIntermediateName.Size = New System.Drawing.Size(62, 13)
        Me.lblIntermediateName.TabIndex = 6
        Me.lblIntermediateName.Text = "Anonymous"
        '
        'lblBeginnerName
        '
        Me.lblBeginnerName.AutoSize = True
        Me.lblBeginnerName.Location = New System.Drawing.Point(186, 21)
        Me.lblBeginnerName.Name = "lblBeginnerName"
        Me.lblBeginnerName.Size = New System.Drawing.Size(62, 13)
        Me.lblBeginnerName.TabIndex = 1
        Me.lblBeginnerName.Text = "Anonymous"
        '
        'lblExpertScore
        '
        Me.lblExpertScore.AutoSize = True
        Me.lblExpertScore.Location = New System.Drawing.Point(84, 75)
        Me.lblExpertScore.Name = "lblExpertScore"
        Me.lblExpertScore.Size = New System.Drawing.Size(13, 13)
        Me.lblExpertScore.TabIndex = 5
        Me.lblExpertScore.Text = "0"
        '
        'lblIntermediateScore
        '
        Me.lblIntermediateScore.AutoSize = True
        Me.lblIntermediateScore.Location = New System.Drawing.Point(84, 48)
        Me.lblIntermediateScore.Name = "lblIntermediateScore"
        Me.lblIntermediateScore.Size = New System.Drawing.Size(13, 13)
        Me.lblIntermediateScore.TabIndex = 4
        Me.lblIntermediateScore.Text = "0"
        '
        'lblBeginnerScore
        '
        Me.lblBeginnerScore.AutoSize = True
        Me.lblBeginnerScore.Location = New System.Drawing.Point(84, 21)
        Me.lblBeginnerScore.Name = "lblBeginnerScore"
        Me.lblBeginnerScore.Size = New System.Drawing.Size(13, 13)
        Me.lblBeginnerScore.TabIndex = 1
        Me.lblBeginnerScore.Text = "0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(38, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Expert:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Intermediate:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(26, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Beginner:"
        '
        'HighscoreForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 155)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "HighscoreForm"
        Me.Text = "Highscores"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblExpertDate As System.Windows.Forms.Label
    Friend WithEvents lblIntermediateDate As System.Windows.Forms.Label
    Friend WithEvents lblBeginnerDate As System.Windows.Forms.Label
    Friend WithEvents lblExpertName As System.Windows.Forms.Label
    Friend WithEvents lblIntermediateName As System.Windows.Forms.Label
    Friend WithEvents lblBeginnerName As System.Windows.Forms.Label
    Friend WithEvents lblExpertScore As System.Windows.Forms.Label
    Friend WithEvents lblIntermediateScore As System.Windows.Forms.Label
    Friend WithEvents lblBeginnerScore As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
End Namespace

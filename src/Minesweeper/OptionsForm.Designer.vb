Namespace minesweeper
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptionsForm))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboSize = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudMines = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudHeight = New System.Windows.Forms.NumericUpDown()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.nudContinues = New System.Windows.Forms.NumericUpDown()
        Me.radTimes = New System.Windows.Forms.RadioButton()
        Me.radInfinite = New System.Windows.Forms.RadioButton()
        Me.radNone = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudMines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.nudContinues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cboSize)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.nudMines)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.nudWidth)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.nudHeight)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(205, 152)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Board"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Size:"
        '
        'cboSize
        '
        Me.cboSize.DisplayMember = "Medium"
        Me.cboSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSize.FormattingEnabled = True
        Me.cboSize.Items.AddRange(New Object() {"Medium", "Large"})
        Me.cboSize.Location = New System.Drawing.Point(66, 113)
        Me.cboSize.Name = "cboSize"
        Me.cboSize.Size = New System.Drawing.Size(120, 21)
        Me.cboSize.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Mines: "
        '
        'nudMines
        '
        Me.nudMines.Location = New System.Drawing.Point(66, 72)
        Me.nudMines.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nudMines.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMines.Name = "nudMines"
        Me.nudMines.Size = New System.Drawing.Size(42, 20)
        Me.nudMines.TabIndex = 4
        Me.nudMines.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Width: "
        '
        'nudWidth
        '
        Me.nudWidth.Location = New System.Drawing.Point(66, 46)
        Me.nudWidth.Maximum = New Decimal(New Integer() {40, 0, 0, 0})
        Me.nudWidth.Minimum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.Size = New System.Drawing.Size(42, 20)
        Me.nudWidth.TabIndex = 2
        Me.nudWidth.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Height: "
        '
        'nudHeight
        '
        Me.nudHeight.Location = New System.Drawing.Point(66, 20)
        Me.nudHeight.Maximum = New Decimal(New Integer() {40, 0, 0, 0})
        Me.nudHeight.Minimum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.Size = New System.Drawing.Size(42, 20)
        Me.nudHeight.TabIndex = 0
        Me.nudHeight.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(303, 141)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.nudContinues)
        Me.GroupBox2.Controls.Add(Me.radTimes)
        Me.GroupBox2.Controls.Add(Me.radInfinite)
        Me.GroupBox2.Controls.Add(Me.radNone)
        Me.GroupBox2.Location = New System.Drawing.Point(223, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(155, 107)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Continues"
        '
        'nudContinues
        '
        Me.nudContinues.Enabled = False
        Me.nudContinues.Location = New System.Drawing.Point(93, 75)
        Me.nudContinues.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudContinues.Name = "nudContinues"
        Me.nudContinues.Size = New System.Drawing.Size(47, 20)
        Me.nudContinues.TabIndex = 6
        Me.nudContinues.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'radTimes
        '
        Me.radTimes.AutoSize = True
        Me.radTimes.Location = New System.Drawing.Point(21, 75)
        Me.radTimes.Name = "radTimes"
        Me.radTimes.Size = New System.Drawing.Size(56, 17)
        Me.radTimes.TabIndex = 5
        Me.radTimes.Text = "Times:"
        Me.radTimes.UseVisualStyleBackColor = True
        '
        'radInfinite
        '
        Me.radInfinite.AutoSize = True
        Me.radInfinite.Location = New System.Drawing.Point(21, 49)
        Me.radInfinite.Name = "radInfinite"
        Me.radInfinite.Size = New System.Drawing.Size(56, 17)
        Me.radInfinite.TabIndex = 4
        Me.radInfinite.Text = "Infinite"
        Me.radInfinite.UseVisualStyleBackColor = True
        '
        'radNone
        '
        Me.radNone.AutoSize = True
        Me.radNone.Checked = True
        Me.radNone.Location = New System.Drawing.Point(21, 23)
        Me.radNone.Name = "radNone"
        Me.radNone.Size = New System.Drawing.Size(51, 17)
        Me.radNone.TabIndex = 3
        Me.radNone.TabStop = True
        Me.radNone.Text = "None"
        Me.radNone.UseVisualStyleBackColor = True
        '
        'OptionsForm
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(385, 173)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "OptionsForm"
        Me.Text = "Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudMines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.nudContinues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cboSize As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents nudMines As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents nudWidth As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents nudHeight As NumericUpDown
    Friend WithEvents btnOk As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents nudContinues As NumericUpDown
    Friend WithEvents radTimes As RadioButton
    Friend WithEvents radInfinite As RadioButton
    Friend WithEvents radNone As RadioButton
End Class
End Namespace

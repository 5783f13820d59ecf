Namespace minesweeper
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Minesweeper
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Minesweeper))
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnlFlags = New System.Windows.Forms.Panel()
        Me.picFlags3 = New System.Windows.Forms.PictureBox()
        Me.picFlags2 = New System.Windows.Forms.PictureBox()
        Me.picFlags1 = New System.Windows.Forms.PictureBox()
        Me.pnlTime = New System.Windows.Forms.Panel()
        Me.picTimer3 = New System.Windows.Forms.PictureBox()
        Me.picTimer2 = New System.Windows.Forms.PictureBox()
        Me.picTimer1 = New System.Windows.Forms.PictureBox()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileBeginner = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileIntermediate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileExpert = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileHighscores = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlGame = New System.Windows.Forms.Panel()
        Me.tmrTimer = New System.Windows.Forms.Timer(Me.components)
        Me.pnlMain.SuspendLayout()
        Me.pnlFlags.SuspendLayout()
        CType(Me.picFlags3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFlags2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFlags1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTime.SuspendLayout()
        CType(Me.picTimer3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTimer2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTimer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.pnlMain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlMain.Controls.Add(Me.pnlFlags)
        Me.pnlMain.Controls.Add(Me.pnlTime)
        Me.pnlMain.Controls.Add(Me.btnStart)
        Me.pnlMain.Location = New System.Drawing.Point(0, 24)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(456, 40)
        Me.pnlMain.TabIndex = 0
        '
        'pnlFlags
        '
        Me.pnlFlags.BackColor = System.Drawing.Color.Black
        Me.pnlFlags.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlFlags.Controls.Add(Me.picFlags3)
        Me.pnlFlags.Controls.Add(Me.picFlags2)
        Me.pnlFlags.Controls.Add(Me.picFlags1)
        Me.pnlFlags.Location = New System.Drawing.Point(100, 5)
        Me.pnlFlags.Name = "pnlFlags"
        Me.pnlFlags.Size = New System.Drawing.Size(43, 27)
        Me.pnlFlags.TabIndex = 5
        '
        'picFlags3
        '
        Me.picFlags3.BackgroundImage = My.Resources.Resources._1
        Me.picFlags3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picFlags3.Location = New System.Drawing.Point(26, 0)
        Me.picFlags3.Name = "picFlags3"
        Me.picFlags3.Size = New System.Drawing.Size(13, 23)
        Me.picFlags3.TabIndex = 4
        Me.picFlags3.TabStop = False
        '
        'picFlags2
        '
        Me.picFlags2.BackgroundImage = My.Resources.Resources._0
        Me.picFlags2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picFlags2.Location = New System.Drawing.Point(13, 0)
        Me.picFlags2.Name = "picFlags2"
        Me.picFlags2.Size = New System.Drawing.Size(13, 23)
        Me.picFlags2.TabIndex = 3
        Me.picFlags2.TabStop = False
        '
        'picFlags1
        '
        Me.picFlags1.BackgroundImage = My.Resources.Resources._0
        Me.picFlags1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picFlags1.Location = New System.Drawing.Point(0, 0)
        Me.picFlags1.Name = "picFlags1"
        Me.picFlags1.Size = New System.Drawing.Size(13, 23)
        Me.picFlags1.TabIndex = 2
        Me.picFlags1.TabStop = False
        '
        'pnlTime
        '
        Me.pnlTime.BackColor = System.Drawing.Color.Black
        Me.pnlTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlTime.Controls.Add(Me.picTimer3)
        Me.pnlTime.Controls.Add(Me.picTimer2)
        Me.pnlTime.Controls.Add(Me.picTimer1)
        Me.pnlTime.Location = New System.Drawing.Point(268, 5)
        Me.pnlTime.Name = "pnlTime"
        Me.pnlTime.Size = New System.Drawing.Size(43, 27)
        Me.pnlTime.TabIndex = 2
        '
        'picTimer3
        '
        Me.picTimer3.BackgroundImage = My.Resources.Resources._1
        Me.picTimer3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picTimer3.Location = New System.Drawing.Point(26, 0)
        Me.picTimer3.Name = "picTimer3"
        Me.picTimer3.Size = New System.Drawing.Size(13, 23)
        Me.picTimer3.TabIndex = 4
        Me.picTimer3.TabStop = False
        '
        'picTimer2
        '
        Me.picTimer2.BackgroundImage = My.Resources.Resources._0
        Me.picTimer2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picTimer2.Location = New System.Drawing.Point(13, 0)
        Me.picTimer2.Name = "picTimer2"
        Me.picTimer2.Size = New System.Drawing.Size(13, 23)
        Me.picTimer2.TabIndex = 3
        Me.picTimer2.TabStop = False
        '
        'picTimer1
        '
        Me.picTimer1.BackgroundImage = My.Resources.Resources._0
        Me.picTimer1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picTimer1.Location = New System.Drawing.Point(0, 0)
        Me.picTimer1.Name = "picTimer1"
        Me.picTimer1.Size = New System.Drawing.Size(13, 23)
        Me.picTimer1.TabIndex = 2
        Me.picTimer1.TabStop = False
        '
        'btnStart
        '
        Me.btnStart.BackgroundImage = CType(resources.GetObject("btnStart.BackgroundImage"), System.Drawing.Image)
        Me.btnStart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnStart.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStart.ForeColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnStart.Location = New System.Drawing.Point(198, 3)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(30, 30)
        Me.btnStart.TabIndex = 0
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.mnuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(456, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileExit, Me.ToolStripMenuItem1, Me.mnuFileBeginner, Me.mnuFileIntermediate, Me.mnuFileExpert, Me.ToolStripMenuItem2, Me.mnuFileOptions, Me.mnuFileHighscores})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Image = My.Resources.Resources.door
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.mnuFileExit.Size = New System.Drawing.Size(181, 22)
        Me.mnuFileExit.Text = "&Exit"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(178, 6)
        '
        'mnuFileBeginner
        '
        Me.mnuFileBeginner.Image = My.Resources.Resources.beginner
        Me.mnuFileBeginner.Name = "mnuFileBeginner"
        Me.mnuFileBeginner.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.mnuFileBeginner.Size = New System.Drawing.Size(181, 22)
        Me.mnuFileBeginner.Text = "&Beginner"
        '
        'mnuFileIntermediate
        '
        Me.mnuFileIntermediate.Image = My.Resources.Resources.intermediate
        Me.mnuFileIntermediate.Name = "mnuFileIntermediate"
        Me.mnuFileIntermediate.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.mnuFileIntermediate.Size = New System.Drawing.Size(181, 22)
        Me.mnuFileIntermediate.Text = "&Intermediate"
        '
        'mnuFileExpert
        '
        Me.mnuFileExpert.Image = My.Resources.Resources.expert
        Me.mnuFileExpert.Name = "mnuFileExpert"
        Me.mnuFileExpert.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D3), System.Windows.Forms.Keys)
        Me.mnuFileExpert.Size = New System.Drawing.Size(181, 22)
        Me.mnuFileExpert.Text = "&Expert"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(178, 6)
        '
        'mnuFileOptions
        '
        Me.mnuFileOptions.Image = My.Resources.Resources.gears
        Me.mnuFileOptions.Name = "mnuFileOptions"
        Me.mnuFileOptions.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuFileOptions.Size = New System.Drawing.Size(181, 22)
        Me.mnuFileOptions.Text = "&Options Menu"
        '
        'mnuFileHighscores
        '
        Me.mnuFileHighscores.Image = My.Resources.Resources.chart
        Me.mnuFileHighscores.Name = "mnuFileHighscores"
        Me.mnuFileHighscores.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.mnuFileHighscores.Size = New System.Drawing.Size(181, 22)
        Me.mnuFileHighscores.Text = "&Highscores"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Image = My.Resources.Resources.question
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(107, 22)
        Me.mnuHelpAbout.Text = "About"
        '
        'pnlGame
        '
        Me.pnlGame.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.pnlGame.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlGame.Location = New System.Drawing.Point(0, 70)
        Me.pnlGame.Name = "pnlGame"
        Me.pnlGame.Size = New System.Drawing.Size(456, 226)
        Me.pnlGame.TabIndex = 2
        '
        'Minesweeper
        '
        Me.AcceptButton = Me.btnStart
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ClientSize = New System.Drawing.Size(456, 297)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.pnlGame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Minesweeper"
        Me.Text = "Minesweeper"
        Me.pnlMain.ResumeLayout(False)
        Me.pnlFlags.ResumeLayout(False)
        CType(Me.picFlags3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFlags2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFlags1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTime.ResumeLayout(False)
        CType(Me.picTimer3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTimer2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTimer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlMain As Panel
    Friend WithEvents btnStart As Button
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents mnuHelp As ToolStripMenuItem
    Friend WithEvents pnlGame As Panel
    Friend WithEvents mnuHelpAbout As ToolStripMenuItem
    Friend WithEvents pnlTime As Panel
    Friend WithEvents picTimer3 As PictureBox
    Friend WithEvents picTimer2 As PictureBox
    Friend WithEvents picTimer1 As PictureBox
    Friend WithEvents tmrTimer As Timer
    Friend WithEvents pnlFlags As Panel
    Friend WithEvents picFlags3 As PictureBox
    Friend WithEvents picFlags2 As PictureBox
    Friend WithEvents picFlags1 As PictureBox
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuFileExit As ToolStripMenuItem
    Friend WithEvents mnuFileOptions As ToolStripMenuItem
    Friend WithEvents mnuFileBeginner As ToolStripMenuItem
    Friend WithEvents mnuFileIntermediate As ToolStripMenuItem
    Friend WithEvents mnuFileExpert As ToolStripMenuItem
    Friend WithEvents mnuFileHighscores As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
End Class
End Namespace

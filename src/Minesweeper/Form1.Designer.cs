namespace Minesweeper
{
    partial class Form1
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Form1));
            this.btnStartGame = new System.Windows.Forms.Button();
            this.radioBBeginner = new System.Windows.Forms.RadioButton();
            this.radioBIntermediate = new System.Windows.Forms.RadioButton();
            this.radioBPro = new System.Windows.Forms.RadioButton();
            this.lblTitel = new System.Windows.Forms.Label();
            this.lblLevel = new System.Windows.Forms.Label();
            this.btnRestart = new System.Windows.Forms.Button();
            this.txtBLife = new System.Windows.Forms.TextBox();
            this.lblLife = new System.Windows.Forms.Label();
            this.lblTimer = new System.Windows.Forms.Label();
            this.lblTimerTxt = new System.Windows.Forms.Label();
            this.levelsLayout = new System.Windows.Forms.FlowLayoutPanel();
            this.timer2 = new System.Windows.Forms.Timer(this.components);
            this.btnHome = new System.Windows.Forms.Button();
            this.pBGameOver = new System.Windows.Forms.PictureBox();
            this.pBGameWon = new System.Windows.Forms.PictureBox();
            this.lblopenFields = new System.Windows.Forms.Label();
            this.lblopenFieldss = new System.Windows.Forms.Label();
            this.lblMines = new System.Windows.Forms.Label();
            this.lblMiness = new System.Windows.Forms.Label();
            this.lblclosedField = new System.Windows.Forms.Label();
            this.lblclosedFields = new System.Windows.Forms.Label();
            this.levelsLayout.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pBGameOver)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pBGameWon)).BeginInit();
            this.SuspendLayout();
            // 
            // btnStartGame
            // 
            this.btnStartGame.BackColor = System.Drawing.Color.LightBlue;
            this.btnStartGame.Location = new System.Drawing.Point(284, 249);
            this.btnStartGame.Name = "btnStartGame";
            this.btnStartGame.Size = new System.Drawing.Size(139, 51);
            this.btnStartGame.TabIndex = 1;
            this.btnStartGame.Text = "Start Game";
            this.btnStartGame.UseVisualStyleBackColor = false;
            this.btnStartGame.Click += new System.EventHandler(this.btnStartGame_Click);
            // 
            // radioBBeginner
            // 
            this.radioBBeginner.AutoSize = true;
            this.radioBBeginner.BackColor = System.Drawing.Color.LightBlue;
            this.radioBBeginner.Location = new System.Drawing.Point(3, 3);
            this.radioBBeginner.Name = "radioBBeginner";
            this.radioBBeginner.Size = new System.Drawing.Size(98, 24);
            this.radioBBeginner.TabIndex = 3;
            this.radioBBeginner.TabStop = true;
            this.radioBBeginner.Text = "Beginner";
            this.radioBBeginner.UseVisualStyleBackColor = false;
            // 
            // radioBIntermediate
            // 
            this.radioBIntermediate.AutoSize = true;
            this.radioBIntermediate.BackColor = System.Drawing.Color.LightBlue;
            this.radioBIntermediate.Location = new System.Drawing.Point(107, 3);
            this.radioBIntermediate.Name = "radioBIntermediate";
            this.radioBIntermediate.Size = new System.Drawing.Size(124, 24);
            this.radioBIntermediate.TabIndex = 4;
            this.radioBIntermediate.TabStop = true;
            this.radioBIntermediate.Text = "Intermediate";
            this.radioBIntermediate.UseVisualStyleBackColor = false;
            // 
            // radioBPro
            // 
            this.radioBPro.AutoSize = true;
            this.radioBPro.BackColor = System.Drawing.Color.LightBlue;
            this.radioBPro.Location = new System.Drawing.Point(237, 3);
            this.radioBPro.Name = "radioBPro";
            this.radioBPro.Size = new System.Drawing.Size(121, 24);
            this.radioBPro.TabIndex = 5;
            this.radioBPro.TabStop = true;
            this.radioBPro.Text = "Professional";
            this.radioBPro.UseVisualStyleBackColor = false;
            // 
            // lblTitel
            // 
            this.lblTitel.AutoSize = true;
            this.lblTitel.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblTitel.Location = new System.Drawing.Point(245, 29);
            this.lblTitel.Name = "lblTitel";
            this.lblTitel.Size = new System.Drawing.Size(215, 37);
            this.lblTitel.TabIndex = 8;
            this.lblTitel.Text = "Minesweeper";
            // 
            // lblLevel
            // 
            this.lblLevel.AutoSize = true;
            this.lblLevel.Location = new System.Drawing.Point(164, 131);
            this.lblLevel.Name = "lblLevel";
            this.lblLevel.Size = new System.Drawing.Size(50, 20);
            this.lblLevel.TabIndex = 9;
            this.lblLevel.Text = "Level:";
            // 
            // btnRestart
            // 
            this.btnRestart.BackColor = System.Drawing.Color.LightBlue;
            this.btnRestart.Location = new System.Drawing.Point(582, 37);
            this.btnRestart.Name = "btnRestart";
            this.btnRestart.Size = new System.Drawing.Size(139, 37);
            this.btnRestart.TabIndex = 10;
            this.btnRestart.Text = "Restart";
            this.btnRestart.UseVisualStyleBackColor = false;
            this.btnRestart.Visible = false;
            this.btnRestart.Click += new System.EventHandler(this.btnRestart_Click);
            // 
            // txtBLife
            // 
            this.txtBLife.BackColor = System.Drawing.Color.LightBlue;
            this.txtBLife.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.txtBLife.Font = new System.Drawing.Font("Microsoft Sans Serif", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtBLife.Location = new System.Drawing.Point(12, 37);
            this.txtBLife.Multiline = true;
            this.txtBLife.Name = "txtBLife";
            this.txtBLife.ReadOnly = true;
            this.txtBLife.Size = new System.Drawing.Size(84, 32);
            this.txtBLife.TabIndex = 11;
            this.txtBLife.Text = "3";
            this.txtBLife.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            this.txtBLife.Visible = false;
            // 
            // lblLife
            // 
            this.lblLife.AutoSize = true;
            this.lblLife.Location = new System.Drawing.Point(13, 13);
            this.lblLife.Name = "lblLife";
            this.lblLife.Size = new System.Drawing.Size(39, 20);
            this.lblLife.TabIndex = 12;
            this.lblLife.Text = "Life:";
            this.lblLife.Visible = false;
            // 
            // lblTimer
            // 
            this.lblTimer.AutoSize = true;
            this.lblTimer.Location = new System.Drawing.Point(125, 46);
            this.lblTimer.Name = "lblTimer";
            this.lblTimer.Size = new System.Drawing.Size(18, 20);
            this.lblTimer.TabIndex = 13;
            this.lblTimer.Text = "0";
            this.lblTimer.Visible = false;
            // 
            // lblTimerTxt
            // 
            this.lblTimerTxt.AutoSize = true;
            this.lblTimerTxt.Location = new System.Drawing.Point(125, 13);
            this.lblTimerTxt.Name = "lblTimerTxt";
            this.lblTimerTxt.Size = new System.Drawing.Size(52, 20);
            this.lblTimerTxt.TabIndex = 14;
            this.lblTimerTxt.Text = "Timer:";
            this.lblTimerTxt.Visible = false;
            // 
            // levelsLayout
            // 
            this.levelsLayout.BackColor = System.Drawing.Color.LightBlue;
            this.levelsLayout.Controls.Add(this.radioBBeginner);
            this.levelsLayout.Controls.Add(this.radioBIntermediate);
            this.levelsLayout.Controls.Add(this.radioBPro);
            this.levelsLayout.Location = new System.Drawing.Point(168, 168);
            this.levelsLayout.Name = "levelsLayout";
            this.levelsLayout.Size = new System.Drawing.Size(382, 34);
            this.levelsLayout.TabIndex = 15;
            // 
            // timer2
            // 
            this.timer2.Interval = 1000;
            this.timer2.Tick += new System.EventHandler(this.timer2_Tick);
            // 
            // btnHome
            // 
            this.btnHome.BackColor = System.Drawing.Color.LightBlue;
            this.btnHome.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnHome.BackgroundImage")));
            this.btnHome.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.btnHome.Location = new System.Drawing.Point(501, 37);
            this.btnHome.Name = "btnHome";
            this.btnHome.Size = new System.Drawing.Size(75, 37);
            this.btnHome.TabIndex = 16;
            this.btnHome.UseVisualStyleBackColor = false;
            this.btnHome.Visible = false;
            this.btnHome.Click += new System.EventHandler(this.btnHome_Click);
            // 
            // pBGameOver
            // 
            this.pBGameOver.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.pBGameOver.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.pBGameOver.Image = ((System.Drawing.Image)(resources.GetObject("pBGameOver.Image")));
            this.pBGameOver.Location = new System.Drawing.Point(58, 98);
            this.pBGameOver.Name = "pBGameOver";
            this.pBGameOver.Size = new System.Drawing.Size(632, 585);
            this.pBGameOver.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.pBGameOver.TabIndex = 17;
            this.pBGameOver.TabStop = false;
            this.pBGameOver.Visible = false;
            // 
            // pBGameWon
            // 
            this.pBGameWon.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.pBGameWon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.pBGameWon.Cursor = System.Windows.Forms.Cursors.Default;
            this.pBGameWon.Image = ((System.Drawing.Image)(resources.GetObject("pBGameWon.Image")));
            this.pBGameWon.Location = new System.Drawing.Point(36, 80);
            this.pBGameWon.Name = "pBGameWon";
            this.pBGameWon.Size = new System.Drawing.Size(654, 606);
            this.pBGameWon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.pBGameWon.TabIndex = 18;
            this.pBGameWon.TabStop = false;
            this.pBGameWon.Visible = false;
            // 
            // lblopenFields
            // 
            this.lblopenFields.AutoSize = true;
            this.lblopenFields.Location = new System.Drawing.Point(8, 689);
            this.lblopenFields.Name = "lblopenFields";
            this.lblopenFields.Size = new System.Drawing.Size(111, 20);
            this.lblopenFields.TabIndex = 19;
            this.lblopenFields.Text = "Offene Felder:";
            this.lblopenFields.Visible = false;
            // 
            // lblopenFieldss
            // 
            this.lblopenFieldss.AutoSize = true;
            this.lblopenFieldss.Location = new System.Drawing.Point(125, 689);
            this.lblopenFieldss.Name = "lblopenFieldss";
            this.lblopenFieldss.Size = new System.Drawing.Size(0, 20);
            this.lblopenFieldss.TabIndex = 20;
            this.lblopenFieldss.Visible = false;
            // 
            // lblMines
            // 
            this.lblMines.AutoSize = true;
            this.lblMines.Location = new System.Drawing.Point(162, 689);
            this.lblMines.Name = "lblMines";
            this.lblMines.Size = new System.Drawing.Size(109, 20);
            this.lblMines.TabIndex = 21;
            this.lblMines.Text = "Anzahl Minen:";
            this.lblMines.Visible = false;
            // 
            // lblMiness
            // 
            this.lblMiness.AutoSize = true;
            this.lblMiness.Location = new System.Drawing.Point(271, 689);
            this.lblMiness.Name = "lblMiness";
            this.lblMiness.Size = new System.Drawing.Size(18, 20);
            this.lblMiness.TabIndex = 22;
            this.lblMiness.Text = "0";
            this.lblMiness.Visible = false;
            // 
            // lblclosedField
            // 
            this.lblclosedField.AutoSize = true;
            this.lblclosedField.Location = new System.Drawing.Point(334, 689);
            this.lblclosedField.Name = "lblclosedField";
            this.lblclosedField.Size = new System.Drawing.Size(164, 20);
            this.lblclosedField.TabIndex = 23;
            this.lblclosedField.Text = "Geschlossene Felder:";
            this.lblclosedField.Visible = false;
            // 
            // lblclosedFields
            // 
            this.lblclosedFields.AutoSize = true;
            this.lblclosedFields.Location = new System.Drawing.Point(498, 688);
            this.lblclosedFields.Name = "lblclosedFields";
            this.lblclosedFields.Size = new System.Drawing.Size(0, 20);
            this.lblclosedFields.TabIndex = 24;
            this.lblclosedFields.Visible = false;
            // 
            // Form1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(9F, 20F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.OliveDrab;
            this.ClientSize = new System.Drawing.Size(751, 712);
            this.Controls.Add(this.lblclosedFields);
            this.Controls.Add(this.lblclosedField);
            this.Controls.Add(this.lblMiness);
            this.Controls.Add(this.lblMines);
            this.Controls.Add(this.lblopenFieldss);
            this.Controls.Add(this.lblopenFields);
            this.Controls.Add(this.btnHome);
            this.Controls.Add(this.levelsLayout);
            this.Controls.Add(this.lblTimerTxt);
            this.Controls.Add(this.lblTimer);
            this.Controls.Add(this.lblLife);
            this.Controls.Add(this.txtBLife);
            this.Controls.Add(this.btnRestart);
            this.Controls.Add(this.lblLevel);
            this.Controls.Add(this.lblTitel);
            this.Controls.Add(this.btnStartGame);
            this.Controls.Add(this.pBGameWon);
            this.Controls.Add(this.pBGameOver);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximumSize = new System.Drawing.Size(773, 768);
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(773, 768);
            this.Name = "Form1";
            this.Text = "Minesweeper";
            this.levelsLayout.ResumeLayout(false);
            this.levelsLayout.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pBGameOver)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pBGameWon)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Button btnStartGame;
        private System.Windows.Forms.RadioButton radioBBeginner;
        private System.Windows.Forms.RadioButton radioBIntermediate;
        private System.Windows.Forms.RadioButton radioBPro;
        private System.Windows.Forms.Label lblTitel;
        private System.Windows.Forms.Label lblLevel;
        private System.Windows.Forms.Button btnRestart;
        private System.Windows.Forms.TextBox txtBLife;
        private System.Windows.Forms.Label lblLife;
        private System.Windows.Forms.Label lblTimer;
        private System.Windows.Forms.Label lblTimerTxt;
        private System.Windows.Forms.FlowLayoutPanel levelsLayout;
        private System.Windows.Forms.Timer timer2;
        private System.Windows.Forms.Button btnHome;
        private System.Windows.Forms.PictureBox pBGameOver;
        private System.Windows.Forms.PictureBox pBGameWon;
        private System.Windows.Forms.Label lblopenFields;
        private System.Windows.Forms.Label lblopenFieldss;
        private System.Windows.Forms.Label lblMines;
        private System.Windows.Forms.Label lblMiness;
        private System.Windows.Forms.Label lblclosedField;
        private System.Windows.Forms.Label lblclosedFields;
    }
}

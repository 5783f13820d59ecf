using System;
using System.Drawing;
using System.Windows.Forms;

namespace Minesweeper
{
    /// <summary>
    /// provides the graphical part of the game
    /// 
    /// </summary>
    public partial class Playarea : Form
    {
        #region Variables

        Engine engine;
        Panel playarea;
        /// <summary>
        /// This is 0 when the custom constructor was used; New Game relies on that to rebuild a
        /// custom board.
        /// </summary>
        int difficulty;
        /// <summary>
        /// These are kept only for rebuilding a custom board. They hold the requested values,
        /// before Engine caps them.
        /// </summary>
        int mine;
        int column;
        int row;
        #endregion
        
        /// <summary>
        /// prepare length and width, sets difficulty engine
        /// </summary>
        /// <param name="difficulty"></param>
        public Playarea(int difficulty)
        {
            this.difficulty = difficulty;
            //predefined coding
            //contains the gui object label
            InitializeComponent();
            //create new panel wich the place for the game
            playarea = new Panel();
            //set start size
            playarea.Size = new System.Drawing.Size(400, 400);
            //linkt the playfield to this form
            Controls.Add(playarea);
            //creats a new engine
            engine = new Engine(difficulty);
            //prepare it
            engine.Prepare(playarea, label1);
            //adeopt size of programm to the size of playfield
            switch (difficulty)
            {
                // Level 1 keeps the designer minimum of 800 x 500. Here the size is set after
                // Prepare, so SizeChanged already finds an engine.
                case 1:
                    break;
                case 2:
                    base.Size = new Size(500, 500);
                    MinimumSize = Size;
                    break;
                case 3:
                    base.Size = new Size(1400, 700);
                    MinimumSize = Size;
                    break;
                default:
                    break;
            }
            //adopt size of playfield to size of form
            playarea.Visible = false;
            // The panel takes half the form width and four fifths of its height: 800 x 500 gives
            // 400 x 400, and 1400 x 700 gives 700 x 560. It is hidden meanwhile so the board is
            // not drawn at an intermediate size.
            playarea.Size = new Size(400 * Width / 800, 400 * Height / 500);
            engine.Resize(playarea);
            playarea.Visible = true;

        }

        /// <summary>
        /// prepare length and width size
        /// </summary>
        /// <param name="column"></param>
        /// <param name="row"></param>
        /// <param name="mine"></param>
        public Playarea(int column, int row, int mine)
        {
            this.mine = mine;
            this.row = row;
            this.column = column;
            //predefined coding
            //contains the gui object label
            InitializeComponent();
            //create new panel on wich the playfield is mapped
            playarea = new Panel();
            //set size of programm to minimum x-size of playfield and height the same as the difficulty default
            base.Size = new Size(column * 50, 700);
            // 50 pixels per requested column, so 20 columns give 1000. The result becomes the
            // minimum form size.
            MinimumSize = Size;
            //add playfield to programm
            Controls.Add(playarea);
            //creats a new engine
            engine = new Engine(column, row, mine);
            //prepare it
            engine.Prepare(playarea, label1);
            //adopt size of playfield to size of form
            playarea.Visible = false;
            playarea.Size = new Size(400 * Width / 800, 400 * Height / 500);
            engine.Resize(playarea);
            playarea.Visible = true;

        }

        /// <summary>
        /// resize playarea on end of resize
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Playarea_ResizeEnd(object sender, EventArgs e)
        {
            playarea.Visible = false;
            playarea.Size = new Size(400 * Width / 800, 400 * Height / 500);
            engine.Resize(playarea);
            playarea.Visible = true;

        }

        /// <summary>
        /// resizes playarea after its maximization or restauration
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Playarea_SizeChanged(object sender, EventArgs e)
        {
            // In the custom constructor the form size is set before the engine exists, so this can
            // run with engine null. The exception is swallowed, and the sizing is done again later
            // in the constructor.
            try
            {
                //detects if form is maximized, than resize playfield
                if (WindowState == FormWindowState.Maximized)
                {
                    playarea.Visible = false;
                    // Maximized uses the primary screen's size; 1920 x 1080 gives 960 x 864.
                    playarea.Size = new Size(400 * (Screen.PrimaryScreen.Bounds.Width) / 800, 400 * Screen.PrimaryScreen.Bounds.Height / 500);
                    engine.Resize(playarea);
                    playarea.Visible = true;

                }//detects if form is resizeded, than resize playfield
                else if (WindowState == FormWindowState.Normal)
                {
                    playarea.Visible = false;
                    playarea.Size = new Size(400 * Width / 800, 400 * Height / 500);
                    engine.Resize(playarea);
                    playarea.Visible = true;
                }
            }
            catch(Exception) { }
            
        }
        /// <summary>
        /// restart game on same playfield
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void restartToolStripMenuItem_Click_1(object sender, EventArgs e)
        {
            // Keeps the mine layout; only the uncovered cells are cleared.
            engine.Reset();
        }

        /// <summary>
        /// creats a new game
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void newGameToolStripMenuItem_Click_1(object sender, EventArgs e)
        {
            //playarea
            playarea.Visible = false;
            // Removes the old board's buttons. Prepare then builds a fresh table in the same panel
            // at its current size.
            for (int i = playarea.Controls.Count - 1; i >= 0; i--) playarea.Controls[i].Dispose();
            playarea.Controls.Clear();
            Controls.Add(playarea);
            engine.timer.Stop();
            
            //checks what kind of playarea should creat
            if (difficulty != 0)
            {
                // A difficulty of 0 marks a custom board.
                engine = new Engine(difficulty);
                engine.Prepare(playarea, label1);
            }
            else
            {
                engine = new Engine(column,row,mine);
                engine.Prepare(playarea, label1);
            }
            playarea.Visible = true;
            
        }

        /// <summary>
        /// closes the game
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void menueToolStripMenuItem_Click_1(object sender, EventArgs e)
        {
            Close();
        }
    }
}

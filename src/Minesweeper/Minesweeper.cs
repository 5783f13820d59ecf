/*
 * Runs a Minesweeper game in a PascalABC graphics window. A static class holds the board as a grid
 * of cell records, each tied to an on-screen picture, along with the buttons, status boxes, skin
 * pictures and a timer. Mouse clicks drive play: the first left click places mines outside the 3×3
 * area around it and counts neighbours, later left clicks open squares through a stack-based flood
 * fill or chord around numbers, and right clicks cycle flag and question marks. After each left
 * click Win and Lose may set gameover, FinalScreen marks the mines, and SmoothRedraw repaints the
 * grid in a sweep that starts from the window edge nearest the click. Drawing is locked, so every
 * visible change is followed by an explicit redraw call.
 */
using System;
using GraphABC;
using ABCObjects;
namespace Minesweeper
{
  /// <summary>
  /// State of one board square. neig is the count of mines among its up to eight neighbours and is
  /// only ever filled for non-mine squares, so an opened mine shows the blank opened picture until
  /// Lose swaps in the exploded one.
  /// </summary>
  public struct cell
  {
    public PictureABC image;
    public bool mine;
    public bool flag;
    public bool query;
    public bool opened;
    public byte neig;
    public cell(PictureABC image, bool mine, bool flag, bool query, bool opened, byte neig)
    {
      this.image = image;
      this.mine = mine;
      this.flag = flag;
      this.query = query;
      this.opened = opened;
      this.neig = neig;
    }
    /// <summary>
    /// Resets the square to an unused state; InitWindow and ResizeWindow call this on every element
    /// of a new grid before attaching pictures.
    /// </summary>
    public void Clear()
    {
      this.image = null;
      this.mine = false;
      this.flag = false;
      this.query = false;
      this.opened = false;
      this.neig = 0;
    }
  }
}
namespace Stack
{
  /// <summary>
  /// Link in the pointer-based stack that Open uses for squares still to expand; Minesweeper.stack
  /// points at the top, and ClearExit passes the chain to Stack.Stack.Delete.
  /// </summary>
  public unsafe struct node
  {
    public int x;
    public int y;
    public node* next;
  }
}
namespace Minesweeper
{
  public unsafe class Minesweeper
  {
    /// <summary>
    /// Indexed [column, row] and sized sizeX × sizeY; the board is replaced whenever ResizeWindow
    /// changes the dimensions.
    /// </summary>
    public static cell[,] field;
    public static byte sizeX;
    public static byte sizeY;
    /// <summary>
    /// sizeXc, sizeYc and minesc describe the custom board read from custom.ini; InitModule clamps
    /// them and the Custom button applies them.
    /// </summary>
    public static byte sizeXc;
    public static byte sizeYc;
    /// <summary>
    /// Open drains this until it is empty again, so it holds nothing between calls.
    /// </summary>
    public static Stack.node* stack;
    public static ushort mines;
    public static ushort minesc;
    /// <summary>
    /// Counts timer ticks since the current game was shown; NewGame and RestartGame reset it to 0.
    /// </summary>
    public static ushort time;
    /// <summary>
    /// True until the first left click of a game, which places the mines so that square and its
    /// neighbours are never mines.
    /// </summary>
    public static bool first_step;
    /// <summary>
    /// Set by Win or Lose. While it is true, board clicks and ChangeSkin are ignored, but the menu
    /// buttons still respond.
    /// </summary>
    public static bool gameover;
    /// <summary>
    /// mines_str holds the formatted mine count, set by NewGame and reused by RestartGame and right
    /// clicks; temp_str is scratch space for each Str conversion.
    /// </summary>
    public static string mines_str;
    public static string temp_str;
    /// <summary>
    /// Skin directory prefix, ending in a slash, that is put in front of every image file name.
    /// </summary>
    public static string folder;
    public static RectangleABC NewG;
    public static RectangleABC RestartG;
    public static RectangleABC Skin;
    public static RectangleABC Beginner;
    public static RectangleABC Intermediate;
    public static RectangleABC Expert;
    public static RectangleABC Custom;
    public static RectangleABC TimerBox;
    public static RectangleABC InfoBox;
    public static RectangleABC FlagBox;
    /// <summary>
    /// Shared pictures that squares switch between with ChangePicture. ChangePictures reloads these
    /// same objects from a new folder, and ChangeSkin then reapplies them through UpdateStatus.
    /// </summary>
    public static Picture closed;
    public static Picture opened;
    public static Picture flag;
    public static Picture query;
    public static Picture mine;
    public static Picture exploded;
    public static Picture tick;
    public static Picture wrong;
    public static Picture one;
    public static Picture two;
    public static Picture three;
    public static Picture four;
    public static Picture five;
    public static Picture six;
    public static Picture seven;
    public static Picture eight;
    public static PABCSystem.Text settings;
    public static Timers.Timer objTimer;
    public const string font = "Segoe UI";
    /// <summary>
    /// Side of a square in pixels. The board starts 40 px down, below two rows of 20 px buttons,
    /// and leaves a 20 px status strip at the bottom, so the window is sizeY*35+60 high.
    /// </summary>
    public const int size_of_cell = 35;
    public static void TimerProc()
    {
      // Called on each tick of objTimer, which InitFile creates with 1000 and this method. Only
      // the timer box is repainted, because drawing is locked.
      time = (ushort)(time + 1);
      PABCSystem.PABCSystem.Str(time, ref temp_str);
      TimerBox.Text = "Time " + temp_str;
      TimerBox.RedrawNow();
    }
    public static void SmoothRedraw(int x, int y)
    {
      byte k;
      byte l;
      byte key;
      
      // Splits the board into four quadrants by whole-number division of the click position by half
      // the board width; for a 16-wide board the half is 280 px, so x=300 gives k=1. The vertical half
      // includes the 40 px top bar.
      k = (byte)PABCSystem.PABCSystem.Round(x / PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 2.0));
      l = (byte)PABCSystem.PABCSystem.Round(y / PABCSystem.PABCSystem.Round((sizeY * Minesweeper.size_of_cell + 40) / 2.0));
      key = 0;
      // Each quadrant compares the distances to its two nearest window edges and picks a sweep
      // starting at the closer one: 1 from the left, 2 from the right, 3 from the top, 4 from the
      // bottom. On a 16×16 board, a click at (50, 200) falls in the top-left quadrant and is
      // nearer the left edge, so key becomes 1.
      if (k == 0 && l == 0)
      {
        if (x < y)
          key = 1;
        else
          key = 3;
      }
      else if (k == 1 && l == 0)
      {
        if (GraphABC.GraphABC.Window().Width - x < y)
          key = 2;
        else
          key = 3;
      }
      else if (k == 1 && l == 1)
      {
        if (GraphABC.GraphABC.Window().Width - x < GraphABC.GraphABC.Window().Height - 60 - y)
          key = 2;
        else
          key = 4;
      }
      else if (k == 0 && l == 1)
      {
        if (x < GraphABC.GraphABC.Window().Height - 60 - y)
          key = 1;
        else
          key = 4;
      }
      // If no quadrant branch matched, key stays 0 and no square is repainted.
      switch (key)
      {
        case 1:
        // Cases 1 and 2 walk column by column and cases 3 and 4 walk row by row, so the repaint
        // spreads from the chosen edge.
        for (int i = 0; i < sizeX; i++)
        for (int j = 0; j < sizeY; j++)
        field[i, j].image.RedrawNow();
        break;
        case 2:
        for (int i = sizeX - 1; i >= 0; i--)
        for (int j = sizeY - 1; j >= 0; j--)
        field[i, j].image.RedrawNow();
        break;
        case 3:
        for (int j = 0; j < sizeY; j++)
        for (int i = 0; i < sizeX; i++)
        field[i, j].image.RedrawNow();
        break;
        case 4:
        for (int j = sizeY - 1; j >= 0; j--)
        for (int i = sizeX - 1; i >= 0; i--)
        field[i, j].image.RedrawNow();
        break;
      }//case
    }
    /// <summary>
    /// Draws from 0..range-1 until the value is more than one away from exc. For exc = 4 the values
    /// 3, 4 and 5 are rejected. For exc = 0, exc - 1 is computed as the int -1 and never matches,
    /// so only 0 and 1 are rejected.
    /// </summary>
    public static byte RandomExc(byte range, byte exc)
    {
      byte ret;
      bool check;
      
      do
      {
        ret = (byte)PABCSystem.PABCSystem.Random(range);
        check = !((ret == exc - 1) | (ret == exc) | (ret == exc + 1));
      }
      while (!check);
      return ret;
    }
    /// <summary>
    /// Places exactly mines mines, none inside the 3×3 block around (excX, excY). If the drawn
    /// column is within one of excX, the row is drawn away from excY; if the row still lands within
    /// one of excY, the column is redrawn away from excX. The do-while redraws positions that
    /// already hold a mine, so enough free squares must exist, and all mine flags must be cleared
    /// first, which MouseClick does with ResetField.
    /// </summary>
    public static void SetMines(byte excX, byte excY)
    {
      byte ranX;
      byte ranY;
      
      for (int i = 1; i <= mines; i++)
      {
        do
        {
          ranX = (byte)PABCSystem.PABCSystem.Random(sizeX);
          if ((ranX == excX - 1) | (ranX == excX) | (ranX == excX + 1))
            ranY = RandomExc(sizeY, excY);
          else
            ranY = (byte)PABCSystem.PABCSystem.Random(sizeY);
          if ((ranY == excY - 1) | (ranY == excY) | (ranY == excY + 1))
            ranX = RandomExc(sizeX, excX);
        }
        while (field[ranX, ranY].mine);
        field[ranX, ranY].mine = true;
      }//for
    }
    public static byte CalculateNeibFlags(byte x, byte y)
    {
      byte cnt;
      sbyte i;
      sbyte j;
      byte ti;
      byte tj;
      
      cnt = 0;
      for (i = -1; i <= 1; i++)
      {
        // The byte cast wraps offsets below zero: x = 0 with i = -1 gives 255, which fails ti <
        // sizeX, so off-board columns are skipped; the same bounds check is used in the other 3×3
        // loops.
        ti = (byte)(x + i);
        
        for (j = -1; j <= 1; j++)
        {
          tj = (byte)(y + j);
          // When MouseClick calls this, the centre square is opened, and opened squares never
          // carry a flag, so only the neighbours add to the count.
          if (ti >= 0 && ti < sizeX && tj >= 0 && tj < sizeY)
          if (field[ti, tj].flag)
            cnt = (byte)(cnt + 1);
          
        }//for
        
      }//for
      
      return cnt;
    }
    /// <summary>
    /// Total number of flags, shown as "Flags n/m"; it can exceed the mine count because right
    /// clicks do not limit flagging.
    /// </summary>
    public static ushort CalculateFlags()
    {
      ushort cnt;
      
      cnt = 0;
      for (int i = 0; i < sizeX; i++)
      for (int j = 0; j < sizeY; j++)
      if (field[i, j].flag)
        cnt = (ushort)(cnt + 1);
      
      return cnt;
    }
    /// <summary>
    /// Gives every opened mine the exploded picture and sets gameover if at least one exists; the
    /// return value tells MouseClick to show the losing screen.
    /// </summary>
    public static bool Lose()
    {
      bool ret;
      
      ret = false;
      for (int i = 0; i < sizeX; i++)
      for (int j = 0; j < sizeY; j++)
      if (field[i, j].mine & field[i, j].opened)
      {
        ret = true;
        field[i, j].image.ChangePicture(exploded);
      }
      if (ret)
        gameover = true;
      return ret;
    }
    /// <summary>
    /// The game is won once every non-mine square is opened, whatever the flags are; the scan stops
    /// at the first closed safe square.
    /// </summary>
    public static bool Win()
    {
      bool allok;
      
      allok = true;
      for (int i = 0; i < sizeX && allok; i++)
      for (int j = 0; j < sizeY && allok; j++)
      if (!field[i, j].opened & !field[i, j].mine)
        allok = false;
      
      if (allok)
        gameover = true;
      return allok;
    }
    /// <summary>
    /// Sets a square's picture from its state alone, without repainting, so callers must redraw. A
    /// closed square shows its flag ahead of its question mark; an opened one shows the number
    /// picture for neig 1–8 or the blank opened picture for 0.
    /// </summary>
    public static void UpdateStatus(byte x, byte y)
    {
      if (!field[x, y].opened)
      {
        if (field[x, y].flag)
          field[x, y].image.ChangePicture(flag);
        else
        if (field[x, y].query)
          field[x, y].image.ChangePicture(query);
        else
          field[x, y].image.ChangePicture(closed);
      }
      else
      switch (field[x, y].neig)
      {
        case 0:
        field[x, y].image.ChangePicture(opened);
        return;
        case 1:
        field[x, y].image.ChangePicture(one);
        return;
        case 2:
        field[x, y].image.ChangePicture(two);
        return;
        case 3:
        field[x, y].image.ChangePicture(three);
        return;
        case 4:
        field[x, y].image.ChangePicture(four);
        return;
        case 5:
        field[x, y].image.ChangePicture(five);
        return;
        case 6:
        field[x, y].image.ChangePicture(six);
        return;
        case 7:
        field[x, y].image.ChangePicture(seven);
        return;
        case 8:
        field[x, y].image.ChangePicture(eight);
        return;
      }//case
    }
    /// <summary>
    /// Inside this method the parameters flag and mine hide the static pictures of the same names.
    /// NewGame passes (true, true), RestartGame passes (true, false) to keep the layout, and the
    /// first click passes (false, true) to keep marks while the mines are re-placed; every square
    /// is closed and its picture reset in all cases.
    /// </summary>
    public static void ResetField(bool flag, bool mine)
    {
      for (int i = 0; i < sizeX; i++)
      for (int j = 0; j < sizeY; j++)
      {
        if (flag)
        {
          field[i, j].flag = false;
          field[i, j].query = false;
        }
        if (mine)
        {
          field[i, j].mine = false;
          field[i, j].neig = 0;
        }
        field[i, j].opened = false;
        UpdateStatus((byte)i, (byte)j);
      }//for
    }
    /// <summary>
    /// Adds to neig rather than setting it, so every neig must be 0 beforehand, which
    /// ResetField(false, true) ensures on the first click. Mine squares are skipped, so their own
    /// neig stays 0 and no square ever counts itself.
    /// </summary>
    public static void CalculateNeighborMines()
    {
      sbyte i;
      sbyte j;
      byte ti;
      byte tj;
      
      for (int x = 0; x < sizeX; x++)
      for (int y = 0; y < sizeY; y++)
      if (!field[x, y].mine)
      {
        for (i = -1; i <= 1; i++)
        {
          ti = (byte)(x + i);
          
          for (j = -1; j <= 1; j++)
          {
            tj = (byte)(y + j);
            if (ti >= 0 && ti < sizeX && tj >= 0 && tj < sizeY)
            if (field[ti, tj].mine)
              field[x, y].neig = (byte)(field[x, y].neig + 1);
            
          }//for
          
        }//for
      }
    }
    public static void NewGame()
    {
      // The clock is stopped while the board is cleared and started again at the end, so it counts
      // from 0 once the new board is shown.
      objTimer.Stop();
      ResetField(true, true);
      first_step = true;
      gameover = false;
      time = 0;
      InfoBox.Text = "";
      // The mine count is formatted only here, because ResizeWindow may have changed mines before
      // calling NewGame.
      PABCSystem.PABCSystem.Str(mines, ref mines_str);
      PABCSystem.PABCSystem.Str(CalculateFlags(), ref temp_str);
      FlagBox.Text = "Flags " + temp_str + "/" + mines_str;
      PABCSystem.PABCSystem.Str(time, ref temp_str);
      TimerBox.Text = "Time " + temp_str;
      // A random point gives the fresh board a random sweep direction; mines are not placed until
      // the first left click.
      SmoothRedraw(PABCSystem.PABCSystem.Random(sizeX * Minesweeper.size_of_cell), PABCSystem.PABCSystem.Random(sizeY * Minesweeper.size_of_cell + 41));
      ABCObjects.ABCObjects.RedrawObjects();
      objTimer.Start();
    }
    /// <summary>
    /// True if any square in the 3×3 block is a mine without a flag; both loops stop at the first
    /// hit. MouseClick calls this once the flag count already matches the number, to separate a
    /// correct chord from one with a misplaced flag.
    /// </summary>
    public static bool NeibNonFlagedMine(byte x, byte y)
    {
      bool ret;
      sbyte i;
      sbyte j;
      byte ti;
      byte tj;
      
      ret = false;
      for (i = -1; i <= 1 && !ret; i++)
      {
        ti = (byte)(x + i);
        
        for (j = -1; j <= 1 && !ret; j++)
        {
          tj = (byte)(y + j);
          if (ti >= 0 && ti < sizeX && tj >= 0 && tj < sizeY)
          if (field[ti, tj].mine & !field[ti, tj].flag)
            ret = true;
          
        }//for
        
      }//for
      
      return ret;
    }
    /// <summary>
    /// Like NewGame but keeps mine and neig, so the same layout is replayed with marks cleared.
    /// first_step is left unchanged, so mines are not re-placed if they already exist, and
    /// mines_str is still current.
    /// </summary>
    public static void RestartGame()
    {
      objTimer.Stop();
      ResetField(true, false);
      gameover = false;
      time = 0;
      InfoBox.Text = "";
      PABCSystem.PABCSystem.Str(CalculateFlags(), ref temp_str);
      FlagBox.Text = "Flags " + temp_str + "/" + mines_str;
      PABCSystem.PABCSystem.Str(time, ref temp_str);
      TimerBox.Text = "Time " + temp_str;
      SmoothRedraw(PABCSystem.PABCSystem.Random(sizeX * Minesweeper.size_of_cell), PABCSystem.PABCSystem.Random(sizeY * Minesweeper.size_of_cell + 41));
      ABCObjects.ABCObjects.RedrawObjects();
      objTimer.Start();
    }
    /// <summary>
    /// Builds the sixteen shared pictures from folder; this must run before InitWindow, which gives
    /// every square the closed picture.
    /// </summary>
    public static void CreatePictures()
    {
      closed = new Picture(folder + "closed.png");
      opened = new Picture(folder + "opened.png");
      flag = new Picture(folder + "flag.png");
      query = new Picture(folder + "query.png");
      mine = new Picture(folder + "mine.png");
      exploded = new Picture(folder + "exploded.png");
      tick = new Picture(folder + "tick.png");
      wrong = new Picture(folder + "wrong.png");
      one = new Picture(folder + "1.png");
      two = new Picture(folder + "2.png");
      three = new Picture(folder + "3.png");
      four = new Picture(folder + "4.png");
      five = new Picture(folder + "5.png");
      six = new Picture(folder + "6.png");
      seven = new Picture(folder + "7.png");
      eight = new Picture(folder + "8.png");
    }
    /// <summary>
    /// Reloads the same sixteen objects in place from the current folder.
    /// </summary>
    public static void ChangePictures()
    {
      closed.Load(folder + "closed.png");
      opened.Load(folder + "opened.png");
      flag.Load(folder + "flag.png");
      query.Load(folder + "query.png");
      mine.Load(folder + "mine.png");
      exploded.Load(folder + "exploded.png");
      tick.Load(folder + "tick.png");
      wrong.Load(folder + "wrong.png");
      one.Load(folder + "1.png");
      two.Load(folder + "2.png");
      three.Load(folder + "3.png");
      four.Load(folder + "4.png");
      five.Load(folder + "5.png");
      six.Load(folder + "6.png");
      seven.Load(folder + "7.png");
      eight.Load(folder + "8.png");
    }
    /// <summary>
    /// The fixed 560×620 window matches the default 16×16 board: 16·35 = 560 wide and 16·35 + 60 =
    /// 620 high, and the widths 187 and 140 are its thirds and quarters rounded.
    /// </summary>
    public static void InitWindow()
    {
      cell[,] nf;
      
      GraphABC.GraphABC.SetWindowSize(560, 620);
      GraphABC.GraphABC.Window().Fill(folder + "background.png");
      GraphABC.GraphABC.Redraw();
      GraphABC.GraphABC.CenterWindow();
      NewG = new RectangleABC(0, 0, 187, 20, System.Drawing.Color.Transparent);
      NewG.FontName = font;
      NewG.Text = "New Game";
      NewG.FontColor = System.Drawing.Color.White;
      NewG.TextScale = 1.0;
      NewG.Bordered = false;
      RestartG = new RectangleABC(187, 0, 187, 20, System.Drawing.Color.Transparent);
      RestartG.FontName = font;
      RestartG.Text = "Restart Game";
      RestartG.FontColor = System.Drawing.Color.White;
      RestartG.TextScale = 1.0;
      RestartG.Bordered = false;
      Skin = new RectangleABC(373, 0, 186, 20, System.Drawing.Color.Transparent);
      Skin.FontName = font;
      Skin.Text = "Skin";
      Skin.FontColor = System.Drawing.Color.White;
      Skin.TextScale = 1.0;
      Skin.Bordered = false;
      Beginner = new RectangleABC(0, 20, 140, 20, System.Drawing.Color.Transparent);
      Beginner.FontName = font;
      Beginner.Text = "Beginner";
      Beginner.FontColor = System.Drawing.Color.White;
      Beginner.TextScale = 1.0;
      Beginner.Bordered = false;
      Intermediate = new RectangleABC(140, 20, 140, 20, System.Drawing.Color.Transparent);
      Intermediate.FontName = font;
      Intermediate.Text = "Intermediate";
      Intermediate.FontColor = System.Drawing.Color.White;
      Intermediate.TextScale = 1.0;
      Intermediate.Bordered = false;
      Expert = new RectangleABC(280, 20, 140, 20, System.Drawing.Color.Transparent);
      Expert.FontName = font;
      Expert.Text = "Expert";
      Expert.FontColor = System.Drawing.Color.White;
      Expert.TextScale = 1.0;
      Expert.Bordered = false;
      Custom = new RectangleABC(420, 20, 140, 20, System.Drawing.Color.Transparent);
      Custom.FontName = font;
      Custom.Text = "Custom";
      Custom.FontColor = System.Drawing.Color.White;
      Custom.TextScale = 1.0;
      Custom.Bordered = false;
      TimerBox = new RectangleABC(0, 600, 187, 20, System.Drawing.Color.Transparent);
      TimerBox.FontName = font;
      TimerBox.FontColor = System.Drawing.Color.White;
      TimerBox.TextScale = 1.0;
      TimerBox.Bordered = false;
      InfoBox = new RectangleABC(187, 600, 187, 20, System.Drawing.Color.Transparent);
      InfoBox.FontName = font;
      InfoBox.FontStyle = GraphABC.FontStyleType.fsBold;
      InfoBox.TextScale = 1.0;
      InfoBox.Bordered = false;
      FlagBox = new RectangleABC(373, 600, 186, 20, System.Drawing.Color.Transparent);
      FlagBox.FontName = font;
      FlagBox.FontColor = System.Drawing.Color.White;
      FlagBox.TextScale = 1.0;
      FlagBox.Bordered = false;
      // A cleared grid of the current size becomes field through CopyWithSize, and then each
      // square gets a picture at (35·i, 35·j + 40).
      nf = new cell[sizeX, sizeY];
      
      for (int i = 0; i < sizeX; i++)
      for (int j = 0; j < sizeY; j++)
      nf[i, j].Clear();
      
      field = (cell[,])PABCSystem.PABCSystem.CopyWithSize(field, nf);
      
      for (int i = 0; i < sizeX; i++)
      for (int j = 0; j < sizeY; j++)
      field[i, j].image = new PictureABC(size_of_cell * i, size_of_cell * j + 40, closed);
      ABCObjects.ABCObjects.RedrawObjects();
    }
    /// <summary>
    /// The old square pictures are destroyed while sizeX and sizeY still describe the old grid, and
    /// only then are the new sizes stored. A 9-wide board is 315 px, giving thirds of 105 and
    /// quarters of Round(78.75) = 79.
    /// </summary>
    public static void ResizeWindow(byte x, byte y, ushort m)
    {
      cell[,] nf;
      
      for (int i = 0; i < sizeX; i++)
      for (int j = 0; j < sizeY; j++)
      field[i, j].image.Destroy();
      sizeX = x;
      sizeY = y;
      mines = m;
      nf = new cell[sizeX, sizeY];
      
      for (int i = 0; i < sizeX; i++)
      for (int j = 0; j < sizeY; j++)
      nf[i, j].Clear();
      
      field = (cell[,])PABCSystem.PABCSystem.CopyWithSize(field, nf);
      GraphABC.GraphABC.SetWindowSize(sizeX * Minesweeper.size_of_cell, sizeY * Minesweeper.size_of_cell + 60);
      GraphABC.GraphABC.Window().Fill(folder + "background.png");
      GraphABC.GraphABC.Redraw();
      GraphABC.GraphABC.CenterWindow();
      NewG.Width = PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 3.0);
      RestartG.Left = PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 3.0);
      RestartG.Width = PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 3.0);
      Skin.Left = sizeX * Minesweeper.size_of_cell - PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 3.0);
      Skin.Width = PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 3.0);
      Beginner.Width = PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 4.0);
      // Intermediate starts one quarter in (half minus a quarter), Expert at the half, and Custom
      // at the width minus a quarter; Skin and FlagBox end flush with the right edge.
      Intermediate.Left = PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 2.0 - sizeX * Minesweeper.size_of_cell / 4.0);
      Intermediate.Width = PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 4.0);
      Expert.Left = PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 2.0);
      Expert.Width = PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 4.0);
      Custom.Left = PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell - sizeX * Minesweeper.size_of_cell / 4.0);
      Custom.Width = PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 4.0);
      // The status boxes move to the 20 px strip just below the board, at sizeY·35 + 40.
      TimerBox.Top = sizeY * Minesweeper.size_of_cell + 40;
      TimerBox.Width = PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 3.0);
      InfoBox.Left = PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 3.0);
      InfoBox.Top = sizeY * Minesweeper.size_of_cell + 40;
      InfoBox.Width = PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 3.0);
      FlagBox.Left = sizeX * Minesweeper.size_of_cell - PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 3.0);
      FlagBox.Top = sizeY * Minesweeper.size_of_cell + 40;
      FlagBox.Width = PABCSystem.PABCSystem.Round(sizeX * Minesweeper.size_of_cell / 3.0);
      ABCObjects.ABCObjects.RedrawObjects();
      for (int i = 0; i < sizeX; i++)
      for (int j = 0; j < sizeY; j++)
      field[i, j].image = new PictureABC(size_of_cell * i, size_of_cell * j + 40, closed);
      ABCObjects.ABCObjects.RedrawObjects();
      // Starts a fresh game on the resized board, which also updates mines_str for the new count.
      NewGame();
    }
    /// <summary>
    /// Registered as the window's close handler and also called from KeyDown on Escape. It drops
    /// the pictures, controls, timer and grid, and frees the stack chain.
    /// </summary>
    public static void ClearExit()
    {
      closed = null;
      opened = null;
      flag = null;
      query = null;
      mine = null;
      exploded = null;
      tick = null;
      wrong = null;
      one = null;
      two = null;
      three = null;
      four = null;
      five = null;
      six = null;
      seven = null;
      eight = null;
      NewG = null;
      RestartG = null;
      Skin = null;
      Beginner = null;
      Intermediate = null;
      Expert = null;
      Custom = null;
      TimerBox = null;
      InfoBox = null;
      FlagBox = null;
      objTimer = null;
      field = null;
      Stack.Stack.Delete(ref stack);
    }
    /// <summary>
    /// Toggles between the two skin folders and reapplies every square's picture. While gameover is
    /// set it does nothing, because running UpdateStatus then would replace the tick, wrong and
    /// exploded marks.
    /// </summary>
    public static void ChangeSkin()
    {
      if (!gameover)
      {
        if (folder == "deep_green/")
          folder = "royal_blue/";
        else
        if (folder == "royal_blue/")
          folder = "deep_green/";
        GraphABC.GraphABC.Window().Fill(folder + "background.png");
        ChangePictures();
        for (int i = 0; i < sizeX; i++)
        for (int j = 0; j < sizeY; j++)
        UpdateStatus((byte)i, (byte)j);
        GraphABC.GraphABC.Redraw();
        ABCObjects.ABCObjects.RedrawObjects();
      }
    }
    public static void KeyDown(int key)
    {
      switch (key)
      {
        // Key code 27 is Escape; it cleans up and halts the program.
        case 27:
        ClearExit();
        PABCSystem.PABCSystem.Halt();
        break;
      }//case
    }
    /// <summary>
    /// Does nothing on opened or flagged squares. Opening a square sets opened before any push, so
    /// each square enters the stack at most once. Only blank non-mine squares are expanded, and
    /// blanks have no mine neighbours, so the fill never opens a mine and stops at numbered
    /// squares.
    /// </summary>
    public static void Open(byte x, byte y)
    {
      byte ti;
      byte tj;
      sbyte i;
      sbyte j;
      
      if (!field[x, y].opened & !field[x, y].flag)
      {
        field[x, y].opened = true;
        UpdateStatus(x, y);
        if (field[x, y].neig == 0 & !field[x, y].mine)
        Stack.Stack.PushTwo(x, y, ref stack);
        // Each pass opens the closed, unflagged neighbours of the current (x, y) and pushes the
        // blank ones.
        while (!Stack.Stack.Empty(stack))
        {
          for (i = -1; i <= 1; i++)
          {
            ti = (byte)(x + i);
            
            for (j = -1; j <= 1; j++)
            {
              tj = (byte)(y + j);
              if (ti >= 0 && ti < sizeX && tj >= 0 && tj < sizeY)
              if (field[ti, tj].neig >= 0 & !field[ti, tj].opened & !field[ti, tj].flag)
                {
                  field[ti, tj].opened = true;
                  UpdateStatus(ti, tj);
                  if (field[ti, tj].neig == 0 & !field[ti, tj].mine)
                  Stack.Stack.PushTwo(ti, tj, ref stack);
                }
              
            }//for
            
          }//for
          // The two pops load the next square to expand into x and y. The starting pair lies
          // deepest, so it is popped last, and the loop then ends because the stack is empty.
          x = (byte)Stack.Stack.Pop(ref stack);
          y = (byte)Stack.Stack.Pop(ref stack);
        }
      }
    }
    /// <summary>
    /// Stops the clock. On a loss, correct flags get a tick, wrong flags get a cross and unflagged
    /// hidden mines are revealed, while opened mines keep the exploded picture from Lose. Only
    /// InfoBox is repainted here; the caller's SmoothRedraw shows the squares.
    /// </summary>
    public static void FinalScreen(bool win)
    {
      objTimer.Stop();
      if (!win)
      {
        InfoBox.Text = "You Lose!";
        InfoBox.FontColor = System.Drawing.Color.Red;
        for (int i = 0; i < sizeX; i++)
        for (int j = 0; j < sizeY; j++)
        {
          if (field[i, j].mine && field[i, j].flag && !field[i, j].opened)
            field[i, j].image.ChangePicture(tick);
          else
          if (field[i, j].flag & !field[i, j].mine & !field[i, j].opened)
            field[i, j].image.ChangePicture(wrong);
          else
          if (field[i, j].mine & !field[i, j].opened)
            field[i, j].image.ChangePicture(mine);
        }//for
      }
      else
      {
        InfoBox.Text = "You Win!";
        InfoBox.FontColor = System.Drawing.Color.Lime;
        for (int i = 0; i < sizeX; i++)
        for (int j = 0; j < sizeY; j++)
        if (field[i, j].mine)
          field[i, j].image.ChangePicture(tick);
      }
      InfoBox.RedrawNow();
    }
    public static void MouseClick(int x, int y, int mb)
    {
      byte ti;
      byte tj;
      sbyte i;
      sbyte j;
      byte cellX;
      byte cellY;
      
      // Board clicks count only in the band 40 ≤ y < sizeY·35 + 40; for example, y = 110 maps to
      // row (110 − 40) / 35 = 2.
      if (!gameover & y >= 40 & y < sizeY * Minesweeper.size_of_cell + 40)
      {
        cellX = (byte)(x / Minesweeper.size_of_cell);
        cellY = (byte)((y - 40) / Minesweeper.size_of_cell);
        // Button 1 opens squares and is ignored on flagged ones.
        if (mb == 1 & !field[cellX, cellY].flag)
        {
          // On the first click the mines are placed around this square, keeping any existing
          // marks.
          if (first_step)
          {
            ResetField(false, true);
            SetMines(cellX, cellY);
            CalculateNeighborMines();
            first_step = false;
          }
          if (!field[cellX, cellY].opened)
          {
            Open(cellX, cellY);
            // A newly opened numbered square is repainted at once, before the sweep.
            if (field[cellX, cellY].neig > 0)
            field[cellX, cellY].image.RedrawNow();
          }
          else
          if (field[cellX, cellY].neig > 0 & CalculateNeibFlags(cellX, cellY) == field[cellX, cellY].neig)
          {
            if (!NeibNonFlagedMine(cellX, cellY))
            {
              for (i = -1; i <= 1; i++)
              {
                ti = (byte)(cellX + i);
                
                for (j = -1; j <= 1; j++)
                {
                  tj = (byte)(cellY + j);
                  if (ti >= 0 && ti < sizeX && tj >= 0 && tj < sizeY && !gameover && !field[ti, tj].opened)
                  Open(ti, tj);
                  
                }//for
                
              }//for
            }
            else
            {
              for (i = -1; i <= 1; i++)
              {
                ti = (byte)(cellX + i);
                
                for (j = -1; j <= 1; j++)
                {
                  tj = (byte)(cellY + j);
                  if (ti >= 0 && ti < sizeX && tj >= 0 && tj < sizeY && !gameover && field[ti, tj].mine)
                  Open(ti, tj);
                  
                }//for
                
              }//for
            }
          }
          // Win is tested before Lose. Both set gameover, so each ending does its own sweep, and
          // the final SmoothRedraw runs only while play continues.
          if (Win())
          {
            FinalScreen(true);
            SmoothRedraw(x, y);
          }
          else
          if (Lose())
          {
            FinalScreen(false);
            SmoothRedraw(x, y);
          }
          if (!gameover)
          SmoothRedraw(x, y);
        }
        else
        if (mb == 2 & !field[cellX, cellY].opened)
        {
          if (!field[cellX, cellY].flag & !field[cellX, cellY].query)
            field[cellX, cellY].flag = true;
          else
          if (field[cellX, cellY].flag & !field[cellX, cellY].query)
          {
            field[cellX, cellY].flag = false;
            field[cellX, cellY].query = true;
          }
          else
          if (!field[cellX, cellY].flag & field[cellX, cellY].query)
            field[cellX, cellY].query = false;
          PABCSystem.PABCSystem.Str(CalculateFlags(), ref temp_str);
          FlagBox.Text = "Flags " + temp_str + "/" + mines_str;
          FlagBox.RedrawNow();
          UpdateStatus(cellX, cellY);
          field[cellX, cellY].image.RedrawNow();
        }
      }
      // The menu buttons are checked on every button-1 click, including after a game ends; Custom
      // uses the clamped values from custom.ini.
      if (mb == 1)
      {
        if (NewG.PtInside(x, y))
          NewGame();
        else
        if (RestartG.PtInside(x, y))
          RestartGame();
        else
        if (Beginner.PtInside(x, y))
          ResizeWindow(9, 9, 10);
        else
        if (Intermediate.PtInside(x, y))
          ResizeWindow(16, 16, 40);
        else
        if (Expert.PtInside(x, y))
          ResizeWindow(30, 16, 99);
        else
        if (Custom.PtInside(x, y))
          ResizeWindow(sizeXc, sizeYc, minesc);
        else
        if (Skin.PtInside(x, y))
          ChangeSkin();
      }
    }
    /// <summary>
    /// Repaints the window background and all objects, since drawing is locked.
    /// </summary>
    public static void Resize()
    {
      GraphABC.GraphABC.Redraw();
      ABCObjects.ABCObjects.RedrawObjects();
    }
    /// Автоинициализация модуля
    public static void InitModule()
    {
      // The window cannot be resized, and one of the two skins is chosen at random.
      GraphABC.GraphABC.SetWindowTitle("Minesweeper");
      GraphABC.GraphABC.SetWindowIsFixedSize(true);
      PABCSystem.PABCSystem.Randomize();
      if (PABCSystem.PABCSystem.Random(2) == 0)
        folder = "deep_green/";
      else
        folder = "royal_blue/";
      CreatePictures();
      // After these locks, nothing appears on screen until an explicit redraw call.
      GraphABC.GraphABC.LockDrawing();
      ABCObjects.ABCObjects.LockDrawingObjects();
      // The default board is 16×16 with 40 mines, which matches the fixed layout in InitWindow.
      sizeX = 16;
      sizeY = 16;
      mines = 40;
      // custom.ini holds the width and height on its first line and the mine count on its second.
      PABCSystem.PABCSystem.Assign(settings, "custom.ini");
      PABCSystem.PABCSystem.Reset(settings);
      PABCSystem.PABCSystem.Read(settings, ref sizeXc);
      PABCSystem.PABCSystem.Read(settings, ref sizeYc);
      PABCSystem.PABCSystem.Readln(settings);
      PABCSystem.PABCSystem.Read(settings, ref minesc);
      PABCSystem.PABCSystem.Readln(settings);
      PABCSystem.PABCSystem.Close(settings);
      // Width is clamped to 9–30 and then to the screen; a 1920 px screen gives 1920 / 35 − 1 =
      // 53, so 30 stays.
      if (sizeXc < 9)
        sizeXc = 9;
      else
      if (sizeXc > 30)
        sizeXc = 30;
      if (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / Minesweeper.size_of_cell - 1 < sizeXc)
        sizeXc = (byte)(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / Minesweeper.size_of_cell - 1);
      // Height is clamped to 9–24, and the screen limit subtracts the 60 px of button and status
      // bars first.
      if (sizeYc < 9)
        sizeYc = 9;
      else
      if (sizeYc > 24)
        sizeYc = 24;
      if ((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - 60) / Minesweeper.size_of_cell - 1 < sizeYc)
        sizeYc = (byte)((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - 60) / Minesweeper.size_of_cell - 1);
      // The mine cap (X−1)(Y−1) leaves X+Y−1 squares free: 64 on a 9×9 board leaves 17, more than
      // the nine that SetMines keeps clear. It runs after the size clamps so it uses the final
      // dimensions.
      if (minesc < 10)
        minesc = 10;
      else
      if (minesc > (sizeXc - 1) * (sizeYc - 1))
        minesc = (ushort)((sizeXc - 1) * (sizeYc - 1));
      // The board and pictures exist before NewGame, and the handlers are attached only after the
      // first game is set up.
      InitWindow();
      NewGame();
      GraphABC.GraphABC.OnMouseDown = MouseClick;
      GraphABC.GraphABC.OnKeyDown = KeyDown;
      GraphABC.GraphABC.OnResize = Resize;
      GraphABC.GraphABC.OnClose = ClearExit;
    }
    
    /// Автоинициализация текста программы
    public static void InitFile()
    {
      // Prepares the strings, the settings file variable and the one-second timer that InitModule
      // and NewGame use.
      mines_str = "";
      temp_str = "";
      folder = "";
      PABCSystem.PABCSystem.TextFileInit(ref settings);
      objTimer = new Timers.Timer(1000, TimerProc);
    }
  }
}//namespace

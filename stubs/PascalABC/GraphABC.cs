// Stand-in for PascalABC.NET's GraphABC unit: the graphics window, on Windows Forms. Only the
// members that the game calls; the window paints its background picture and the ABCObjects
// objects, and hands its mouse, key, resize and close events to the game.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace GraphABC
{
    public enum FontStyleType { fsNormal, fsBold }

    /// <summary>
    /// A picture read from a file.
    /// </summary>
    public class Picture
    {
        internal Image image;

        public Picture(string fname)
        {
            Load(fname);
        }

        public void Load(string fname)
        {
            image?.Dispose();
            image = Image.FromStream(new MemoryStream(File.ReadAllBytes(fname)));
        }
    }

    /// <summary>
    /// The window. Width and Height are those of its drawing area.
    /// </summary>
    public class GraphABCWindow : Form
    {
        Image background;
        internal readonly List<ABCObjects.ObjectABC> objects = new List<ABCObjects.ObjectABC>();

        internal GraphABCWindow()
        {
            DoubleBuffered = true;
        }

        public new int Width { get { return ClientSize.Width; } }

        public new int Height { get { return ClientSize.Height; } }

        /// <summary>
        /// Paints the picture in the file over the whole window as its background.
        /// </summary>
        public void Fill(string fname)
        {
            background = new Picture(fname).image;
            if (!GraphABC.locked)
                Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            if (background != null)
                using (var brush = new TextureBrush(background))
                    e.Graphics.FillRectangle(brush, ClientRectangle);
            foreach (ABCObjects.ObjectABC o in objects)
                o.Draw(e.Graphics);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            GraphABC.OnMouseDown?.Invoke(e.X, e.Y, e.Button == MouseButtons.Left ? 1 : e.Button == MouseButtons.Right ? 2 : 0);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            GraphABC.OnKeyDown?.Invoke((int)e.KeyCode);
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            GraphABC.OnResize?.Invoke();
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            base.OnFormClosed(e);
            GraphABC.OnClose?.Invoke();
        }
    }

    public static class GraphABC
    {
        static GraphABCWindow window;
        internal static bool locked;

        /// <summary>
        /// Called with x, y and the button: 1 the left, 2 the right.
        /// </summary>
        public static Action<int, int, int> OnMouseDown;
        public static Action<int> OnKeyDown;
        public static Action OnResize;
        public static Action OnClose;

        /// <summary>
        /// The window, made anew when there is none or the last one was closed.
        /// </summary>
        public static GraphABCWindow Window()
        {
            if (window == null || window.IsDisposed)
                window = new GraphABCWindow();
            return window;
        }

        public static void SetWindowSize(int width, int height)
        {
            Window().ClientSize = new Size(width, height);
        }

        public static void SetWindowTitle(string title)
        {
            Window().Text = title;
        }

        public static void SetWindowIsFixedSize(bool isFixed)
        {
            Window().FormBorderStyle = isFixed ? FormBorderStyle.FixedSingle : FormBorderStyle.Sizable;
            Window().MaximizeBox = !isFixed;
        }

        public static void CenterWindow()
        {
            Form form = Window();
            Rectangle screen = Screen.PrimaryScreen.WorkingArea;
            form.StartPosition = FormStartPosition.Manual;
            form.Location = new Point(screen.Left + (screen.Width - form.Width) / 2, screen.Top + (screen.Height - form.Height) / 2);
        }

        /// <summary>
        /// Shows what was drawn since the drawing was locked.
        /// </summary>
        public static void Redraw()
        {
            Window().Refresh();
        }

        /// <summary>
        /// From now on, a change is shown only by Redraw.
        /// </summary>
        public static void LockDrawing()
        {
            locked = true;
        }
    }
}

// Stand-in for PascalABC.NET's ABCObjects unit: pictures and labelled rectangles that the GraphABC
// window paints, in the order they were made. Only the members that the game calls.
using System.Drawing;
using GraphABC;

namespace ABCObjects
{
    /// <summary>
    /// What the objects share: a place in the window, which paints it.
    /// </summary>
    public abstract class ObjectABC
    {
        int left, top, width;
        internal int height;

        protected ObjectABC(int x, int y)
        {
            left = x;
            top = y;
            global::GraphABC.GraphABC.Window().objects.Add(this);
        }

        public int Left { get { return left; } set { left = value; Changed(); } }

        public int Top { get { return top; } set { top = value; Changed(); } }

        public int Width { get { return width; } set { width = value; Changed(); } }

        internal abstract void Draw(Graphics g);

        /// <summary>
        /// Shows a change at once, unless the drawing of objects is locked.
        /// </summary>
        protected void Changed()
        {
            if (!ABCObjects.locked)
                global::GraphABC.GraphABC.Window().Invalidate();
        }

        public void RedrawNow()
        {
            GraphABCWindow window = global::GraphABC.GraphABC.Window();
            window.Invalidate(new Rectangle(left, top, width, height));
            window.Update();
        }

        public void Destroy()
        {
            global::GraphABC.GraphABC.Window().objects.Remove(this);
            Changed();
        }
    }

    /// <summary>
    /// A picture at a place, as big as the picture.
    /// </summary>
    public class PictureABC : ObjectABC
    {
        Picture picture;

        public PictureABC(int x, int y, Picture picture) : base(x, y)
        {
            ChangePicture(picture);
        }

        public void ChangePicture(Picture picture)
        {
            this.picture = picture;
            Width = picture.image.Width;
            height = picture.image.Height;
        }

        internal override void Draw(Graphics g)
        {
            g.DrawImage(picture.image, Left, Top, Width, height);
        }
    }

    /// <summary>
    /// A rectangle of a colour, with a line of text in its middle.
    /// </summary>
    public class RectangleABC : ObjectABC
    {
        readonly Color color;
        string text = "";

        public string FontName = "Arial";
        public Color FontColor = Color.Black;
        public FontStyleType FontStyle = FontStyleType.fsNormal;
        /// <summary>
        /// The height of the text as a part of the rectangle's.
        /// </summary>
        public double TextScale = 0.8;
        public bool Bordered = true;

        public RectangleABC(int x, int y, int width, int height, Color color) : base(x, y)
        {
            Width = width;
            this.height = height;
            this.color = color;
        }

        public string Text { get { return text; } set { text = value; Changed(); } }

        public bool PtInside(int x, int y)
        {
            return x >= Left && x < Left + Width && y >= Top && y < Top + height;
        }

        internal override void Draw(Graphics g)
        {
            var bounds = new Rectangle(Left, Top, Width, height);
            using (var fill = new SolidBrush(color))
                g.FillRectangle(fill, bounds);
            if (Bordered)
                g.DrawRectangle(Pens.Black, Left, Top, Width - 1, height - 1);
            var style = FontStyle == FontStyleType.fsBold ? System.Drawing.FontStyle.Bold : System.Drawing.FontStyle.Regular;
            using (var font = new Font(FontName, (float)(height * TextScale * 0.75), style, GraphicsUnit.Pixel))
            using (var brush = new SolidBrush(FontColor))
            using (var middle = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center })
                g.DrawString(text, font, brush, bounds, middle);
        }
    }

    public static class ABCObjects
    {
        internal static bool locked;

        /// <summary>
        /// Paints every object again.
        /// </summary>
        public static void RedrawObjects()
        {
            global::GraphABC.GraphABC.Window().Refresh();
        }

        /// <summary>
        /// From now on, a change to an object is shown only by RedrawNow or RedrawObjects.
        /// </summary>
        public static void LockDrawingObjects()
        {
            locked = true;
        }
    }
}

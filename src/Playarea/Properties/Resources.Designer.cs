namespace Minesweeper.Properties
{
    /// <summary>
    /// The images that Engine paints on the cells, read from Resources.resx.
    /// </summary>
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                {
                    resourceMan = new global::System.Resources.ResourceManager("Minesweeper.Properties.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }

        internal static global::System.Drawing.Bitmap flag
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("flag"); }
        }

        internal static global::System.Drawing.Bitmap question_mark
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("question_mark"); }
        }

        internal static global::System.Drawing.Bitmap mine
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("mine"); }
        }
    }
}

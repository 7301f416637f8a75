using System.Drawing;

namespace Lifespan.Properties
{
    /// <summary>
    /// The program's images. The image files are not in the source, so each one is a blank
    /// placeholder drawn in code, made once and shared.
    /// </summary>
    internal static class Resources
    {
        private static readonly System.Collections.Generic.Dictionary<string, Bitmap> images = new System.Collections.Generic.Dictionary<string, Bitmap>();
        private static Icon icon;

        private static Bitmap Blank(string name)
        {
            lock (images)
            {
                Bitmap image;
                if (!images.TryGetValue(name, out image))
                {
                    image = new Bitmap(16, 16);
                    images[name] = image;
                }
                return image;
            }
        }

        /// <summary>A form's own image by its resource name (a designer's resources.GetObject); a form's icon is the blank icon.</summary>
        internal static object GetObject(string name) { return name.EndsWith(".Icon") ? (object)LifespanHousing : Blank(name); }

        internal static Icon LifespanHousing
        {
            get
            {
                if (icon == null)
                {
                    using (Bitmap image = new Bitmap(32, 32))
                        icon = Icon.FromHandle(image.GetHicon());
                }
                return icon;
            }
        }

        internal static Bitmap Copy { get { return Blank("Copy"); } }
        internal static Bitmap Delete { get { return Blank("Delete"); } }
        internal static Bitmap Edit { get { return Blank("Edit"); } }
        internal static Bitmap Error1 { get { return Blank("Error1"); } }
        internal static Bitmap excel1 { get { return Blank("excel1"); } }
        internal static Bitmap Filter { get { return Blank("Filter"); } }
        internal static Bitmap find { get { return Blank("find"); } }
        internal static Bitmap graph1 { get { return Blank("graph1"); } }
        internal static Bitmap Help2 { get { return Blank("Help2"); } }
        internal static Bitmap loading { get { return Blank("loading"); } }
        internal static Bitmap Maintenance { get { return Blank("Maintenance"); } }
        internal static Bitmap New { get { return Blank("New"); } }
        internal static Bitmap redo { get { return Blank("redo"); } }
        internal static Bitmap report { get { return Blank("report"); } }
        internal static Bitmap save1 { get { return Blank("save1"); } }
        internal static Bitmap undo { get { return Blank("undo"); } }
    }
}

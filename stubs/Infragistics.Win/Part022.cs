// Stand-in for Infragistics Windows Forms (Infragistics.Win.DrawUtility): the drawing helper 022
// (Gravity.API.FileUpgrader) calls to turn an icon into a picture for its list items.
using System.Drawing;

namespace Infragistics.Win
{
    public static class DrawUtility
    {
        /// <summary>A bitmap of the icon at its own size; null for no icon.</summary>
        public static Bitmap IconToBitmap(Icon icon)
        {
            if (icon == null) return null;
            var bitmap = new Bitmap(icon.Width, icon.Height);
            using (var g = Graphics.FromImage(bitmap))
            {
                g.Clear(Color.Transparent);
                g.DrawIcon(icon, new Rectangle(0, 0, icon.Width, icon.Height));
            }
            return bitmap;
        }
    }
}

using System.Drawing;

namespace CIPSystemProperty.Properties
{
    /// <summary>
    /// Images of the CIP system panel. The image files are not among the sources, so each is a
    /// blank (transparent) placeholder of 20x20 pixels, made on first use and then shared.
    /// </summary>
    internal static class Resources
    {
        private static Bitmap mInfo;
        private static Bitmap mWarning;

        /// <summary>
        /// Info icon beside the lists.
        /// </summary>
        internal static Bitmap info
        {
            get { return mInfo ?? (mInfo = new Bitmap(20, 20)); }
        }

        /// <summary>
        /// Warning icon for the column positions.
        /// </summary>
        internal static Bitmap _20_Warning_w
        {
            get { return mWarning ?? (mWarning = new Bitmap(20, 20)); }
        }
    }
}

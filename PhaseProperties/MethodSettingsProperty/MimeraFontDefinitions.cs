using System.Drawing;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// Class providing Mimera application specific fonts for Method Settings Property
    /// </summary>
    public static class MimeraFontDefinitions
    {
        /// <summary>
        /// Names are passed straight to Font; if the face is not installed, GDI+ substitutes
        /// another font without an error.
        /// </summary>
        private const string FontName = "Segoe UI";
        private const string FontNameSemiBold = "Segoe UI Semibold";

        private const float TitleFontSize = 12.0f;
        private const float NormalFontSize = 9.75f;
        private const float SmallFontSize = 9.0f;
        private const float TinyFontSize = 8.25f;

        /// <summary>
        /// Method to load any font
        /// </summary>
        /// <param name="fontSize">font size </param>
        /// <param name="fontStyle">font style</param>
        /// <param name="semiBold">whether the font is semi-bold</param>
        /// <returns>font object</returns>
        public static Font LoadFont(float fontSize, FontStyle fontStyle, bool semiBold = false)
        {
            // Each call makes a new Font that the caller owns and must dispose; the shared fonts
            // below are static and must not be disposed.
            return new Font(semiBold ? FontNameSemiBold : FontName, fontSize, fontStyle, GraphicsUnit.Point, 0);
        }

        /// <summary>
        /// Large font
        /// </summary>
        public static readonly Font LargeFont = new Font(FontName, TitleFontSize, FontStyle.Regular, GraphicsUnit.Point, 0);
        /// <summary>
        /// Title font
        /// </summary>
        public static readonly Font TitleFont = new Font(FontName, TitleFontSize, FontStyle.Bold, GraphicsUnit.Point, 0);
        /// <summary>
        /// Normal font
        /// </summary>
        public static readonly Font NormalFont = new Font(FontName, NormalFontSize, FontStyle.Regular, GraphicsUnit.Point, 0);
        /// <summary>
        /// Normal highlight font
        /// </summary>
        public static readonly Font NormalHighlightFont = new Font(FontName, NormalFontSize, FontStyle.Bold, GraphicsUnit.Point, 0);
        /// <summary>
        /// Normal semibold font
        /// </summary>
        public static readonly Font NormalSemiboldFont = new Font(FontNameSemiBold, NormalFontSize, FontStyle.Regular, GraphicsUnit.Point, 0);
        /// <summary>
        /// Small font
        /// </summary>
        public static readonly Font SmallFont = new Font(FontName, SmallFontSize, FontStyle.Regular, GraphicsUnit.Point, 0);
        /// <summary>
        /// Tiny font
        /// </summary>
        public static readonly Font TinyFont = new Font(FontName, TinyFontSize, FontStyle.Regular, GraphicsUnit.Point, 0);
    }
}

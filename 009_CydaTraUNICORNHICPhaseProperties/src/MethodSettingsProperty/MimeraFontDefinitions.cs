using System.Drawing;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// Shared fonts, all built from Segoe UI in point units. The static instances are shared and
    /// are never disposed by this class.
    /// </summary>
    public static class MimeraFontDefinitions
    {
        #region Fonts and Font sizes

        /// <summary>
        /// If this face is not installed, the Font constructor falls back to another family instead
        /// of throwing.
        /// </summary>
        private const string FontName = "Segoe UI";
        private const string FontNameSemiBold = "Segoe UI Semibold";
        private const float TitleFontSize = 12;
        private const float NormalFontSize = 9.75F;
        private const float SmallFontSize = 9;
        private const float TinyFontSize = 8.25F;

        #endregion

        /// <summary>
        /// This large font is used as the window title
        /// </summary>
        public static readonly Font LargeFont = new Font(FontName, TitleFontSize, FontStyle.Regular,
            GraphicsUnit.Point, 0);

        /// <summary>
        /// This bold font is used as a title for panels and wizard pages.
        /// </summary>
        public static readonly Font TitleFont = new Font(FontName, TitleFontSize, FontStyle.Bold,
            GraphicsUnit.Point, 0);

        /// <summary>
        /// This normal font is used for control texts (i.e. as default font on controls and dialogs).
        /// </summary>
        public static readonly Font NormalFont = new Font(FontName, NormalFontSize, FontStyle.Regular,
            GraphicsUnit.Point, 0);

        /// <summary>
        /// This standard bold font is used to highlight texts.
        /// </summary>
        public static readonly Font NormalHighlightFont = new Font(FontName, NormalFontSize, FontStyle.Bold,
            GraphicsUnit.Point, 0);

        /// <summary>
        /// This standard semibold font is used to highlight texts.
        /// </summary>
        public static readonly Font NormalSemiboldFont = new Font(FontNameSemiBold, NormalFontSize, FontStyle.Regular,
            GraphicsUnit.Point, 0);
 
        /// <summary>
        /// This small font is used in combination with an micro icon where little space is available and for help-links
        /// </summary>
        public static readonly Font SmallFont = new Font(FontName, SmallFontSize, FontStyle.Regular, GraphicsUnit.Point,
            0);

        /// <summary>
        /// This tiny font is used for instance for the disclaimer text
        /// </summary>
        public static readonly Font TinyFont = new Font(FontName, TinyFontSize, FontStyle.Regular, GraphicsUnit.Point,
            0);

        /// <summary>
        /// A method for getting the fonts outside users control.
        /// </summary>
        /// <param name="fontSize">Size of the fonts</param>
        /// <param name="fontStyle">Style of the fonts</param>
        /// <param name="semiBold">semibold fonts</param>
        /// <returns></returns>
        public static Font LoadFont(float fontSize, FontStyle fontStyle, bool semiBold = false)
        {
            // The semibold face is used as a separate family, so callers pair it with
            // FontStyle.Regular as NormalSemiboldFont does.
            var fontType = semiBold ? FontNameSemiBold : FontName;
            // A new Font is created on every call, and the caller owns it and should dispose it.
            return new Font(fontType, fontSize, fontStyle, GraphicsUnit.Point, 0);
        }
    }
}

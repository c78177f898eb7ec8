using System.Drawing;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// Base palette of RGB values. Shades darken and tints lighten relative to the unnumbered
    /// colour of each family, and each number goes one step further from it.
    /// </summary>
    public static class MimeraColors
    {
        #region Green

        /// <summary>
        /// Mimera color green shade 5
        /// </summary>
        public static Color GreenShade5 { get; } = Color.FromArgb(0, 39, 32);

        /// <summary>
        /// Mimera color green shade 4
        /// </summary>
        public static Color GreenShade4 { get; } = Color.FromArgb(0, 58, 48);

        /// <summary>
        /// Mimera color green shade 3
        /// </summary>
        public static Color GreenShade3 { get; } = Color.FromArgb(0, 78, 63);

        /// <summary>
        /// Mimera color green shade 2
        /// </summary>
        public static Color GreenShade2 { get; } = Color.FromArgb(0, 97, 79);

        /// <summary>
        /// Mimera color green shade 1
        /// </summary>
        public static Color GreenShade1 { get; } = Color.FromArgb(0, 117, 95);

        /// <summary>
        /// Mimera color green
        /// </summary>
        public static Color Green { get; } = Color.FromArgb(0, 136, 111);

        /// <summary>
        /// Mimera color green tint 4
        /// </summary>
        public static Color GreenTint4 { get; } = Color.FromArgb(51, 160, 140);

        /// <summary>
        /// Mimera color green tint 3
        /// </summary>
        public static Color GreenTint3 { get; } = Color.FromArgb(102, 184, 169);

        /// <summary>
        /// Mimera color green tint 2
        /// </summary>
        public static Color GreenTint2 { get; } = Color.FromArgb(153, 207, 197);

        /// <summary>
        /// Mimera color green tint 1
        /// </summary>
        public static Color GreenTint1 { get; } = Color.FromArgb(204, 231, 226);

        #endregion

        #region Gray

        /// <summary>
        /// Mimera color gray
        /// </summary>
        public static Color Gray { get; set; } = Color.FromArgb(24, 24, 27);

        /// <summary>
        /// Mimera color gray shade 5
        /// </summary>
        public static Color GrayShade5 { get; } = Color.FromArgb(47, 47, 50);
        /// <summary>
        /// Mimera color gray shade 4
        /// </summary>
        public static Color GrayShade4 { get; } = Color.FromArgb(70, 70, 73);

        /// <summary>
        /// Mimera color gray shade 3
        /// </summary>
        public static Color GrayShade3 { get; } = Color.FromArgb(93, 93, 95);

        /// <summary>
        /// Mimera color gray shade 2
        /// </summary>
        public static Color GrayShade2 { get; } = Color.FromArgb(116, 116, 118);

        /// <summary>
        /// Mimera color gray shade 1
        /// </summary>
        public static Color GrayShade1 { get; set; } = Color.FromArgb(139, 139, 141);

        /// <summary>
        /// Mimera color gray tint 4
        /// </summary>
        public static Color GrayTint4 { get; } = Color.FromArgb(163, 163, 164);

        /// <summary>
        /// Mimera color gray tint 3
        /// </summary>
        public static Color GrayTint3 { get; } = Color.FromArgb(186, 186, 187);

        /// <summary>
        /// Mimera color gray tint 2
        /// </summary>
        public static Color GrayTint2 { get; } = Color.FromArgb(209, 209, 209);

        /// <summary>
        /// Mimera color gray tint 1
        /// </summary>
        public static Color GrayTint1 { get; } = Color.FromArgb(232, 232, 232);

        /// <summary>
        /// Mimera color gray tint 0
        /// </summary>
        public static Color GrayTint0 { get; } = Color.FromArgb(247, 247, 247);

        #endregion

        #region Light Blue

        /// <summary>
        /// Mimera color light blue shade 5
        /// </summary>
        public static Color LightBlueShade5 { get; } = Color.FromArgb(26, 56, 100);

        /// <summary>
        /// Mimera color light blue shade 4
        /// </summary>
        public static Color LightBlueShade4 { get; } = Color.FromArgb(34, 75, 130);

        /// <summary>
        /// Mimera color light blue shade 3
        /// </summary>
        public static Color LightBlueShade3 { get; } = Color.FromArgb(43, 94, 160);

        /// <summary>
        /// Mimera color light blue shade 2
        /// </summary>
        public static Color LightBlueShade2 { get; } = Color.FromArgb(51, 113, 190);

        /// <summary>
        /// Mimera color light blue shade 1
        /// </summary>
        public static Color LightBlueShade1 { get; } = Color.FromArgb(60, 134, 220);

        /// <summary>
        /// Mimera color light blue
        /// </summary>
        public static Color LightBlue { get; } = Color.FromArgb(66, 157, 255);

        /// <summary>
        /// Mimera color light blue tint 4
        /// </summary>
        public static Color LightBlueTint4 { get; } = Color.FromArgb(104, 177, 255);

        /// <summary>
        /// Mimera color light blue tint 3
        /// </summary>
        public static Color LightBlueTint3 { get; } = Color.FromArgb(142, 196, 255);

        /// <summary>
        /// Mimera color light blue tint 2
        /// </summary>
        public static Color LightBlueTint2 { get; } = Color.FromArgb(179, 216, 255);

        /// <summary>
        /// Mimera color light blue tint 1
        /// </summary>
        public static Color LightBlueTint1 { get; } = Color.FromArgb(217, 235, 255);
        #endregion

        #region Alert Status

        /// <summary>
        /// Green alert indicating success.
        /// </summary>
        public static Color AlertSuccess { get; } = Color.FromArgb(2, 173, 82);

        /// <summary>
        /// Yellow alert indicating a warning level status low.
        /// </summary>
        public static Color AlertWarningLow { get; } = Color.FromArgb(242, 219, 23);

        /// <summary>
        /// Orange alert indicating a warning level status high.
        /// </summary>
        public static Color AlertWarningHigh { get; } = Color.FromArgb(255, 89, 0);

        /// <summary>
        /// Red alert indicating an error.
        /// </summary>
        public static Color AlertError { get; } = Color.FromArgb(224, 9, 31);

        #endregion

    }
}

using System.Drawing;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// Class providing Mimera application color codes
    /// </summary>
    public static class MimeraColors
    {
        // Green colors
        /// <summary>
        /// Green Shade 5 color code
        /// </summary>
        public static Color GreenShade5 { get; } = Color.FromArgb(0, 39, 32);
        /// <summary>
        /// Green Shade 4 color code
        /// </summary>
        public static Color GreenShade4 { get; } = Color.FromArgb(0, 58, 48);
        /// <summary>
        /// Green Shade 3 color code
        /// </summary>
        public static Color GreenShade3 { get; } = Color.FromArgb(0, 78, 63);
        /// <summary>
        /// Green Shade 2 color code
        /// </summary>
        public static Color GreenShade2 { get; } = Color.FromArgb(0, 97, 79);
        /// <summary>
        /// Green Shade 1 color code
        /// </summary>
        public static Color GreenShade1 { get; } = Color.FromArgb(0, 117, 95);
        /// <summary>
        /// Green color code
        /// </summary>
        public static Color Green { get; } = Color.FromArgb(0, 136, 111);
        /// <summary>
        /// Green Tint 4 color code
        /// </summary>
        public static Color GreenTint4 { get; } = Color.FromArgb(51, 160, 140);
        /// <summary>
        /// Green Tint 3 color code
        /// </summary>
        public static Color GreenTint3 { get; } = Color.FromArgb(102, 184, 169);
        /// <summary>
        /// Green Tint 2 color code
        /// </summary>
        public static Color GreenTint2 { get; } = Color.FromArgb(153, 207, 197);
        /// <summary>
        /// Green Tint 1 color code
        /// </summary>
        public static Color GreenTint1 { get; } = Color.FromArgb(204, 231, 226);

        // Gray colors
        /// <summary>
        /// Gray color code
        /// </summary>
        public static Color Gray { get; set; } = Color.FromArgb(24, 24, 27);
        /// <summary>
        /// Gray Shade 5 color code
        /// </summary>
        public static Color GrayShade5 { get; } = Color.FromArgb(47, 47, 50);
        /// <summary>
        /// Gray Shade 4 color code
        /// </summary>
        public static Color GrayShade4 { get; } = Color.FromArgb(70, 70, 73);
        /// <summary>
        /// Gray Shade 3 color code
        /// </summary>
        public static Color GrayShade3 { get; } = Color.FromArgb(93, 93, 95);
        /// <summary>
        /// Gray Shade 2 color code
        /// </summary>
        public static Color GrayShade2 { get; } = Color.FromArgb(116, 116, 118);
        /// <summary>
        /// Gray Shade 1 color code
        /// </summary>
        public static Color GrayShade1 { get; set; } = Color.FromArgb(139, 139, 141);
        /// <summary>
        /// Gray Tint 4 color code
        /// </summary>
        public static Color GrayTint4 { get; } = Color.FromArgb(163, 163, 164);
        /// <summary>
        /// Gray Tint 3 color code
        /// </summary>
        public static Color GrayTint3 { get; } = Color.FromArgb(186, 186, 187);
        /// <summary>
        /// Gray Tint 2 color code
        /// </summary>
        public static Color GrayTint2 { get; } = Color.FromArgb(209, 209, 209);
        /// <summary>
        /// Gray Tint 1 color code
        /// </summary>
        public static Color GrayTint1 { get; } = Color.FromArgb(232, 232, 232);
        /// <summary>
        /// Gray Tint 0 color code
        /// </summary>
        public static Color GrayTint0 { get; } = Color.FromArgb(247, 247, 247);

        // Light blue colors
        /// <summary>
        /// Light Blue Shade 5 color code
        /// </summary>
        public static Color LightBlueShade5 { get; } = Color.FromArgb(26, 56, 100);
        /// <summary>
        /// Light Blue Shade 4 color code
        /// </summary>
        public static Color LightBlueShade4 { get; } = Color.FromArgb(34, 75, 130);
        /// <summary>
        /// Light Blue Shade 3 color code
        /// </summary>
        public static Color LightBlueShade3 { get; } = Color.FromArgb(43, 94, 160);
        /// <summary>
        /// Light Blue Shade 2 color code
        /// </summary>
        public static Color LightBlueShade2 { get; } = Color.FromArgb(51, 113, 190);
        /// <summary>
        /// Light Blue Shade 1 color code
        /// </summary>
        public static Color LightBlueShade1 { get; } = Color.FromArgb(60, 134, 220);
        /// <summary>
        /// Light Blue color code
        /// </summary>
        public static Color LightBlue { get; } = Color.FromArgb(66, 157, 255);
        /// <summary>
        /// Light Blue Tint 4 color code
        /// </summary>
        public static Color LightBlueTint4 { get; } = Color.FromArgb(104, 177, 255);
        /// <summary>
        /// Light Blue Tint 3 color code
        /// </summary>
        public static Color LightBlueTint3 { get; } = Color.FromArgb(142, 196, 255);
        /// <summary>
        /// Light Blue Tint 2 color code
        /// </summary>
        public static Color LightBlueTint2 { get; } = Color.FromArgb(179, 216, 255);
        /// <summary>
        /// Light Blue Tint 1 color code
        /// </summary>
        public static Color LightBlueTint1 { get; } = Color.FromArgb(217, 235, 255);

        // Alert colors
        /// <summary>
        /// Alert Success color code
        /// </summary>
        public static Color AlertSuccess { get; } = Color.FromArgb(2, 173, 82);
        /// <summary>
        /// Alert Warning Low color code
        /// </summary>
        public static Color AlertWarningLow { get; } = Color.FromArgb(242, 219, 23);
        /// <summary>
        /// Alert Warning High color code
        /// </summary>
        public static Color AlertWarningHigh { get; } = Color.FromArgb(255, 89, 0);
        /// <summary>
        /// Alert Error color code
        /// </summary>
        public static Color AlertError { get; } = Color.FromArgb(224, 9, 31);
    }
}

/*
 * Holds the fixed RGB palette that MimeraColorDefinitions draws its role defaults from: green,
 * gray and light-blue scales plus four alert colours. Green and light blue run from Shade5 through
 * the base colour to Tint1, with every channel rising or staying equal at each step. The gray
 * scale differs: Gray itself is darker than GrayShade5, and the scale continues up to GrayTint0.
 * All values are built with the three-argument Color.FromArgb, so they are opaque.
 */
using System.Drawing;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    public static class MimeraColors
    {
        /// <summary>
        /// Get-only auto-properties, so each green value is fixed once this class initialises.
        /// </summary>
        public static Color GreenShade5 { get; } = Color.FromArgb(0, 39, 32);
        public static Color GreenShade4 { get; } = Color.FromArgb(0, 58, 48);
        public static Color GreenShade3 { get; } = Color.FromArgb(0, 78, 63);
        public static Color GreenShade2 { get; } = Color.FromArgb(0, 97, 79);
        public static Color GreenShade1 { get; } = Color.FromArgb(0, 117, 95);
        public static Color Green { get; } = Color.FromArgb(0, 136, 111);
        public static Color GreenTint4 { get; } = Color.FromArgb(51, 160, 140);
        public static Color GreenTint3 { get; } = Color.FromArgb(102, 184, 169);
        public static Color GreenTint2 { get; } = Color.FromArgb(153, 207, 197);
        public static Color GreenTint1 { get; } = Color.FromArgb(204, 231, 226);

        /// <summary>
        /// Gray and GrayShade1 have setters, unlike the others. MimeraColorDefinitions copies
        /// them when it initialises, so later assignments do not change colours it has already
        /// taken.
        /// </summary>
        public static Color Gray { get; set; } = Color.FromArgb(24, 24, 27);
        public static Color GrayShade5 { get; } = Color.FromArgb(47, 47, 50);
        public static Color GrayShade4 { get; } = Color.FromArgb(70, 70, 73);
        public static Color GrayShade3 { get; } = Color.FromArgb(93, 93, 95);
        public static Color GrayShade2 { get; } = Color.FromArgb(116, 116, 118);
        public static Color GrayShade1 { get; set; } = Color.FromArgb(139, 139, 141);
        public static Color GrayTint4 { get; } = Color.FromArgb(163, 163, 164);
        public static Color GrayTint3 { get; } = Color.FromArgb(186, 186, 187);
        public static Color GrayTint2 { get; } = Color.FromArgb(209, 209, 209);
        public static Color GrayTint1 { get; } = Color.FromArgb(232, 232, 232);
        /// <summary>
        /// The lightest gray and the only Tint0 in the palette; MimeraColorDefinitions uses it for
        /// PanelLightBackColor.
        /// </summary>
        public static Color GrayTint0 { get; } = Color.FromArgb(247, 247, 247);

        public static Color LightBlueShade5 { get; } = Color.FromArgb(26, 56, 100);
        public static Color LightBlueShade4 { get; } = Color.FromArgb(34, 75, 130);
        public static Color LightBlueShade3 { get; } = Color.FromArgb(43, 94, 160);
        public static Color LightBlueShade2 { get; } = Color.FromArgb(51, 113, 190);
        public static Color LightBlueShade1 { get; } = Color.FromArgb(60, 134, 220);
        public static Color LightBlue { get; } = Color.FromArgb(66, 157, 255);
        public static Color LightBlueTint4 { get; } = Color.FromArgb(104, 177, 255);
        public static Color LightBlueTint3 { get; } = Color.FromArgb(142, 196, 255);
        public static Color LightBlueTint2 { get; } = Color.FromArgb(179, 216, 255);
        public static Color LightBlueTint1 { get; } = Color.FromArgb(217, 235, 255);

        /// <summary>
        /// Alert colours sit outside the scales and supply the Status* properties of
        /// MimeraColorDefinitions.
        /// </summary>
        public static Color AlertSuccess { get; } = Color.FromArgb(2, 173, 82);
        public static Color AlertWarningLow { get; } = Color.FromArgb(242, 219, 23);
        public static Color AlertWarningHigh { get; } = Color.FromArgb(255, 89, 0);
        public static Color AlertError { get; } = Color.FromArgb(224, 9, 31);
    }
}

/*
 * Two static classes build the theme palette for the property controls. MimeraColors holds fixed
 * named RGB colors in green, gray, light blue and alert families; only Gray and GrayShade1 can be
 * reassigned. MimeraColorDefinitions maps UI roles to those palette entries: normal and panel
 * surfaces, flat controls, normal, primary, toggle, disabled and help buttons, and status. Most
 * role properties have setters, so a theme can override them one by one at runtime.
 * ConvertRgba2Rgb flattens a translucent color onto a background to give an opaque Color.
 */
using System.Drawing;

// This implementation makes it possible to use Mimera named colors as well as theming support

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// color definitions for theming defaulting to Mimera colors
    /// </summary>
    public static class MimeraColorDefinitions
    {
        // Normal Flat Style
        public static Color NormalBackColor { set; get; } = Color.White;
        /// <summary>
        /// NormalForeColor has no setter, so a theme cannot override it and it always stays at the
        /// palette Gray captured at initialization.
        /// </summary>
        public static Color NormalForeColor { get; } = MimeraColors.Gray;
        /// <summary>
        /// Each default copies the MimeraColors value when this class initializes. Color is a
        /// struct, so changing MimeraColors.Gray or GrayShade1 later does not reach copies
        /// already taken here.
        /// </summary>
        public static Color NormalBorderColor { set; get; } = MimeraColors.GrayTint1;
        /// <summary>
        /// DarkBorderColor is also get-only, unlike the other border roles, so it is fixed at
        /// GrayTint2.
        /// </summary>
        public static Color DarkBorderColor { get; } = MimeraColors.GrayTint2;
        /// <summary>
        /// Hover uses GreenTint1, which is lighter than the GreenTint2 used for selection, so a
        /// selected item still stands out while another is hovered.
        /// </summary>
        public static Color SelectedBackColor { set; get; } = MimeraColors.GreenTint2;
        public static Color SelectedForeColor { set; get; } = MimeraColors.Gray;
        public static Color HoverBackColor { set; get; } = MimeraColors.GreenTint1;
        public static Color HoverForeColor { set; get; } = MimeraColors.Gray;
        /// <summary>
        /// The three disabled roles pair a light gray back with mid-gray text and border, so
        /// disabled content reads as muted against any normal surface.
        /// </summary>
        public static Color DisabledBackColor { set; get; } = MimeraColors.GrayTint1;
        public static Color DisabledForeColor { set; get; } = MimeraColors.GrayShade2;
        public static Color DisabledBorderColor { set; get; } = MimeraColors.GrayTint3;

        /// <summary>
        /// The panel roles come in three back/fore pairs. The light and normal panels keep Gray
        /// text, while the dark panel on GrayShade3 switches to white text so it stays readable.
        /// </summary>
        public static Color PanelBackColor { set; get; } = MimeraColors.GrayTint1;
        public static Color PanelForeColor { set; get; } = MimeraColors.Gray;
        public static Color PanelLightBackColor { set; get; } = MimeraColors.GrayTint0;
        public static Color PanelLightForeColor { set; get; } = MimeraColors.Gray;
        public static Color PanelDarkBackColor { set; get; } = MimeraColors.GrayShade3;
        public static Color PanelDarkForeColor { set; get; } = Color.White;

        // Controls Flat Style
        public static Color ControlBackColor { set; get; } = Color.White;
        /// <summary>
        /// Flat controls take their selection and focus colors from the light blue family. Borders
        /// move from GrayShade1 at rest to the darker Gray on hover, and to LightBlueShade5, the
        /// darkest blue, when a selected control has focus.
        /// </summary>
        public static Color ControlForeColor { set; get; } = MimeraColors.Gray;
        public static Color ControlBorderColor { set; get; } = MimeraColors.GrayShade1;
        public static Color ControlSelectedBackColor { set; get; } = MimeraColors.LightBlueTint1;
        public static Color ControlSelectedForeColor { set; get; } = MimeraColors.Gray;
        public static Color ControlSelectedBorderColor { set; get; } = MimeraColors.LightBlueShade2;
        public static Color ControlSelectedFocusedBorderColor { set; get; } = MimeraColors.LightBlueShade5;
        public static Color ControlSelectedHoverBackColor { set; get; } = MimeraColors.LightBlueShade3;
        public static Color ControlFocusedBorderColor { set; get; } = MimeraColors.LightBlueShade2;
        public static Color ControlHoverBorderColor { set; get; } = MimeraColors.Gray;

        // Normal Button Style
        public static Color ButtonForeColor { set; get; } = MimeraColors.GreenShade1;
        /// <summary>
        /// The normal button is a green outline on white. Pressing moves the text from GreenShade1
        /// through GreenShade2 (hover) to GreenShade3 (pressed), while the back goes from white to
        /// GreenTint1 to GreenTint2.
        /// </summary>
        public static Color ButtonBackColor { set; get; } = Color.White;
        public static Color ButtonBorderColor { set; get; } = MimeraColors.GreenShade1;
        public static Color ButtonFocusedBorderColor { set; get; } = MimeraColors.GreenShade1;
        public static Color ButtonHoverForeColor { set; get; } = MimeraColors.GreenShade2;
        public static Color ButtonHoverBackColor { set; get; } = MimeraColors.GreenTint1;
        public static Color ButtonHoverBorderColor { set; get; } = MimeraColors.GreenShade1;
        public static Color ButtonPressedForeColor { set; get; } = MimeraColors.GreenShade3;
        public static Color ButtonPressedBackColor { set; get; } = MimeraColors.GreenTint2;
        public static Color ButtonPressedBorderColor { set; get; } = MimeraColors.GreenShade2;

        // Action Primary Button Style
        public static Color PrimaryButtonForeColor { set; get; } = Color.White;
        /// <summary>
        /// The primary button inverts the normal button: white text on a green fill that darkens
        /// from GreenShade1 to GreenShade2 on hover and to GreenShade3 when pressed. Its focused
        /// border is white, so focus shows as a light ring inside the green.
        /// </summary>
        public static Color PrimaryButtonBackColor { set; get; } = MimeraColors.GreenShade1;
        public static Color PrimaryButtonBorderColor { set; get; } = MimeraColors.GreenShade1;
        public static Color PrimaryButtonFocusedBorderColor { set; get; } = Color.White;
        public static Color PrimaryButtonHoverForeColor { set; get; } = Color.White;
        public static Color PrimaryButtonHoverBackColor { set; get; } = MimeraColors.GreenShade2;
        public static Color PrimaryButtonHoverBorderColor { set; get; } = MimeraColors.GreenShade2;
        public static Color PrimaryButtonPressedForeColor { set; get; } = Color.White;
        public static Color PrimaryButtonPressedBackColor { set; get; } = MimeraColors.GreenShade3;
        public static Color PrimaryButtonPressedBorderColor { set; get; } = MimeraColors.GreenShade3;

        // Toggle Button Styles
        public static Color SelectionButtonForeColor { set; get; } = MimeraColors.LightBlueShade2;
        /// <summary>
        /// Each toggle state (plain, focused, hover, pressed) has a Selected variant. Selected
        /// variants always use white text on a light blue fill, while unselected ones use light
        /// blue text on white or on a light blue tint.
        /// </summary>
        public static Color SelectionButtonBackColor { set; get; } = Color.White;
        public static Color SelectionButtonBorderColor { set; get; } = MimeraColors.LightBlueShade2;
        public static Color SelectionButtonSelectedForeColor { set; get; } = Color.White;
        public static Color SelectionButtonSelectedBackColor { set; get; } = MimeraColors.LightBlueShade2;
        public static Color SelectionButtonSelectedBorderColor { set; get; } = MimeraColors.LightBlueShade3;
        public static Color SelectionButtonFocusedForeColor { set; get; } = MimeraColors.LightBlueShade2;
        public static Color SelectionButtonFocusedBackColor { set; get; } = Color.White;
        public static Color SelectionButtonFocusedBorderColor { set; get; } = MimeraColors.LightBlueShade2;
        public static Color SelectionButtonFocusedSelectedForeColor { set; get; } = Color.White;
        public static Color SelectionButtonFocusedSelectedBackColor { set; get; } = MimeraColors.LightBlueShade2;
        public static Color SelectionButtonFocusedSelectedBorderColor { set; get; } = MimeraColors.LightBlueShade2;
        public static Color SelectionButtonHoverForeColor { set; get; } = MimeraColors.LightBlueShade2;
        public static Color SelectionButtonHoverBackColor { set; get; } = MimeraColors.LightBlueTint1;
        public static Color SelectionButtonHoverBorderColor { set; get; } = MimeraColors.LightBlueShade2;
        public static Color SelectionButtonHoverSelectedForeColor { set; get; } = Color.White;
        public static Color SelectionButtonHoverSelectedBackColor { set; get; } = MimeraColors.LightBlueShade3;
        public static Color SelectionButtonHoverSelectedBorderColor { set; get; } = MimeraColors.LightBlueShade3;
        public static Color SelectionButtonPressedForeColor { set; get; } = MimeraColors.LightBlueShade3;
        public static Color SelectionButtonPressedBackColor { set; get; } = MimeraColors.LightBlueTint2;
        public static Color SelectionButtonPressedBorderColor { set; get; } = MimeraColors.LightBlueShade3;
        public static Color SelectionButtonPressedSelectedForeColor { set; get; } = Color.White;
        public static Color SelectionButtonPressedSelectedBackColor { set; get; } = MimeraColors.LightBlueShade4;
        public static Color SelectionButtonPressedSelectedBorderColor { set; get; } = MimeraColors.LightBlueShade4;

        // Disabled Button Styles
        public static Color ButtonDisabledForeColor { set; get; } = MimeraColors.GrayShade2;
        /// <summary>
        /// Disabled buttons reuse the gray trio of the general disabled roles. The primary disabled
        /// border equals its back color, so that border does not show.
        /// </summary>
        public static Color ButtonDisabledBackColor { set; get; } = MimeraColors.GrayTint1;
        public static Color ButtonDisabledBorderColor { set; get; } = MimeraColors.GrayTint3;
        public static Color PrimaryButtonDisabledForeColor { set; get; } = MimeraColors.GrayShade2;
        public static Color PrimaryButtonDisabledBackColor { set; get; } = MimeraColors.GrayTint1;
        public static Color PrimaryButtonDisabledBorderColor { set; get; } = MimeraColors.GrayTint1;

        // IconHelp Button Style
        public static Color HelpButtonForeColor { set; get; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Each help button value currently matches the normal button role of the same name. The
        /// roles are kept separate so a theme can restyle help buttons without touching other
        /// buttons.
        /// </summary>
        public static Color HelpButtonBackColor { set; get; } = Color.White;
        public static Color HelpButtonBorderColor { set; get; } = MimeraColors.GreenShade1;
        public static Color HelpButtonFocusedBorderColor { set; get; } = MimeraColors.GreenShade1;
        public static Color HelpButtonHoverForeColor { set; get; } = MimeraColors.GreenShade2;
        public static Color HelpButtonHoverBackColor { set; get; } = MimeraColors.GreenTint1;
        public static Color HelpButtonHoverBorderColor { set; get; } = MimeraColors.GreenShade1;
        public static Color HelpButtonPressedForeColor { set; get; } = MimeraColors.GreenShade3;
        public static Color HelpButtonPressedBackColor { set; get; } = MimeraColors.GreenTint2;
        public static Color HelpButtonPressedBorderColor { set; get; } = MimeraColors.GreenShade2;

        /// <summary>
        /// Status roles point straight at the four alert palette colors and, unlike those, can be
        /// overridden.
        /// </summary>
        public static Color StatusSuccessColor { set; get; } = MimeraColors.AlertSuccess;
        public static Color StatusWarningLowColor { set; get; } = MimeraColors.AlertWarningLow;
        public static Color StatusWarningHighColor { set; get; } = MimeraColors.AlertWarningHigh;
        public static Color StatusErrorColor { set; get; } = MimeraColors.AlertError;

        // Convert a RGBA color over a Color based on Alpha value
        public static Color ConvertRgba2Rgb(Color rgbaColor, Color bgColor)
        {
            // maxValue is the foreground alpha as a fraction from 0 to 1. Each channel is then a
            // linear blend, background times (1 - a) plus foreground times a. For example, alpha
            // 128 with red 0 over a white background red 255 gives a of about 0.502 and red (1 -
            // 0.502) * 255 + 0 = 127.
            float maxValue = System.Convert.ToSingle(rgbaColor.A) / 255.0f;
            // The weights sum to one, so the blend already falls between the two input channels.
            // LimitToRange bounds the rounded result to 0..255, the range Color.FromArgb accepts.
            int R = LimitToRange(System.Convert.ToInt32((1 - maxValue) * bgColor.R + maxValue * rgbaColor.R), 0, 255);
            int G = LimitToRange(System.Convert.ToInt32((1 - maxValue) * bgColor.G + maxValue * rgbaColor.G), 0, 255);
            int B = LimitToRange(System.Convert.ToInt32((1 - maxValue) * bgColor.B + maxValue * rgbaColor.B), 0, 255);
            // The three-argument FromArgb yields alpha 255. The result is therefore always opaque,
            // and the background's own alpha is never used.
            return Color.FromArgb(R, G, B);
        }

        /// <summary>
        /// Bounds are inclusive. The lower bound is tested first, so if minValue exceeded maxValue,
        /// a value below minValue would still return minValue.
        /// </summary>
        private static int LimitToRange(int value, int minValue, int maxValue)
        {
            if (value < minValue)
                return minValue;
            else if (value > maxValue)
                return maxValue;
            else
                return value;
        }


    } // end of class MimeraColorDefinitions

    /// <summary>
    /// All Mimera named colors
    /// </summary>
    public static class MimeraColors
    {
        /// <summary>
        /// Greens run from darkest (GreenShade5) through the base Green to lightest (GreenTint1);
        /// the roles above rely on the shades for text and fills and on the tints for backgrounds.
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
        /// Gray and GrayShade1 are settable, but values copied into MimeraColorDefinitions at its
        /// initialization keep the old color.
        /// </summary>
        public static Color Gray { set; get; } = Color.FromArgb(24, 24, 27);
        /// <summary>
        /// Unlike the green and blue families, Gray itself is the darkest gray. Every GrayShadeN is
        /// lighter than Gray, running from GrayShade5 (47) up to GrayTint0 (247).
        /// </summary>
        public static Color GrayShade5 { get; } = Color.FromArgb(47, 47, 50);
        public static Color GrayShade4 { get; } = Color.FromArgb(70, 70, 73);
        public static Color GrayShade3 { get; } = Color.FromArgb(93, 93, 95);
        public static Color GrayShade2 { get; } = Color.FromArgb(116, 116, 118);
        public static Color GrayShade1 { set; get; } = Color.FromArgb(139, 139, 141);
        public static Color GrayTint4 { get; } = Color.FromArgb(163, 163, 164);
        public static Color GrayTint3 { get; } = Color.FromArgb(186, 186, 187);
        public static Color GrayTint2 { get; } = Color.FromArgb(209, 209, 209);
        public static Color GrayTint1 { get; } = Color.FromArgb(232, 232, 232);
        public static Color GrayTint0 { get; } = Color.FromArgb(247, 247, 247);

        /// <summary>
        /// Light blues follow the green ordering: LightBlueShade5 is darkest, the base LightBlue
        /// sits in the middle, and LightBlueTint1 is lightest.
        /// </summary>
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
        /// The alert colors are read-only; only the MimeraColorDefinitions status roles that copy
        /// them can be changed.
        /// </summary>
        public static Color AlertSuccess { get; } = Color.FromArgb(2, 173, 82);
        public static Color AlertWarningLow { get; } = Color.FromArgb(242, 219, 23);
        public static Color AlertWarningHigh { get; } = Color.FromArgb(255, 89, 0);
        public static Color AlertError { get; } = Color.FromArgb(224, 9, 31);


    } // end of class MimeraColors
} // end of namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty

/*
 * Supplies the colour for each UI role (form, panel, control, several button kinds and status) as
 * static properties whose defaults come from MimeraColors or Color.White. It also offers
 * ConvertRgba2Rgb, which flattens a translucent colour onto an opaque background. The blend
 * weights each channel by the foreground alpha and clamps the rounded result through LimitToRange
 * before the colour is built. Every role is its own property, so roles that start from the same
 * palette entry can still be changed one at a time.
 */
using CydaTra.UNICORN.API;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// Role colours built from MimeraColors. Most have setters, so a change at runtime affects
    /// every later reader of that property.
    /// </summary>
    public static class MimeraColorDefinitions
    {
        /// <summary>
        /// Blends rgbaColor over bgColor per channel as (1 − a)·background + a·foreground, where a
        /// = A/255. For example, Color.FromArgb(128, 0, 0, 0) over white gives a ≈ 0.502, so each
        /// channel is 0.498·255 + 0 = 127 and the result is (127, 127, 127). A = 0 returns the
        /// background's RGB, and A = 255 returns the foreground's RGB.
        /// </summary>
        public static Color ConvertRgba2Rgb(Color rgbaColor, Color bgColor)
        {
            // Maps the byte alpha 0–255 onto 0.0–1.0.
            float alpha = Convert.ToSingle(rgbaColor.A) / 255.0f;
            // Convert.ToInt32 rounds the float to the nearest integer, with halves going to the
            // even one, instead of truncating. LimitToRange then pins the result to 0–255, the
            // only range Color.FromArgb accepts without throwing ArgumentException.
            int rgbR = LimitToRange(Convert.ToInt32(((1.0f - alpha) * bgColor.R) + (alpha * rgbaColor.R)), 0, 255);
            int rgbG = LimitToRange(Convert.ToInt32(((1.0f - alpha) * bgColor.G) + (alpha * rgbaColor.G)), 0, 255);
            int rgbB = LimitToRange(Convert.ToInt32(((1.0f - alpha) * bgColor.B) + (alpha * rgbaColor.B)), 0, 255);
            // The three-argument overload sets alpha to 255, so the result is always opaque, and
            // bgColor's own alpha never enters the calculation.
            return Color.FromArgb(rgbR, rgbG, rgbB);
        }

        /// <summary>
        /// Clamps value into [minValue, maxValue]. With 0 and 255, −3 gives 0, 300 gives 255 and
        /// 128 comes back unchanged.
        /// </summary>
        private static int LimitToRange(int value, int minValue, int maxValue)
        {
            if (value < minValue) return minValue;
            if (value > maxValue) return maxValue;
            return value;
        }

        // Form

        public static Color NormalBackColor { get; set; } = Color.White;
        /// <summary>
        /// Read-only, and it captures MimeraColors.Gray only when this class initialises, so
        /// later changes to that setter do not reach it.
        /// </summary>
        public static Color NormalForeColor { get; } = MimeraColors.Gray;
        /// <summary>
        /// NormalBorderColor, DisabledBackColor, PanelBackColor, ButtonDisabledBackColor and the
        /// primary button's disabled back and border all start from GrayTint1. They are separate
        /// properties, so assigning one leaves the others as they were.
        /// </summary>
        public static Color NormalBorderColor { get; set; } = MimeraColors.GrayTint1;
        /// <summary>
        /// Get-only, and GrayTint2 is get-only in MimeraColors as well, so this colour cannot
        /// change at runtime.
        /// </summary>
        public static Color DarkBorderColor { get; } = MimeraColors.GrayTint2;

        /// <summary>
        /// Defaults are copied once from MimeraColors when this type initialises, so changing a
        /// MimeraColors setter afterwards leaves these values unchanged.
        /// </summary>
        public static Color SelectedBackColor { get; set; } = MimeraColors.GreenTint2;
        public static Color SelectedForeColor { get; set; } = MimeraColors.Gray;

        public static Color HoverBackColor { get; set; } = MimeraColors.GreenTint1;

        public static Color HoverForeColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// ButtonDisabledForeColor, ButtonDisabledBackColor and ButtonDisabledBorderColor repeat
        /// these three defaults, but they are independent properties and do not follow changes made
        /// here.
        /// </summary>
        public static Color DisabledBackColor { get; set; } = MimeraColors.GrayTint1;
        public static Color DisabledForeColor { get; set; } = MimeraColors.GrayShade2;
        public static Color DisabledBorderColor { get; set; } = MimeraColors.GrayTint3;

        public static Color PanelBackColor { get; set; } = MimeraColors.GrayTint1;
        public static Color PanelForeColor { get; set; } = MimeraColors.Gray;

        public static Color PanelLightBackColor { get; set; } = MimeraColors.GrayTint0;
        public static Color PanelLightForeColor { get; set; } = MimeraColors.Gray;

        public static Color PanelDarkBackColor { get; set; } = MimeraColors.GrayShade3;
        public static Color PanelDarkForeColor { get; set; } = Color.White;

        public static Color ControlBackColor { get; set; } = Color.White;
        public static Color ControlForeColor { get; set; } = MimeraColors.Gray;
        public static Color ControlBorderColor { get; set; } = MimeraColors.GrayShade1;

        public static Color ControlSelectedBackColor { get; set; } = MimeraColors.LightBlueTint1;
        public static Color ControlSelectedForeColor { get; set; } = MimeraColors.Gray;
        public static Color ControlSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade2;
        /// <summary>
        /// A selected control with focus defaults to LightBlueShade5 for its border. That is the
        /// only place this differs from the LightBlueShade2 used both by ControlSelectedBorderColor
        /// and by ControlFocusedBorderColor.
        /// </summary>
        public static Color ControlSelectedFocusedBorderColor { get; set; } = MimeraColors.LightBlueShade5;
        public static Color ControlSelectedHoverBackColor { get; set; } = MimeraColors.LightBlueShade3;

        public static Color ControlFocusedBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        public static Color ControlHoverBorderColor { get; set; } = MimeraColors.Gray;

        // Buttons

        public static Color ButtonForeColor { get; set; } = MimeraColors.GreenShade1;
        public static Color ButtonBackColor { get; set; } = Color.White;
        public static Color ButtonBorderColor { get; set; } = MimeraColors.GreenShade1;
        public static Color ButtonFocusedBorderColor { get; set; } = MimeraColors.GreenShade1;

        public static Color ButtonHoverForeColor { get; set; } = MimeraColors.GreenShade2;
        public static Color ButtonHoverBackColor { get; set; } = MimeraColors.GreenTint1;
        public static Color ButtonHoverBorderColor { get; set; } = MimeraColors.GreenShade1;

        public static Color ButtonPressedForeColor { get; set; } = MimeraColors.GreenShade3;
        public static Color ButtonPressedBackColor { get; set; } = MimeraColors.GreenTint2;
        public static Color ButtonPressedBorderColor { get; set; } = MimeraColors.GreenShade2;

        /// <summary>
        /// Primary buttons invert the plain button scheme: white text on a GreenShade1 fill. Hover
        /// and pressed move the fill to GreenShade2 and GreenShade3, and the border follows the
        /// fill.
        /// </summary>
        public static Color PrimaryButtonForeColor { get; set; } = Color.White;
        public static Color PrimaryButtonBackColor { get; set; } = MimeraColors.GreenShade1;
        public static Color PrimaryButtonBorderColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// ButtonFocusedBorderColor defaults to its normal border colour, but this focus border
        /// defaults to white, which differs from the GreenShade1 fill and border.
        /// </summary>
        public static Color PrimaryButtonFocusedBorderColor { get; set; } = Color.White;

        public static Color PrimaryButtonHoverForeColor { get; set; } = Color.White;
        public static Color PrimaryButtonHoverBackColor { get; set; } = MimeraColors.GreenShade2;
        public static Color PrimaryButtonHoverBorderColor { get; set; } = MimeraColors.GreenShade2;

        public static Color PrimaryButtonPressedForeColor { get; set; } = Color.White;
        public static Color PrimaryButtonPressedBackColor { get; set; } = MimeraColors.GreenShade3;
        public static Color PrimaryButtonPressedBorderColor { get; set; } = MimeraColors.GreenShade3;

        /// <summary>
        /// Selection buttons have a normal set and a Selected set for each state. Every Selected
        /// fore colour defaults to white over a LightBlue shade fill, while the unselected sets use
        /// LightBlue shade text on a white or light tint back.
        /// </summary>
        public static Color SelectionButtonForeColor { get; set; } = MimeraColors.LightBlueShade2;
        public static Color SelectionButtonBackColor { get; set; } = Color.White;
        public static Color SelectionButtonBorderColor { get; set; } = MimeraColors.LightBlueShade2;
        public static Color SelectionButtonSelectedForeColor { get; set; } = Color.White;
        public static Color SelectionButtonSelectedBackColor { get; set; } = MimeraColors.LightBlueShade2;
        public static Color SelectionButtonSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade3;

        public static Color SelectionButtonFocusedForeColor { get; set; } = MimeraColors.LightBlueShade2;
        public static Color SelectionButtonFocusedBackColor { get; set; } = Color.White;
        public static Color SelectionButtonFocusedBorderColor { get; set; } = MimeraColors.LightBlueShade2;
        public static Color SelectionButtonFocusedSelectedForeColor { get; set; } = Color.White;
        public static Color SelectionButtonFocusedSelectedBackColor { get; set; } = MimeraColors.LightBlueShade2;
        public static Color SelectionButtonFocusedSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        public static Color SelectionButtonHoverForeColor { get; set; } = MimeraColors.LightBlueShade2;
        public static Color SelectionButtonHoverBackColor { get; set; } = MimeraColors.LightBlueTint1;
        public static Color SelectionButtonHoverBorderColor { get; set; } = MimeraColors.LightBlueShade2;
        public static Color SelectionButtonHoverSelectedForeColor { get; set; } = Color.White;
        /// <summary>
        /// Hover and pressed darken the selected fill from LightBlueShade2 to LightBlueShade3 and
        /// LightBlueShade4, and the border matches the fill at each step.
        /// </summary>
        public static Color SelectionButtonHoverSelectedBackColor { get; set; } = MimeraColors.LightBlueShade3;
        public static Color SelectionButtonHoverSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade3;

        public static Color SelectionButtonPressedForeColor { get; set; } = MimeraColors.LightBlueShade3;
        public static Color SelectionButtonPressedBackColor { get; set; } = MimeraColors.LightBlueTint2;
        public static Color SelectionButtonPressedBorderColor { get; set; } = MimeraColors.LightBlueShade3;
        public static Color SelectionButtonPressedSelectedForeColor { get; set; } = Color.White;
        public static Color SelectionButtonPressedSelectedBackColor { get; set; } = MimeraColors.LightBlueShade4;
        public static Color SelectionButtonPressedSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade4;

        public static Color ButtonDisabledForeColor { get; set; } = MimeraColors.GrayShade2;
        public static Color ButtonDisabledBackColor { get; set; } = MimeraColors.GrayTint1;
        public static Color ButtonDisabledBorderColor { get; set; } = MimeraColors.GrayTint3;

        public static Color PrimaryButtonDisabledForeColor { get; set; } = MimeraColors.GrayShade2;
        public static Color PrimaryButtonDisabledBackColor { get; set; } = MimeraColors.GrayTint1;
        /// <summary>
        /// The primary disabled border defaults to the same GrayTint1 as its back, whereas
        /// ButtonDisabledBorderColor uses GrayTint3.
        /// </summary>
        public static Color PrimaryButtonDisabledBorderColor { get; set; } = MimeraColors.GrayTint1;

        /// <summary>
        /// Help button defaults match the plain Button* set entry for entry, yet each is its own
        /// property and can be changed apart from the button colours.
        /// </summary>
        public static Color HelpButtonForeColor { get; set; } = MimeraColors.GreenShade1;
        public static Color HelpButtonBackColor { get; set; } = Color.White;
        public static Color HelpButtonBorderColor { get; set; } = MimeraColors.GreenShade1;
        public static Color HelpButtonFocusedBorderColor { get; set; } = MimeraColors.GreenShade1;

        public static Color HelpButtonHoverForeColor { get; set; } = MimeraColors.GreenShade2;
        public static Color HelpButtonHoverBackColor { get; set; } = MimeraColors.GreenTint1;
        public static Color HelpButtonHoverBorderColor { get; set; } = MimeraColors.GreenShade1;

        public static Color HelpButtonPressedForeColor { get; set; } = MimeraColors.GreenShade3;
        public static Color HelpButtonPressedBackColor { get; set; } = MimeraColors.GreenTint2;
        public static Color HelpButtonPressedBorderColor { get; set; } = MimeraColors.GreenShade2;

        /// <summary>
        /// Status colours map one-to-one onto the MimeraColors alert entries.
        /// </summary>
        public static Color StatusSuccessColor { get; set; } = MimeraColors.AlertSuccess;
        public static Color StatusWarningLowColor { get; set; } = MimeraColors.AlertWarningLow;
        public static Color StatusWarningHighColor { get; set; } = MimeraColors.AlertWarningHigh;
        public static Color StatusErrorColor { get; set; } = MimeraColors.AlertError;
    }
}

using System;
using System.Drawing;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// Class providing Mimera application specific colors for Method Settings Property
    /// </summary>
    public static class MimeraColorDefinitions
    {
        /// <summary>
        /// Blends a colour with alpha over an opaque background into an opaque colour. Example:
        /// alpha 128 (about 0.502) red (255,0,0) over white gives about (255,128,128).
        /// </summary>
        public static Color ConvertRgba2Rgb(Color rgbaColor, Color bgColor)
        {
            // Divides as float, since the float operand makes the division fractional; an alpha of
            // 0 returns the background and 255 the foreground colour.
            float alpha = Convert.ToSingle(rgbaColor.A) / 255;
            // Convert.ToInt32 rounds to the nearest integer, with halves going to the even one,
            // instead of truncating.
            int red = LimitToRange(Convert.ToInt32(((1 - alpha) * bgColor.R) + (alpha * rgbaColor.R)), 0, 255);
            int green = LimitToRange(Convert.ToInt32(((1 - alpha) * bgColor.G) + (alpha * rgbaColor.G)), 0, 255);
            int blue = LimitToRange(Convert.ToInt32(((1 - alpha) * bgColor.B) + (alpha * rgbaColor.B)), 0, 255);
            // The result is always fully opaque, with alpha 255.
            return Color.FromArgb(red, green, blue);
        }

        /// <summary>
        /// Clamps value into the range minValue to maxValue; it assumes minValue is not greater
        /// than maxValue.
        /// </summary>
        private static int LimitToRange(int value, int minValue, int maxValue)
        {
            if (value < minValue)
            {
                return minValue;
            }
            else if (value > maxValue)
            {
                return maxValue;
            }
            return value;
        }

        // General colors
        /// <summary>
        /// Default color for normal background
        /// </summary>
        public static Color NormalBackColor { get; set; } = Color.White;
        /// <summary>
        /// Default color for normal fore text
        /// </summary>
        public static Color NormalForeColor { get; } = MimeraColors.Gray;
        /// <summary>
        /// Default color for normal border
        /// </summary>
        public static Color NormalBorderColor { get; set; } = MimeraColors.GrayTint1;
        /// <summary>
        /// Default color for dark border
        /// </summary>
        public static Color DarkBorderColor { get; } = MimeraColors.GrayTint2;
        /// <summary>
        /// Default color for selected background
        /// </summary>
        public static Color SelectedBackColor { get; set; } = MimeraColors.GreenTint2;
        /// <summary>
        /// Default color for selected fore text
        /// </summary>
        public static Color SelectedForeColor { get; set; } = MimeraColors.Gray;
        /// <summary>
        /// Default color for hover background
        /// </summary>
        public static Color HoverBackColor { get; set; } = MimeraColors.GreenTint1;
        /// <summary>
        /// Default color for hover fore text
        /// </summary>
        public static Color HoverForeColor { get; set; } = MimeraColors.Gray;
        /// <summary>
        /// Default color for disabled background
        /// </summary>
        public static Color DisabledBackColor { get; set; } = MimeraColors.GrayTint1;
        /// <summary>
        /// Default color for disabled fore text
        /// </summary>
        public static Color DisabledForeColor { get; set; } = MimeraColors.GrayShade2;
        /// <summary>
        /// Default color for disabled border
        /// </summary>
        public static Color DisabledBorderColor { get; set; } = MimeraColors.GrayTint3;

        // Panel colors
        /// <summary>
        /// Default color for panel background
        /// </summary>
        public static Color PanelBackColor { get; set; } = MimeraColors.GrayTint1;
        /// <summary>
        /// Default color for panel fore text
        /// </summary>
        public static Color PanelForeColor { get; set; } = MimeraColors.Gray;
        /// <summary>
        /// Default color for panel light background
        /// </summary>
        public static Color PanelLightBackColor { get; set; } = MimeraColors.GrayTint0;
        /// <summary>
        /// Default color for panel light fore text
        /// </summary>
        public static Color PanelLightForeColor { get; set; } = MimeraColors.Gray;
        /// <summary>
        /// Default color for panel dark background
        /// </summary>
        public static Color PanelDarkBackColor { get; set; } = MimeraColors.GrayShade3;
        /// <summary>
        /// Default color for panel dark fore text
        /// </summary>
        public static Color PanelDarkForeColor { get; set; } = Color.White;

        // Control colors
        /// <summary>
        /// Default color for control background
        /// </summary>
        public static Color ControlBackColor { get; set; } = Color.White;
        /// <summary>
        /// Default color for control fore text
        /// </summary>
        public static Color ControlForeColor { get; set; } = MimeraColors.Gray;
        /// <summary>
        /// Default color for control border
        /// </summary>
        public static Color ControlBorderColor { get; set; } = MimeraColors.GrayShade1;
        /// <summary>
        /// Default color for control selected background
        /// </summary>
        public static Color ControlSelectedBackColor { get; set; } = MimeraColors.LightBlueTint1;
        /// <summary>
        /// Default color for control selected fore text
        /// </summary>
        public static Color ControlSelectedForeColor { get; set; } = MimeraColors.Gray;
        /// <summary>
        /// Default color for control selected border
        /// </summary>
        public static Color ControlSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade2;
        /// <summary>
        /// Default color for control selected and focused border
        /// </summary>
        public static Color ControlSelectedFocusedBorderColor { get; set; } = MimeraColors.LightBlueShade5;
        /// <summary>
        /// Default color for control selected and hover background
        /// </summary>
        public static Color ControlSelectedHoverBackColor { get; set; } = MimeraColors.LightBlueShade3;
        /// <summary>
        /// Default color for control focused border
        /// </summary>
        public static Color ControlFocusedBorderColor { get; set; } = MimeraColors.LightBlueShade2;
        /// <summary>
        /// Default color for control hover border
        /// </summary>
        public static Color ControlHoverBorderColor { get; set; } = MimeraColors.Gray;
        /// <summary>
        /// Default color for button fore text
        /// </summary>
        public static Color ButtonForeColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Default color for button background
        /// </summary>
        public static Color ButtonBackColor { get; set; } = Color.White;
        /// <summary>
        /// Default color for button border
        /// </summary>
        public static Color ButtonBorderColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Default color for button focused border
        /// </summary>
        public static Color ButtonFocusedBorderColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Default color for button hover fore text
        /// </summary>
        public static Color ButtonHoverForeColor { get; set; } = MimeraColors.GreenShade2;
        /// <summary>
        /// Default color for button hover background
        /// </summary>
        public static Color ButtonHoverBackColor { get; set; } = MimeraColors.GreenTint1;
        /// <summary>
        /// Default color for button hover border
        /// </summary>
        public static Color ButtonHoverBorderColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Default color for button pressed fore text
        /// </summary>
        public static Color ButtonPressedForeColor { get; set; } = MimeraColors.GreenShade3;
        /// <summary>
        /// Default color for button pressed background
        /// </summary>
        public static Color ButtonPressedBackColor { get; set; } = MimeraColors.GreenTint2;
        /// <summary>
        /// Default color for button pressed border
        /// </summary>
        public static Color ButtonPressedBorderColor { get; set; } = MimeraColors.GreenShade2;

        /// <summary>
        /// Default color for primary button fore text
        /// </summary>
        public static Color PrimaryButtonForeColor { get; set; } = Color.White;
        /// <summary>
        /// Default color for primary button background
        /// </summary>
        public static Color PrimaryButtonBackColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Default color for primary button border
        /// </summary>
        public static Color PrimaryButtonBorderColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Default color for primary button focused border
        /// </summary>
        public static Color PrimaryButtonFocusedBorderColor { get; set; } = Color.White;
        /// <summary>
        /// Default color for primary button hover fore text
        /// </summary>
        public static Color PrimaryButtonHoverForeColor { get; set; } = Color.White;
        /// <summary>
        /// Default color for primary button hover background
        /// </summary>
        public static Color PrimaryButtonHoverBackColor { get; set; } = MimeraColors.GreenShade2;
        /// <summary>
        /// Default color for primary button hover border
        /// </summary>
        public static Color PrimaryButtonHoverBorderColor { get; set; } = MimeraColors.GreenShade2;
        /// <summary>
        /// Default color for primary button pressed fore text
        /// </summary>
        public static Color PrimaryButtonPressedForeColor { get; set; } = Color.White;
        /// <summary>
        /// Default color for primary button pressed background
        /// </summary>
        public static Color PrimaryButtonPressedBackColor { get; set; } = MimeraColors.GreenShade3;
        /// <summary>
        /// Default color for primary button pressed border
        /// </summary>
        public static Color PrimaryButtonPressedBorderColor { get; set; } = MimeraColors.GreenShade3;
        /// <summary>
        /// Default color for selection buttons fore text
        /// </summary>
        public static Color SelectionButtonForeColor { get; set; } = MimeraColors.LightBlueShade2;
        /// <summary>
        /// Default color for selection buttons background
        /// </summary>
        public static Color SelectionButtonBackColor { get; set; } = Color.White;
        /// <summary>
        /// Default color for selection buttons border
        /// </summary>
        public static Color SelectionButtonBorderColor { get; set; } = MimeraColors.LightBlueShade2;
        /// <summary>
        /// Default color for selection buttons selected fore text
        /// </summary>
        public static Color SelectionButtonSelectedForeColor { get; set; } = Color.White;
        /// <summary>
        /// Default color for selection buttons selected background
        /// </summary>
        public static Color SelectionButtonSelectedBackColor { get; set; } = MimeraColors.LightBlueShade2;
        /// <summary>
        /// Default color for selection buttons selected border
        /// </summary>
        public static Color SelectionButtonSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade3;
        /// <summary>
        /// Default color for selection buttons focused fore text
        /// </summary>
        public static Color SelectionButtonFocusedForeColor { get; set; } = MimeraColors.LightBlueShade2;
        /// <summary>
        /// Default color for selection buttons focused background
        /// </summary>
        public static Color SelectionButtonFocusedBackColor { get; set; } = Color.White;
        /// <summary>
        /// Default color for selection buttons focused border
        /// </summary>
        public static Color SelectionButtonFocusedBorderColor { get; set; } = MimeraColors.LightBlueShade2;
        /// <summary>
        /// Default color for selection buttons focused selected fore text
        /// </summary>
        public static Color SelectionButtonFocusedSelectedForeColor { get; set; } = Color.White;
        /// <summary>
        /// Default color for selection buttons focused selected background
        /// </summary>
        public static Color SelectionButtonFocusedSelectedBackColor { get; set; } = MimeraColors.LightBlueShade2;
        /// <summary>
        /// Default color for selection buttons focused selected border
        /// </summary>
        public static Color SelectionButtonFocusedSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade2;
        /// <summary>
        /// Default color for selection buttons hover fore text
        /// </summary>
        public static Color SelectionButtonHoverForeColor { get; set; } = MimeraColors.LightBlueShade2;
        /// <summary>
        /// Default color for selection buttons hover background
        /// </summary>
        public static Color SelectionButtonHoverBackColor { get; set; } = MimeraColors.LightBlueTint1;
        /// <summary>
        /// Default color for selection buttons hover border
        /// </summary>
        public static Color SelectionButtonHoverBorderColor { get; set; } = MimeraColors.LightBlueShade2;
        /// <summary>
        /// Default color for selection buttons hover selected fore text
        /// </summary>
        public static Color SelectionButtonHoverSelectedForeColor { get; set; } = Color.White;
        /// <summary>
        /// Default color for selection buttons hover selected background
        /// </summary>
        public static Color SelectionButtonHoverSelectedBackColor { get; set; } = MimeraColors.LightBlueShade3;
        /// <summary>
        /// Default color for selection buttons hover selected border
        /// </summary>
        public static Color SelectionButtonHoverSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade3;
        /// <summary>
        /// Default color for selection buttons pressed fore text
        /// </summary>
        public static Color SelectionButtonPressedForeColor { get; set; } = MimeraColors.LightBlueShade3;
        /// <summary>
        /// Default color for selection buttons pressed background
        /// </summary>
        public static Color SelectionButtonPressedBackColor { get; set; } = MimeraColors.LightBlueTint2;
        /// <summary>
        /// Default color for selection buttons pressed border
        /// </summary>
        public static Color SelectionButtonPressedBorderColor { get; set; } = MimeraColors.LightBlueShade3;
        /// <summary>
        /// Default color for selection buttons pressed selected fore text
        /// </summary>
        public static Color SelectionButtonPressedSelectedForeColor { get; set; } = Color.White;
        /// <summary>
        /// Default color for selection buttons pressed selected background
        /// </summary>
        public static Color SelectionButtonPressedSelectedBackColor { get; set; } = MimeraColors.LightBlueShade4;
        /// <summary>
        /// Default color for selection buttons pressed selected border
        /// </summary>
        public static Color SelectionButtonPressedSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade4;
        /// <summary>
        /// Default color for disabled button fore text
        /// </summary>
        public static Color ButtonDisabledForeColor { get; set; } = MimeraColors.GrayShade2;
        /// <summary>
        /// Default color for disabled button background
        /// </summary>
        public static Color ButtonDisabledBackColor { get; set; } = MimeraColors.GrayTint1;
        /// <summary>
        /// Default color for disabled button border
        /// </summary>
        public static Color ButtonDisabledBorderColor { get; set; } = MimeraColors.GrayTint3;
        /// <summary>
        /// Default color for disabled primary button fore text
        /// </summary>
        public static Color PrimaryButtonDisabledForeColor { get; set; } = MimeraColors.GrayShade2;
        /// <summary>
        /// Default color for disabled primary button background
        /// </summary>
        public static Color PrimaryButtonDisabledBackColor { get; set; } = MimeraColors.GrayTint1;
        /// <summary>
        /// Default color for disabled primary button border
        /// </summary>
        public static Color PrimaryButtonDisabledBorderColor { get; set; } = MimeraColors.GrayTint1;
        /// <summary>
        /// Default color for help button fore text
        /// </summary>
        public static Color HelpButtonForeColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Default color for help button background
        /// </summary>
        public static Color HelpButtonBackColor { get; set; } = Color.White;
        /// <summary>
        /// Default color for help button border
        /// </summary>
        public static Color HelpButtonBorderColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Default color for help button focused border
        /// </summary>
        public static Color HelpButtonFocusedBorderColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Default color for help button hover fore text
        /// </summary>
        public static Color HelpButtonHoverForeColor { get; set; } = MimeraColors.GreenShade2;
        /// <summary>
        /// Default color for help button hover background
        /// </summary>
        public static Color HelpButtonHoverBackColor { get; set; } = MimeraColors.GreenTint1;
        /// <summary>
        /// Default color for help button hover border
        /// </summary>
        public static Color HelpButtonHoverBorderColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Default color for help button pressed fore text
        /// </summary>
        public static Color HelpButtonPressedForeColor { get; set; } = MimeraColors.GreenShade3;
        /// <summary>
        /// Default color for help button pressed background
        /// </summary>
        public static Color HelpButtonPressedBackColor { get; set; } = MimeraColors.GreenTint2;
        /// <summary>
        /// Default color for help button pressed border
        /// </summary>
        public static Color HelpButtonPressedBorderColor { get; set; } = MimeraColors.GreenShade2;

        // Weighting colors
        /// <summary>
        /// Default color for success status
        /// </summary>
        public static Color StatusSuccessColor { get; set; } = MimeraColors.AlertSuccess;
        /// <summary>
        /// Default color for warning low status
        /// </summary>
        public static Color StatusWarningLowColor { get; set; } = MimeraColors.AlertWarningLow;
        /// <summary>
        /// Default color for warning high status
        /// </summary>
        public static Color StatusWarningHighColor { get; set; } = MimeraColors.AlertWarningHigh;
        /// <summary>
        /// Default color for error status
        /// </summary>
        public static Color StatusErrorColor { get; set; } = MimeraColors.AlertError;
    }
}

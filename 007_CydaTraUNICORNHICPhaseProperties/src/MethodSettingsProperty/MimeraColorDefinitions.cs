using System;
using System.Drawing;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// Mimera Color Manager
    /// </summary>
    public static class MimeraColorDefinitions
    {
        /// <summary>
        /// ConvertRgba2Rgb
        /// This method will convert a rgba color to the rgb color.
        /// </summary>
        /// <param name="rgbaColor">rgb color to be converted from</param>
        /// <param name="bgColor">opaque rgb color to be converted to</param>
        /// <returns>converted opaque rgb color</returns>
        public static Color ConvertRgba2Rgb(Color rgbaColor, Color bgColor)
        {
            // Scales the alpha channel to 0..1. A = 255 gives a = 1, and the result is the
            // rgbaColor's RGB. A = 0 gives a = 0, and the result is bgColor.
            float a = Convert.ToSingle(rgbaColor.A) / 255;
            // Each channel is a weighted average of two 0-255 values, so it stays within 0-255
            // apart from float rounding. The clamp is a guard against that rounding. Example: R =
            // 200 with A = 128 over a background R = 255 gives a ≈ 0.502, and 0.498 * 255 + 0.502
            // * 200 ≈ 127.0 + 100.4 = 227.4, which rounds to 227.
            int red = LimitToRange(Convert.ToInt32((1 - a) * bgColor.R + a * (rgbaColor.R)), 0, 255);
            // Same blend as red, using the green channels.
            int green = LimitToRange(Convert.ToInt32((1 - a) * bgColor.G + a * (rgbaColor.G)), 0, 255);
            // Same blend as red, using the blue channels.
            int blue = LimitToRange(Convert.ToInt32((1 - a) * bgColor.B + a * (rgbaColor.B)), 0, 255);

            // The three-argument FromArgb sets alpha to 255, so the result is always opaque.
            // bgColor's own alpha never enters the blend.
            return (Color.FromArgb(red, green, blue));
        }

        /// <summary>
        /// A function to limit a int value to a given range by keeping min if
        /// value < min, keeping max value if value > max or returning value if it is in between
        /// </summary>
        /// <param name="min">range minimun</param>
        /// <param name="max">range maximun</param>
        /// <param name="value">value to be limit</param>
        /// <returns>limited value to the given range</returns>
        private static int LimitToRange(int value, int minValue, int maxValue)
        {
            // Both bounds are inclusive, so a value equal to minValue or maxValue is returned
            // unchanged. The lower bound is tested first, which means that if minValue were
            // greater than maxValue, any value below minValue would come back as minValue.
            if (value < minValue)
            {
                return minValue;
            }
            else if (value > maxValue)
            {
                // Reached only when value is at least minValue and above maxValue.
                return maxValue;
            }

            // The value is already within [minValue, maxValue].
            return value;
        }

        #region General Color

        /// <summary>
        /// Normal state of all components except result pins
        /// </summary>
        public static Color NormalBackColor { get; set; }
            = Color.White;

        /// <summary>
        /// Normal state of all components except result pins
        /// </summary>
        public static Color NormalForeColor { get; }
            = MimeraColors.Gray;

        /// <summary>
        /// Normal state of all components except result pins
        /// </summary>
        public static Color NormalBorderColor { get; set; }
            = MimeraColors.GrayTint1;

        /// <summary>
        /// Normal state of all components except result pins
        /// </summary>
        public static Color DarkBorderColor { get; }
            = MimeraColors.GrayTint2;

        /// <summary>
        /// Selected state of all components except result pins and selection button
        /// </summary>
        public static Color SelectedBackColor { get; set; }
            = MimeraColors.GreenTint2;

        /// <summary>
        /// Selected state of all components except result pins and selection button
        /// </summary>
        public static Color SelectedForeColor { get; set; }
            = MimeraColors.Gray;

        /// <summary>
        /// Hover state of components except result pins
        /// </summary>
        public static Color HoverBackColor { get; set; }
            = MimeraColors.GreenTint1;

        /// <summary>
        /// Hover state of components except result pins
        /// </summary>
        public static Color HoverForeColor { get; set; }
            = MimeraColors.Gray;

        /// <summary>
        /// Disabled state of components except result pins and datetimepicker
        /// </summary>
        public static Color DisabledBackColor { get; set; }
            = MimeraColors.GrayTint1;

        /// <summary>
        /// Disabled state of components except result pins and datetimepicker
        /// </summary>
        public static Color DisabledForeColor { get; set; }
            = MimeraColors.GrayShade2;

        /// <summary>
        /// Disabled state of components except result pins and datetimepicker
        /// </summary>
        public static Color DisabledBorderColor { get; set; }
            = MimeraColors.GrayTint3;

        /// <summary>
        /// Panel normal background color
        /// </summary>
        public static Color PanelBackColor { get; set; }
            = MimeraColors.GrayTint1;

        /// <summary>
        /// Panel normal foreground color
        /// </summary>
        public static Color PanelForeColor { get; set; }
            = MimeraColors.Gray;

        /// <summary>
        /// Light background panel of maintenance instrument images
        /// </summary>
        public static Color PanelLightBackColor { get; set; }
            = MimeraColors.GrayTint0;

        /// <summary>
        /// Light background panel of maintenance instrument images
        /// </summary>
        public static Color PanelLightForeColor { get; set; }
            = MimeraColors.Gray;

        /// <summary>
        /// Dark background panel of maintenance instrument images
        /// </summary>
        public static Color PanelDarkBackColor { get; set; }
            = MimeraColors.GrayShade3;

        /// <summary>
        /// Dark background panel of maintenance instrument images
        /// </summary>
        public static Color PanelDarkForeColor { get; set; }
            = System.Drawing.Color.White;

        /// <summary>
        /// Control Normal background forecolor
        /// </summary>
        public static Color ControlBackColor { get; set; }
            = System.Drawing.Color.White;

        /// <summary>
        /// Control Normal font forecolor
        /// </summary>
        public static Color ControlForeColor { get; set; }
            = MimeraColors.Gray;

        /// <summary>
        /// Control Normal boarder color
        /// </summary>
        public static Color ControlBorderColor { get; set; }
            = MimeraColors.GrayShade1;

        /// <summary>
        /// Control Selection background color
        /// </summary>
        public static Color ControlSelectedBackColor { get; set; }
            = MimeraColors.LightBlueTint1;

        /// <summary>
        /// Control Selection font color
        /// </summary>
        public static Color ControlSelectedForeColor { get; set; }
            = MimeraColors.Gray;

        /// <summary>
        /// Control Selection border color
        /// </summary>
        public static Color ControlSelectedBorderColor { get; set; }
            = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Control focus border when the component is selected
        /// </summary>
        public static Color ControlSelectedFocusedBorderColor { get; set; }
            = MimeraColors.LightBlueShade5;

        /// <summary>
        /// Control Selection hover background color
        /// </summary>
        public static Color ControlSelectedHoverBackColor { get; set; }
            = MimeraColors.LightBlueShade3;

        /// <summary>
        /// Control Normal focus border when the component gets the focus
        /// </summary>
        public static Color ControlFocusedBorderColor { get; set; }
            = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Control Normal hover border when the component is hovered
        /// </summary>
        public static Color ControlHoverBorderColor { get; set; }
            = MimeraColors.Gray;

        #endregion
        #region Button Definitions

        /// <summary>
        /// Button Normal forecolor
        /// </summary>
        public static Color ButtonForeColor { get; set; }
            = MimeraColors.GreenShade1;

        /// <summary>
        /// Button Normal background color
        /// </summary>
        public static Color ButtonBackColor { get; set; }
            = System.Drawing.Color.White;

        /// <summary>
        /// Button Normal boarder color
        /// </summary>
        public static Color ButtonBorderColor { get; set; }
            = MimeraColors.GreenShade1;

        /// <summary>
        /// Button focus boarder color when selection button gets the mouse down or keyboard focus but is not selected
        /// </summary>
        public static Color ButtonFocusedBorderColor { get; set; }
            = MimeraColors.GreenShade1;

        /// <summary>
        /// Button hover forecolor
        /// </summary>
        public static Color ButtonHoverForeColor { get; set; }
            = MimeraColors.GreenShade2;

        /// <summary>
        /// Button hover background color
        /// </summary>
        public static Color ButtonHoverBackColor { get; set; }
            = MimeraColors.GreenTint1;

        /// <summary>
        /// Button hover border color
        /// </summary>
        public static Color ButtonHoverBorderColor { get; set; }
            = MimeraColors.GreenShade1;

        /// <summary>
        /// Button pressed forecolor
        /// </summary>
        public static Color ButtonPressedForeColor { get; set; }
            = MimeraColors.GreenShade3;

        /// <summary>
        /// Button pressed background color
        /// </summary>
        public static Color ButtonPressedBackColor { get; set; }
            = MimeraColors.GreenTint2;

        /// <summary>
        /// Button pressed border color
        /// </summary>
        public static Color ButtonPressedBorderColor { get; set; }
            = MimeraColors.GreenShade2;

        /// <summary>
        /// Primary Button Normal forecolor
        /// </summary>
        public static Color PrimaryButtonForeColor { get; set; }
            = System.Drawing.Color.White;

        /// <summary>
        /// Primary Button Normal background color
        /// </summary>
        public static Color PrimaryButtonBackColor { get; set; }
            = MimeraColors.GreenShade1;

        /// <summary>
        /// Primary Button Normal boarder color
        /// </summary>
        public static Color PrimaryButtonBorderColor { get; set; }
            = MimeraColors.GreenShade1;

        /// <summary>
        /// Primary Button Focus boarder color
        /// </summary>
        public static Color PrimaryButtonFocusedBorderColor { get; set; }
            = System.Drawing.Color.White;

        /// <summary>
        /// Primary Button Hover forecolor
        /// </summary>
        public static Color PrimaryButtonHoverForeColor { get; set; }
            = System.Drawing.Color.White;

        /// <summary>
        /// Primary Button Hover background color
        /// </summary>
        public static Color PrimaryButtonHoverBackColor { get; set; }
            = MimeraColors.GreenShade2;

        /// <summary>
        /// Primary Button Hover border color
        /// </summary>
        public static Color PrimaryButtonHoverBorderColor { get; set; }
            = MimeraColors.GreenShade2;

        /// <summary>
        /// Primary Button Pressed forecolor
        /// </summary>
        public static Color PrimaryButtonPressedForeColor { get; set; }
            = System.Drawing.Color.White;

        /// <summary>
        /// Primary Button Pressed background color
        /// </summary>
        public static Color PrimaryButtonPressedBackColor { get; set; }
            = MimeraColors.GreenShade3;

        /// <summary>
        /// Primary Button Pressed border color
        /// </summary>
        public static Color PrimaryButtonPressedBorderColor { get; set; }
            = MimeraColors.GreenShade3;

        /// <summary>
        /// Selection Button Normal forecolor
        /// </summary>
        public static Color SelectionButtonForeColor { get; set; }
            = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection Button Normal background color
        /// </summary>
        public static Color SelectionButtonBackColor { get; set; }
            = System.Drawing.Color.White;

        /// <summary>
        /// Selection Button Normal border color
        /// </summary>
        public static Color SelectionButtonBorderColor { get; set; }
            = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection Button Selected forecolor
        /// </summary>
        public static Color SelectionButtonSelectedForeColor { get; set; }
            = System.Drawing.Color.White;

        /// <summary>
        /// Selection Button Selected background color
        /// </summary>
        public static Color SelectionButtonSelectedBackColor { get; set; }
            = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection Button Selected border color
        /// </summary>
        public static Color SelectionButtonSelectedBorderColor { get; set; }
            = MimeraColors.LightBlueShade3;

        /// <summary>
        /// Selection Button focused forecolor
        /// </summary>
        public static Color SelectionButtonFocusedForeColor { get; set; }
            = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection Button focused background color
        /// </summary>
        public static Color SelectionButtonFocusedBackColor { get; set; }
            = System.Drawing.Color.White;

        /// <summary>
        /// Selection Button focused border color
        /// </summary>
        public static Color SelectionButtonFocusedBorderColor
        { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection Button Selected and focused forecolor
        /// </summary>
        public static Color SelectionButtonFocusedSelectedForeColor { get; set; }
            = System.Drawing.Color.White;

        /// <summary>
        /// Selection Button Selected and focused background color
        /// </summary>
        public static Color SelectionButtonFocusedSelectedBackColor { get; set; }
            = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection Button Selected and focused border color
        /// </summary>
        public static Color SelectionButtonFocusedSelectedBorderColor { get; set; }
            = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection Button hover forecolor
        /// </summary>
        public static Color SelectionButtonHoverForeColor { get; set; }
            = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection Button hover background color
        /// </summary>
        public static Color SelectionButtonHoverBackColor { get; set; }
            = MimeraColors.LightBlueTint1;

        /// <summary>
        /// Selection Button hover border color
        /// </summary>
        public static Color SelectionButtonHoverBorderColor { get; set; }
            = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection Button hover Selected forecolor
        /// </summary>
        public static Color SelectionButtonHoverSelectedForeColor { get; set; }
            = System.Drawing.Color.White;

        /// <summary>
        /// Selection Button hover Selected background color
        /// </summary>
        public static Color SelectionButtonHoverSelectedBackColor { get; set; }
            = MimeraColors.LightBlueShade3;

        /// <summary>
        /// Selection Button hover Selected border color
        /// </summary>
        public static Color SelectionButtonHoverSelectedBorderColor { get; set; }
            = MimeraColors.LightBlueShade3;

        /// <summary>
        /// Selection Button pressed forecolor
        /// </summary>
        public static Color SelectionButtonPressedForeColor { get; set; }
            = MimeraColors.LightBlueShade3;

        /// <summary>
        /// Selection Button pressed background color
        /// </summary>
        public static Color SelectionButtonPressedBackColor { get; set; }
            = MimeraColors.LightBlueTint2;

        /// <summary>
        /// Selection Button pressed border color
        /// </summary>
        public static Color SelectionButtonPressedBorderColor
        { get; set; } = MimeraColors.LightBlueShade3;

        /// <summary>
        /// Selection Button pressed selected forecolor
        /// </summary>
        public static Color SelectionButtonPressedSelectedForeColor { get; set; }
            = System.Drawing.Color.White;

        /// <summary>
        /// Selection Button pressed selected background color
        /// </summary>
        public static Color SelectionButtonPressedSelectedBackColor { get; set; }
            = MimeraColors.LightBlueShade4;

        /// <summary>
        /// Selection Button pressed selected border color
        /// </summary>
        public static Color SelectionButtonPressedSelectedBorderColor
        { get; set; } = MimeraColors.LightBlueShade4;

        /// <summary>
        /// Button Disabled forecolor
        /// </summary>
        public static Color ButtonDisabledForeColor { get; set; }
            = MimeraColors.GrayShade2;

        /// <summary>
        /// Button Disabled background color
        /// </summary>
        public static Color ButtonDisabledBackColor { get; set; }
            = MimeraColors.GrayTint1;

        /// <summary>
        /// Button Disabled border color
        /// </summary>
        public static Color ButtonDisabledBorderColor { get; set; }
            = MimeraColors.GrayTint3;

        /// <summary>
        /// Primary Button Disabled forecolor
        /// </summary>
        public static Color PrimaryButtonDisabledForeColor { get; set; }
            = MimeraColors.GrayShade2;

        /// <summary>
        /// Primary Button Disabled background color
        /// </summary>
        public static Color PrimaryButtonDisabledBackColor { get; set; }
            = MimeraColors.GrayTint1;

        /// <summary>
        /// Primary Button Disabled border color
        /// </summary>
        public static Color PrimaryButtonDisabledBorderColor { get; set; }
            = MimeraColors.GrayTint1;

        /// <summary>
        /// Mimera Help Button Normal forecolor
        /// </summary>
        public static Color HelpButtonForeColor { get; set; }
            = MimeraColors.GreenShade1;

        /// <summary>
        /// Mimera Help Button Normal background color
        /// </summary>
        public static Color HelpButtonBackColor { get; set; }
            = System.Drawing.Color.White;

        /// <summary>
        /// Mimera Help Button Normal boarder color
        /// </summary>
        public static Color HelpButtonBorderColor { get; set; }
            = MimeraColors.GreenShade1;

        /// <summary>
        /// Help Button Focus boarder color
        /// </summary>
        public static Color HelpButtonFocusedBorderColor { get; set; }
            = MimeraColors.GreenShade1;

        /// <summary>
        /// Mimera Help Button Hover forecolor
        /// </summary>
        public static Color HelpButtonHoverForeColor { get; set; }
            = MimeraColors.GreenShade2;

        /// <summary>
        /// Mimera Help Button Hover background color
        /// </summary>
        public static Color HelpButtonHoverBackColor { get; set; }
            = MimeraColors.GreenTint1;

        /// <summary>
        /// Mimera Help Button Hover border color
        /// </summary>
        public static Color HelpButtonHoverBorderColor { get; set; }
            = MimeraColors.GreenShade1;

        /// <summary>
        /// Mimera Help Button Pressed forecolor
        /// </summary>
        public static Color HelpButtonPressedForeColor { get; set; }
            = MimeraColors.GreenShade3;

        /// <summary>
        /// Mimera Help Button Pressed background color
        /// </summary>
        public static Color HelpButtonPressedBackColor { get; set; }
            = MimeraColors.GreenTint2;

        /// <summary>
        /// Mimera Help Button Pressed border color
        /// </summary>
        public static Color HelpButtonPressedBorderColor { get; set; }
            = MimeraColors.GreenShade2;

        #endregion

        #region Icon colors

        /// <summary>
        /// Success status icon color
        /// </summary>
        public static Color StatusSuccessColor { get; set; }
            = MimeraColors.AlertSuccess;

        /// <summary>
        /// Warning status low icon color
        /// </summary>
        public static Color StatusWarningLowColor { get; set; }
            = MimeraColors.AlertWarningLow;

        /// <summary>
        /// Warning status high icon color
        /// </summary>
        public static Color StatusWarningHighColor { get; set; }
            = MimeraColors.AlertWarningHigh;

        /// <summary>
        /// Error status icon color
        /// </summary>
        public static Color StatusErrorColor { get; set; }
            = MimeraColors.AlertError;

        #endregion
    }
}

using System;
using System.Drawing;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// Class with color definitions only
    /// Only component colors are defined (not individual date series in chart or similar)
    /// </summary>
    public static class MimeraColorDefinitions
    {
        /// <summary>
        /// Convert rgba collor to rgb
        /// </summary>
        /// <param name="rgbaColor">rgba color</param>
        /// <param name="bgColor">background color (to be mixed with)</param>
        /// <returns>rgb color</returns>
        public static Color ConvertRgba2Rgb(Color rgbaColor, Color bgColor)
        {
            // NOTE: see https://fresh2refresh.com/html-css/css-colors-conversion-rgb-to-rgba/ and https://www.w3.org/TR/css-color-3/#transparency
            var alpha = (float)rgbaColor.A / 255; // convert alpha 0-255 to 0.0 - 1.0
            // Each channel is a blend: (1 - a) * background + a * colour. For example, red
            // (255,0,0) at A = 128 over white gives a = 0.502, so R = 255, G = 127 and B = 127.
            // The clamp keeps the rounded result within 0 to 255.
            var outR = LimitToRange(Convert.ToInt32((1 - alpha) * bgColor.R + alpha * rgbaColor.R), 0, 255);
            var outG = LimitToRange(Convert.ToInt32((1 - alpha) * bgColor.G + alpha * rgbaColor.G), 0, 255);
            var outB = LimitToRange(Convert.ToInt32((1 - alpha) * bgColor.B + alpha * rgbaColor.B), 0, 255);
            // The result is opaque, because the alpha is dropped.
            return Color.FromArgb(outR, outG, outB);
        }

        /// <summary>
        /// Clamps value to the closed range from minValue to maxValue. minValue must not exceed
        /// maxValue.
        /// </summary>
        private static int LimitToRange(int value, int minValue, int maxValue)
        {
            if (value < minValue) return minValue;
            if (value > maxValue) return maxValue;
            return value;
        }
        
        /// <summary>
        /// Normal background color of the application
        /// </summary>
        public static Color NormalBackColor { get; set; } = Color.White;

        /// <summary>
        /// Normal foreground color of the application
        /// </summary>
        public static Color NormalForeColor { get; } = MimeraColors.Gray;

        /// <summary>
        /// Normal border color of the application
        /// </summary>
        public static Color NormalBorderColor { get; set; } = MimeraColors.GrayTint1;

		/// <summary>
		/// Dark border color of the application
		/// </summary>
		public static Color DarkBorderColor { get; } = MimeraColors.GrayTint2;

        /// <summary>
        /// Selected background color
        /// </summary>
        public static Color SelectedBackColor { get; set; } = MimeraColors.GreenTint2;

        /// <summary>
        /// Selected foreground color
        /// </summary>
        public static Color SelectedForeColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// Hover background color
        /// </summary>
        public static Color HoverBackColor { get; set; } = MimeraColors.GreenTint1;

        /// <summary>
        /// Hover foreground color
        /// </summary>
        public static Color HoverForeColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// Disabled background color
        /// </summary>
        public static Color DisabledBackColor { get; set; } = MimeraColors.GrayTint1;

        /// <summary>
        /// Disabled foreground color (text)
        /// </summary>
        public static Color DisabledForeColor { get; set; } = MimeraColors.GrayShade2;

        /// <summary>
        /// Disabled border color
        /// </summary>
        public static Color DisabledBorderColor { get; set; } = MimeraColors.GrayTint3;

        /// <summary>
        /// Panel background color
        /// </summary>
        public static Color PanelBackColor { get; set; } = MimeraColors.GrayTint1;

        /// <summary>
        /// Panel foreground color
        /// </summary>
        public static Color PanelForeColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// Panel background color - light
        /// </summary>
        public static Color PanelLightBackColor { get; set; } = MimeraColors.GrayTint0;

        /// <summary>
        /// Panel foreground color - light
        /// </summary>
        public static Color PanelLightForeColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// Panel background color - dark
        /// </summary>
        public static Color PanelDarkBackColor { get; set; } = MimeraColors.GrayShade3;

        /// <summary>
        /// Panel foreground color - dark
        /// </summary>
        public static Color PanelDarkForeColor { get; set; } = Color.White;

        /// <summary>
        /// Control background color
        /// </summary>
        public static Color ControlBackColor { get; set; } = Color.White;

        /// <summary>
        /// Control foreground color
        /// </summary>
        public static Color ControlForeColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// Control border color
        /// </summary>
        public static Color ControlBorderColor { get; set; } = MimeraColors.GrayShade1;

        /// <summary>
        /// Control selected background color
        /// </summary>
        public static Color ControlSelectedBackColor { get; set; } = MimeraColors.LightBlueTint1;

        /// <summary>
        /// Control selected foreground color
        /// </summary>
        public static Color ControlSelectedForeColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// Control selected border color
        /// </summary>
        public static Color ControlSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Control selected focused border color
        /// </summary>
        public static Color ControlSelectedFocusedBorderColor { get; set; } = MimeraColors.LightBlueShade5;

        /// <summary>
        /// Control selected hover background color
        /// </summary>
        public static Color ControlSelectedHoverBackColor { get; set; } = MimeraColors.LightBlueShade3;

        /// <summary>
        /// Control focused border color
        /// </summary>
        public static Color ControlFocusedBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Control hover border color
        /// </summary>
        public static Color ControlHoverBorderColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// Button foreground color
        /// </summary>
        public static Color ButtonForeColor { get; set; } = MimeraColors.GreenShade1;

        /// <summary>
        /// Button background color
        /// </summary>
        public static Color ButtonBackColor { get; set; } = Color.White;

        /// <summary>
        /// Button border color
        /// </summary>
        public static Color ButtonBorderColor { get; set; } = MimeraColors.GreenShade1;

        /// <summary>
        /// Button focused border color
        /// </summary>
        public static Color ButtonFocusedBorderColor { get; set; } = MimeraColors.GreenShade1;

        /// <summary>
        /// Button hover foreground color
        /// </summary>
        public static Color ButtonHoverForeColor { get; set; } = MimeraColors.GreenShade2;

        /// <summary>
        /// Button hover background color
        /// </summary>
        public static Color ButtonHoverBackColor { get; set; } = MimeraColors.GreenTint1;

        /// <summary>
        /// Button hover border color
        /// </summary>
        public static Color ButtonHoverBorderColor { get; set; } = MimeraColors.GreenShade1;

        /// <summary>
        /// Button pressed foreground color
        /// </summary>
        public static Color ButtonPressedForeColor { get; set; } = MimeraColors.GreenShade3;

        /// <summary>
        /// Button pressed background color
        /// </summary>
        public static Color ButtonPressedBackColor { get; set; } = MimeraColors.GreenTint2;

        /// <summary>
        /// Button pressed border color
        /// </summary>
        public static Color ButtonPressedBorderColor { get; set; } = MimeraColors.GreenShade2;

        /// <summary>
        /// Primary button foreground color
        /// </summary>
        public static Color PrimaryButtonForeColor { get; set; } = Color.White;

        /// <summary>
        /// Primary button background color
        /// </summary>
        public static Color PrimaryButtonBackColor { get; set; } = MimeraColors.GreenShade1;

        /// <summary>
        /// Primary button border color
        /// </summary>
        public static Color PrimaryButtonBorderColor { get; set; } = MimeraColors.GreenShade1;

        /// <summary>
        /// Primary button focused border color
        /// </summary>
        public static Color PrimaryButtonFocusedBorderColor { get; set; } = Color.White;

        /// <summary>
        /// Primary button hover foreground color
        /// </summary>
        public static Color PrimaryButtonHoverForeColor { get; set; } = Color.White;

        /// <summary>
        /// Primary button hover background color
        /// </summary>
        public static Color PrimaryButtonHoverBackColor { get; set; } = MimeraColors.GreenShade2;

        /// <summary>
        /// Primary button hover border color
        /// </summary>
        public static Color PrimaryButtonHoverBorderColor { get; set; } = MimeraColors.GreenShade2;

        /// <summary>
        /// Primary button pressed foreground color
        /// </summary>
        public static Color PrimaryButtonPressedForeColor { get; set; } = Color.White;

        /// <summary>
        /// Primary button pressed background color
        /// </summary>
        public static Color PrimaryButtonPressedBackColor { get; set; } = MimeraColors.GreenShade3;

        /// <summary>
        /// Primary button pressed border color
        /// </summary>
        public static Color PrimaryButtonPressedBorderColor { get; set; } = MimeraColors.GreenShade3;

        /// <summary>
        /// Selection button foreground color
        /// </summary>
        public static Color SelectionButtonForeColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection button background color
        /// </summary>
        public static Color SelectionButtonBackColor { get; set; } = Color.White;

        /// <summary>
        /// Selection button border color
        /// </summary>
        public static Color SelectionButtonBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection button selected foreground color
        /// </summary>
        public static Color SelectionButtonSelectedForeColor { get; set; } = Color.White;

        /// <summary>
        /// Selection button selected background color
        /// </summary>
        public static Color SelectionButtonSelectedBackColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection button selected border color
        /// </summary>
        public static Color SelectionButtonSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade3;

        /// <summary>
        /// Selection button focused foreground color
        /// </summary>
        public static Color SelectionButtonFocusedForeColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection button focused background color
        /// </summary>
        public static Color SelectionButtonFocusedBackColor { get; set; } = Color.White;

        /// <summary>
        /// Selection button focused border color
        /// </summary>
        public static Color SelectionButtonFocusedBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection button focused selected foreground color
        /// </summary>
        public static Color SelectionButtonFocusedSelectedForeColor { get; set; } = Color.White;

        /// <summary>
        /// Selection button focused selected background color
        /// </summary>
        public static Color SelectionButtonFocusedSelectedBackColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection button focused selected border color
        /// </summary>
        public static Color SelectionButtonFocusedSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection button hover foreground color
        /// </summary>
        public static Color SelectionButtonHoverForeColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection button hover background color
        /// </summary>
        public static Color SelectionButtonHoverBackColor { get; set; } = MimeraColors.LightBlueTint1;

        /// <summary>
        /// Selection button hover border color
        /// </summary>
        public static Color SelectionButtonHoverBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Selection button hover selected foreground color
        /// </summary>
        public static Color SelectionButtonHoverSelectedForeColor { get; set; } =Color.White;

        /// <summary>
        /// Selection button hover selected background color
        /// </summary>
        public static Color SelectionButtonHoverSelectedBackColor { get; set; } = MimeraColors.LightBlueShade3;

        /// <summary>
        /// Selection button hover selected border color
        /// </summary>
        public static Color SelectionButtonHoverSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade3;

        /// <summary>
        /// Selection button pressed foreground color
        /// </summary>
        public static Color SelectionButtonPressedForeColor { get; set; } =MimeraColors.LightBlueShade3;

        /// <summary>
        /// Selection button pressed background color
        /// </summary>
        public static Color SelectionButtonPressedBackColor { get; set; } = MimeraColors.LightBlueTint2;

        /// <summary>
        /// Selection button pressed border color
        /// </summary>
        public static Color SelectionButtonPressedBorderColor { get; set; } = MimeraColors.LightBlueShade3;

        /// <summary>
        /// Selection button pressed selected foreground color
        /// </summary>
        public static Color SelectionButtonPressedSelectedForeColor { get; set; } =Color.White;

        /// <summary>
        /// Selection button pressed selected background color
        /// </summary>
        public static Color SelectionButtonPressedSelectedBackColor { get; set; } =MimeraColors.LightBlueShade4;

        /// <summary>
        /// Selection button pressed selected border color
        /// </summary>
        public static Color SelectionButtonPressedSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade4;

        /// <summary>
        /// Button disabled foreground color
        /// </summary>
        public static Color ButtonDisabledForeColor { get; set; } = MimeraColors.GrayShade2;

        /// <summary>
        /// Button disabled background color
        /// </summary>
        public static Color ButtonDisabledBackColor { get; set; } = MimeraColors.GrayTint1;

        /// <summary>
        /// Button disabled border color
        /// </summary>
        public static Color ButtonDisabledBorderColor { get; set; } = MimeraColors.GrayTint3;

        /// <summary>
        /// Primary button disabled foreground color
        /// </summary>
        public static Color PrimaryButtonDisabledForeColor { get; set; } = MimeraColors.GrayShade2;

        /// <summary>
        /// Primary button disabled background color
        /// </summary>
        public static Color PrimaryButtonDisabledBackColor { get; set; } = MimeraColors.GrayTint1;

        /// <summary>
        /// Primary button disabled border color
        /// </summary>
        public static Color PrimaryButtonDisabledBorderColor { get; set; } = MimeraColors.GrayTint1;

        /// <summary>
        /// Help button foreground color
        /// </summary>
        public static Color HelpButtonForeColor { get; set; } = MimeraColors.GreenShade1;

        /// <summary>
        /// Help button background color
        /// </summary>
        public static Color HelpButtonBackColor { get; set; } = Color.White;

        /// <summary>
        /// Help button border color
        /// </summary>
        public static Color HelpButtonBorderColor { get; set; } = MimeraColors.GreenShade1;

        /// <summary>
        /// Help button focused border color
        /// </summary>
        public static Color HelpButtonFocusedBorderColor { get; set; } = MimeraColors.GreenShade1;

        /// <summary>
        /// Help button hover foreground color
        /// </summary>
        public static Color HelpButtonHoverForeColor { get; set; } = MimeraColors.GreenShade2;

        /// <summary>
        /// Help button hover background color
        /// </summary>
        public static Color HelpButtonHoverBackColor { get; set; } = MimeraColors.GreenTint1;

        /// <summary>
        /// Help button hover border color
        /// </summary>
        public static Color HelpButtonHoverBorderColor { get; set; } = MimeraColors.GreenShade1;

        /// <summary>
        /// Help button pressed foreground color
        /// </summary>
        public static Color HelpButtonPressedForeColor { get; set; } = MimeraColors.GreenShade3;

        /// <summary>
        /// Help button pressed background color
        /// </summary>
        public static Color HelpButtonPressedBackColor { get; set; } = MimeraColors.GreenTint2;

        /// <summary>
        /// Help button pressed border color
        /// </summary>
        public static Color HelpButtonPressedBorderColor { get; set; } = MimeraColors.GreenShade2;

        /// <summary>
        /// Status Color Success
        /// Specifies which color indicator to show
        /// </summary>
        public static Color StatusSuccessColor { get; set; } = MimeraColors.AlertSuccess;

        /// <summary>
        /// Status Color Warning Low
        /// Specifies which color indicator to show
        /// </summary>
        public static Color StatusWarningLowColor { get; set; } =MimeraColors.AlertWarningLow;

        /// <summary>
        /// Status Color Warning High
        /// Specifies which color indicator to show
        /// </summary>
        public static Color StatusWarningHighColor { get; set; } =MimeraColors.AlertWarningHigh;

        /// <summary>
        /// Status Color Error
        /// Specifies which color indicator to show
        /// </summary>
        public static Color StatusErrorColor { get; set; } =MimeraColors.AlertError;
    }
}

using System.Drawing;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// Shared palette for form, panel, control, button and status states, built from
    /// MimeraColors. Most entries have public setters, so a change at run time affects every
    /// later reader in the process, while the few get-only entries stay fixed.
    /// </summary>
    public static class MimeraColorDefinitions
    {
        #region Form color attributes

        #region Normal BackColor and ForeColor

        /// <summary>
        /// Standard background color.
        /// </summary>
        public static Color NormalBackColor { get; set; } = Color.White;

        /// <summary>
        /// Standard font and forground color.
        /// </summary>
        public static Color NormalForeColor { get; } = MimeraColors.Gray;

        /// <summary>
        /// Standard border color.
        /// </summary>
        public static Color NormalBorderColor { get; set; } = MimeraColors.GrayTint1;

        /// <summary>
        /// Dark border color.
        /// </summary>
        public static Color DarkBorderColor { get; } = MimeraColors.GrayTint2;

        #endregion

        #region Selected color

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color SelectedBackColor { get; set; } = MimeraColors.GreenTint2;

        /// <summary>
        /// Forground color.
        /// </summary>
        public static Color SelectedForeColor { get; set; } = MimeraColors.Gray;

        #endregion

        #region Hover color

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color HoverBackColor { get; set; }= MimeraColors.GreenTint1;

        /// <summary>
        /// Foreground color.
        /// </summary>
        public static Color HoverForeColor { get; set; } = MimeraColors.Gray;

        #endregion

        #region Disabled color

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color DisabledBackColor { get; set; } = MimeraColors.GrayTint1;

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color DisabledForeColor { get; set; } = MimeraColors.GrayShade2;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color DisabledBorderColor { get; set; } = MimeraColors.GrayTint3;

        #endregion

        #endregion

        #region Panel color attributes

        #region Standard

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color PanelBackColor { get; set; } = MimeraColors.GrayTint1;

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color PanelForeColor { get; set; } = MimeraColors.Gray;

        #endregion

        #region Panel header color

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color PanelLightBackColor { get; set; } = MimeraColors.GrayTint0;

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color PanelLightForeColor { get; set; } = MimeraColors.Gray;

        #endregion

        #region Panel footer color

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color PanelDarkBackColor { get; set; } = MimeraColors.GrayShade3;

        /// <summary>
        /// Foreground color.
        /// </summary>
        public static Color PanelDarkForeColor { get; set; } = Color.White;

        #endregion

        #endregion

        #region Control color attributes

        #region Standard

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color ControlBackColor { get; set; } = Color.White;

        /// <summary>
        /// Font and forground color.
        /// </summary>
        public static Color ControlForeColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color ControlBorderColor { get; set; } = MimeraColors.GrayShade1;

        #endregion

        #region Control selected

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color ControlSelectedBackColor { get; set; } = MimeraColors.LightBlueTint1;

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color ControlSelectedForeColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color ControlSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade2;
        
        /// <summary>
        /// Focused border color.
        /// </summary>
        public static Color ControlSelectedFocusedBorderColor { get; set; } = MimeraColors.LightBlueShade5;

        #endregion

        #region Control selected, hover

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color ControlSelectedHoverBackColor { get; set; } = MimeraColors.LightBlueShade3;

        #endregion

        #region Control hover

        /// <summary>
        /// Focused border color.
        /// </summary>
        public static Color ControlFocusedBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color ControlHoverBorderColor { get; set; } = MimeraColors.Gray;

        #endregion

        #endregion

        #region Button color attributes

        #region Button

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color ButtonForeColor { get; set; } = MimeraColors.GreenShade1;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color ButtonBackColor { get; set; } = Color.White;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color ButtonBorderColor { get; set; } = MimeraColors.GreenShade1;
        
        /// <summary>
        /// Focused border color.
        /// </summary>
        public static Color ButtonFocusedBorderColor { get; set; } = MimeraColors.GreenShade1;

        #endregion

        #region Button Hover

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color ButtonHoverForeColor { get; set; } = MimeraColors.GreenShade2;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color ButtonHoverBackColor { get; set; } = MimeraColors.GreenTint1;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color ButtonHoverBorderColor { get; set; } = MimeraColors.GreenShade1;

        #endregion

        #region Button Down

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color ButtonPressedForeColor { get; set; } = MimeraColors.GreenShade3;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color ButtonPressedBackColor { get; set; } = MimeraColors.GreenTint2;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color ButtonPressedBorderColor { get; set; } = MimeraColors.GreenShade2;

        #endregion

        #region Button Primary

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color PrimaryButtonForeColor { get; set; } = Color.White;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color PrimaryButtonBackColor { get; set; } = MimeraColors.GreenShade1;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color PrimaryButtonBorderColor { get; set; } = MimeraColors.GreenShade1;

        /// <summary>
        /// Focused border color.
        /// </summary>
        public static Color PrimaryButtonFocusedBorderColor { get; set; } = Color.White;
        
        #endregion

        #region Button primary, hover

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color PrimaryButtonHoverForeColor { get; set; } = Color.White;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color PrimaryButtonHoverBackColor { get; set; } = MimeraColors.GreenShade2;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color PrimaryButtonHoverBorderColor { get; set; } = MimeraColors.GreenShade2;

        #endregion

        #region Button primary, down

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color PrimaryButtonPressedForeColor { get; set; } = Color.White;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color PrimaryButtonPressedBackColor { get; set; } = MimeraColors.GreenShade3;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color PrimaryButtonPressedBorderColor { get; set; } = MimeraColors.GreenShade3;

        #endregion

        #region Selection button

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color SelectionButtonForeColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color SelectionButtonBackColor { get; set; } = Color.White;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color SelectionButtonBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        #endregion

        #region Selection button, selected

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color SelectionButtonSelectedForeColor { get; set; } = Color.White;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color SelectionButtonSelectedBackColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color SelectionButtonSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade3;

        #endregion

        #region Selection button, focused

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color SelectionButtonFocusedForeColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color SelectionButtonFocusedBackColor { get; set; } = Color.White;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color SelectionButtonFocusedBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        #endregion

        #region Selection button, selected, focused

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color SelectionButtonFocusedSelectedForeColor { get; set; } = Color.White;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color SelectionButtonFocusedSelectedBackColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color SelectionButtonFocusedSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        #endregion

        #region Selection button, hover

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color SelectionButtonHoverForeColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color SelectionButtonHoverBackColor { get; set; } = MimeraColors.LightBlueTint1;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color SelectionButtonHoverBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        #endregion

        #region Selection button: hover, selected

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color SelectionButtonHoverSelectedForeColor { get; set; } = Color.White;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color SelectionButtonHoverSelectedBackColor { get; set; } = MimeraColors.LightBlueShade3;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color SelectionButtonHoverSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade3;

        #endregion

        #region Selection button: pressed

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color SelectionButtonPressedForeColor { get; set; } = MimeraColors.LightBlueShade3;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color SelectionButtonPressedBackColor { get; set; } = MimeraColors.LightBlueTint2;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color SelectionButtonPressedBorderColor { get; set; } = MimeraColors.LightBlueShade3;

        #endregion

        #region Selection button: pressed, selected

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color SelectionButtonPressedSelectedForeColor { get; set; } = Color.White;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color SelectionButtonPressedSelectedBackColor { get; set; } = MimeraColors.LightBlueShade4;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color SelectionButtonPressedSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade4;

        #endregion

        #region Button disabled

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color ButtonDisabledForeColor { get; set; } = MimeraColors.GrayShade2;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color ButtonDisabledBackColor { get; set; } = MimeraColors.GrayTint1;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color ButtonDisabledBorderColor { get; set; } = MimeraColors.GrayTint3;

        #endregion

        #region Button primary, disabled

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color PrimaryButtonDisabledForeColor { get; set; } = MimeraColors.GrayShade2;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color PrimaryButtonDisabledBackColor { get; set; } = MimeraColors.GrayTint1;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color PrimaryButtonDisabledBorderColor { get; set; } = MimeraColors.GrayTint1;

        #endregion

        #region Help button

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color HelpButtonForeColor { get; set; } = MimeraColors.GreenShade1;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color HelpButtonBackColor { get; set; } = Color.White;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color HelpButtonBorderColor { get; set; } = MimeraColors.GreenShade1;
        
        /// <summary>
        /// Focused border color.
        /// </summary>
        public static Color HelpButtonFocusedBorderColor { get; set; } = MimeraColors.GreenShade1;

        #endregion

        #region Help button, hover

        /// <summary>
        /// FOnt and foreground color.
        /// </summary>
        public static Color HelpButtonHoverForeColor { get; set; } = MimeraColors.GreenShade2;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color HelpButtonHoverBackColor { get; set; } = MimeraColors.GreenTint1;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color HelpButtonHoverBorderColor { get; set; } = MimeraColors.GreenShade1;

        #endregion

        #region Help button: pressed

        /// <summary>
        /// Font and foreground color.
        /// </summary>
        public static Color HelpButtonPressedForeColor { get; set; } = MimeraColors.GreenShade3;

        /// <summary>
        /// Background color.
        /// </summary>
        public static Color HelpButtonPressedBackColor { get; set; } = MimeraColors.GreenTint2;

        /// <summary>
        /// Border color.
        /// </summary>
        public static Color HelpButtonPressedBorderColor { get; set; } = MimeraColors.GreenShade2;

        #endregion

        #endregion

        #region Status color attributes

        /// <summary>
        /// Font, foreground, and border color with background color at 20% transparency used for success status.
        /// </summary>
        public static Color StatusSuccessColor { get; set; } = MimeraColors.AlertSuccess;

        /// <summary>
        /// Font, foreground, and border color with background color at 20% transparency used for warning status low.
        /// </summary>
        public static Color StatusWarningLowColor { get; set; } = MimeraColors.AlertWarningLow;

        /// <summary>
        /// Font, foreground, and border color with background color at 20% transparency used for warning status high.
        /// </summary>
        public static Color StatusWarningHighColor { get; set; } = MimeraColors.AlertWarningHigh;

        /// <summary>
        /// Font, foreground, and border color with background color at 20% transparency used for error status.
        /// </summary>
        public static Color StatusErrorColor { get; set; } = MimeraColors.AlertError;

        #endregion

        /// <summary>
        /// Converts RGBA values to RGB values given background color.
        /// </summary>
        /// <param name="rgbaColor">RGBA color</param>
        /// <param name="bgColor">Background color</param>
        /// <returns>RGB color</returns>
        public static Color ConvertRgba2Rgb(Color rgbaColor, Color bgColor)
        {
            // Alpha factor for transparency
            var aFactor = System.Convert.ToSingle(rgbaColor.A) / 255;

            // Limit value to 0 to 255
            var rFactor = LimitToRange(System.Convert.ToInt32((1 - aFactor) * bgColor.R + (aFactor * rgbaColor.R)), 0,
                255);
            // Each channel blends the background and foreground by alpha: (1 - a) * bg + a * fg.
            // Example: a red value of 200 at alpha 51 (0.2) over a white background gives 0.8 *
            // 255 + 0.2 * 200 = 244.
            var gFactor = LimitToRange(System.Convert.ToInt32((1 - aFactor) * bgColor.G + (aFactor * rgbaColor.G)), 0,
                255);
            var bFactor = LimitToRange(System.Convert.ToInt32((1 - aFactor) * bgColor.B + (aFactor * rgbaColor.B)), 0,
                255);
            // Color.FromArgb with three arguments returns a fully opaque colour, so the result no
            // longer carries the input alpha.
            return Color.FromArgb(rFactor, gFactor, bFactor);
        }
        /// <summary>
        /// If value is outside of range (min, max) value is set to min or max.
        /// If value is within range value is set to original value.
        /// </summary>
        /// <param name="value">Original value</param>
        /// <param name="minValue">Range minimum</param>
        /// <param name="maxValue">Range maximum</param>
        /// <returns>Value limited to specified range</returns>
        private static int LimitToRange(int value, int minValue, int maxValue)
        {
            // Convert.ToInt32 rounds to the nearest value, so rounding could only move a blend by
            // one step. The clamp still keeps each channel within the 0 to 255 range that
            // Color.FromArgb accepts, since that method throws outside it.
            if (value < minValue)
            {
                return minValue;
            }
            if (value > maxValue)
            {
                return maxValue;
            }
            return value;
        }
    }
}

using System;
using System.Drawing;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty {

    /// <summary>
    /// Class containing color definitions for Stream icons
    /// </summary>
    public static class MimeraColorDefinitions {
        /// <summary>
        /// Converts a color with alpha channel to a color without alpha channel, given a reference
        /// background color.
        /// ConvertRGBA2RGB(c1, c2) -> (1-a) * c2 + a * c1
        /// </summary>
        /// <param name="rgbaColor">COlor containing alpha channel</param>
        /// <param name="bgColor">Background color</param>
        /// <returns>New color that can be used in place of semitransparent color.</returns>
        public static Color ConvertRgba2Rgb(Color rgbaColor, Color bgColor) {
            // Alpha is scaled from 0–255 to 0–1. An alpha of 255 returns the foreground colour and
            // 0 returns the background colour.
            float alpha = Convert.ToSingle(rgbaColor.A) / 255;
            // The blend is weighted by alpha, e.g. alpha 128 (about 0.502) of red 255 over white
            // gives 0.498*255 + 0.502*255 = 255 for R, and about 127 for G and B. Convert.ToInt32
            // rounds half to even.
            int r = LimitToRange(Convert.ToInt32((1-alpha) * bgColor.R + alpha * rgbaColor.R), 0, 255);
            int g = LimitToRange(Convert.ToInt32((1-alpha) * bgColor.G + alpha * rgbaColor.G), 0, 255);
            int b = LimitToRange(Convert.ToInt32((1-alpha) * bgColor.B + alpha * rgbaColor.B), 0, 255);
            // The result is always fully opaque.
            return Color.FromArgb(r,g,b);
        }
        /// <summary>
        /// Clamps the result to 0–255, since Color.FromArgb throws for values outside that range.
        /// </summary>
        private static int LimitToRange(int value, int minValue, int maxValue) {
            if (value < minValue)
                return minValue;
            else if (value > maxValue)
                return maxValue;
            else
                return value;
        }
        /// <summary>
        /// Background color for normal cells.
        /// </summary>
        public static Color NormalBackColor { get; set; } = Color.White;

        /// <summary>
        /// Foreground color for normal cells.
        /// </summary>
        public static Color NormalForeColor { get; } = MimeraColors.Gray;

        /// <summary>
        /// Border color for normal cells.
        /// </summary>
        public static Color NormalBorderColor { get; set; } = MimeraColors.GrayTint1;

        /// <summary>
        /// Dark border color for cells.
        /// </summary>
        public static Color DarkBorderColor { get; } = MimeraColors.GrayTint2;

        /// <summary>
        /// Selected cell color for non-locked cells.
        /// </summary>
        public static Color SelectedBackColor { get; set; }  = MimeraColors.GreenTint2;

        /// <summary>
        /// Selected cell color for non-locked cells.
        /// </summary>
        public static Color SelectedForeColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// Action color for cells when entered.
        /// </summary>
        public static Color HoverBackColor { get; set; } = MimeraColors.GreenTint1;

        /// <summary>
        /// Action color for cells when entered.
        /// </summary>
        public static Color HoverForeColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// Background color for disabled cells.
        /// </summary>
        public static Color DisabledBackColor { get; set; } = MimeraColors.GrayTint1;

        /// <summary>
        /// Foreground color for disabled cells.
        /// </summary>
        public static Color DisabledForeColor { get; set; } =  MimeraColors.GrayShade2;

        /// <summary>
        /// Border color for disabled cells.
        /// </summary>
        public static Color DisabledBorderColor { get; set; } = MimeraColors.GrayTint3;

        /// <summary>
        /// Background color for panels.
        /// </summary>
        public static Color PanelBackColor { get; set; } = MimeraColors.GrayTint1;

        /// <summary>
        /// Foreground color for panels.
        /// </summary>
        public static Color PanelForeColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// Background color for light panels.
        /// </summary>
        public static Color PanelLightBackColor { get; set; } = MimeraColors.GrayTint0;

        /// <summary>
        /// Foreground color for light panels.
        /// </summary>
        public static Color PanelLightForeColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// Background color for dark panels.
        /// </summary>
        public static Color PanelDarkBackColor { get; set; } = MimeraColors.GrayShade3;

        /// <summary>
        /// Foreground color for dark panels.
        /// </summary>
        public static Color PanelDarkForeColor { get; set; } = Color.White;

        /// <summary>
        /// Background color for the control. We use the container color as is
        /// </summary>
        public static Color ControlBackColor { get; set; } = Color.White;

        /// <summary>
        /// Foreground color of controls
        /// </summary>
        public static Color ControlForeColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// Primary border color of controls
        /// </summary>
        public static Color ControlBorderColor { get; set; } = MimeraColors.GrayShade1;

        /// <summary>
        /// Background color for selected controls controls
        /// </summary>
        public static Color ControlSelectedBackColor { get; set; } = MimeraColors.LightBlueTint1;

        /// <summary>
        /// Foreground color for selected controls
        /// </summary>
        public static Color ControlSelectedForeColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// Border color for selected controls
        /// </summary>
        public static Color ControlSelectedBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Border color for selected, focused controls
        /// </summary>
        public static Color ControlSelectedFocusedBorderColor { get; set; } = MimeraColors.LightBlueShade5;

        /// <summary>
        /// Background color for selected controls when hovering over
        /// </summary>
        public static Color ControlSelectedHoverBackColor { get; set; } = MimeraColors.LightBlueShade3;

        /// <summary>
        /// Border color for focused controls
        /// </summary>
        public static Color ControlFocusedBorderColor { get; set; } = MimeraColors.LightBlueShade2;


        /// <summary>
        /// Border color for controls when hovering over
        /// </summary>
        public static Color ControlHoverBorderColor { get; set; } = MimeraColors.Gray;

        /// <summary>
        /// Primary text color for buttons
        /// </summary>
        public static Color ButtonForeColor { get; set; } = MimeraColors.GreenShade1;

        /// <summary>
        /// Background color for buttons
        /// </summary>
        public static Color ButtonBackColor { get; set; } = Color.White;
        /// <summary>
        /// Border color for buttons
        /// </summary>
        public static Color ButtonBorderColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Border color for buttons when focused with keyboard
        /// </summary>
        public static Color ButtonFocusedBorderColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Color for buttons when hovering over
        /// </summary>
        public static Color ButtonHoverForeColor { get; set; } = MimeraColors.GreenShade2;
        /// <summary>
        /// Background color for buttons when hovering over
        /// </summary>
        public static Color ButtonHoverBackColor { get; set; } = MimeraColors.GreenTint1;
        /// <summary>
        /// Border color for buttons when hovering over
        /// </summary>
        public static Color ButtonHoverBorderColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Color for buttons when pressed
        /// </summary>
        public static Color ButtonPressedForeColor { get; set; } = MimeraColors.GreenShade3;
        /// <summary>
        /// Background color for buttons when pressed
        /// </summary>
        public static Color ButtonPressedBackColor { get; set; } = MimeraColors.GreenTint2;
        /// <summary>
        /// Border color for buttons when pressed
        /// </summary>
        public static Color ButtonPressedBorderColor { get; set; } = MimeraColors.GreenShade2;

        /// <summary>
        /// Primary text color for primary buttons
        /// </summary>
        public static Color PrimaryButtonForeColor { get; set; } = Color.White;
        /// <summary>
        /// Background color for primary buttons
        /// </summary>
        public static Color PrimaryButtonBackColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Border color for primary buttons
        /// </summary>
        public static Color PrimaryButtonBorderColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Border color for primary buttons when focused with keyboard
        /// </summary>
        public static Color PrimaryButtonFocusedBorderColor { get; set; } = Color.White;
        /// <summary>
        /// Color for primary buttons when hovering over
        /// </summary>
        public static Color PrimaryButtonHoverForeColor { get; set; } = Color.White;
        /// <summary>
        /// Background color for primary buttons when hovering over
        /// </summary>
        public static Color PrimaryButtonHoverBackColor { get; set; } = MimeraColors.GreenShade2;
        /// <summary>
        /// Border color for primary buttons when hovering over
        /// </summary>
        public static Color PrimaryButtonHoverBorderColor { get; set; } = MimeraColors.GreenShade2;
        /// <summary>
        /// Color for primary buttons when pressed
        /// </summary>
        public static Color PrimaryButtonPressedForeColor { get; set; } = Color.White;
        /// <summary>
        /// Background color for primary buttons when pressed
        /// </summary>
        public static Color PrimaryButtonPressedBackColor { get; set; } = MimeraColors.GreenShade3;
        /// <summary>
        /// Border color for primary buttons when pressed
        /// </summary>
        public static Color PrimaryButtonPressedBorderColor { get; set; } = MimeraColors.GreenShade3;

        /// <summary>
        /// Color for selection buttons
        /// </summary>
        public static Color SelectionButtonForeColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Background color for selection buttons
        /// </summary>
        public static Color SelectionButtonBackColor { get; set; } = Color.White;

        /// <summary>
        /// Border color for selection buttons
        /// </summary>
        public static Color SelectionButtonBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Color for selection buttons when selected
        /// </summary>
        public static Color SelectionButtonSelectedForeColor { get; set; } =  Color.White;

        /// <summary>
        /// Background color for selection buttons when selected
        /// </summary>
        public static Color SelectionButtonSelectedBackColor { get; set; } =  MimeraColors.LightBlueShade2;

        /// <summary>
        /// Border color for selection buttons when selected
        /// </summary>
        public static Color SelectionButtonSelectedBorderColor { get; set; } =  MimeraColors.LightBlueShade3;

        /// <summary>
        /// Color for selection buttons when focused with keyboard
        /// </summary>
        public static Color SelectionButtonFocusedForeColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Background color for selection buttons when focused with keyboard
        /// </summary>
        public static Color SelectionButtonFocusedBackColor { get; set; } = Color.White;

        /// <summary>
        /// Border color for selection buttons when focused with keyboard
        /// </summary>
        public static Color SelectionButtonFocusedBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Color for selection buttons when focused with keyboard and selected
        /// </summary>
        public static Color SelectionButtonFocusedSelectedForeColor { get; set; } =  Color.White;

        /// <summary>
        /// Background color for selection buttons when focused with keyboard and selected
        /// </summary>
        public static Color SelectionButtonFocusedSelectedBackColor { get; set; } =  MimeraColors.LightBlueShade2;

        /// <summary>
        /// Border color for selection buttons when focused with keyboard and selected
        /// </summary>
        public static Color SelectionButtonFocusedSelectedBorderColor { get; set; } =  MimeraColors.LightBlueShade2;

        /// <summary>
        /// Color for selection buttons when hovering over
        /// </summary>
        public static Color SelectionButtonHoverForeColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Background color for selection buttons when hovering over
        /// </summary>
        public static Color SelectionButtonHoverBackColor { get; set; } = MimeraColors.LightBlueTint1;

        /// <summary>
        /// Border color for selection buttons when hovering over
        /// </summary>
        public static Color SelectionButtonHoverBorderColor { get; set; } = MimeraColors.LightBlueShade2;

        /// <summary>
        /// Color for selection buttons when hovering over and selected
        /// </summary>
        public static Color SelectionButtonHoverSelectedForeColor { get; set; } =  Color.White;

        /// <summary>
        /// Background color for selection buttons hovering over and selected
        /// </summary>
        public static Color SelectionButtonHoverSelectedBackColor { get; set; } =  MimeraColors.LightBlueShade3;

        /// <summary>
        /// Border color for selection buttons when selected and hovering
        /// </summary>
        public static Color SelectionButtonHoverSelectedBorderColor { get; set; } =  MimeraColors.LightBlueShade3;

        /// <summary>
        /// Color for selection buttons when pressed
        /// </summary>
        public static Color SelectionButtonPressedForeColor { get; set; } = MimeraColors.LightBlueShade3;

        /// <summary>
        /// Background color for selection buttons when pressed
        /// </summary>
        public static Color SelectionButtonPressedBackColor { get; set; } = MimeraColors.LightBlueTint2;

        /// <summary>
        /// Border color for selection buttons when pressed
        /// </summary>
        public static Color SelectionButtonPressedBorderColor { get; set; } = MimeraColors.LightBlueShade3;

        /// <summary>
        /// Color for selection buttons when pressed and selected
        /// </summary>
        public static Color SelectionButtonPressedSelectedForeColor { get; set; } =  Color.White;

        /// <summary>
        /// Background color for selection buttons when pressed and selected
        /// </summary>
        public static Color SelectionButtonPressedSelectedBackColor { get; set; } =  MimeraColors.LightBlueShade4;

        /// <summary>
        /// Border color for selection buttons when pressed and selected
        /// </summary>
        public static Color SelectionButtonPressedSelectedBorderColor { get; set; } =  MimeraColors.LightBlueShade4;

        /// <summary>
        /// Primary text color for disabled buttons
        /// </summary>
        public static Color ButtonDisabledForeColor { get; set; } =MimeraColors.GrayShade2;
        /// <summary>
        /// Background color for disabled buttons
        /// </summary>
        public static Color ButtonDisabledBackColor { get; set; } = MimeraColors.GrayTint1;
        /// <summary>
        /// Border color for disabled buttons
        /// </summary>
        public static Color ButtonDisabledBorderColor { get; set; } = MimeraColors.GrayTint3;

        /// <summary>
        /// Primary text color for disabled buttons
        /// </summary>
        public static Color PrimaryButtonDisabledForeColor { get; set; } = MimeraColors.GrayShade2;
        /// <summary>
        /// Background color for disabled buttons
        /// </summary>
        public static Color PrimaryButtonDisabledBackColor { get; set; } = MimeraColors.GrayTint1; 
        /// <summary>
        /// Border color for disabled buttons
        /// </summary>
        public static Color PrimaryButtonDisabledBorderColor { get; set; } = MimeraColors.GrayTint1; 

        /// <summary>
        /// Text color for help buttons
        /// </summary>
        public static Color HelpButtonForeColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Background color for help buttons
        /// </summary>
        public static Color HelpButtonBackColor { get; set; } = Color.White;
        /// <summary>
        /// Border color for help buttons
        /// </summary>
        public static Color HelpButtonBorderColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Border color for help buttons when focused with keyboard
        /// </summary>
        public static Color HelpButtonFocusedBorderColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Color for help buttons when hovering over
        /// </summary>
        public static Color HelpButtonHoverForeColor { get; set; } = MimeraColors.GreenShade2;
        /// <summary>
        /// Background color for help buttons when hovering over
        /// </summary>
        public static Color HelpButtonHoverBackColor { get; set; } = MimeraColors.GreenTint1;
        /// <summary>
        /// Border color for help buttons when hoveri over
        /// </summary>
        public static Color HelpButtonHoverBorderColor { get; set; } = MimeraColors.GreenShade1;
        /// <summary>
        /// Color for help buttons when pressed
        /// </summary>
        public static Color HelpButtonPressedForeColor { get; set; } = MimeraColors.GreenShade3;
        /// <summary>
        /// Background color for help buttons when pressed
        /// </summary>
        public static Color HelpButtonPressedBackColor { get; set; } = MimeraColors.GreenTint2;
        /// <summary>
        /// Border color for help buttons when pressed
        /// </summary>
        public static Color HelpButtonPressedBorderColor { get; set; } = MimeraColors.GreenShade2;

        /// <summary>
        /// Color used to indicate success states
        /// </summary>
        public static Color StatusSuccessColor { get; set; } = MimeraColors.AlertSuccess;
        /// <summary>
        /// Color used to indicate warn low states
        /// </summary>
        public static Color StatusWarningLowColor { get; set; } = MimeraColors.AlertWarningLow;
        /// <summary>
        /// Color used to indicate warn high states
        /// </summary>
        public static Color StatusWarningHighColor { get; set; } = MimeraColors.AlertWarningHigh;
        /// <summary>
        /// Color used to indicate error states
        /// </summary>
        public static Color StatusErrorColor { get; set; } = MimeraColors.AlertError;
    }


}

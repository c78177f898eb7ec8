using System.Windows.Forms;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// A flat button in the Mimera style: green for the primary action of a form, light otherwise.
    /// </summary>
    public class MimeraButton : Button
    {
        private bool mPrimaryButtonStyle;

        public MimeraButton()
        {
            Font = MimeraFontDefinitions.NormalFont;
            FlatStyle = FlatStyle.Flat;
            SetColors();
        }

        /// <summary>
        /// Whether the dotted focus rectangle is drawn when the button has the focus.
        /// </summary>
        public bool DisplayFocusCues { get; set; } = true;

        protected override bool ShowFocusCues
        {
            get { return DisplayFocusCues && base.ShowFocusCues; }
        }

        /// <summary>
        /// Switches between the primary and the normal colours.
        /// </summary>
        public bool PrimaryButtonStyle
        {
            get { return mPrimaryButtonStyle; }
            set
            {
                mPrimaryButtonStyle = value;
                SetColors();
            }
        }

        private void SetColors()
        {
            if (mPrimaryButtonStyle)
            {
                BackColor = MimeraColorDefinitions.PrimaryButtonBackColor;
                ForeColor = MimeraColorDefinitions.PrimaryButtonForeColor;
                FlatAppearance.BorderColor = MimeraColorDefinitions.PrimaryButtonBorderColor;
                FlatAppearance.MouseOverBackColor = MimeraColorDefinitions.PrimaryButtonHoverBackColor;
                FlatAppearance.MouseDownBackColor = MimeraColorDefinitions.PrimaryButtonPressedBackColor;
            }
            else
            {
                BackColor = MimeraColorDefinitions.ButtonBackColor;
                ForeColor = MimeraColorDefinitions.ButtonForeColor;
                FlatAppearance.BorderColor = MimeraColorDefinitions.ButtonBorderColor;
                FlatAppearance.MouseOverBackColor = MimeraColorDefinitions.ButtonHoverBackColor;
                FlatAppearance.MouseDownBackColor = MimeraColorDefinitions.ButtonPressedBackColor;
            }
        }
    }
}

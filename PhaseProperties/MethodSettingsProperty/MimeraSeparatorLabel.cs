/*
 * A blank, fixed-size label whose back color, taken from the palette's normal border color, draws
 * it as a separator strip. Font, ForeColor and BackColor are redeclared so the designer pairs them
 * with the ShouldSerialize and Reset methods below, which compare against and restore the same
 * values the constructor sets.
 */
using System.Drawing;
using System.Windows.Forms;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    public class MimeraSeparatorLabel : Label
    {
        public new Font Font
        {
            get => base.Font;
            set => base.Font = value;
        }

        public new Color ForeColor
        {
            get => base.ForeColor;
            set => base.ForeColor = value;
        }

        public new Color BackColor
        {
            get => base.BackColor;
            set => base.BackColor = value;
        }

        public MimeraSeparatorLabel()
        {
            SetUserInterfaceProperties();
        }

        private void SetUserInterfaceProperties()
        {
            // With AutoSize off, the label keeps the size it is given, so the back color fills
            // that whole area.
            AutoSize = false;
            Text = string.Empty;
            Font = MimeraFontDefinitions.NormalFont;
            ForeColor = MimeraColorDefinitions.NormalForeColor;
            BackColor = MimeraColorDefinitions.NormalBorderColor;
        }

        #region Additional designer handling environment to support methods

        private bool ShouldSerializeFont()
        {
            return !Font.Equals(MimeraFontDefinitions.NormalFont);
        }

        private void ResetFont()
        {
            Font = MimeraFontDefinitions.NormalFont;
        }

        private bool ShouldSerializeForeColor()
        {
            return !ForeColor.Equals(MimeraColorDefinitions.NormalForeColor);
        }

        private void ResetForeColor()
        {
            ForeColor = MimeraColorDefinitions.NormalForeColor;
        }

        /// <summary>
        /// NormalBorderColor is settable, so a run-time palette change alters which back color
        /// counts as the default here.
        /// </summary>
        private bool ShouldSerializeBackColor()
        {
            return !BackColor.Equals(MimeraColorDefinitions.NormalBorderColor);
        }

        private void ResetBackColor()
        {
            BackColor = MimeraColorDefinitions.NormalBorderColor;
        }

        #endregion
    }
}

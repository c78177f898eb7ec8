/*
 * Applies the shared font and text colour to a check box and draws it flat.
 */
using System.Windows.Forms;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// A check box in the Mimera style.
    /// </summary>
    public class MimeraCheckBox : CheckBox
    {
        public MimeraCheckBox()
        {
            Font = MimeraFontDefinitions.NormalFont;
            ForeColor = MimeraColorDefinitions.ControlForeColor;
            FlatStyle = FlatStyle.Flat;
            // FlatAppearance colours are used only with the flat style set above.
            FlatAppearance.CheckedBackColor = MimeraColorDefinitions.ControlSelectedBackColor;
        }
    }
}

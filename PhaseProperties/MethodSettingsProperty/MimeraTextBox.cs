/*
 * Gives a Windows Forms text box the shared Mimera font, back and fore colours, and a single-line
 * border, all set once in its constructor.
 */
using System.Windows.Forms;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// A text box in the Mimera style.
    /// </summary>
    public class MimeraTextBox : TextBox
    {
        public MimeraTextBox()
        {
            Font = MimeraFontDefinitions.NormalFont;
            BackColor = MimeraColorDefinitions.ControlBackColor;
            ForeColor = MimeraColorDefinitions.ControlForeColor;
            BorderStyle = BorderStyle.FixedSingle;
        }
    }
}

using System.Windows.Forms;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// A checked list box in the Mimera style.
    /// </summary>
    public class MimeraCheckedListBox : CheckedListBox
    {
        public MimeraCheckedListBox()
        {
            Font = MimeraFontDefinitions.NormalFont;
            BackColor = MimeraColorDefinitions.ControlBackColor;
            ForeColor = MimeraColorDefinitions.ControlForeColor;
        }
    }
}

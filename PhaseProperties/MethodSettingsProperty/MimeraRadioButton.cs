using System.Windows.Forms;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// A radio button in the Mimera style.
    /// </summary>
    public class MimeraRadioButton : RadioButton
    {
        public MimeraRadioButton()
        {
            Font = MimeraFontDefinitions.NormalFont;
            ForeColor = MimeraColorDefinitions.ControlForeColor;
            FlatStyle = FlatStyle.Flat;
        }
    }
}

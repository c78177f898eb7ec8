/*
 * Gives a data grid the shared font, background and grid line colours, and default selection
 * colours for its cells.
 */
using System.Windows.Forms;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// A data grid in the Mimera style.
    /// </summary>
    public class MimeraDataGridView : DataGridView
    {
        public MimeraDataGridView()
        {
            Font = MimeraFontDefinitions.NormalFont;
            BackgroundColor = MimeraColorDefinitions.ControlBackColor;
            GridColor = MimeraColorDefinitions.NormalBorderColor;
            // Cell, row or column styles that set their own selection colours override these
            // defaults.
            DefaultCellStyle.SelectionBackColor = MimeraColorDefinitions.ControlSelectedBackColor;
            DefaultCellStyle.SelectionForeColor = MimeraColorDefinitions.ControlSelectedForeColor;
        }
    }
}

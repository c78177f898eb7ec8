using System.Windows.Forms;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// A combo box column whose cells are drawn flat, like the other Mimera controls.
    /// </summary>
    public class DataGridViewFlatStyleComboBoxColumn : DataGridViewComboBoxColumn
    {
        public DataGridViewFlatStyleComboBoxColumn()
        {
            FlatStyle = FlatStyle.Flat;
        }
    }
}

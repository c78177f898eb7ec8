using System.ComponentModel;
using System.Globalization;
using System.Windows.Forms;
using CydaTra.UNICORN.API.GUI.InputControls;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// A text column for float values with a range and a count of decimals, as a FloatInputBox has
    /// them. An edited cell keeps a float, moved into the range when ForceRange is set; text that
    /// is not a number leaves the cell's value as it was.
    /// </summary>
    public class DataGridViewFloatInputBoxColumn : DataGridViewTextBoxColumn
    {
        public DataGridViewFloatInputBoxColumn()
        {
            CellTemplate = new DataGridViewFloatInputBoxCell();
        }

        public float MinValue { get; set; } = float.MinValue;
        public float MaxValue { get; set; } = float.MaxValue;
        public int Decimals { get; set; }
        public bool ForceRange { get; set; }

        /// <summary>
        /// The range (of the cells of the row given) as "[min - max]" with the column's decimals;
        /// the minimum is rounded up so it is never shown below the real limit.
        /// </summary>
        public string GetRangeAsString(int rowIndex)
        {
            return MimeraNumberInputBox<float, FloatInputBox>.RangeAsString(MinValue, MaxValue, Decimals);
        }

        public override object Clone()
        {
            var clone = (DataGridViewFloatInputBoxColumn)base.Clone();
            clone.MinValue = MinValue;
            clone.MaxValue = MaxValue;
            clone.Decimals = Decimals;
            clone.ForceRange = ForceRange;
            return clone;
        }
    }

    /// <summary>
    /// The cell of a DataGridViewFloatInputBoxColumn: parses the edited text to a float in the
    /// column's range.
    /// </summary>
    internal class DataGridViewFloatInputBoxCell : DataGridViewTextBoxCell
    {
        public override object ParseFormattedValue(object formattedValue, DataGridViewCellStyle cellStyle,
            TypeConverter formattedValueTypeConverter, TypeConverter valueTypeConverter)
        {
            float value;
            if (!float.TryParse(formattedValue as string, NumberStyles.Float, CultureInfo.CurrentCulture, out value))
            {
                return Value;
            }

            var column = OwningColumn as DataGridViewFloatInputBoxColumn;
            if (column != null && column.ForceRange)
            {
                if (value < column.MinValue)
                {
                    value = column.MinValue;
                }
                else if (value > column.MaxValue)
                {
                    value = column.MaxValue;
                }
            }
            return value;
        }
    }
}

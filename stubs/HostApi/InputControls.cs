// Stand-in for the host method editor's API (the real one can't be had): only the members the
// phase-property library calls, written from its callers.
using System;
using System.ComponentModel;
using System.Globalization;
using System.Windows.Forms;

namespace CydaTra.UNICORN.API.GUI
{
    /// <summary>A panel that paints double-buffered.</summary>
    public class DoubleBufferedPanel : Panel
    {
        public DoubleBufferedPanel() { DoubleBuffered = true; }
    }
}

namespace CydaTra.UNICORN.API.GUI.InputControls
{
    /// <summary>A text box whose text is checked when it loses focus.</summary>
    public class ValidatedInputBox : TextBox
    {
        /// <summary>When set, values outside MinValue..MaxValue are moved to the nearest limit.</summary>
        public bool ForceRange { get; set; }

        /// <summary>Sets the range and decimals from the host's data (used by the phase handler).</summary>
        internal virtual void SetLimits(double min, double max, int decimals) { }

        /// <summary>Re-reads the text (number boxes: parses, keeps to the range, reformats).</summary>
        internal virtual void Revalidate() { }
    }

    /// <summary>An input box for a number shown with a fixed count of decimals.</summary>
    public class DecimalNumberInputBox<T> : ValidatedInputBox where T : struct, IComparable, IConvertible
    {
        private T value;
        private int decimals;

        public T MinValue { get; set; }
        public T MaxValue { get; set; }

        /// <summary>Decimals shown; a value shown with the old count is reformatted.</summary>
        public int Decimals
        {
            get { return decimals; }
            set
            {
                bool showsValue = Text.Length > 0 && Text == FormatValue(this.value, decimals, true);
                decimals = value;
                if (showsValue) Text = FormatValue(this.value, decimals, true);
            }
        }

        public DecimalNumberInputBox()
        {
            MinValue = FromDouble(double.MinValue);
            MaxValue = FromDouble(double.MaxValue);
        }

        /// <summary>The value set, while the text still shows it; else the value typed; while the
        /// text is not a number, the last valid value.</summary>
        public T Value
        {
            get
            {
                T parsed;
                if (Text == FormatValue(value, decimals, true)) return value;
                return TryParse(Text, out parsed) ? parsed : value;
            }
            set
            {
                this.value = ForceRange ? Clamp(value) : value;
                Text = FormatValue(this.value, Decimals, true);
            }
        }

        /// <summary>Formats a value with the given decimals in the current culture. roundToNearest false
        /// rounds up instead, so that a lower limit is not shown below itself.</summary>
        public static string FormatValue(T value, int decimals, bool roundToNearest)
        {
            // A float is read as the decimal it shows (0.1f, not 0.10000000149), so rounding up keeps 0.1.
            double d = value is float ? double.Parse(((float)(object)value).ToString("R", CultureInfo.InvariantCulture), CultureInfo.InvariantCulture) : value.ToDouble(CultureInfo.InvariantCulture);
            if (double.IsNaN(d)) return string.Empty;
            if (typeof(T) == typeof(float) || typeof(T) == typeof(double) || typeof(T) == typeof(decimal))
            {
                decimals = Math.Max(0, Math.Min(decimals, 10));
                double scale = Math.Pow(10, decimals);
                d = roundToNearest ? Math.Round(d * scale, MidpointRounding.AwayFromZero) / scale : Math.Ceiling(d * scale - 1e-6) / scale;
                return d.ToString("F" + decimals, CultureInfo.CurrentCulture);
            }
            return Convert.ToString(value, CultureInfo.CurrentCulture);
        }

        internal override void SetLimits(double min, double max, int decimals)
        {
            MinValue = FromDouble(min);
            MaxValue = FromDouble(max);
            Decimals = decimals;
        }

        protected override void OnValidating(CancelEventArgs e)
        {
            Revalidate();
            base.OnValidating(e);
        }

        internal override void Revalidate()
        {
            T parsed;
            Value = TryParse(Text, out parsed) ? parsed : value;
        }

        private T Clamp(T v)
        {
            if (v.CompareTo(MinValue) < 0) return MinValue;
            if (v.CompareTo(MaxValue) > 0) return MaxValue;
            return v;
        }

        private static bool TryParse(string text, out T result)
        {
            result = default(T);
            double d;
            if (!double.TryParse(text, NumberStyles.Float, CultureInfo.CurrentCulture, out d)) return false;
            result = FromDouble(d);
            return true;
        }

        private static T FromDouble(double d)
        {
            if (typeof(T) == typeof(float)) return (T)(object)(float)Math.Max(float.MinValue, Math.Min(float.MaxValue, d));
            if (typeof(T) == typeof(long)) return (T)(object)(d >= 9.2e18 ? long.MaxValue : d <= -9.2e18 ? long.MinValue : (long)Math.Round(d));
            if (typeof(T) == typeof(int)) return (T)(object)(int)Math.Max(int.MinValue, Math.Min(int.MaxValue, Math.Round(d)));
            return (T)Convert.ChangeType(d, typeof(T), CultureInfo.InvariantCulture);
        }
    }

    /// <summary>An input box for a float.</summary>
    public class FloatInputBox : DecimalNumberInputBox<float>
    {
        public float FloatValue { get { return Value; } set { Value = value; } }
        /// <summary>The flow mode a flow box was last limited in (SetFlowFieldLimits).</summary>
        internal bool? LimitedInLinearFlow;
    }

    /// <summary>An input box for a whole number.</summary>
    public class IntegerInputBox : DecimalNumberInputBox<long>
    {
        public long IntegerValue { get { return Value; } set { Value = value; } }
    }
}

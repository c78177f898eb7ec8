using System;
using System.ComponentModel;
using System.Windows.Forms;
using CydaTra.UNICORN.API.GUI.InputControls;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// Base of the Mimera number boxes: a bordered control around one of the API's number input
    /// boxes, which parses, limits and formats the value. Value, range, decimals and text live in
    /// that inner box only, because handlers set ranges on InnerTextBox and panels read them back
    /// from this control.
    /// </summary>
    public abstract class MimeraNumberInputBox<T, TBox> : UserControl
        where T : struct, IComparable, IConvertible
        where TBox : DecimalNumberInputBox<T>, new()
    {
        protected readonly TBox mInnerBox = new TBox();

        protected MimeraNumberInputBox()
        {
            // The padding around the borderless inner box shows this control's back colour as
            // the border.
            BackColor = MimeraColorDefinitions.ControlBorderColor;
            Padding = new Padding(1);

            mInnerBox.BorderStyle = BorderStyle.None;
            mInnerBox.Dock = DockStyle.Fill;
            mInnerBox.Font = MimeraFontDefinitions.NormalFont;
            mInnerBox.BackColor = MimeraColorDefinitions.ControlBackColor;
            mInnerBox.ForeColor = MimeraColorDefinitions.ControlForeColor;
            Controls.Add(mInnerBox);

            // The panels hook Validating and Validated of this control. They are raised when the
            // inner box validates, after it has parsed and limited the typed value.
            mInnerBox.Validating += (sender, e) => base.OnValidating(e);
            mInnerBox.Validated += (sender, e) => base.OnValidated(e);
        }

        /// <summary>
        /// The API input box inside, for the handler methods that set its range.
        /// </summary>
        public ValidatedInputBox InnerTextBox
        {
            get { return mInnerBox; }
        }

        /// <summary>
        /// Leaving this control validates the inner box, which raises the events above; the
        /// container's own validation would raise them a second time.
        /// </summary>
        protected override void OnValidating(CancelEventArgs e)
        {
        }

        protected override void OnValidated(EventArgs e)
        {
        }

        public T Value
        {
            get { return mInnerBox.Value; }
            set { mInnerBox.Value = value; }
        }

        public T MinValue
        {
            get { return mInnerBox.MinValue; }
            set { mInnerBox.MinValue = value; }
        }

        public T MaxValue
        {
            get { return mInnerBox.MaxValue; }
            set { mInnerBox.MaxValue = value; }
        }

        public int Decimals
        {
            get { return mInnerBox.Decimals; }
            set { mInnerBox.Decimals = value; }
        }

        public bool ForceRange
        {
            get { return mInnerBox.ForceRange; }
            set { mInnerBox.ForceRange = value; }
        }

        public bool ReadOnly
        {
            get { return mInnerBox.ReadOnly; }
            set { mInnerBox.ReadOnly = value; }
        }

        public int MaxLength
        {
            get { return mInnerBox.MaxLength; }
            set { mInnerBox.MaxLength = value; }
        }

        public bool AcceptsReturn
        {
            get { return mInnerBox.AcceptsReturn; }
            set { mInnerBox.AcceptsReturn = value; }
        }

        public HorizontalAlignment TextAlign
        {
            get { return mInnerBox.TextAlign; }
            set { mInnerBox.TextAlign = value; }
        }

        [Browsable(true)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public override string Text
        {
            get { return mInnerBox.Text; }
            set { mInnerBox.Text = value; }
        }

        /// <summary>
        /// The range as "[min - max]" with the box's decimals; the minimum is rounded up so it is
        /// never shown below the real limit.
        /// </summary>
        public string GetRangeAsString()
        {
            return RangeAsString(MinValue, MaxValue, Decimals);
        }

        internal static string RangeAsString(T min, T max, int decimals)
        {
            return "[" + DecimalNumberInputBox<T>.FormatValue(min, decimals, false) + " - " +
                DecimalNumberInputBox<T>.FormatValue(max, decimals, true) + "]";
        }

        /// <summary>
        /// Input settings the forms' designers write. The API box has no counterpart for them, so
        /// they are kept here as given.
        /// </summary>
        public T DefaultValue { get; set; }
        public bool AllowNull { get; set; }
        public int MinLength { get; set; }
        public string AllowedCharacters { get; set; }
        public bool InvertAllowedCharacters { get; set; }
        public bool DisableAcceptButtonOnEdit { get; set; }
        public bool IsDirty { get; set; }
        public string ParameterName { get; set; }
        public bool SuppressTooltipDisplay { get; set; }
        public string ValidationTooltipText { get; set; }
    }
}

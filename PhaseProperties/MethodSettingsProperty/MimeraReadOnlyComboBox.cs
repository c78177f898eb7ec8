using System.Drawing;
using System.Windows.Forms;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// A combo box in the Mimera style that can be made read-only: it then shows its selection but
    /// neither drops down nor takes keys or the mouse wheel, while the code can still select.
    /// </summary>
    public class MimeraReadOnlyComboBox : ComboBox
    {
        public MimeraReadOnlyComboBox()
        {
            Font = MimeraFontDefinitions.NormalFont;
            BackColor = MimeraColorDefinitions.ControlBackColor;
            ForeColor = MimeraColorDefinitions.ControlForeColor;
            FlatStyle = FlatStyle.Flat;
        }

        /// <summary>
        /// When set, the user can't change the selection.
        /// </summary>
        public bool ReadOnly { get; set; }

        /// <summary>
        /// When set, a disabled box draws its items in ForeColor instead of the disabled colour.
        /// Applies to owner-drawn boxes.
        /// </summary>
        public bool KeepForeColorWhenDisabled { get; set; }

        protected override void OnDropDown(System.EventArgs e)
        {
            if (ReadOnly)
            {
                DroppedDown = false;
                return;
            }
            base.OnDropDown(e);
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            if (ReadOnly)
            {
                e.Handled = true;
                e.SuppressKeyPress = true;
                return;
            }
            base.OnKeyDown(e);
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            if (ReadOnly)
            {
                e.Handled = true;
                return;
            }
            base.OnKeyPress(e);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            if (ReadOnly)
            {
                var handled = e as HandledMouseEventArgs;
                if (handled != null)
                {
                    handled.Handled = true;
                }
                return;
            }
            base.OnMouseWheel(e);
        }

        /// <summary>
        /// Draws an item of an owner-drawn box (the forms set DrawMode.OwnerDrawFixed).
        /// </summary>
        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            bool selected = (e.State & DrawItemState.Selected) == DrawItemState.Selected;
            Color backColor = selected ? MimeraColorDefinitions.SelectedBackColor : BackColor;
            Color foreColor = selected ? MimeraColorDefinitions.SelectedForeColor : ForeColor;
            if (!Enabled && !KeepForeColorWhenDisabled)
            {
                foreColor = MimeraColorDefinitions.DisabledForeColor;
            }

            using (var brush = new SolidBrush(backColor))
            {
                e.Graphics.FillRectangle(brush, e.Bounds);
            }
            if (e.Index >= 0)
            {
                TextRenderer.DrawText(e.Graphics, GetItemText(Items[e.Index]), Font, e.Bounds, foreColor,
                    TextFormatFlags.Left | TextFormatFlags.VerticalCenter | TextFormatFlags.NoPrefix);
            }
            base.OnDrawItem(e);
        }
    }
}

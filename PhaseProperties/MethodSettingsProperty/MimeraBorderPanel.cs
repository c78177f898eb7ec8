using System.Drawing;
using System.Windows.Forms;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// A panel that draws a one-pixel border in BorderColor around its client area.
    /// </summary>
    public class MimeraBorderPanel : Panel
    {
        private Color mBorderColor = MimeraColorDefinitions.NormalBorderColor;

        public MimeraBorderPanel()
        {
            // The whole panel is repainted on resize, so the border follows the new size.
            ResizeRedraw = true;
        }

        public Color BorderColor
        {
            get { return mBorderColor; }
            set
            {
                mBorderColor = value;
                Invalidate();
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            using (var pen = new Pen(mBorderColor))
            {
                e.Graphics.DrawRectangle(pen, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1);
            }
        }
    }
}

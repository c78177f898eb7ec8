using System.Windows.Forms;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty
{
    /// <summary>
    /// A label in the Mimera style. FontType picks one of the shared fonts, so forms name the kind
    /// of text rather than a font.
    /// </summary>
    public class MimeraLabel : Label
    {
        /// <summary>
        /// The kinds of label text. Regular is the normal font that a new label starts with.
        /// </summary>
        public enum LabelFontType
        {
            Regular,
            RegularHighlight,
            Tiny,
            Title,
        }

        private LabelFontType mFontType = LabelFontType.Regular;

        public MimeraLabel()
        {
            Font = MimeraFontDefinitions.NormalFont;
            ForeColor = MimeraColorDefinitions.NormalForeColor;
        }

        /// <summary>
        /// Setting the type sets the font. A Font assigned afterwards still wins.
        /// </summary>
        public LabelFontType FontType
        {
            get { return mFontType; }
            set
            {
                mFontType = value;
                switch (value)
                {
                    case LabelFontType.RegularHighlight:
                        Font = MimeraFontDefinitions.NormalHighlightFont;
                        break;
                    case LabelFontType.Tiny:
                        Font = MimeraFontDefinitions.TinyFont;
                        break;
                    case LabelFontType.Title:
                        Font = MimeraFontDefinitions.TitleFont;
                        break;
                    default:
                        Font = MimeraFontDefinitions.NormalFont;
                        break;
                }
            }
        }
    }
}

/*
 * Holds the display texts for the fractionation choice lists and a settable reference to an
 * IFractionationControl.
 */
using CydaTra.UNICORN.HIC.PhaseProperties.AdvancedFractionationSettings;
using CydaTra.UNICORN.HIC.PhaseProperties.PeakFractionationSettings;


namespace CydaTra.UNICORN.HIC.PhaseProperties.Fractionation
{
    internal class FractionationControlHandler
    {
        /// <summary>
        /// As const fields, these texts are compiled into any assembly that references them, so
        /// changing one needs those assemblies rebuilt.
        /// </summary>
        public const string ListEntryFixedVolumeFractionation = "Fixed volume fractionation";
        public const string ListEntryPeakFractionation = "Peak fractionation";
		public const string ListEntryFixedVolumeAndPeakFractionation = "Fixed volume and peak fractionation";
		public const string ListEntryFixedOutlet = "Fixed outlet";
		public const string ListEntryFrac1 = "Fraction collector 1";
		public const string ListEntryFrac2 = "Fraction collector 2";
		#region Members
		private IFractionationControl mControl;
        #endregion
        /// <summary>
        /// Control stays null until set, and neither accessor checks the value, so readers must
        /// handle null.
        /// </summary>
        internal IFractionationControl Control
        {
            get
            {
                return mControl;
            }
            set
            {
                mControl = value;
            }
        }
    }
}

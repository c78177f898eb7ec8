using CydaTra.UNICORN.HIC.PhaseProperties.AdvancedFractionationSettings;
using CydaTra.UNICORN.HIC.PhaseProperties.PeakFractionationSettings;
using System;

namespace CydaTra.UNICORN.HIC.PhaseProperties.Fractionation
{
    /// <summary>
    /// Defines a class for fractionation information.
    /// </summary>
    [Serializable]
    public class FractionationData
    {
        #region Members
        /// <summary>
        /// The class is marked Serializable, so every field here is part of the serialized form.
        /// Renaming, retyping or removing a field can break reading previously saved data.
        /// </summary>
        private AdvancedFractionationSettingsData mAdvancedFractionationSettingsData;
        private PeakFractionationSettingsData mPeakFractionationSettingsData;
        private bool mIsOutletFractionation;
        private bool mIsFracFractionation;
        /// <summary>
        /// IsFrac1 and IsFrac2 are separate fields. Both can be true or both false at the same
        /// time, because nothing in this class enforces a single choice.
        /// </summary>
        private bool mIsFrac1;
        private bool mIsFrac2;
        
        private string mFractionationDestination;
        private string mPeakFractionationDestination;
        private bool mIsPeakFractionation;
        private bool mIsFixedVolumeFractionation;
        private bool mIsFixedOutletFractionation;
        private float mFixedFractionationVolume;
        private float mPeakFractionationVolume;
        private bool mIncludeFractionationStop;
        private bool mIsContinueOngoingFractionation;
        #endregion
        
        /// <summary>
        /// Initializes a new instance of the FractionationData class.
        /// </summary>
        public FractionationData()
        {
            // The nested settings objects are created here so that a new instance never exposes
            // them as null. Their setters, however, accept any value, including null.
            mAdvancedFractionationSettingsData = new AdvancedFractionationSettingsData();
            mPeakFractionationSettingsData = new PeakFractionationSettingsData();
            // Both collection volumes default to 2.0. The two volumes are stored separately, so
            // changing one never alters the other.
            mFixedFractionationVolume = (float)2.0;
            mPeakFractionationVolume = (float)2.0;
            // Destinations start as an empty string rather than null, so the value can be read and
            // compared before a position is chosen.
            mFractionationDestination = string.Copy(string.Empty);
            mPeakFractionationDestination = string.Copy(string.Empty);
            mIsPeakFractionation = false;
            // Defaults select fixed volume collection into fraction collector 1, with the stop
            // included. The three mode flags and the outlet and collector flags are independent
            // fields, and nothing here keeps them mutually exclusive.
            mIsFixedVolumeFractionation = true;
            mIsFixedOutletFractionation = false;
            mIsOutletFractionation = false;
            mIsFracFractionation = false;
            mIsFrac1 = true;
            mIsFrac2 = false;
            mIncludeFractionationStop = true;
            mIsContinueOngoingFractionation = false;
        }
        #region Properties

        /// <summary>
        /// Gets or sets the AdvancedFractionationSettingsData.
        /// </summary>
        public AdvancedFractionationSettingsData AdvancedFractionationSettingsData
        {
            get { return mAdvancedFractionationSettingsData; }
            set { mAdvancedFractionationSettingsData = value; }
        }

        /// <summary>
        /// Gets or sets the PeakFractionationSettingsData.
        /// </summary>
        public PeakFractionationSettingsData PeakFractionationSettingsData
		{
            get { return mPeakFractionationSettingsData; }
            set { mPeakFractionationSettingsData = value; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether outlet fractionation.
        /// </summary>
        public bool IsOutletFractionation
        {
            get { return mIsOutletFractionation; }
            set { mIsOutletFractionation = value; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether frac fractionation is done.
        /// </summary>
        public bool IsFracFractionation
        {
            get { return mIsFracFractionation; }
            set { mIsFracFractionation = value; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether frac1 is selected.
        /// </summary>
        public bool IsFrac1
        {
            get { return mIsFrac1; }
            set { mIsFrac1 = value; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether frac2 is selected.
        /// </summary>
        public bool IsFrac2
        {
            get { return mIsFrac2; }
            set { mIsFrac2 = value; }
        }

        /// <summary>
        /// Gets or sets the Fractionation Destination position.
        /// </summary>
        public string FractionationDestination
        {
            get { return mFractionationDestination; }
            set { mFractionationDestination = value; }
        }

        /// <summary>
		/// Gets or sets the Peak Fractionation Destination position.
		/// </summary>
		public string PeakFractionationDestination
		{
			get { return mPeakFractionationDestination; }
			set { mPeakFractionationDestination = value; }
		}

        public bool IsPeakFractionation
        {
           get { return mIsPeakFractionation; }
           set { mIsPeakFractionation = value; }
        }

		public bool IsFixedVolumeFractionation
		{
			get { return mIsFixedVolumeFractionation; }
			set { mIsFixedVolumeFractionation = value; }
		}

		public bool IsFixedOutletFractionation
		{
			get { return mIsFixedOutletFractionation; }
			set { mIsFixedOutletFractionation = value; }
		}

		/// <summary>
		/// Gets or sets the fractionation volume.
		/// </summary>
		public float FixedFractionationVolume
        {
            // No range check is made, so zero, negative or NaN volumes are stored exactly as
            // given.
            get { return mFixedFractionationVolume; }
            set { mFixedFractionationVolume = value; }
        }

		public float PeakFractionationVolume
		{
			get { return mPeakFractionationVolume; }
			set { mPeakFractionationVolume = value; }
		}

		/// <summary>
		/// Gets or sets a value indicating whether or not the fractionation should be mark as
		/// finished on run complete.
		/// </summary>
		public bool IncludeFractionationStop
        {
            get { return mIncludeFractionationStop; }
            set { mIncludeFractionationStop = value; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether or not the fractionation should continue
        /// to track volume from the next method or continue the previous fractionation.
        /// </summary>
        public bool IsContinueOngoingFractionation
        {
            // This flag is stored independently of IncludeFractionationStop, and the class does
            // not reconcile the two when both are set.
            get { return mIsContinueOngoingFractionation; }
            set { mIsContinueOngoingFractionation = value; }
        }
        #endregion
    }
}

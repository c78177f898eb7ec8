/*
 * Serializable settings for a wash phase: flow rate and its unit basis, inlet choice and %B, and
 * how the wash ends, either after a fixed volume or on UV-based conditions capped by a maximum
 * volume. It also holds nested fractionation settings. GetChangeDescription compares this instance
 * with an older one and produces readable change lines, currently for flow rate only.
 */
using CydaTra.UNICORN.API;
using System.Collections.Generic;
using PhaseLib = CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.HIC.PhaseProperties.Fractionation;

namespace CydaTra.UNICORN.HIC.PhaseProperties.WashProperty
{
    /// <summary>
    /// Serializing an instance with a formatter also requires every field's type, including
    /// FractionationData, to be serializable.
    /// </summary>
    [System.Serializable()]
    class WashPropertyData : PhaseLib.PhasePropertyControlSettings
    {
        private RetentionTypeName mBaseUnit;
        private float mFlowRate;
        /// <summary>
        /// In this class, this flag only chooses the unit label printed by GetChangeDescription:
        /// cm/h when true, ml/min otherwise.
        /// </summary>
        private bool mPropertyDataUsesLinearFlowRate;

        private bool mUseSameFlowRate;
        private string mInletA;
        private string mInletB;
        private bool mUseSameInlets;
        private float mPercB;
        private bool mFill;
        private bool mFixedVolumeWash;
        private float mFixedWashVolume;
        private string mConditionalWashType;
        private float mUVTreshold;
        private float mStabilityTime;
        private float mUVFluctuation;
        private float mMaxWashVolume;

        private FractionationData mFractionationData;

        /// <summary>
        /// mFill is not assigned, so it starts false. The UV condition fields get defaults even
        /// though fixed-volume wash is on, so they hold values if the conditional mode is selected
        /// later.
        /// </summary>
        public WashPropertyData()
        {
            mBaseUnit = RetentionTypeName.CV;
            mFlowRate = 1.00F;
            mPropertyDataUsesLinearFlowRate = false;
            mUseSameFlowRate = true;
            mInletA = string.Copy(string.Empty);
            mInletB = string.Copy(string.Empty);
            mUseSameInlets = true;
            mPercB = 0.0F;
            mConditionalWashType = string.Copy(string.Empty);
            mFixedVolumeWash = true;
            // The fixed volume of 2.0 is given in the default base unit, CV.
            mFixedWashVolume = 2.0F;
            // Creating the nested settings here means the property is non-null by default, but its
            // setter can still replace it with null.
            mFractionationData = new FractionationData();
            mStabilityTime = 1;
            mUVFluctuation = 0.1f;
            mUVTreshold = 0;
            mMaxWashVolume = 20;
        }

        public RetentionTypeName BaseUnit
        {
            get { return mBaseUnit; }
            set { mBaseUnit = value; }
        }

        public float FlowRate
        {
            get { return mFlowRate; }
            set { mFlowRate = value; }
        }

        public bool PropertyDataUsesLinearFlowRate
        {
            get { return mPropertyDataUsesLinearFlowRate; }
            set { mPropertyDataUsesLinearFlowRate = value; }
        }

        public bool UseSameFlowRate
        {
            get { return mUseSameFlowRate; }
            set { mUseSameFlowRate = value; }
        }

        public string InletA
        {
            get { return mInletA; }
            set { mInletA = value; }
        }

        public string InletB
        {
            get { return mInletB; }
            set { mInletB = value; }
        }

        public bool UseSameInlets
        {
            get { return mUseSameInlets; }
            set { mUseSameInlets = value; }
        }

        public float PercB
        {
            get { return mPercB; }
            set { mPercB = value; }
        }

        public bool Fill
        {
            get { return mFill; }
            set { mFill = value; }
        }

        public bool FixedVolumeWash
        {
            get { return mFixedVolumeWash; }
            set { mFixedVolumeWash = value; }
        }

        public float FixedWashVolume
        {
            get { return mFixedWashVolume; }
            set { mFixedWashVolume = value; }
        }

        public string ConditionalWashType
        {
            get { return mConditionalWashType; }
            set { mConditionalWashType = value; }
        }

        public float UVTreshold
        {
            get { return mUVTreshold; }
            set { mUVTreshold = value; }
        }
        public float StabilityTime
        {
            get { return mStabilityTime; }
            set { mStabilityTime = value; }
        }
        public float UVFluctuation
        {
            get { return mUVFluctuation; }
            set { mUVFluctuation = value; }
        }
        public float MaxWashVolume
        {
            get { return mMaxWashVolume; }
            set { mMaxWashVolume = value; }
        }

        public FractionationData FractionationData
        {
            get { return mFractionationData; }
            set { mFractionationData = value; }
        }

        /// <summary>
        /// oldSettings must be non-null, or reading FlowRate throws. The unit comes from this
        /// instance's flag, even if the old settings used the other basis. For example, old 1, new
        /// 1.5, not linear gives "\tFlow rate changed from 1 ml/min to 1.5 ml/min".
        /// </summary>
        public List<string> GetChangeDescription(WashPropertyData oldSettings)
        {
            string flowRateUnit = "ml/min";
            if (mPropertyDataUsesLinearFlowRate)
                flowRateUnit = "cm/h";

            List<string> ret = new List<string>();
            // The floats are compared exactly. Format slots: {1} is the old value, {2} the new
            // value, and {3} the unit, used twice.
            if (this.mFlowRate != oldSettings.FlowRate) ret.Add(string.Format("\t{0} changed from {1} {3} to {2} {3}", "Flow rate", oldSettings.FlowRate, this.mFlowRate, flowRateUnit));
            // The list is empty when the flow rate is unchanged.
            return ret;
        }
    }
}

/*
 * Holds the settings of an equilibration phase property as a serializable set of fields. The
 * constructor gives every field a starting value, and the public properties read and write those
 * fields with no checks or links between them. GetChangeDescription compares this instance with an
 * older one and returns log lines for the differences. At present only the flow rate is compared,
 * and its unit label comes from this instance's linear-flow flag.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.API.Util;
using CydaTra.UNICORN.API.Diagnostics;
using CydaTra.UNICORN.API.Nodes;
using CydaTra.UNICORN.API.Nodes.Parameters;
using CydaTra.UNICORN.API;

namespace CydaTra.UNICORN.HIC.PhaseProperties.EquilibrationProperty
{
    /// <summary>
    /// Defines the <see cref="EquilibrationPropertyData" />
    /// </summary>
    [Serializable]
    internal class EquilibrationPropertyData : PhasePropertyControlSettings
    {
        /// <summary>
        /// Unit in which the volume settings are expressed; starts as CV.
        /// </summary>
        private RetentionTypeName mBaseUnit;
        private bool mReEquilibrate;
        private float mFlowRate;
        /// <summary>
        /// Only selects the unit label used in GetChangeDescription; mFlowRate itself is never
        /// converted when this flag changes.
        /// </summary>
        private bool mPropertyDataUsesLinearFlowRate;
        private bool mUseSameFlowRate;
        private string mInletA;
        private string mInletB;
        private bool mUseSameInlets;
        private float mPercB;
        private bool mFill;
        private bool mFixedVolumeEquilibration;
        private float mFixedEquilibrationVolume;
        /// <summary>
        /// Stored and returned as an opaque string; nothing in this class interprets it.
        /// </summary>
        private string mConditionalEquilibration;
        /// <summary>
        /// Name kept as spelled, since the public property ConductivityTreshold exposes it under
        /// the same spelling.
        /// </summary>
        private float mConductivityTreshold;
        private float mStabilityTime;
        private float mPHFluctuation;
        private float mUVFluctuation;
        private float mConductivityFluctuation;
        private float mMaxEquilibrationVolume;
        private bool mWashInletA;
        private bool mWashInletB;

        /// <summary>
        /// Starting values: CV units, one flow rate shared with the other phases, shared inlets,
        /// fill on, fixed-volume equilibration of 5.0 with a 10.0 ceiling, and all fluctuation
        /// limits at 0.1.
        /// </summary>
        public EquilibrationPropertyData()
        {
            this.mBaseUnit = RetentionTypeName.CV;
            this.mReEquilibrate = false;
            this.mFlowRate = (float)1.0;
            this.mPropertyDataUsesLinearFlowRate = false;
            this.mUseSameFlowRate = true;
            // The inlets and the conditional equilibration start as empty strings rather than
            // null, so the getters return a string even if no setter has run.
            this.mInletA = string.Copy(string.Empty);
            this.mInletB = string.Copy(string.Empty);
            this.mUseSameInlets = true;
            this.mFill = true;
            this.mPercB = (float)0.0;
            this.mConditionalEquilibration = string.Copy(string.Empty);
            // With the flag on, FixedEquilibrationVolume (5.0) is the volume used;
            // MaxEquilibrationVolume and the fluctuation and stability values below are kept
            // alongside it whether or not the flag is set.
            this.mFixedVolumeEquilibration = true;
            this.mFixedEquilibrationVolume = (float)5.0;
            this.mMaxEquilibrationVolume = (float)10.0;
            // The pH, UV and conductivity fluctuation limits all share the same default of 0.1.
            this.mPHFluctuation = (float)0.1;
            this.mStabilityTime = (float)1.0;
            this.mUVFluctuation = (float)0.1;
            this.mConductivityFluctuation = (float)0.1;
            // Zero threshold by default; no other field here is adjusted to match it.
            this.mConductivityTreshold = (float)0.0;
            this.mWashInletA = false;
            this.mWashInletB = false;
        }

        /// <summary>
        /// Gets or sets the ReEquilibrate
        /// </summary>
        public bool ReEquilibrate
        {
            get
            {
                return this.mReEquilibrate;
            }

            set
            {
                this.mReEquilibrate = value;
            }
        }

        /// <summary>
        /// Gets or sets the FlowRate
        /// </summary>
        public float FlowRate
        {
            get
            {
                return this.mFlowRate;
            }

            // Stores any float as given, including zero, negative values or NaN; range rules, if
            // any, must be applied by the caller.
            set
            {
                this.mFlowRate = value;
            }
        }

        /// <summary>
        /// Gets or sets the PropertyDataUsesLinearFlowRate
        /// </summary>
        public bool PropertyDataUsesLinearFlowRate
        {
            get
            {
                return this.mPropertyDataUsesLinearFlowRate;
            }

            // Toggling this flag after FlowRate is set changes only the unit label in change logs,
            // not the stored number.
            set
            {
                this.mPropertyDataUsesLinearFlowRate = value;
            }
        }

        /// <summary>
        /// Gets or sets the UseSameFlowRate
        /// </summary>
        public bool UseSameFlowRate
        {
            get
            {
                return this.mUseSameFlowRate;
            }

            set
            {
                this.mUseSameFlowRate = value;
            }
        }

        /// <summary>
        /// Gets or sets the InletA
        /// </summary>
        public string InletA
        {
            get
            {
                return this.mInletA;
            }

            // A null value is stored as given and replaces the empty-string default.
            set
            {
                this.mInletA = value;
            }
        }

        /// <summary>
        /// Gets or sets the InletB
        /// </summary>
        public string InletB
        {
            get
            {
                return this.mInletB;
            }

            set
            {
                this.mInletB = value;
            }
        }

        /// <summary>
        /// Gets or sets the UseSameInlets
        /// </summary>
        public bool UseSameInlets
        {
            get
            {
                return this.mUseSameInlets;
            }

            // Stored independently of InletA and InletB; those values stay as they are whichever
            // way this flag is set.
            set
            {
                this.mUseSameInlets = value;
            }
        }

        /// <summary>
        /// Gets or sets the PercB
        /// </summary>
        public float PercB
        {
            get
            {
                return this.mPercB;
            }

            // Any float is accepted; this class does not limit PercB to a percentage range.
            set
            {
                this.mPercB = value;
            }
        }

        /// <summary>
        /// Gets or sets the Fill
        /// </summary>
        public bool Fill
        {
            get
            {
                return this.mFill;
            }

            set
            {
                this.mFill = value;
            }
        }

        /// <summary>
        /// Gets or sets the FixedVolumeEquilibration
        /// </summary>
        public bool FixedVolumeEquilibration
        {
            get
            {
                return this.mFixedVolumeEquilibration;
            }

            set
            {
                this.mFixedVolumeEquilibration = value;
            }
        }

        /// <summary>
        /// Gets or sets the FixedEquilibrationVolume
        /// </summary>
        public float FixedEquilibrationVolume
        {
            get
            {
                return this.mFixedEquilibrationVolume;
            }

            // Not checked against MaxEquilibrationVolume, so a fixed volume larger than the
            // maximum can be stored.
            set
            {
                this.mFixedEquilibrationVolume = value;
            }
        }

        /// <summary>
        /// Gets or sets the ConditionalEquilibration
        /// </summary>
        public string ConditionalEquilibration
        {
            get
            {
                return this.mConditionalEquilibration;
            }

            set
            {
                this.mConditionalEquilibration = value;
            }
        }

        /// <summary>
        /// Gets or sets the ConductivityTreshold
        /// </summary>
        public float ConductivityTreshold
        {
            get
            {
                return this.mConductivityTreshold;
            }

            set
            {
                this.mConductivityTreshold = value;
            }
        }

        /// <summary>
        /// Gets or sets the StabilityTime
        /// </summary>
        public float StabilityTime
        {
            get
            {
                return this.mStabilityTime;
            }

            set
            {
                this.mStabilityTime = value;
            }
        }

        /// <summary>
        /// Gets or sets the PHFluctuation
        /// </summary>
        public float PHFluctuation
        {
            get
            {
                return this.mPHFluctuation;
            }

            set
            {
                this.mPHFluctuation = value;
            }
        }

        /// <summary>
        /// Gets or sets the UVFluctuation
        /// </summary>
        public float UVFluctuation
        {
            get
            {
                return this.mUVFluctuation;
            }

            set
            {
                this.mUVFluctuation = value;
            }
        }

        /// <summary>
        /// Gets or sets the ConductivityFluctuation
        /// </summary>
        public float ConductivityFluctuation
        {
            get
            {
                return this.mConductivityFluctuation;
            }

            set
            {
                this.mConductivityFluctuation = value;
            }
        }

        /// <summary>
        /// Gets or sets the MaxEquilibrationVolume
        /// </summary>
        public float MaxEquilibrationVolume
        {
            get
            {
                return this.mMaxEquilibrationVolume;
            }

            set
            {
                this.mMaxEquilibrationVolume = value;
            }
        }

        /// <summary>
        /// Gets or sets the BaseUnit
        /// </summary>
        public RetentionTypeName BaseUnit
        {
            get
            {
                return this.mBaseUnit;
            }

            // Changing the unit does not rescale any of the stored volume values.
            set
            {
                this.mBaseUnit = value;
            }
        }

      
        /// <summary>
        /// Gets or sets the WashInletA
        /// </summary>
       public bool WashInletA
        {
            get
            {
                return this.mWashInletA;
            }

            // Independent of WashInletB and of the inlet names; the flags are stored as given.
            set
            {
                this.mWashInletA = value;
            }
        }

        /// <summary>
        /// Gets or sets the WashInletB
        /// </summary>
        public bool WashInletB
        {
            get
            {
                return this.mWashInletB;
            }

            set
            {
                this.mWashInletB = value;
            }
        }


        /// <summary>
        /// Gets a log of the diffrences between the current settings and the old values
        /// </summary>
        /// <param name="oldSettings">The defined <see cref="EquilibrationPropertyData"/></param>
        /// <returns>The <see cref="string"/></returns>
        public List<string> GetChangeDescription(EquilibrationPropertyData oldSettings)
        {
            // The unit is taken from this instance only, so the old and new values are both
            // labelled with the current unit even if oldSettings used the other one.
            string unit = "ml/min";
            if (this.mPropertyDataUsesLinearFlowRate)
            {
                unit = "cm/h";
            }

            // Returned empty when nothing compared has changed, so callers can test Count to
            // decide whether anything needs logging.
            List<string> description = new List<string>();
            // Exact float comparison. A null oldSettings throws NullReferenceException here.
            // Fields other than FlowRate are not compared, so changes to them produce no line.
            if (this.mFlowRate != oldSettings.FlowRate)
            {
                // Placeholder {3} is used twice, so one unit labels both values. For example, old
                // 1.0 and new 1.5 with linear flow off give a tab, then "Flow rate changed from 1
                // ml/min to 1.5 ml/min". The numbers use the current culture's formatting.
                description.Add(string.Format("\t{0} changed from {1} {3} to {2} {3}", "Flow rate", oldSettings.FlowRate, this.mFlowRate, unit));
            }

            // The caller receives a new list on each call, so appending to it does not affect
            // later calls.
            return description;
        }
    }
}

/*
 * Holds peak fractionation settings, where the detection signal and the four level and slope units
 * are kept as int positions in two shared static string lists rather than as strings. Each string
 * property converts on the way in with IndexOf and on the way out by indexing, and returns an
 * empty string when the stored position is outside the list. The constructor sets numeric
 * defaults, picks the second signal entry and leaves every unit unset. The float settings are
 * plain stored values with no range checks.
 */
using System;
using System.Collections.Generic;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.UCCHelpFile.Wrapper;

namespace CydaTra.UNICORN.HIC.PhaseProperties.PeakFractionationSettings
{
    /// <summary>
    /// Data structure used to store Peak Fractionation settings parameters
    /// </summary>
    [Serializable]
    public class PeakFractionationSettingsData
    {
        /// <summary>
        /// data sources for the 4 slope and level detection parameters
        /// </summary>
        internal static class PeakFracParametersData
        {
            /// <summary>
            /// Order matters: the stored positions refer to this list, so inserting, removing or
            /// reordering entries changes which name an existing instance reports.
            /// </summary>
            public static List<string> SourceSignals =
                new List<string>(new string[] { "Not selected", "UV1", "UV2", "UV3", "UV 2nd", "Cond", "Analog in 1", "Analog in 2", "Analog in 3", "Analog in 4", "Cond 2" });
            /// <summary>
            /// Shared by all four unit properties, with the same position rule as SourceSignals.
            /// </summary>
            public static List<string> SourceSignalUnits =
                new List<string>(new string[] { "mAU", "mAU/min", "mS/cm", "mS/cm/min", "mV", "mV/min" });
        }

        public PeakFractionationSettingsData()
        {
            this.mMode = string.Copy(string.Empty);
            this.mMinPeakWidth = 0.15f;
            this.mMinPeakWidthDefault = 0.15f;
            this.mUseMinPeakWidthDefault = true;
            mStartLevel = 5f;
            mStartSlope = 100f;
            mEndLevel = 5f;
            this.mEndSlope = 75f;
            // Looks up the name at index 1 and then finds it again, so mSignal becomes 1 ("UV1").
            this.mSignal = PeakFracParametersData.SourceSignals.IndexOf(PeakFracParametersData.SourceSignals[1]);
            // -1 marks a unit as not chosen, and the unit getters then return an empty string.
            this.mStartLevelUnit = -1;
            this.mEndLevelUnit = -1;
            this.mStartSlopeUnit = -1;
            this.mEndSlopeUnit = -1;
        }

        /// <summary>
        /// Example: setting "UV2" stores 2 and reading returns "UV2". Setting a name that is not in
        /// the list, such as "uv2", stores -1 because IndexOf is case-sensitive, and reading then
        /// returns an empty string. "Not selected" is a real entry at index 0, so it reads back as
        /// itself and not as empty.
        /// </summary>
        public string Signal
        {
            get
            {
                if (this.mSignal < 0 || this.mSignal >= PeakFracParametersData.SourceSignals.Count)
                {
                    return string.Empty;
                }
                return PeakFracParametersData.SourceSignals[this.mSignal];
            }
            // A null or unknown name gives -1 and replaces the previous selection without any
            // error.
            set { this.mSignal = PeakFracParametersData.SourceSignals.IndexOf(value); }
        }

        public string Mode
        {
            get { return mMode; }
            set { mMode = value; }
        }
        public float MinPeakWidth
        {
            get { return mMinPeakWidth; }
            set { mMinPeakWidth = value; }
        }
        public float MinPeakWidthDefault
        {
            get { return mMinPeakWidthDefault; }
            set { mMinPeakWidthDefault = value; }
        }
        public bool UseMinPeakWidthDefault
        {
            get { return mUseMinPeakWidthDefault; }
            set { mUseMinPeakWidthDefault = value; }
        }
        public float StartLevel
        {
            get { return mStartLevel; }
            set { mStartLevel = value; }
        }
        public float EndLevel
        {
            get { return mEndLevel; }
            set { mEndLevel = value; }
        }
        public float StartSlope
        {
            get { return mStartSlope; }
            set { mStartSlope = value; }
        }
        public float EndSlope
        {
            get { return mEndSlope; }
            set { mEndSlope = value; }
        }
        /// <summary>
        /// Uses the same position scheme as Signal, but over SourceSignalUnits. For example,
        /// "mS/cm" stores 2. Each of the four unit properties keeps its own index, so they are set
        /// independently.
        /// </summary>
        public string StartLevelUnit
        {
            get
            {
                if (this.mStartLevelUnit < 0 || this.mStartLevelUnit >= PeakFracParametersData.SourceSignalUnits.Count)
                {
                    return string.Empty;
                }
                return PeakFracParametersData.SourceSignalUnits[this.mStartLevelUnit];
            }
            set { this.mStartLevelUnit = PeakFracParametersData.SourceSignalUnits.IndexOf(value); }
        }
        public string EndLevelUnit
        {
            get
            {
                if (this.mEndLevelUnit < 0 || this.mEndLevelUnit >= PeakFracParametersData.SourceSignalUnits.Count)
                {
                    return string.Empty;
                }
                return PeakFracParametersData.SourceSignalUnits[this.mEndLevelUnit];
            }
            set { this.mEndLevelUnit = PeakFracParametersData.SourceSignalUnits.IndexOf(value); }
        }
        public string StartSlopeUnit
        {
            get
            {
                if (this.mStartSlopeUnit < 0 || this.mStartSlopeUnit >= PeakFracParametersData.SourceSignalUnits.Count)
                {
                    return string.Empty;
                }
                return PeakFracParametersData.SourceSignalUnits[this.mStartSlopeUnit];
            }
            set { this.mStartSlopeUnit = PeakFracParametersData.SourceSignalUnits.IndexOf(value); }
        }
        public string EndSlopeUnit
        {
            get
            {
                if (this.mEndSlopeUnit < 0 || this.mEndSlopeUnit >= PeakFracParametersData.SourceSignalUnits.Count)
                {
                    return string.Empty;
                }
                return PeakFracParametersData.SourceSignalUnits[this.mEndSlopeUnit];
            }
            set { this.mEndSlopeUnit = PeakFracParametersData.SourceSignalUnits.IndexOf(value); }
        }

        private string mMode;
        private float mMinPeakWidth;
        private float mMinPeakWidthDefault;
        private bool mUseMinPeakWidthDefault;
        private float mStartLevel;
        private float mEndLevel;
        private float mStartSlope;
        private float mEndSlope;
        /// <summary>
        /// Position in SourceSignals; -1 or any out-of-range value reads back as an empty Signal.
        /// </summary>
        private int mSignal;
        private int mStartLevelUnit;
        private int mEndLevelUnit;
        private int mStartSlopeUnit;
        private int mEndSlopeUnit;
    }
}

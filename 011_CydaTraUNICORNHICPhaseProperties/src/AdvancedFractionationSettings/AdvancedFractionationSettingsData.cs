/*
 * Holds the advanced fractionation options as a serializable data object: the start position text,
 * the maximum number of fractions, the text for the action when the last tube is reached, and a
 * flag for continuing fractionation. The wash handler reads the first three of these when it
 * builds the phase.
 */
using System;

namespace CydaTra.UNICORN.HIC.PhaseProperties.AdvancedFractionationSettings
{
    [Serializable]
    public class AdvancedFractionationSettingsData
    {
        private string mStartPosition;
        private int mMaxNumberOfFractions;
        private string mLastTubeReached;
        private bool mContinueFractionation;

        /// <summary>
        /// New instances allow nine fractions and have continuation switched on until a caller
        /// changes them.
        /// </summary>
        public AdvancedFractionationSettingsData()
        {
            mStartPosition = string.Copy(string.Empty);
            mMaxNumberOfFractions = 9;
            mLastTubeReached = string.Copy(string.Empty);
            mContinueFractionation = true;
        }

        public string StartPosition
        {
            get { return mStartPosition; }
            set { mStartPosition = value; }
        }

        public int MaxNumberOfFractions
        {
            get { return mMaxNumberOfFractions; }
            set { mMaxNumberOfFractions = value; }
        }

        public string LastTubeReached
        {
            get { return mLastTubeReached; }
            set { mLastTubeReached = value; }
        }

        public bool ContinueFractionation
        {
            get { return mContinueFractionation; }
            set { mContinueFractionation = value; }
        }
    }
}

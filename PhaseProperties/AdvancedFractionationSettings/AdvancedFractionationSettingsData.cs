using System;

namespace CydaTra.UNICORN.HIC.PhaseProperties.AdvancedFractionationSettings
{
	/// <summary>
	/// Serializable, so field names and types form the stored layout.
	/// </summary>
	[Serializable]
	public class AdvancedFractionationSettingsData
	{
		private string mStartPosition;    // string that includes the startposition (tray ID and position)
		private int mMaxNumberOfFractions; // maximum number of fractions that can be collected
		private string mLastTubeReached;  // string that includes the tray ID and last position filled 
		private bool mContinueFractionation; // to know if we should continue the fractionation

		public AdvancedFractionationSettingsData()
		{
			mStartPosition = string.Copy(string.Empty);
			// A new setting allows at most 9 fractions and continues fractionation, with no start
			// position or last tube set.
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

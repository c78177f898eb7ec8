using System;

namespace CydaTra.UNICORN.HIC.PhaseProperties.AdvancedFractionationSettings
{
	/// <summary>
	/// Data for the parameters in the property
	/// </summary>
	[Serializable]
	public class AdvancedFractionationSettingsData
	{
		#region Private members
		/// <summary>
		/// Start position and last-tube action are free strings with no validation in this class.
		/// </summary>
		private string mStartPosition;
		private int mMaxNumberOfFractions;
		private string mLastTubeReached;
		private bool mContinueFractionation;
		#endregion

		/// <summary>
		/// Constructor
		/// </summary>
		public AdvancedFractionationSettingsData()
		{
			// Strings start empty rather than null.
			mStartPosition = System.String.Copy(String.Empty);
			// Default limit of 9 fractions. No range check, so 0 or negative values are stored as
			// given.
			mMaxNumberOfFractions = 9;
			mLastTubeReached = System.String.Copy(String.Empty);
			// Fractionation continues by default.
			mContinueFractionation = true;
		}//end constructor

		#region Public properties

		/// <summary>
		/// Gets and sets the start position for fractionation.
		/// </summary>
		public string StartPosition
		{
			get { return mStartPosition; }
			set { mStartPosition = value; }
		}//end property StartPosition

		/// <summary>
		/// Gets and sets the maximum number of fractions.
		/// </summary>
		public int MaxNumberOfFractions
		{
			get { return mMaxNumberOfFractions; }
			set { mMaxNumberOfFractions = value; }
		}//end property MaxNumberOfFractions

		/// <summary>
		/// Gets and sets the action when the last tube is reached.
		/// </summary>
		public string LastTubeReached
		{
			get { return mLastTubeReached; }
			set { mLastTubeReached = value; }
		}//end property LastTubeReached

		/// <summary>
		/// Gets and sets whether to continue fractionation.
		/// </summary>
		public bool ContinueFractionation
		{
			get { return mContinueFractionation; }
			set { mContinueFractionation = value; }
		}//end property ContinueFractionation

		#endregion
	}//end class AdvancedFractionationSettingsData
}//end namespace AdvancedFractionationSettings

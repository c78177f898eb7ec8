using System;
using System.Collections.Generic;

namespace CydaTra.UNICORN.HIC.PhaseProperties.PeakFractionationSettings
{
	/// <summary>
	/// Data for the parameters in the property
	/// </summary>
	[Serializable]
	public class PeakFractionationSettingsData
	{
		#region Private members
		/// <summary>
		/// Signal and the four units are stored as indexes into the static lists below, not as
		/// names.
		/// </summary>
		private string mMode;
		private float mMinPeakWidth;
		private float mMinPeakWidthDefault;
		private bool mUseMinPeakWidthDefault;
		private float mStartLevel;
		private float mEndLevel;
		private float mStartSlope;
		private float mEndSlope;
		private int mSignal;
		private int mStartLevelUnit;
		private int mEndLevelUnit;
		private int mStartSlopeUnit;
		private int mEndSlopeUnit;
		#endregion

		/// <summary>
		/// Constructor
		/// </summary>
		public PeakFractionationSettingsData()
		{
			mMode = System.String.Copy(String.Empty);
			// The custom and default peak widths both start at 0.15, so toggling
			// UseMinPeakWidthDefault changes nothing until one is edited.
			mMinPeakWidth = 0.15F;
			mMinPeakWidthDefault = 0.15F;
			mUseMinPeakWidthDefault = true;
			mStartLevel = 5.0F;
			mStartSlope = 100.0F;
			mEndLevel = 5.0F;
			mEndSlope = 75.0F;
			// "UV1" sits at index 1, so a new object uses UV1.
			mSignal = PeakFracParametersData.SourceSignals.IndexOf("UV1");
			// -1 means no unit is chosen. The unit getters turn it into an empty string.
			mStartLevelUnit = -1; 
			mEndLevelUnit = -1;  
			mStartSlopeUnit = -1;  
			mEndSlopeUnit = -1; 
		}

		/// <summary>
		/// The stored ints point into these lists. Reordering or inserting entries changes the
		/// meaning of existing serialized indexes. The lists are public, mutable and shared by all
		/// instances.
		/// </summary>
		internal static class PeakFracParametersData
		{
			public static List<string> SourceSignals = new List<string>() { "Not selected", "UV1", "UV2", "UV3", "UV 2nd", "Cond", "Analog in 1", "Analog in 2", "Analog in 3", "Analog in 4", "Cond 2" };
			public static List<string> SourceSignalUnits = new List<string>() { "mAU", "mAU/min" , "mS/cm" , "mS/cm/min" , "mV" , "mV/min" };
		}

		#region Public properties

		/// <summary>
		/// Gets and sets the sample signal used.
		/// </summary>
		public string Signal
		{
			get {
				// An out-of-range index, including -1, reads back as an empty string instead of
				// throwing.
				if (mSignal < 0 || mSignal >= PeakFracParametersData.SourceSignals.Count)
					return String.Empty;
				else
					return PeakFracParametersData.SourceSignals[mSignal];
				}
			// Matching is exact and case-sensitive. An unknown name or null stores -1, which later
			// reads back as empty.
			set { mSignal = PeakFracParametersData.SourceSignals.IndexOf(value); }
		}//end property Signal

		/// <summary>
		/// Gets and sets the fractionation mode.
		/// </summary>
		public string Mode
		{
			get { return mMode; }
			set { mMode = value; }
		}//end property Mode

		/// <summary>
		/// Gets and sets the minimum peak width.
		/// </summary>
		public float MinPeakWidth
		{
			get { return mMinPeakWidth; }
			set { mMinPeakWidth = value; }
		}//end property MinPeakWidth

		/// <summary>
		/// Gets and sets the default minimum peak width.
		/// </summary>
		public float MinPeakWidthDefault
		{
			get { return mMinPeakWidthDefault; }
			set { mMinPeakWidthDefault = value; }
		}//end property MinPeakWidthDefault

		/// <summary>
		/// Gets and sets whether to use default or custom min. peak width.
		/// </summary>
		public bool UseMinPeakWidthDefault
		{
			get { return mUseMinPeakWidthDefault; }
			set { mUseMinPeakWidthDefault = value; }
		}//end property UseMinPeakWidthDefault

		public float StartLevel
		{
			get { return mStartLevel; }
			set { mStartLevel = value; }
		}//end property StartLevel

		public float EndLevel
		{
			get { return mEndLevel; }
			set { mEndLevel = value; }
		}//end property EndLevel

		public float StartSlope
		{
			get { return mStartSlope; }
			set { mStartSlope = value; }
		}//end property StartSlope

		public float EndSlope
		{
			get { return mEndSlope; }
			set { mEndSlope = value; }
		}//end property EndSlope

		public string StartLevelUnit
		{
			get {
				if (mStartLevelUnit < 0 || mStartLevelUnit >= PeakFracParametersData.SourceSignalUnits.Count)
					return String.Empty;
				else
					return PeakFracParametersData.SourceSignalUnits[mStartLevelUnit];
			}
			// An unknown or null unit name stores -1 and reads back as empty. The same applies to
			// the other three unit setters.
			set { mStartLevelUnit = PeakFracParametersData.SourceSignalUnits.IndexOf(value); }
		}//end property StartLevelUnit

		public string EndLevelUnit
		{
			get {
				if (mEndLevelUnit < 0 || mEndLevelUnit >= PeakFracParametersData.SourceSignalUnits.Count)
					return String.Empty;
				else
					return PeakFracParametersData.SourceSignalUnits[mEndLevelUnit];
			}
			set { mEndLevelUnit = PeakFracParametersData.SourceSignalUnits.IndexOf(value); }
		}//end property EndLevelUnit

		public string StartSlopeUnit
		{
			get {
				if (mStartSlopeUnit < 0 || mStartSlopeUnit >= PeakFracParametersData.SourceSignalUnits.Count)
					return String.Empty;
				else
					return PeakFracParametersData.SourceSignalUnits[mStartSlopeUnit];
			}
			set { mStartSlopeUnit = PeakFracParametersData.SourceSignalUnits.IndexOf(value); }
		}//end property StartSlopeUnit

		public string EndSlopeUnit
		{
			get {
				if (mEndSlopeUnit < 0 || mEndSlopeUnit >= PeakFracParametersData.SourceSignalUnits.Count)
					return String.Empty;
				else
					return PeakFracParametersData.SourceSignalUnits[mEndSlopeUnit];
			}
			set { mEndSlopeUnit = PeakFracParametersData.SourceSignalUnits.IndexOf(value); }
		}//end property EndSlopeUnit

		#endregion
	}//end class PeakFractionationSettingsData
}//end namespace PeakFractionationSettings

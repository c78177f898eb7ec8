using System;
using System.Collections.Generic;
using System.Windows.Forms;
using CydaTra.UNICORN.HIC.PhaseProperties.Fractionation;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.SampleApplicationProperty
{
	/// <summary>
	/// Data for the parameters in the property
	/// </summary>
	[Serializable]
	internal class SampleApplicationPropertyData : PhasePropertyControlSettings
	{
		#region Private members
		/// <summary>
		/// Fields are exposed one-to-one through the public properties below. Defaults come from
		/// Init, except the two volumes that the constructors set.
		/// </summary>
		private float mFlowRate;
		private bool mPropertyDataUsesLinearFlowRate;
		private bool mUseSameFlowRate;
		private string mInletA;
		private string mInletB;
		private bool mUseSameInlets;
		private float mPercB;
		private bool mFill;
		private bool mDirectLoading;
		private bool mLoopLoading;
		private string mDirectSampleInlet;
		private bool mInjectAllSample;
		private bool mSetMaxVolume;
		private float mMaxVolume;
		private float mFixedVolume;
		private string mLoopType;
		private string mFillingTechnique;
		private string mLoopSampleInlet;
		private float mFillLoopWith;
		private float mEmptyLoopWith;
		private float mSampleVolumeForSuperloop;
		private bool mInterruptAtUV;
		private float mInterruptAtUVLevel;
		private bool mWashSamplePump;
		private bool mPrimeSampleInlet;
		private float mPrimeSampleInletVolume;
		private bool mWashSamplePumpAfter;
		private FractionationData mFractionationData;
		private int mLoopPositionIndex;
		private bool mExcludeSampleFinalization;
		private float mFinalizationVolume;
		#endregion

		/// <summary>
		/// Constructor
		/// </summary>
		public SampleApplicationPropertyData()
		{
			// Init must run first. It does not touch the prime or finalization volumes, so the
			// values set below survive it.
			Init();

			// These defaults of 6.0 and 15.0 apply only to the parameterless constructor.
			mPrimeSampleInletVolume = 6.0f;
			mFinalizationVolume = 15.0f;
		}//end constructor SampleApplicationPropertyData

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="primeSampleInletVolume">The size of the prime sample inlet volume</param>
		/// <param name="finalizationVolume">The finalization volume in Super Loop during sample injection</param>
		public SampleApplicationPropertyData(float primeSampleInletVolume, float finalizationVolume)
		{
			// Same order as the parameterless constructor: Init first, then the caller's volumes,
			// which Init would not reset anyway.
			Init();

			mPrimeSampleInletVolume = primeSampleInletVolume;
			mFinalizationVolume = finalizationVolume;
		}//end constructor SampleApplicationPropertyData

		/// <summary>
		/// Initializes the values
		/// </summary>
		private void Init()
		{
			// Flow rate 1.0 is read as ml/min while the linear flag is false.
			mFlowRate = 1.0f;
			mPropertyDataUsesLinearFlowRate = false;
			mUseSameFlowRate = true;

			// Inlet strings start empty rather than null, so their getters never return null until
			// a caller sets null.
			mInletA = string.Copy(string.Empty);
			mInletB = string.Copy(string.Empty);
			mUseSameInlets = true;
			mPercB = 0.0f;

			mFill = false;

			// Loop loading is the default mode. The two setters are independent, and nothing in
			// this class keeps exactly one of the flags true.
			mDirectLoading = false;
			mLoopLoading = true;

			mDirectSampleInlet = string.Copy(string.Empty);
			mInjectAllSample = false;

			mSetMaxVolume = false;

			// The maximum starts at 1000 but only matters once SetMaxVolume is true. Per the
			// MaxVolume summary, 0 means no limit.
			mMaxVolume = 1000;
			mFixedVolume = 0.0f;

			mExcludeSampleFinalization = false;

			// Loop position index starts at 1, not 0.
			mLoopPositionIndex = 1;

			mLoopType = string.Copy( string.Empty );
			mFillingTechnique = string.Copy( string.Empty );
			mLoopSampleInlet = string.Copy( string.Empty );
			// Default fill is 0.6 and default empty is 1.0. No range is enforced on either.
			mFillLoopWith = 0.6f;
			mEmptyLoopWith = 1.0f;

			mSampleVolumeForSuperloop = 0.0f;

			mInterruptAtUV = false;
			mInterruptAtUVLevel = 0.0f;

			mWashSamplePump = false;
			mPrimeSampleInlet = false;
			mWashSamplePumpAfter = true;

			// Always non-null after construction, but the property setter accepts null.
			mFractionationData = new FractionationData();
		}//end private Init

		#region Public properties

		/// <summary>
		/// Gets and sets the flow rate.
		/// </summary>
		public float FlowRate
		{
			get { return mFlowRate; }
			set { mFlowRate = value; }
		}//end property FlowRate

		/// <summary>
		/// Gets and sets whether the flow rate is a linear flow rate.
		/// </summary>
		public bool PropertyDataUsesLinearFlowRate
		{
			get { return mPropertyDataUsesLinearFlowRate; }
			set { mPropertyDataUsesLinearFlowRate = value; }
		}//end property PropertyDataUsesLinearFlowRate

		/// <summary>
		/// Gets and sets use same flow rate as BufferApplication.
		/// </summary>
		public bool UseSameFlowRate
		{
			get { return mUseSameFlowRate; }
			set { mUseSameFlowRate = value; }
		}//end property UseSameFlowRate

		/// <summary>
		/// Gets and sets the inlet.
		/// </summary>
		public string InletA
		{
			get { return mInletA; }
			set { mInletA = value; }
		}//end property InletA

		/// <summary>
		/// Gets and sets the composition inlet.
		/// </summary>
		public string InletB
		{
			get { return mInletB; }
			set { mInletB = value; }
		}//end property InletB

		/// <summary>
		/// Gets and sets the LoopPosition index.
		/// </summary>
		public int LoopPositionIndex
		{
			get { return mLoopPositionIndex; }
			set { mLoopPositionIndex = value; }
		}//end property LoopPositionIndex

		/// <summary>
		/// Gets and sets use same inlet as BufferApplication.
		/// </summary>
		public bool UseSameInlets
		{
			get { return mUseSameInlets; }
			set { mUseSameInlets = value; }
		}//end property UseSameInlets

		/// <summary>
		/// Gets and sets the % B used when mixing.
		/// </summary>
		public float PercB
		{
			get { return mPercB; }
			set { mPercB = value; }
		}//end property PercB

		/// <summary>
		/// Gets and sets whether to fill the system with sample.
		/// </summary>
		public bool Fill
		{
			get { return mFill; }
			set { mFill = value; }
		}//end property Fill

		/// <summary>
		/// Gets and sets whether to direct load sample.
		/// </summary>
		public bool DirectLoading
		{
			get { return mDirectLoading; }
			set { mDirectLoading = value; }
		}//end property DirectLoading

		/// <summary>
		/// Gets and sets whether to loop load sample.
		/// </summary>
		public bool LoopLoading
		{
			get { return mLoopLoading; }
			set { mLoopLoading = value; }
		}//end property LoopLoading

		/// <summary>
		/// Gets and sets the sample inlet used in direct loading
		/// </summary>
		public string DirectSampleInlet
		{
			get { return mDirectSampleInlet; }
			set { mDirectSampleInlet = value; }
		}//end property DirectSampleInlet

		/// <summary>
		/// Gets and sets whether to load the whole sample. Or until maximum volume is reached
		/// </summary>
		public bool InjectAllSample
		{
			get { return mInjectAllSample; }
			set { mInjectAllSample = value; }
		}//end property InjectAllSample

		/// <summary>
		/// Gets and sets whether to stop loading at the maximum volume
		/// </summary>
		public bool SetMaxVolume
		{
			get { return mSetMaxVolume; }
			set { mSetMaxVolume = value; }
		}//end property SetMaxVolume

		/// <summary>
		/// Gets and sets the maximum volume that can be loaded or 0 if no limit exist then  loading should continue
		/// until all sample is loaded.
		/// </summary>
		public float MaxVolume
		{
			get { return mMaxVolume; }
			set { mMaxVolume = value; }
		}//end property MaxVolume

		/// <summary>
		/// Gets and sets the fixed Volume
		/// </summary>
		public float FixedVolume
		{
			get { return mFixedVolume; }
			set { mFixedVolume = value; }
		}//end property FixedVolume

		/// <summary>
		/// Gets and sets the 'loop type'
		/// </summary>
		public string LoopType
		{
			get { return mLoopType; }
			set { mLoopType = value; }
		}//end property LoopType

		/// <summary>
		/// Gets and sets the 'filling technique'
		/// </summary>
		public string FillingTechnique
		{
			get { return mFillingTechnique; }
			set { mFillingTechnique = value; }
		}//end property FillingTechnique

		/// <summary>
		/// Gets and sets the sample inlet used in loop loading
		/// </summary>
		public string LoopSampleInlet
		{
			get { return mLoopSampleInlet; }
			set { mLoopSampleInlet = value; }
		}//end property LoopSampleInlet

		/// <summary>
		/// Get and sets the System filling to value(%)
		/// </summary>
		public float FillLoopWith
		{
			get { return mFillLoopWith; }
			set { mFillLoopWith = value; }
		}//end property FillLoopWith

		/// <summary>
		/// Get and sets the Loop flush with value
		/// </summary>
		public float EmptyLoopWith
		{
			get { return mEmptyLoopWith; }
			set { mEmptyLoopWith = value; }
		}//end property EmptyLoopWith

		/// <summary>
		/// Gets and sets the sample volume used for the Super Loop.
		/// </summary>
		public float SampleVolumeForSuperloop
		{
			get { return mSampleVolumeForSuperloop; }
			set { mSampleVolumeForSuperloop = value; }
		}//end property SampleVolumeForSuperloop

		/// <summary>
		/// Gets and sets whether to wait until the UV signal went below the specified level.
		/// </summary>
		public bool InterruptAtUV
		{
			get { return mInterruptAtUV; }
			set { mInterruptAtUV = value; }
		}//end property InterruptAtUV

		/// <summary>
		/// Gets and sets UV level for aborting sample injection.
		/// </summary>
		public float InterruptAtUVLevel
		{
			get { return mInterruptAtUVLevel; }
			set { mInterruptAtUVLevel = value; }
		}//end property InterruptAtUVLevel

		/// <summary>
		/// Gets and sets rerouting the sample from sample pump to bypass
		/// </summary>
		public bool WashSamplePump
		{
			get { return mWashSamplePump; }
			set { mWashSamplePump = value; }
		}//end property WashSamplePump

		/// <summary>
		/// Gets and sets whether sample after loop loading should be pumped to waste.
		/// </summary>
		public bool WashSamplePumpAfter
		{
			get { return mWashSamplePumpAfter; }
			set { mWashSamplePumpAfter = value; }
		}//end property WashSamplePumpAfter

		/// <summary>
		/// Gets and sets whether the sample inlet valve should be flushed with sample
		/// </summary>
		public bool PrimeSampleInlet
		{
			get { return mPrimeSampleInlet; }
			set { mPrimeSampleInlet = value; }
		}//end property PrimeSampleInlet

		/// <summary>
		/// Gets and sets the prime sample inlet volume
		/// </summary>
		public float PrimeSampleInletVolume
		{
			get { return mPrimeSampleInletVolume; }
			set { mPrimeSampleInletVolume = value; }
		}//end property PrimeSampleInletVolume

		/// <summary>
		/// Gets and sets whether or not to exclude sample injection finalization
		/// </summary>
		public bool ExcludeSampleFinalization
		{
			get { return mExcludeSampleFinalization; }
			set { mExcludeSampleFinalization = value; }
		}//end property ExcludeSampleFinalization

		/// <summary>
		/// Finalization volume set by the constructors, 15.0 by default. Init does not reset it.
		/// </summary>
		public float FinalizationVolume
		{
			get { return mFinalizationVolume; }
			set { mFinalizationVolume = value; }
		}//end property FinalizationVolume

		/// <summary>
		/// Gets and sets the FractionationData object
		/// </summary>
		public FractionationData FractionationData
		{
			get { return mFractionationData; }
			set { mFractionationData = value; }
		}//end property FractionationData
		#endregion

		#region Retrieving information about the current setting
		/// <summary>
		/// Returns a list of strings that summarizes the changes from 
		/// the old properties.
		/// </summary>
		/// <param name="oldSettings">The SampleApplicationPropertyData object representing the old settings.</param>
		/// <returns>Change description</returns>
		public List<string> GetChangeDescription(SampleApplicationPropertyData oldSettings)
		{
			// The unit comes from this instance's linear flag only, and it labels both the old and
			// the new value in the line.
			string flowRateUnit = "ml/min";
			if (this.mPropertyDataUsesLinearFlowRate)
			{
				flowRateUnit = "cm/h";
			}

			// An empty list means no tracked setting changed.
			List<string> changeList = new List<string>();

			// Only the flow rate is compared, and exactly, so any float difference adds a line. A
			// null oldSettings throws NullReferenceException here.
			if (mFlowRate != oldSettings.FlowRate)
			{
				// {3} is used twice. For example, 1 to 2.5 without the linear flag gives "\tFlow
				// rate changed from 1 ml/min to 2.5 ml/min".
				changeList.Add(string.Format("\t{0} changed from {1} {3} to {2} {3}", "Flow rate", oldSettings.FlowRate, mFlowRate, flowRateUnit));
			}

			return changeList;
		}//end public GetChangeDescription
		#endregion
	}//end class SampleApplicationPropertyData
}//end namespace SampleApplicationProperty

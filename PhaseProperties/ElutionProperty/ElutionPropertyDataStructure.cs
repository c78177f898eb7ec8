/*
 * Holds the settings of an elution phase and keeps its gradient as an ordered list of segment
 * values. The constructor gives every setting a default, including one gradient segment, so a new
 * instance is usable without further setup. GetChangeDescription compares this instance with
 * earlier settings and returns text lines for the differences it checks, which is only the flow
 * rate. GradientSegmentList stores segments boxed in a CollectionBase and casts them back on read.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using CydaTra.UNICORN.HIC.PhaseProperties.Fractionation;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.UCCHelpFile.Wrapper;

namespace CydaTra.UNICORN.HIC.PhaseProperties.ElutionProperty
{
	[Serializable]
	internal class ElutionPropertyData : PhasePropertyControlSettings
	{
		/// <summary>
		/// mFill and mStartAtFill are not assigned here, so they start as false.
		/// </summary>
		public ElutionPropertyData()
		{	
			mFlowRate = 1.0f;
			mPropertyDataUsesLinearFlowRate = false;
			mUseSameFlowRate = true;
			mInletA = string.Copy(string.Empty);
			mInletB = string.Copy(string.Empty);
			mUseSameInlets = true;
			mReversedFlow = false;
			mIsIsocratic = false;
			mIsocraticPercB = 0;
			mStartAtPercB = 0;
			mLengthOfIsocraticElution = 1.5f;
			mGradientSegments = new GradientSegmentList();
			mFractionationData = new FractionationData();
			mDelayedFractionation = false;
			mDelayFractionationWith = 0.2f;
			mBaseUnit = RetentionTypeName.COLUMN;

			// Default gradient: one segment with an empty type, percB 100 and length 20, so a
			// fresh instance already has a single-step gradient.
			GradientSegment seg = new GradientSegment();
			seg.type = string.Copy(string.Empty);
			seg.percB = 100;
			seg.length = 20f;
			mGradientSegments.Add(seg);

			mAddStartAtPercB = false;

			mFinalizeGradient = true;
			mFinalizeGradientVolume = 2f;
			mFinalizeGradientUserDefined = false;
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

		public bool Fill
		{
			get { return mFill; }
			set { mFill = value; }
		}

		public bool StartAtFill
		{
			get { return mStartAtFill; }
			set { mStartAtFill = value; }
		}

		public bool ReversedFlow
		{
			get { return mReversedFlow; }
			set { mReversedFlow = value; }
		}

		public bool IsIsocratic
		{
			get { return mIsIsocratic; }
			set { mIsIsocratic = value; }
		}

		public float IsocraticPercB
		{
			get { return mIsocraticPercB; }
			set { mIsocraticPercB = value; }
		}

		public float StartAtPercB
		{
			get { return mStartAtPercB; }
			set { mStartAtPercB = value; }
		}

		public float LengthOfIsocraticElution
		{
			get { return mLengthOfIsocraticElution; }
			set { mLengthOfIsocraticElution = value; }
		}

		/// <summary>
		/// Returns the list itself, so callers that add or remove segments change this instance's
		/// gradient directly.
		/// </summary>
		public GradientSegmentList gradientSegments
		{
			get { return mGradientSegments; }
			set { mGradientSegments = value; }
		}

		public bool DelayedFractionation
		{
			get { return mDelayedFractionation; }
			set { mDelayedFractionation = value; }
		}

		public float DelayFractionationWith
		{
			get { return mDelayFractionationWith; }
			set { mDelayFractionationWith = value; }
		}

		public FractionationData FractionationData
		{
			get { return mFractionationData; }
			set { mFractionationData = value; }
		}

		public bool AddStartAtPercB
		{
			get { return mAddStartAtPercB; }
			set { mAddStartAtPercB = value; }
		}

		public bool FinalizeGradient
		{
			get { return mFinalizeGradient; }
			set { mFinalizeGradient = value; }
		}

		public float FinalizeGradientVolume
		{
			get { return mFinalizeGradientVolume; }
			set { mFinalizeGradientVolume = value; }
		}

		public bool FinalizeGradientUserDefined
		{
			get { return mFinalizeGradientUserDefined; }
			set { mFinalizeGradientUserDefined = value; }
		}

		/// <summary>
		/// Builds one tab-indented line per changed setting and compares only the flow rate; an
		/// empty list means the flow rate did not change. oldSettings must not be null. Both values
		/// are labelled with this instance's unit, ml/min or cm/h depending on
		/// PropertyDataUsesLinearFlowRate.
		/// </summary>
		public List<string> GetChangeDescription(ElutionPropertyData oldSettings)
		{
			string units = "ml/min";
			if (mPropertyDataUsesLinearFlowRate)
			{
				units = "cm/h";
			}
			List<string> descriptions = new List<string>();
			// Uses exact float comparison, so any difference in the stored value produces a line.
			// Example: old 1.0 and new 2.5 in ml/min give a tab followed by "Flow rate changed
			// from 1 ml/min to 2.5 ml/min", with numbers formatted in the current culture.
			if (mFlowRate != oldSettings.FlowRate)
			{
				descriptions.Add(string.Format("\t{0} changed from {1} {3} to {2} {3}", "Flow rate", oldSettings.FlowRate, mFlowRate, units));
			}
			return descriptions;
		}

		#region variables
		private RetentionTypeName mBaseUnit;
		private float mFlowRate;
		private bool mPropertyDataUsesLinearFlowRate;
		private bool mUseSameFlowRate;
		private bool mUseSameInlets;
		private bool mFill;
		private bool mStartAtFill;
		private bool mReversedFlow;
		private string mInletA;
		private string mInletB;
		private bool mIsIsocratic;
		private float mIsocraticPercB;
		private float mStartAtPercB;
		private float mLengthOfIsocraticElution;
		private GradientSegmentList mGradientSegments;
		private bool mDelayedFractionation;
		private float mDelayFractionationWith;
		private FractionationData mFractionationData;
		private bool mAddStartAtPercB;
		private bool mFinalizeGradient;
		private float mFinalizeGradientVolume;
		private bool mFinalizeGradientUserDefined;

		#endregion
	}

	/// <summary>
	/// Typed wrapper over CollectionBase for GradientSegment values; Count, Clear and RemoveAt come
	/// from the base class.
	/// </summary>
	[Serializable]
	internal class GradientSegmentList : CollectionBase
	{
		public void Add(GradientSegment seg)
		{
			List.Add(seg);
		}
		/// <summary>
		/// The index may equal Count to append; anything outside 0..Count throws
		/// ArgumentOutOfRangeException from the underlying list.
		/// </summary>
		public void Insert(int index, GradientSegment seg)
		{
			List.Insert(index, seg);
		}
		/// <summary>
		/// Removes by position, not by value; an index outside 0..Count-1 throws.
		/// </summary>
		public void Remove(int index)
		{
			List.RemoveAt(index);
		}
		/// <summary>
		/// GradientSegment is a struct, so the getter hands back a copy. Changing a field of seg =
		/// list[i] has no effect until it is written back with list[i] = seg.
		/// </summary>
		public GradientSegment this[int i]
		{
			get { return (GradientSegment)List[i]; }
			set { List[i] = value; }
		}
	}
}

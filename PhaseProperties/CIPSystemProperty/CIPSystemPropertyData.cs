using System;
using System.Collections.Generic;
using System.Collections.Specialized;

using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.CIPSystemProperty
{
    /// <summary>
    /// Cip system property data
    /// </summary>
	[Serializable()]
	internal class CIPSystemPropertyData : PhasePropertyControlSettings
	{
		#region Private fields
		/// <summary>
		/// Checked positions of the flow path lists, saved as their texts.
		/// </summary>
		private StringCollection mInletA;
		private StringCollection mInletB;
		private StringCollection mSampleInlet;
		private StringCollection mOutlet;
		private StringCollection mColumnPosition;
		/// <summary>
		/// Index in the number of loops list: 0 is 1 loop.
		/// </summary>
		private int mNbrOfLoopsIndex;
		private bool mQinlets;
		private bool mFractionCollector;
		private bool mFractionCollectorSecondary;
		private bool mSampleLoop;
		private bool mPauseAndAcknowledge;
		private bool mPhCell;
		private float mVolumeForLoopCleaning;
		/// <summary>
		/// Volume per selected position.
		/// </summary>
		private float mVolume;
		private float mFlowRate;
		/// <summary>
		/// Pause at the end of the phase; 0 means no pause.
		/// </summary>
		private float mPauseTime;
		private string mComment;
		#endregion

		#region Public constructors
		/// <summary>
		/// Constructor for deserialization
		/// </summary>
		public CIPSystemPropertyData() : this(0.0f, 0.0f)
		{
		}

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="defaultVolume">Volume per position, chosen by system size</param>
		/// <param name="defaultLoopVolume">Volume for loop cleaning, chosen by system size</param>
		public CIPSystemPropertyData(float defaultVolume, float defaultLoopVolume)
		{
			// Defaults are set in the constructor, so data from older versions stays usable when
			// it is deserialized. The lists start empty; the control keeps one position checked.
			mInletA = new StringCollection();
			mInletB = new StringCollection();
			mSampleInlet = new StringCollection();
			mOutlet = new StringCollection();
			mColumnPosition = new StringCollection();
			mNbrOfLoopsIndex = 0;
			// Q inlets and fraction collector are preselected; the control unchecks them in a
			// new method when the system lacks them.
			mQinlets = true;
			mFractionCollector = true;
			mFractionCollectorSecondary = false;
			mSampleLoop = false;
			mPauseAndAcknowledge = false;
			mPhCell = false;
			mVolumeForLoopCleaning = defaultLoopVolume;
			mVolume = defaultVolume;
			mFlowRate = 1.0f;
			mPauseTime = 0.0f;
			mComment = string.Empty;
		}
		#endregion Public constructors

		#region Public properties
		/// <summary>
		/// The position lists are copied, so editing the clone never changes the original.
		/// </summary>
		public override object Clone()
		{
			CIPSystemPropertyData clone = (CIPSystemPropertyData)this.MemberwiseClone();
			clone.mInletA = Copy(mInletA);
			clone.mInletB = Copy(mInletB);
			clone.mSampleInlet = Copy(mSampleInlet);
			clone.mOutlet = Copy(mOutlet);
			clone.mColumnPosition = Copy(mColumnPosition);
			return clone;
		}

		public StringCollection InletA
		{
			get { return mInletA; }
		}

		public StringCollection InletB
		{
			get { return mInletB; }
		}

		public StringCollection SampleInlet
		{
			get { return mSampleInlet; }
		}

		public StringCollection Outlet
		{
			get { return mOutlet; }
		}

		public StringCollection ColumnPosition
		{
			get { return mColumnPosition; }
		}

		public int NbrOfLoopsIndex
		{
			get { return mNbrOfLoopsIndex; }
			set { mNbrOfLoopsIndex = value; }
		}

		public bool Qinlets
		{
			get { return mQinlets; }
			set { mQinlets = value; }
		}

		public bool FractionCollector
		{
			get { return mFractionCollector; }
			set { mFractionCollector = value; }
		}

		public bool FractionCollectorSecondary
		{
			get { return mFractionCollectorSecondary; }
			set { mFractionCollectorSecondary = value; }
		}

		public bool SampleLoop
		{
			get { return mSampleLoop; }
			set { mSampleLoop = value; }
		}

		public bool PauseAndAcknowledge
		{
			get { return mPauseAndAcknowledge; }
			set { mPauseAndAcknowledge = value; }
		}

		public bool PhCell
		{
			get { return mPhCell; }
			set { mPhCell = value; }
		}

		public float VolumeForLoopCleaning
		{
			get { return mVolumeForLoopCleaning; }
			set { mVolumeForLoopCleaning = value; }
		}

		public float Volume
		{
			get { return mVolume; }
			set { mVolume = value; }
		}

		public float FlowRate
		{
			get { return mFlowRate; }
			set { mFlowRate = value; }
		}

		public float PauseTime
		{
			get { return mPauseTime; }
			set { mPauseTime = value; }
		}

		public string Comment
		{
			get { return mComment; }
			set { mComment = value; }
		}
		#endregion

		#region Public Methods
		/// <summary>
		/// Create description of the changes in the wizard compared to the control
		/// </summary>
		public List<string> GetChangeDescription(CIPSystemPropertyData oldSettings)
		{
			List<string> properties = new List<string>();

			if (mFlowRate != oldSettings.mFlowRate)
				properties.Add(string.Format("\t{0} changed from {1} {3} to {2} {3}",
					CIPSystemPropertyControlHandler.ParameterFlowRate, oldSettings.mFlowRate, mFlowRate, "ml/min"));

			return properties;
		}
		#endregion

		private static StringCollection Copy(StringCollection source)
		{
			StringCollection copy = new StringCollection();
			foreach (string item in source)
			{
				copy.Add(item);
			}
			return copy;
		}
	}
}

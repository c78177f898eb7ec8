using System;
using System.Collections.Generic;

using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.CIPColumnProperty
{
    /// <summary>
    /// Cip column blocks property data
    /// </summary>
	[Serializable()]
	internal class CIPColumnPropertyData : PhasePropertyControlSettings
	{
		#region private members
		
		#region Private fields
		/// <summary>
		/// Serializable private field base unit.
		/// </summary>
		RetentionTypeName mBaseUnit;
		/// <summary>
		/// Serializable private field to check whether the flow rate is set linear or not.
		/// </summary>
		private bool mPropertyDataUsesLinearFlowRate;
		/// <summary>
        /// CIP column steps.
		/// </summary>
        private CIPColumnStepList mCIPColumnSteps;
		/// <summary>
		/// Serializable private field to check whether the method is defined.
		/// </summary>
		private bool mDefinedMethodPhase;
		/// <summary>
		/// Serializable private field to check whether the method is Prepare.
		/// </summary>
		private bool mIsPrepare;
		#endregion

		#endregion
		#region Public constructors
		/// <summary>
		/// Constructor
		/// </summary>
		public CIPColumnPropertyData()
		{
			//Initialization of serializable object variables 
			// Used to avoid breaking backwards compatibility
			mBaseUnit = RetentionTypeName.CV;
			// Defaults are set in the constructor, so data from older versions stays usable when
			// it is deserialized.
			mPropertyDataUsesLinearFlowRate = false;

			mCIPColumnSteps = new CIPColumnStepList();
			// A new instance always holds one default step.
			mCIPColumnSteps.Add(new CIPColumnStep());

			mDefinedMethodPhase = false;
			mIsPrepare = false;
		}
		#endregion Public constructors
		
		#region Public properties
		/// <summary>
		/// The step list is rebuilt and each step cloned, so editing the clone never changes the
		/// steps of the original.
		/// </summary>
		public override object Clone()
		{
			CIPColumnPropertyData clone = (CIPColumnPropertyData)this.MemberwiseClone();

			//Property data has a field of CIPColumnStepList type and needs a deep clone
			clone.mCIPColumnSteps = new CIPColumnStepList();
			foreach (CIPColumnStep source in  this.mCIPColumnSteps)
			{
				clone.mCIPColumnSteps.Add((CIPColumnStep)source.Clone());
			}
			return clone;
		}
		/// <summary>
		/// Get or set BaseUnit
		/// </summary>
		public RetentionTypeName BaseUnit
		{
			get { return mBaseUnit; }
			set { mBaseUnit = value; }
		}
		public bool PropertyDataUsesLinearFlowRate
		{
			get { return mPropertyDataUsesLinearFlowRate;}
			set { mPropertyDataUsesLinearFlowRate = value;}
		}

        /// <summary>
        /// Get or set CIP column steps.
        /// </summary>
        public CIPColumnStepList CIPColumnSteps
		{
			get {return mCIPColumnSteps;}
			set {mCIPColumnSteps = value;}
		}

		/// <summary>
		/// Get or set DefinedMethodPhase
		/// </summary>
		public bool DefinedMethodPhase
		{
			get
			{
				return mDefinedMethodPhase;
			}
			set
			{
				mDefinedMethodPhase = value;
			}
		}
		/// <summary>
		/// Get or set IsPrepare
		/// </summary>
		public bool IsPrepare
		{
			get
			{
				return mIsPrepare;
			}
			set
			{
				mIsPrepare = value;
			}
		}
		#endregion
		#region Public Methods
		/// <summary>
		/// Create description of the changes in the wizard compared to the control
		/// </summary>
        public List<string> GetChangeDescription(CIPColumnPropertyData oldSettings)
		{
			List<string> properties = new List<string>();

            // The unit follows this instance's setting and is applied to both the old and the new
            // value.
            string unit = "ml/min";
            if (mPropertyDataUsesLinearFlowRate)
            {
                unit = "cm/h";
            }

            for (int i = 0; i < mCIPColumnSteps.Count && i < oldSettings.mCIPColumnSteps.Count; i++)
            {
                if (mCIPColumnSteps[i].flowRate != oldSettings.mCIPColumnSteps[i].flowRate)
                    properties.Add(string.Format("\t{0} of step {1} changed from {2} {4} to {3} {4}",
                        CIPColumnPropertyControlHandler.ParameterFlowRate, i + 1,
                        oldSettings.mCIPColumnSteps[i].flowRate, mCIPColumnSteps[i].flowRate, unit));
            }

			return properties;
		}
		#endregion
	}
}

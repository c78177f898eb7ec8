using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using System;
using System.Collections.Generic;

namespace CydaTra.UNICORN.HIC.PhaseProperties.ColumnPerformanceTestProperty {
    /// <summary>
    /// Object that is serialized from and to the method phase
    /// </summary>
    [Serializable]
    internal class ColumnPerformanceTestPropertyData : PhasePropertyControlSettings {
        /// <summary>
        /// Fields are serialized with the method phase; renaming them can stop stored phases from
        /// loading.
        /// </summary>
        private RetentionTypeName mBaseUnit;
        private float mFlowRate;
        private bool mPropertyDataUsesLinearFlowRate;
        private bool mReversedFlow;
        private bool mUseSameFlowRate;
        private string mInletA;
        private string mInletB;
        private bool mUseSameInlets;
        private bool mFill;
        private float mPercB;
        private bool mDefinedMethodPhase;
        private bool mManualFilling;
        private bool mDirectInjection;
        private bool mWashSamplePump;
        private string mSampleInlet;
        private float mSampleVolume;
        private float mFillLoopWith;
        private float mEmptyLoopWith;
        private float mElutionVolume;
        private string mTestNote;
        private string mLoopPosition;

        /// <summary>
        /// Defaults for a new phase: volume base unit, 1 volumetric flow, same flow and inlets,
        /// manual filling, loop loading rather than direct injection, and empty strings rather than
        /// null.
        /// </summary>
        public ColumnPerformanceTestPropertyData() {
            mBaseUnit = RetentionTypeName.Volume;
            mFlowRate = 1f;
            mPropertyDataUsesLinearFlowRate = false;
            mUseSameFlowRate = true;
            mInletA = String.Copy(string.Empty);
            mInletB = String.Copy(string.Empty);
            mUseSameInlets = true;
            mFill = false;
            mPercB = 0f;
            mDefinedMethodPhase = false;
            mReversedFlow = false;
            // Manual filling is on by default, so a new phase skips the automatic loading steps in
            // DefineMethodPhase.
            mManualFilling = true;
            mDirectInjection = false;
            mSampleInlet = String.Copy(string.Empty);
            mWashSamplePump = false;
            mSampleVolume = 0.01f;
            mFillLoopWith = 0.6f;
            mEmptyLoopWith = 0.2f;
            mElutionVolume = 1.5f;
            mTestNote = String.Copy(string.Empty);
            mLoopPosition = String.Copy(string.Empty);
        }

        /// <summary>
        /// Get and set the base unit used by the property
        /// </summary>
        public RetentionTypeName BaseUnit {
            get {
                return mBaseUnit;
            }
            set {
                mBaseUnit = value;
            }
        }

        /// <summary>
        /// Get and set flow rate
        /// </summary>
        public float FlowRate {
            get {
                return mFlowRate;
            }
            set {
                mFlowRate = value;
            }
        }

        /// <summary>
        /// Indicates if flow rate is specified in linear flow (cm/h) or not (ml/min)
        /// </summary>
        public bool PropertyDataUsesLinearFlowRate {
            get {
                return mPropertyDataUsesLinearFlowRate;
            }
            set {
                mPropertyDataUsesLinearFlowRate = value;
            }
        }

        /// <summary>
        /// Get and set the flag indicating reversed flow
        /// </summary>
        public bool ReversedFlow {
            get {
                return mReversedFlow;
            }
            set {
                mReversedFlow = value;
            }
        }

        /// <summary>
        /// Get and set the flag indicating if same or different flow rates should be used for elution
        /// </summary>
        public bool UseSameFlowRate {
            get {
                return mUseSameFlowRate;
            }
            set {
                mUseSameFlowRate = value;
            }
        }

        /// <summary>
        /// Get and set injector position for A-flow.
        /// </summary>
        public string InletA {
            get {
                return mInletA;
            }
            set {
                mInletA = value;
            }
        }

        /// <summary>
        /// Get and set injector position for B-flow
        /// </summary>
        public string InletB {
            get {
                return mInletB;
            }
            set {
                mInletB = value;
            }
        }

        /// <summary>
        /// Get and set the flag indicating if the same or different injector position should be used during elution 
        /// </summary>
        public bool UseSameInlets {
            get {
                return mUseSameInlets;
            }
            set {
                mUseSameInlets = value;
            }
        }

        /// <summary>
        /// Get and set the flag indicating if buffer A-pump should be filling the inlet tube tubing after other activities
        /// </summary>
        public bool Fill {
            get {
                return mFill;
            }
            set {
                mFill = value;
            }
        }

        /// <summary>
        /// Get and set the proportion of solvent B in gradient, in case the same inlets are used during elution
        /// </summary>
        public float PercB {
            get {
                return mPercB;
            }
            set {
                mPercB = value;
            }
        }

        /// <summary>
        /// Get and set the flag indicating if the method phase is already defined
        /// </summary>
        public bool DefinedMethodPhase {
            get {
                return mDefinedMethodPhase;
            }
            set {
                mDefinedMethodPhase = value;
            }
        }

        /// <summary>
        /// Get and set the flag indicating if the blue pump should be used to fill the loop after mixing the sample 
        /// </summary>
        public bool ManualFilling {
            get {
                return mManualFilling;
            }
            set {
                mManualFilling = value;
            }
        }

        /// <summary>
        /// Get and set the flag indicating if the sample should be directly injected rather than injected via the loop
        /// </summary>
        public bool DirectInjection {
            get {
                return mDirectInjection;
            }
            set {
                mDirectInjection = value;
            }
        }

        /// <summary>
        /// Get and set the volume of sample that should be applied onto the column
        /// </summary>
        public float SampleVolume {
            get {
                return mSampleVolume;
            }
            set {
                mSampleVolume = value;
            }
        }

        /// <summary>
        /// Get and set the volume of solvent used to push the sample from the loop
        /// </summary>
        public float EmptyLoopWith {
            get {
                return mEmptyLoopWith;
            }
            set {
                mEmptyLoopWith = value;
            }
        }

        /// <summary>
        /// Get and set the volume of sample that should be transferred to the loop
        /// </summary>
        public float FillLoopWith {
            get {
                return mFillLoopWith;
            }
            set {
                mFillLoopWith = value;
            }
        }

        /// <summary>
        /// Get and set the volume of solvent used for elution
        /// </summary>
        public float ElutionVolume {
            get {
                return mElutionVolume;
            }
            set {
                mElutionVolume = value;
            }
        }

        /// <summary>
        /// Get and set the position of the injector to be used for sample application and pump wash
        /// </summary>
        public string SampleInlet {
            get {
                return mSampleInlet;
            }
            set {
                mSampleInlet = value;
            }
        }

        /// <summary>
        /// Get and set the flag indicating if the sample pump should be washed
        /// </summary>
        public bool WashSamplePump {
            get {
                return mWashSamplePump;
            }
            set {
                mWashSamplePump = value;
            }
        }

        /// <summary>
        /// Get and set the test note defined for the column test
        /// </summary>
        public string TestNote {
            get {
                return mTestNote;
            }
            set {
                mTestNote = value;
            }
        }

        /// <summary>
        /// Lists human readable changes compared with oldSettings. Only the flow rate is compared,
        /// so a change to any other setting gives an empty list.
        /// </summary>
        public List<string> GetChangeDescription(ColumnPerformanceTestPropertyData oldSettings) {
            // The unit follows this instance's linear flag, not the old settings' flag, so a
            // switch of mode is shown in the new unit for both values.
            string unit = ColumnPerformanceTestPropertyControlHandler.UnitVolumetricFlowRate;
            if (mPropertyDataUsesLinearFlowRate) {
                unit = ColumnPerformanceTestPropertyControlHandler.UnitLinearFlowRate;
            }

            List<string> description = new List<string>();
            // Exact float comparison: any difference, however small, is reported.
            if (mFlowRate != oldSettings.FlowRate) {
                // Index 3 is used twice so both values show the unit, e.g. "Flow rate changed from
                // 1 ml/min to 2 ml/min", with a leading tab.
                description.Add(string.Format("\t{0} changed from {1} {3} to {2} {3}", ColumnPerformanceTestPropertyControlHandler.VariableFlowRate, oldSettings.FlowRate, this.mFlowRate, unit));
            }
            return description;
        }

        /// <summary>
        /// Readable loop position, 1 to 5 as offered by GetLoopPositions; empty by default.
        /// </summary>
        public string LoopPosition {
            get {
                return mLoopPosition;
            }
            set {
                mLoopPosition = value;
            }
        }
    }
}

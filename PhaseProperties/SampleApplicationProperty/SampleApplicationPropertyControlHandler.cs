/*
 * Builds the sample application phase of a method by importing named blocks and instructions from
 * several block files and setting default values for their variables from a
 * SampleApplicationPropertyData object. DefineMethodPhase adds the steps in a fixed order: stop or
 * start fractionation, loading preparation with optional priming, loop set-up and filling,
 * fractionation settings, then DefineMethodPhaseInjection for direct or loop injection, and
 * finally the closing fractionation stop and end steps. A phase-level counter and one counter per
 * sub-block hold the position for the next import. Component flags from IncludedComponents and a
 * cached low-flow estimate decide which steps are added. Method-changed events keep the sample
 * pump pressure control in step with the system pump.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Linq;
using System.Windows.Forms;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.SampleApplicationProperty
{
    /// <summary>
    /// Holds the name constants that link this phase to block files, method variables, instructions
    /// and parameters, along with the component flags and the logic that turns property data into
    /// method steps. Most work is done through the import and default-update helpers it calls and
    /// through PhaseAPI, which answers questions about the current system and method.
    /// </summary>
    public class SampleApplicationPropertyControlHandler : PhasePropertyControlHandler
    {
        #region Declaration
        /// <summary>
        /// Source of method-level blocks shared with other phases. The same-inlets and
        /// same-flow-rate steps and the method settings block with the air sensor variables are
        /// imported from here rather than from SampleFile.
        /// </summary>
        public const string MethodFile = "MethodSettingsBlocks";

        /// <summary>
        /// Main source of this phase's own blocks: preparation, priming, loop filling, injection,
        /// flow, valve, watch and pressure-limit steps are all taken from this file.
        /// </summary>
        public const string SampleFile = "SampleApplicationBlocks";

        /// <summary>
        /// The two collector files hold blocks under the same names (BlockNameForFrac and
        /// BlockNameForPeakFrac), so choosing the file switches between collectors. The outlet
        /// blocks, the start and stop blocks and the peak settings block are always taken from the
        /// Frac1 file.
        /// </summary>
        public const string FractionationFileFrac1 = "FractionationBlocksForSampleApplicationFrac1";

        public const string FractionationFileFrac2 = "FractionationBlocksForSampleApplicationFrac2";

        /// <summary>
        /// Source of the loop wash instruction. It is imported into the preparation block only when
        /// hasLoopValve is set and loop loading is chosen.
        /// </summary>
        public const string LoopWashFile = "LoopWashBlocks";

        /// <summary>
        /// Imported from MethodFile with selectors 1 and 2, passing VariableInletA and
        /// VariableInletB, when the inject block should reuse the method's inlets instead of the
        /// phase-specific ones.
        /// </summary>
        public const string BlockNameForSameInlets = "Inlets";

        public const string BlockNameForSampleApplicationInlets = "SampleApplicationInlets";

        /// <summary>
        /// Imported from MethodFile when the phase reuses the method flow rate. It is also the
        /// fallback when the wanted flow is above the upper limit of the system flow instruction,
        /// which applies in the start block and after direct injection.
        /// </summary>
        public const string BlockNameForSameFlow = "FlowRate";

        public const string BlockNameForFillSystem = "FillSystem";

        /// <summary>
        /// Chosen instead of the plain fill block only when PhaseAPI.BufferProStatus is set and the
        /// system flow upper limit is above LimitDifferenceBetweenHighAndLowFlowSystem.
        /// </summary>
        public const string BlockNameForFillSystemBufferPro = "Fill System for BufferPro (Sample Appl)";

        public const string BlockNameForSampleID = "SampleID";

        /// <summary>
        /// Parent block for the preparation steps: sample ID, loop wash, system flow, pump wash and
        /// the nested priming block. Each of these is imported with this name as its parent and
        /// uses a counter that starts at 1.
        /// </summary>
        public const string BlockNameForPrepareSampleLoading = "Prepare sample loading";
        
        public const string BlockNameForPrepareSampleLoadingInstructions = "Prepare sample loading instructions";

        public const string BlockNameForSuperloopPressureLimit = "SuperloopPressureLimit";

        public const string BlockNameForSampleInlet = "SampleInlet";

        public const string BlockNameForSampleFlow = "SampleFlow";
        
        /// <summary>
        /// Fill flow used for a capillary loop. Its sample flow default is set to normalFlow, while
        /// the superloop variant keeps the block's own default.
        /// </summary>
        public const string BlockNameForSampleFlowForCapillaryloop = "SampleFlowForCapillaryLoopFilling";

        public const string BlockNameForSampleFlowForSuperloop = "SampleFlowForSuperloopFilling";

        public const string BlockNameForSystemFlow = "SystemFlow";

        public const string BlockNameForInjectionValve = "InjectionValve";

        public const string BlockNameForDelay = "Delay";

        public const string BlockNameForInjectAllSample = "Inject all sample";

        public const string BlockNameForInjectUntilBreakthrough = "Inject until breakthrough";

        /// <summary>
        /// Breakthrough watch used inside the inject-all-sample block. The fixed-volume direct path
        /// and the loop path use BlockNameForInjectUntilBreakthrough, and all three set
        /// VariableBreakthroughValue.
        /// </summary>
        public const string BlockNameForInjectUntilBreakthroughForInjectAllSample =
            "Inject until breakthrough for inject all sample";

        /// <summary>
        /// Chase block for fixed-volume direct injection. Selector 3 of the reduced-flow-rate block
        /// fills it. After inject-all-sample, the reduced-flow-rate block is imported directly at
        /// phase level instead.
        /// </summary>
        public const string BlockNameForChaseSample = "Finalize sample injection";

        public const string BlockNameForChaseSampleReducedFlowRate = "Finalize sample injection - reduced flow rate";

        /// <summary>
        /// Added as a phase-level step after injection whenever InterruptAtUV is set, on both
        /// direct paths and on the loop path.
        /// </summary>
        public const string BlockNameForWatchOff = "WatchOff";

        public const string BlockNameForLoadLoop = "Load loop";

        public const string BlockNameForInject = "Inject";

        public const string BlockNameForDirectInject = "Direct sample injection";

        /// <summary>
        /// The start and stop blocks both come from FractionationFileFrac1. They receive collector
        /// and outlet instructions from either fractionation file as children, with their own
        /// counters starting at 1.
        /// </summary>
        public const string BlockNameForStartFrac = "Start frac (Sample Appl)";

        public const string BlockNameForFrac = "FlowthroughFractionation";

        public const string BlockNameForPeakFrac = "FlowthroughPeakFractionation";

        public const string BlockNameForOutletFrac = "FlowthroughOutletFractionation";

        public const string BlockNameForOutletPeakFrac = "FlowthroughOutletPeakFractionation";

        public const string BlockNameForStopFrac = "Stop frac (Sample Appl)";

        public const string BlockNameForPeakFracSettings = "PeakFractionationSettings";

        /// <summary>
        /// Same text as BlockNameForFillSystem, but it is imported from SampleFile as the default
        /// fill step of the loop inject block.
        /// </summary>
        public const string BlockFillSystemInMethodSettings = "FillSystem";

        public const string BlockNameForLoopValve = "LoopValve";

        public const string BlockNameForLoopWash = "LoopWashSampleApplication";

        public const string BlockNameForPrimeSampleFlowPath = "Prime sample flow path";

        /// <summary>
        /// Sample pump flow inside the priming block. The volume it primes with is set through
        /// VariableFlushSampleInletWith from PrimeSampleInletVolume.
        /// </summary>
        public const string BlockNameForSampleFlowForPriming = "SampleFlowForPriming";

        // Raw variables
        public const string VariableAirSensorInletA = "Air sensor alarm on inlet valve A";

        /// <summary>
        /// The three air sensor variables are passed to selector 9 of the method settings block.
        /// That block is added at the very end only for direct injection of all sample.
        /// </summary>
        public const string VariableAirSensorInletB = "Air sensor alarm on inlet valve B";

        public const string VariableAirSensorSample = "Air sensor alarm on sample pump";

        public const string VariableInletA = "Inlet A";

        public const string VariableInletB = "Inlet B";

        /// <summary>
        /// Phase-specific inlet variables. Their defaults come from InletA and InletB only when
        /// UseSameInlets is off and BufferProStatus is not set.
        /// </summary>
        public const string VariableSaInletA = "Inlet A (Sample Appl)";

        public const string VariableSaInletB = "Inlet B (Sample Appl)";

        /// <summary>
        /// Default comes from PercB and is set on every loop injection, whatever the inlet choice.
        /// </summary>
        public const string VariablePercB = "Percent B (Sample Appl)";

        /// <summary>
        /// Both superloop limit variables receive the same default. The value is taken from
        /// PressureLimitSuperloop1, 2 or 3 according to the loop type text.
        /// </summary>
        public const string VariableSuperloopPressureLimit = "Superloop pressure limit";

        public const string VariableSuperloopPressureLimitForSamplePump = "Superloop pressure limit (sample pump)";

        /// <summary>
        /// Receives PrimeSampleInletVolume whenever PrimeSampleInlet is set on the automatic
        /// loading path.
        /// </summary>
        public const string VariableFlushSampleInletWith = "Prime sample volume";

        /// <summary>
        /// Its default is written at several points: during priming (direct or loop inlet,
        /// depending on DirectLoading), during sample pump loop filling (loop inlet) and on both
        /// direct injection paths (direct inlet).
        /// </summary>
        public const string VariableSampleInlet = "Sample inlet";
        
        public const string VariableFlowRate = "Flow rate";     
        
        /// <summary>
        /// Sample pump flow that receives normalFlow on capillary loop filling and on both direct
        /// injection paths. Each time, it is also marked for linear flow according to
        /// Control.UseLinearFlow.
        /// </summary>
        public const string VariableSampleFlowRate = "Flow rate (sample pump)";

        /// <summary>
        /// Phase-specific system flow. Its numeric default is the converted normalFlow, while its
        /// text is the entered FlowRate, so the two differ when linear flow is in use.
        /// </summary>
        public const string VariableSystemFlowRate = "Flow rate (Sample Appl)";

        /// <summary>
        /// Read from the method to seed the sample pump pressure control, both when the phase is
        /// defined and on every method change. When the method lacks it,
        /// DefaultValueForPressureControl is used.
        /// </summary>
        public const string VariablePressureControl = "Pressure control";

        public const string VariablePressureControlForSamplePump = "Pressure control (sample pump)";

        /// <summary>
        /// Set to MaxVolume when SetMaxVolume is on. Otherwise it is set to the text in
        /// ParameterValueHoldUntilInfinite, so inject-all-sample has no volume limit.
        /// </summary>
        public const string VariableMaximalSampleVolume = "Max sample volume";

        public const string VariableMaximalSampleVolumeBreakthrough = "Max breakthrough sample volume";
        
        public const string VariableLoadLoopVolume = "Fill loop with";

        public const string VariableInjectVolume = "Empty loop with";

        public const string VariableDirectInjectVolume = "Sample volume";

        /// <summary>
        /// Shared by all three breakthrough instructions. Its default is always InterruptAtUVLevel.
        /// </summary>
        public const string VariableBreakthroughValue = "Sample injection interruption value";

        /// <summary>
        /// Reduced sample flow during finalization after inject-all-sample. Its default is
        /// normalFlow capped at MaxFlowRateForChasing.
        /// </summary>
        public const string VariableSampleFlowRateReduced = "Reduced flow rate during sample injection";

        /// <summary>
        /// Default comes from GetLegacyAdjustedFinalizationSettings rather than directly from
        /// FinalizationVolume, so phases without stored finalization settings get computed values.
        /// </summary>
        public const string VariableFinalizationVolume = "Finalize injection volume";

        /// <summary>
        /// Filled with the text returned by Control.GetLoopPositionAsString for LoopPositionIndex.
        /// This happens only when a loop valve exists and loop loading is chosen.
        /// </summary>
        public const string VariableLoopPosition = "Loop position";

        /// <summary>
        /// Finalization volumes chosen in GetLegacyAdjustedFinalizationSettings: 15 when
        /// IsLowFlowSystem is true, otherwise 20. In legacy inject-all-sample cases,
        /// ChasingVolumeReducedFlow150 (2) is used when the system is not low flow.
        /// </summary>
        public const float ChasingVolumeNormalFlow25 = 15f;

        public const float ChasingVolumeNormalFlow150 = 20f;

        public const float ChasingVolumeReducedFlow25 = 1f;
        
        public const float ChasingVolumeReducedFlow150 = 2f;
        
       // Frac variables
        public const string VariableFracVolume = "Frac volume (Sample Appl)";

        /// <summary>
        /// The second collector has its own fixed and peak volume variables. Tube type, start
        /// position and last-tube action are set only on the first-collector path.
        /// </summary>
        public const string VariableFracVolume2 = "Frac volume (Sample Appl) frac 2";
        
        public const string VariableFracTubeType = "Frac tube type (Sample Appl)";
        
        public const string VariableFracStartPosition = "Frac start position (Sample Appl)";

        /// <summary>
        /// Filled from AdvancedFractionationSettingsData.LastTubeReached after selector 3 of the
        /// first collector's fractionation block is imported.
        /// </summary>
        public const string VariableFracLastTubeReached = "Last tube filled action (Sample Appl)";

        public const string VariablePeakFracVolume = "Peak frac volume (Sample Appl)";

        public const string VariablePeakFracVolume2 = "Peak frac volume (Sample Appl) frac 2";
        
        public const string VariablePeakFracTubeType = "Peak frac tube type (Sample Appl)";
        
        public const string VariablePeakFracStartPosition = "Peak frac start position (Sample Appl)";

        /// <summary>
        /// Outlet fraction size. It is FixedFractionationVolume for fixed-volume mode, and
        /// LimitMaxValueForOutletFractionation when only fixed-outlet mode is set.
        /// </summary>
        public const string VariableOutletFracVolume = "Outlet frac volume (Sample Appl)";

        public const string VariableOutletFracStartPosition = "Outlet frac start position (Sample Appl)";

        /// <summary>
        /// Maximum fraction count for outlet fractionation: MaxNoOfFractionsForFixedOutlet (1) in
        /// fixed-outlet mode, otherwise AdvancedFractionationSettingsData.MaxNumberOfFractions. The
        /// peak variant below follows the same rule.
        /// </summary>
        public const string VariableOutletFracMaxNoOfFractions = "Outlet frac max no of frac (Sample Appl)";

        public const string VariableOutletPeakFracVolume = "Outlet peak frac volume (Sample Appl)";

        public const string VariableOutletPeakFracStartPosition = "Outlet peak frac start pos (Sample Appl)";

        public const string VariableOutletPeakFracMaxNoOfFractions = "Outlet peak frac max no of frac(Sample Appl)";

        /// <summary>
        /// Peak detection variables shared by the first-collector, second-collector and outlet peak
        /// paths. Each path writes the same values from PeakFractionationSettingsData, apart from
        /// the minimum width, which may come from its default.
        /// </summary>
        public const string VariablePeakFracSource = "Peak frac source (Sample Appl)";

        public const string VariablePeakFracMode = "Peak frac mode (Sample Appl)";

        public const string VariablePeakFracMinPeakWidth = "Peak frac min peak width (Sample Appl)";

        public const string VariablePeakFracStartLevel = "Peak frac start level (Sample Appl)";

        public const string VariablePeakFracEndLevel = "Peak frac end level (Sample Appl)";

        public const string VariablePeakFracStartSlope = "Peak frac start slope (Sample Appl)";

        public const string VariablePeakFracEndSlope = "Peak frac end slope (Sample Appl)";

        // Variables for instructions
        public const string InstructionSystemFlow = "System flow";

        public const string InstructionSampleFlow = "Sample flow";

        public const string InstructionWavelength = "Wavelength";

        public const string InstructionInletA = "Inlet A";

        public const string InstructionInletB = "Inlet B";

        public const string InstructionSampleInlet = "Sample inlet";

        public const string InstructionGradient = "Gradient";

        public const string InstructionHoldUntil = "Hold until";

        public const string InstructionOutletFrac = "Fractionation in outlet valve";

        public const string InstructionFrac = "Fractionation";

        public const string InstructionFracSecondary = "Fractionation frac 2";

        public const string InstructionLastTubeFilled = "Last tube filled";

        public const string InstructionPeakFrac = "Peak Fractionation";

        public const string InstructionPeakFracParametersUV = "Peak fractionation parameters";

        public const string InstructionLoopValve = "Loop valve";
        
        // Parameters
        public const string ParameterLoopPosition = "Position";

        /// <summary>
        /// Serves as the key for the system flow range query, and is passed as an extra argument
        /// with every same-flow import from MethodFile.
        /// </summary>
        public const string ParameterFlowRate = "Flow rate";

        public const string ParameterSampleFlowRate = "Flow rate";

        public const string ParameterUV1 = "UV 1";
        
        public const string ParameterInletPosition = "Position";

        public const string ParameterGradientTarget = "Target";

        public const string ParameterTimeout = "Timeout";

        public const string ParameterFracVolume = "Fraction size";

        public const string ParameterFracTubeType = "Tube type";

        public const string ParameterFracStartPosition = "Start position";

        public const string ParameterFracLastTubeFilled = "Action";

        public const string ParameterPeakFracVolume = "Fraction size";

        public const string ParameterPeakFracParametersUVMinPeakWidth = "Minimum peak width";

        public const string ParameterPeakFracParametersUVStartLevel = "Start level";

        public const string ParameterPeakFracParametersUVStartSlope = "Start slope";

        public const string ParameterPeakFracParametersUVEndLevel = "End level";

        public const string ParameterPeakFracParametersUVEndSlope = "End slope";

        public const string ParameterOutletFracVolume = "Fraction size / outlet";

        public const string ParameterOutletPeakFracVolume = "Fraction size / outlet";

        public const string ParameterOutletFracMaxNo = "Max no of fractions";

        public const string ParameterValvePosition = "Position";

        public const string ParameterOutletFracStartPosition = "Start position";

        public const string ParameterValueWatchUV1 = "UV 1";

        public const string ParameterValueWatchLessThan = "Less than";

        public const string ParameterValueFracBaseVolume = "Volume";

        /// <summary>
        /// Text written to the maximum sample volume variable when SetMaxVolume is off.
        /// </summary>
        public const string ParameterValueHoldUntilInfinite = "Infinite";

        // Limits for controls
        public const float LimitMinValueForEndBlock = 0f;

        public const float LimitMaxValueForEndBlock = 999999f;

        /// <summary>
        /// Outlet fraction size used in fixed-outlet mode without fixed volume. It is paired with a
        /// maximum fraction count of MaxNoOfFractionsForFixedOutlet.
        /// </summary>
        public const float LimitMaxValueForOutletFractionation = 20000f;

        public const float MaxNoOfFractionsForFixedOutlet = 1f;

        /// <summary>
        /// Used as the system pump pressure control when the method has no VariablePressureControl.
        /// It is then copied to the sample pump during direct injection.
        /// </summary>
        public const string DefaultValueForPressureControl = "Off";

        /// <summary>
        /// Cap for the reduced finalization flow after inject-all-sample: a normalFlow of 5 gives
        /// 1, while a normalFlow of 0.8 stays 0.8.
        /// </summary>
        public const float MaxFlowRateForChasing = 1f;

        /// <summary>
        /// Threshold on the system flow upper limit. Below 30, IsEstimatedLowFlowSystem returns
        /// true. Above 30 with BufferProStatus set, the BufferPro fill block is picked. Exactly 30
        /// gives neither.
        /// </summary>
        public const float LimitDifferenceBetweenHighAndLowFlowSystem = 30f;

        public const string UnitLinearFlowRate = "cm/h";

        public const string UnitVolumetricFlowRate = "ml/min";

        // List entries
        public const string ListEntryCapillarLoop = "Capillary loop";

        public const string ListEntrySuperloop1 = "Superloop, 10 ml";

        public const string ListEntrySuperloop2 = "Superloop, 50 ml";

        public const string ListEntrySuperloop3 = "Superloop, 150 ml";

        /// <summary>
        /// Pressure limits by superloop size: the 10 ml and 50 ml entries get 4, the 150 ml entry
        /// gets 2.
        /// </summary>
        public const float PressureLimitSuperloop1 = 4f;
        
        public const float PressureLimitSuperloop2 = 4f;
        
        public const float PressureLimitSuperloop3 = 2f;

        /// <summary>
        /// With manual load and loop loading, preparation gets only the loop wash (skipping system
        /// flow, pump wash and priming), and the pump wash after injection is also skipped. Sample
        /// pump filling adds the load loop block.
        /// </summary>
        public const string ListEntryManualFilling = "Manual load";
        
        public const string ListEntrySamplePumpFilling = "Sample pump";
        
        /// <summary>
        /// Either loop valve display name sets hasLoopValve.
        /// </summary>
        public const string ComponentLoopValve = "Loop valve (V9-L)";
        
        public const string ComponentLoopValve150 = "Loop valve (V9H-L)";

        /// <summary>
        /// Display names are matched exactly against ComponentTypeInfo.DisplayName in
        /// IncludedComponents.
        /// </summary>
        public const string ComponentFracPrimary = "Fraction collector";

        public const string ComponentFracSecondary = "Fraction collector 2 (F9-R)";

        /// <summary>
        /// Components of the current system as last fetched by IncludedComponents. It stays null
        /// until that method runs.
        /// </summary>
        public List<ComponentTypeInfo> Components;

        /// <summary>
        /// Enabled state of the matching components. Each stays false until IncludedComponents
        /// finds its component. They gate the loop wash, loop valve, collector stop and collector
        /// start instructions.
        /// </summary>
        public bool hasLoopValve;

        public bool hasFracPrimary;

        public bool hasFracSecondary;
        #endregion

        #region Properties
        /// <summary>
        /// Cast with as: it yields null when PropertyControl does not implement the interface, and
        /// any member call through it then throws NullReferenceException.
        /// </summary>
        private ISampleApplicationPropertyControl Control
        {
            get { return (PropertyControl) as ISampleApplicationPropertyControl; }
        }

        /// <summary>
        /// Last system pump pressure control value handled by WhenMethodChangedImplementation. It
        /// starts null, so the first value read always counts as a change.
        /// </summary>
        private string samplePumpPressureControl;

        /// <summary>
        /// Computed from the system flow range on first read and then cached in mIsLowFlowSystem.
        /// Later reads return the cached value, even if the system flow range changes.
        /// </summary>
        internal bool IsLowFlowSystem
        {
            get
            {
                if (!mIsLowFlowSystem.HasValue)
                {
                    mIsLowFlowSystem = IsEstimatedLowFlowSystem();
                }
                return (bool)mIsLowFlowSystem;
            }
        }
        private bool? mIsLowFlowSystem = null;
        #endregion



        protected override void AdditionalInit()
        {
        }

        /// <summary>
        /// Reacts only to PhaseDataExchangeUpdated events. The event data is cast to
        /// StringCollection: entry 0 is the sender's block name and entry 1 is the text handed to
        /// the control. A null collection is ignored. A collection with fewer than two entries
        /// throws ArgumentOutOfRangeException, and data of another type throws
        /// InvalidCastException.
        /// </summary>
        protected override void WhenGenericImplementation(object sender, EventArgs args)
        {
            GenericEventArgs genericEventArgs = args as GenericEventArgs;

            if (genericEventArgs != null)
            {
                int eventTypeCode = genericEventArgs.eventTypeCode;

                if (eventTypeCode == (int)MethodSettingsProperty.GenericEventType.PhaseDataExchangeUpdated)
                {
                    StringCollection stringCollection = (StringCollection)genericEventArgs.eventTypeData;
                    if (stringCollection != null)
                    {
                        string blockName = stringCollection[0];
                        string extraText = stringCollection[1];
                        // An update whose block name equals this phase's PhaseBlockName is
                        // dropped, so only data from other phases reaches
                        // UpdateFromPhaseDataExchangeItems.
                        if (!blockName.Equals(PhaseBlockName))
                        {
                            Control.UpdateFromPhaseDataExchangeItems(extraText);
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Refreshes Components and the three flags from the current system. A flag is assigned
        /// only when its component appears in the list, so a missing component leaves the earlier
        /// value. If both loop valves are listed, the later one in the list decides hasLoopValve.
        /// </summary>
        public void IncludedComponents()
        {
            Components = PhaseAPI.GetComponentsForCurrentSystem();

            foreach (ComponentTypeInfo component in Components)
            {
                if (component.DisplayName.Equals(ComponentLoopValve) || component.DisplayName.Equals(ComponentLoopValve150))
                {
                    hasLoopValve = component.IsEnabled;
                }

                if (component.DisplayName.Equals(ComponentFracPrimary))
                {
                    hasFracPrimary = component.IsEnabled;
                }

                if (component.DisplayName.Equals(ComponentFracSecondary))
                {
                    hasFracSecondary = component.IsEnabled;
                }
            }
        }
        

        /// <summary>
        /// Throws InvalidCastException when settings is not SampleApplicationPropertyData. It fixes
        /// normalFlow and the pressure control first, then appends steps in order, because each
        /// import takes its position from a counter. It ends by flushing the remaining queued
        /// actions.
        /// </summary>
        public override void DefineMethodPhase(PhasePropertyControlSettings settings)
        {
            SampleApplicationPropertyData propertyData = (SampleApplicationPropertyData)settings;

            // index for instructions in the phase block
            int instructionIndexInPhaseBlock = 1;
            // Counter for the stop fractionation block. It is reset to 1 each time a stop block is
            // imported, at the start or at the end. The start block has its own counter,
            // instructionIndexInFractionationBlock2.
            int instructionIndexInFractionationBlock = 1;
            // Entered flow rate. With linear flow it is converted by
            // PhaseAPI.GetFlowFromLinearFlow, and the converted value is used for every comparison
            // and numeric flow default below.
            float normalFlow = propertyData.FlowRate;
            if (Control.UseLinearFlow)
            {
                normalFlow = PhaseAPI.GetFlowFromLinearFlow(normalFlow);
            }
            // Falls back to "Off" when the method has no pressure control variable. It is handed
            // to DefineMethodPhaseInjection, which copies it to the sample pump pressure control.
            string systemPumpPressureControl = DefaultValueForPressureControl;
            if (PhaseAPI.MethodHasVariable(VariablePressureControl))
            {
                systemPumpPressureControl = PhaseAPI.GetMethodParameterReadableValue(VariablePressureControl);
            }
            // Import blocks for fractionation
            if (!propertyData.FractionationData.IsFracFractionation &&
                !propertyData.FractionationData.IsOutletFractionation &&
                !propertyData.FractionationData.IsContinueOngoingFractionation)
            {
                // When no collector or outlet fractionation starts and ongoing fractionation is
                // not continued, a stop block comes first. It holds the peak and fixed-volume
                // stops of each enabled collector plus both outlet stops. Example: with only the
                // first collector enabled, it gets four instructions numbered 1 to 4.
                ImportBlock(FractionationFileFrac1, BlockNameForStopFrac, string.Empty);
                // Each top-level block or instruction moves the phase counter on, so the next
                // phase-level step is placed after it.
                instructionIndexInPhaseBlock++;
                instructionIndexInFractionationBlock = 1;
                if (hasFracPrimary)
                {
                    ImportInstruction(FractionationFileFrac1, BlockNameForPeakFrac, 2, BlockNameForStopFrac, instructionIndexInFractionationBlock++);
                    ImportInstruction(FractionationFileFrac1, BlockNameForFrac, 2, BlockNameForStopFrac, instructionIndexInFractionationBlock++);
                }
                if (hasFracSecondary)
                {
                    ImportInstruction(FractionationFileFrac2, BlockNameForPeakFrac, 2, BlockNameForStopFrac, instructionIndexInFractionationBlock++);
                    ImportInstruction(FractionationFileFrac2, BlockNameForFrac, 2, BlockNameForStopFrac, instructionIndexInFractionationBlock++);
                }
                ImportInstruction(FractionationFileFrac1, BlockNameForOutletPeakFrac, 2, BlockNameForStopFrac, instructionIndexInFractionationBlock++);
                ImportInstruction(FractionationFileFrac1, BlockNameForOutletFrac, 2, BlockNameForStopFrac, instructionIndexInFractionationBlock++);
            }

            // Import block for sample loading
            ImportBlock(SampleFile, BlockNameForPrepareSampleLoading);
            instructionIndexInPhaseBlock++;

            // Import Instructions for sample loading
            int instructionIndexInSampleLoadingBlock = 1;
            // Sample ID is always the first instruction of the preparation block, whatever the
            // loading mode.
            ImportInstruction(SampleFile, BlockNameForSampleID, 1, BlockNameForPrepareSampleLoading, instructionIndexInSampleLoadingBlock++);
            // Manual loop loading means loop loading with the manual technique. In that case only
            // the loop wash is added, and only if a loop valve exists. System flow, pump wash and
            // priming are skipped.
            bool manualLoopLoading = propertyData.LoopLoading && propertyData.FillingTechnique.Equals(ListEntryManualFilling);
            if (manualLoopLoading)
            {
                if (hasLoopValve)
                {
                    ImportInstruction(LoopWashFile, BlockNameForLoopWash, 1, BlockNameForPrepareSampleLoading, instructionIndexInSampleLoadingBlock++);
                }

            }
            else
            {
                // Every other loading case adds selector 2 of SystemFlow, then optionally the pump
                // wash, the loop wash and the priming block, in that order within the preparation
                // block.
                ImportInstruction(SampleFile, BlockNameForSystemFlow, 2, BlockNameForPrepareSampleLoading, instructionIndexInSampleLoadingBlock++);
                if (propertyData.WashSamplePump)
                {
                    ImportInstruction(SampleFile, BlockNameForPrepareSampleLoadingInstructions, 1, BlockNameForPrepareSampleLoading, instructionIndexInSampleLoadingBlock++);
                }
                if (hasLoopValve && propertyData.LoopLoading)
                {
                    ImportInstruction(LoopWashFile, BlockNameForLoopWash, 1, BlockNameForPrepareSampleLoading, instructionIndexInSampleLoadingBlock++);
                }
                if (propertyData.PrimeSampleInlet)
                {
                    // Priming is a block nested inside the preparation block, with its own counter
                    // starting at 1. The preparation counter still advances past it so later
                    // preparation steps follow it.
                    ImportBlock(SampleFile, BlockNameForPrimeSampleFlowPath, BlockNameForPrepareSampleLoading);
                    instructionIndexInSampleLoadingBlock++;

                    // Initiate the instructions counter
                    int instructionIndexInPrimingBlock = 1;
                    ImportInstruction(SampleFile, BlockNameForSampleInlet, 1, BlockNameForPrimeSampleFlowPath, instructionIndexInPrimingBlock);
                    instructionIndexInPrimingBlock++;

                    // Set the sample ports
                    if (propertyData.DirectLoading)
                    {
                        // The inlet to prime follows the loading mode: DirectSampleInlet for
                        // direct loading, LoopSampleInlet otherwise.
                        UpdateVariableDefaultValueFromValueText(VariableSampleInlet, propertyData.DirectSampleInlet);
                    }
                    else
                    {
                        UpdateVariableDefaultValueFromValueText(VariableSampleInlet, propertyData.LoopSampleInlet);
                    }

                    // Priming runs in a fixed order: sample inlet, injection valve selector 6,
                    // then the priming flow.
                    ImportInstruction(SampleFile, BlockNameForInjectionValve, 6, BlockNameForPrimeSampleFlowPath, instructionIndexInPrimingBlock);
                    instructionIndexInPrimingBlock++;

                    // Start to prime the sample flow path and wait
                    ImportInstruction(SampleFile, BlockNameForSampleFlowForPriming, 1, BlockNameForPrimeSampleFlowPath, instructionIndexInPrimingBlock);
                    instructionIndexInPrimingBlock++;

                    //prime loop with .....
                    UpdateVariableDefaultValue(VariableFlushSampleInletWith, propertyData.PrimeSampleInletVolume,
                        propertyData.PrimeSampleInletVolume.ToString());

                    // Stop the sample flow
                    ImportInstruction(SampleFile, BlockNameForSampleFlow, 2, "", instructionIndexInPhaseBlock++);
                }
            }

            // The loop valve step and its position are added at phase level for loop loading on
            // systems with an enabled loop valve, for both manual and pump filling.
            if (hasLoopValve && propertyData.LoopLoading)
            {
                ImportInstruction(SampleFile, BlockNameForLoopValve, 1, "", instructionIndexInPhaseBlock++);
                UpdateVariableDefaultValueFromValueText(VariableLoopPosition, Control.GetLoopPositionAsString(propertyData.LoopPositionIndex));
            }
            if (propertyData.LoopLoading)
            {
                if (propertyData.LoopType.Equals(ListEntrySuperloop1) ||
                    propertyData.LoopType.Equals(ListEntrySuperloop2) ||
                    propertyData.LoopType.Equals(ListEntrySuperloop3))
                {
                    // Set the pressure limit
                    ImportInstruction(SampleFile, BlockNameForSuperloopPressureLimit, 1, "", instructionIndexInPhaseBlock++);
                    // Reset the pressure limit, 0 max value
                    ImportInstruction(SampleFile, BlockNameForSuperloopPressureLimit, 3, "", instructionIndexInPhaseBlock++);
                   
                    // Both limit variables get the value for the chosen superloop. For example,
                    // "Superloop, 150 ml" sets both defaults to 2, and the 10 ml and 50 ml entries
                    // set 4.
                    if (ListEntrySuperloop1.Equals(propertyData.LoopType))
                    {
                        UpdateVariableDefaultValue(VariableSuperloopPressureLimit, PressureLimitSuperloop1,
                           PressureLimitSuperloop1.ToString());
                        UpdateVariableDefaultValue(VariableSuperloopPressureLimitForSamplePump, PressureLimitSuperloop1,
                           PressureLimitSuperloop1.ToString());
                    }
                    else
                        if (ListEntrySuperloop2.Equals(propertyData.LoopType))
                    {
                        UpdateVariableDefaultValue(VariableSuperloopPressureLimit, PressureLimitSuperloop2,
                            PressureLimitSuperloop2.ToString());
                        UpdateVariableDefaultValue(VariableSuperloopPressureLimitForSamplePump, PressureLimitSuperloop2,
                            PressureLimitSuperloop2.ToString());
                    }
                    else
                            if (ListEntrySuperloop3.Equals(propertyData.LoopType))
                    {
                        UpdateVariableDefaultValue(VariableSuperloopPressureLimit, PressureLimitSuperloop3,
                            PressureLimitSuperloop3.ToString());
                        UpdateVariableDefaultValue(VariableSuperloopPressureLimitForSamplePump, PressureLimitSuperloop3,
                            PressureLimitSuperloop3.ToString());
                    }
                    
                }
                // Sample pump filling loads the loop in its own phase-level block, with the fill
                // volume taken from FillLoopWith. Inside it, injection valve selector 5 comes
                // first, then the sample inlet, then the fill flow, using a counter local to that
                // block.
                if (propertyData.FillingTechnique.Equals(ListEntrySamplePumpFilling))
                {

                    // Load the loop
                    ImportBlock(SampleFile, BlockNameForLoadLoop);
                    instructionIndexInPhaseBlock++;
                    UpdateVariableDefaultValue(VariableLoadLoopVolume, propertyData.FillLoopWith,
                        propertyData.FillLoopWith.ToString());

                    // Initiate the instructions counter
                    int instructionIndexInLoadLoopBlock = 1;
                    ImportInstruction(SampleFile, BlockNameForInjectionValve, 5, BlockNameForLoadLoop, instructionIndexInLoadLoopBlock);
                    instructionIndexInLoadLoopBlock++;
                    if (propertyData.PrimeSampleInlet)
                    {
                        // When priming is on, VariableSampleInlet plus UniqueExtension is passed
                        // as an extra argument. Otherwise the plain import is used. The same split
                        // appears on both direct injection paths.
                        ImportInstruction(SampleFile, BlockNameForSampleInlet, 1, BlockNameForLoadLoop,
                            instructionIndexInLoadLoopBlock, 0f, VariableSampleInlet + UniqueExtension);
                    }
                    else
                    {
                        ImportInstruction(SampleFile, BlockNameForSampleInlet, 1, BlockNameForLoadLoop,
                            instructionIndexInLoadLoopBlock);
                    }
                    UpdateVariableDefaultValueFromValueText(VariableSampleInlet, propertyData.LoopSampleInlet);
                    instructionIndexInLoadLoopBlock++;

                    
                    // Superloops use the superloop fill flow as-is. Any other loop type uses the
                    // capillary fill flow with normalFlow as its default and the linear-flow flag
                    // from the control.
                    if (propertyData.LoopType.Equals(ListEntrySuperloop1) || propertyData.LoopType.Equals(ListEntrySuperloop2)
                        || propertyData.LoopType.Equals(ListEntrySuperloop3))
                    {
                        ImportInstruction(SampleFile, BlockNameForSampleFlowForSuperloop, 1, BlockNameForLoadLoop, instructionIndexInLoadLoopBlock++);
                    }
                    else
                    {
                        ImportInstruction(SampleFile, BlockNameForSampleFlowForCapillaryloop, 1, BlockNameForLoadLoop,
                            instructionIndexInLoadLoopBlock++);
                        UpdateVariableDefaultValue(VariableSampleFlowRate, normalFlow,
                        normalFlow.ToString());
                        // Queued updates are flushed before and after SetLinearFlowForVariable.
                        // Every flow default in this class follows the same three steps: set the
                        // value, flush, set the linear flag, flush.
                        UpdateMethodWithQueuedActions();
                        SetLinearFlowForVariable(VariableSampleFlowRate, true, Control.UseLinearFlow);
                        UpdateMethodWithQueuedActions();
                    }
                    // After filling, selector 2 of both the sample flow and the sample inlet are
                    // added at phase level, in that order.
                    ImportInstruction(SampleFile, BlockNameForSampleFlow, 2, "", instructionIndexInPhaseBlock++);
                    
                    ImportInstruction(SampleFile, BlockNameForSampleInlet, 2, "", instructionIndexInPhaseBlock++);
                }
            }

            int instructionIndexInFractionationBlock2 = 1;
            // Minimum peak width: MinPeakWidthDefault replaces the entered value when
            // UseMinPeakWidthDefault is set. The result is used by all three peak fractionation
            // paths.
            float minPeakWidthForMethod = propertyData.FractionationData.PeakFractionationSettingsData.MinPeakWidth;
            if (propertyData.FractionationData.PeakFractionationSettingsData.UseMinPeakWidthDefault)
            {
                minPeakWidthForMethod = propertyData.FractionationData.PeakFractionationSettingsData.MinPeakWidthDefault;
            }
            if (propertyData.FractionationData.IsFracFractionation ||
                propertyData.FractionationData.IsOutletFractionation)
            {
                // A start block is added only for collector or outlet fractionation. Its first
                // children stop every other mode: each collector's peak and fixed-volume stops are
                // added unless that collector runs that exact mode. For example, first-collector
                // fixed volume skips only the first collector's fixed-volume stop.
                ImportBlock(FractionationFileFrac1, BlockNameForStartFrac, "");
                instructionIndexInPhaseBlock++;

                if (hasFracPrimary)
                {
                    if (!propertyData.FractionationData.IsFracFractionation ||
                       !propertyData.FractionationData.IsFrac1 ||
                       !propertyData.FractionationData.IsPeakFractionation)
                    {
                        ImportInstruction(FractionationFileFrac1, BlockNameForPeakFrac, 2, BlockNameForStartFrac,
                            instructionIndexInFractionationBlock2++);
                    }
                    if (!propertyData.FractionationData.IsFracFractionation ||
                        !propertyData.FractionationData.IsFrac1 ||
                        !propertyData.FractionationData.IsFixedVolumeFractionation)
                    {
                        ImportInstruction(FractionationFileFrac1, BlockNameForFrac, 2, BlockNameForStartFrac,
                            instructionIndexInFractionationBlock2++);
                    }
                }
                if (hasFracSecondary)
                {
                    if (!propertyData.FractionationData.IsFracFractionation ||
                        !propertyData.FractionationData.IsFrac2 ||
                        !propertyData.FractionationData.IsPeakFractionation)
                    {
                        ImportInstruction(FractionationFileFrac2, BlockNameForPeakFrac, 2, BlockNameForStartFrac, instructionIndexInFractionationBlock2++);
                    }
                    if (!propertyData.FractionationData.IsFracFractionation ||
                        !propertyData.FractionationData.IsFrac2 ||
                        !propertyData.FractionationData.IsFixedVolumeFractionation)
                    {
                        ImportInstruction(FractionationFileFrac2, BlockNameForFrac, 2, BlockNameForStartFrac, instructionIndexInFractionationBlock2++);
                    }
                }
                if (!propertyData.FractionationData.IsOutletFractionation ||
                    !propertyData.FractionationData.IsPeakFractionation)
                {
                    ImportInstruction(FractionationFileFrac1, BlockNameForOutletPeakFrac, 2, BlockNameForStartFrac, instructionIndexInFractionationBlock2++);
                }
                // Because && binds tighter than ||, the outlet stop is skipped only for outlet
                // fractionation in fixed-volume or fixed-outlet mode. In every other case it is
                // added.
                if (!propertyData.FractionationData.IsOutletFractionation ||
                    !propertyData.FractionationData.IsFixedVolumeFractionation &&
                    !propertyData.FractionationData.IsFixedOutletFractionation)
                {
                    ImportInstruction(FractionationFileFrac1, BlockNameForOutletFrac, 2, BlockNameForStartFrac, instructionIndexInFractionationBlock2++);
                }

                // Check if the system and sample flow rate are same. 
                if (propertyData.UseSameFlowRate)
                {
                    // The start block also sets the phase flow: either the method's own flow
                    // block, or SystemFlow when a different rate is wanted.
                    ImportInstruction(MethodFile, BlockNameForSameFlow, 1, BlockNameForStartFrac,
                        instructionIndexInFractionationBlock2++, 0f, ParameterFlowRate, VariablePressureControl);
                }
                else
                {
                    float lowerLimit, upperLimit;
                    int decimalCount;
                    PhaseAPI.GetParameterRange(InstructionSystemFlow, ParameterFlowRate, out lowerLimit, out upperLimit,
                        out decimalCount);
                    // Example: a normalFlow of 200 against an upper limit of 150 uses the method
                    // flow block, while 100 uses SystemFlow with a default of 100.
                    if (normalFlow > upperLimit)
                    {
                        ImportInstruction(MethodFile, BlockNameForSameFlow, 1, BlockNameForStartFrac,
                            instructionIndexInFractionationBlock2++, 0f, ParameterFlowRate, VariablePressureControl);
                    }
                    else
                    {
                        ImportInstruction(SampleFile, BlockNameForSystemFlow, 1, BlockNameForStartFrac,
                            instructionIndexInFractionationBlock2++, 0f, VariablePressureControl);
                        // The numeric default is the converted normalFlow, while the text is the
                        // entered FlowRate.
                        UpdateVariableDefaultValue(VariableSystemFlowRate, normalFlow, propertyData.FlowRate.ToString());
                        UpdateMethodWithQueuedActions();
                        SetLinearFlowForVariable(VariableSystemFlowRate, true, Control.UseLinearFlow);
                        UpdateMethodWithQueuedActions();
                    }
                }
            }

            // Adapt the fractionation blocks to the method set-up
            if (propertyData.FractionationData.IsFracFractionation &&
                propertyData.FractionationData.IsFrac1)
            {
                // First collector: the last-tube action comes first, through selector 3.
                // Fixed-volume and peak settings use separate checks, so both are added when both
                // flags are set.
                ImportInstruction(FractionationFileFrac1, BlockNameForFrac, 3, BlockNameForStartFrac,
                    instructionIndexInFractionationBlock2++);
                UpdateVariableDefaultValueFromValueText(VariableFracLastTubeReached,
                    propertyData.FractionationData.AdvancedFractionationSettingsData.LastTubeReached);

                if (propertyData.FractionationData.IsFixedVolumeFractionation)
                {
                    ImportInstruction(FractionationFileFrac1, BlockNameForFrac, 1, BlockNameForStartFrac,
                        instructionIndexInFractionationBlock2++);
                    UpdateVariableDefaultValueFromValueText(VariableFracTubeType,
                        propertyData.FractionationData.FractionationDestination);
                    UpdateVariableDefaultValue(VariableFracVolume, propertyData.FractionationData.FixedFractionationVolume,
                        propertyData.FractionationData.FixedFractionationVolume.ToString());
                    UpdateVariableDefaultValueFromValueText(VariableFracStartPosition,
                        propertyData.FractionationData.AdvancedFractionationSettingsData.StartPosition);
                }
                if (propertyData.FractionationData.IsPeakFractionation)
                {
                    // Peak mode adds the settings block from the Frac1 file before the peak
                    // instruction, then fills tube type, volume, start position and the shared
                    // detection variables.
                    ImportInstruction(FractionationFileFrac1, BlockNameForPeakFracSettings, 1,
                        BlockNameForStartFrac, instructionIndexInFractionationBlock2++);
                    ImportInstruction(FractionationFileFrac1, BlockNameForPeakFrac, 1, BlockNameForStartFrac,
                        instructionIndexInFractionationBlock2++);
                    UpdateVariableDefaultValueFromValueText(VariablePeakFracTubeType,
                        propertyData.FractionationData.PeakFractionationDestination);
                    UpdateVariableDefaultValue(VariablePeakFracVolume, propertyData.FractionationData.PeakFractionationVolume,
                        propertyData.FractionationData.PeakFractionationVolume.ToString());
                    UpdateVariableDefaultValueFromValueText(VariablePeakFracStartPosition,
                        propertyData.FractionationData.AdvancedFractionationSettingsData.StartPosition);
                    UpdateVariableDefaultValueFromValueText(VariablePeakFracSource,
                        propertyData.FractionationData.PeakFractionationSettingsData.Signal);
                    UpdateVariableDefaultValueFromValueText(VariablePeakFracMode,
                        propertyData.FractionationData.PeakFractionationSettingsData.Mode);
                    UpdateVariableDefaultValue(VariablePeakFracMinPeakWidth, minPeakWidthForMethod);
                    UpdateVariableDefaultValue(VariablePeakFracStartLevel, propertyData.FractionationData.PeakFractionationSettingsData.StartLevel,
                        propertyData.FractionationData.PeakFractionationSettingsData.StartLevel.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracStartSlope, propertyData.FractionationData.PeakFractionationSettingsData.StartSlope,
                        propertyData.FractionationData.PeakFractionationSettingsData.StartSlope.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracEndLevel, propertyData.FractionationData.PeakFractionationSettingsData.EndLevel,
                        propertyData.FractionationData.PeakFractionationSettingsData.EndLevel.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracEndSlope, propertyData.FractionationData.PeakFractionationSettingsData.EndSlope,
                        propertyData.FractionationData.PeakFractionationSettingsData.EndSlope.ToString());
                }
            }
            else if (propertyData.FractionationData.IsFracFractionation &&
                     propertyData.FractionationData.IsFrac2)
            {
                // Second collector: only the volume variables differ from the first collector. The
                // peak settings block still comes from the Frac1 file, and tube type, start
                // position and last-tube action are not set.
                if (propertyData.FractionationData.IsFixedVolumeFractionation)
                {
                   ImportInstruction(FractionationFileFrac2, BlockNameForFrac, 1, BlockNameForStartFrac,
                        instructionIndexInFractionationBlock2++);
                   UpdateVariableDefaultValue(VariableFracVolume2, propertyData.FractionationData.FixedFractionationVolume,
                        propertyData.FractionationData.FixedFractionationVolume.ToString());
                }
                if (propertyData.FractionationData.IsPeakFractionation)
                {
                    ImportInstruction(FractionationFileFrac1, BlockNameForPeakFracSettings, 1, BlockNameForStartFrac,
                        instructionIndexInFractionationBlock2++);
                    ImportInstruction(FractionationFileFrac2, BlockNameForPeakFrac, 1, BlockNameForStartFrac,
                        instructionIndexInFractionationBlock2++);
                    UpdateVariableDefaultValue(VariablePeakFracVolume2, propertyData.FractionationData.PeakFractionationVolume,
                        propertyData.FractionationData.PeakFractionationVolume.ToString());
                    UpdateVariableDefaultValueFromValueText(VariablePeakFracSource,
                        propertyData.FractionationData.PeakFractionationSettingsData.Signal);
                    UpdateVariableDefaultValueFromValueText(VariablePeakFracMode,
                        propertyData.FractionationData.PeakFractionationSettingsData.Mode);
                    UpdateVariableDefaultValue(VariablePeakFracMinPeakWidth, minPeakWidthForMethod);
                    UpdateVariableDefaultValue(VariablePeakFracStartLevel, propertyData.FractionationData.PeakFractionationSettingsData.StartLevel,
                        propertyData.FractionationData.PeakFractionationSettingsData.StartLevel.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracStartSlope, propertyData.FractionationData.PeakFractionationSettingsData.StartSlope,
                        propertyData.FractionationData.PeakFractionationSettingsData.StartSlope.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracEndLevel, propertyData.FractionationData.PeakFractionationSettingsData.EndLevel,
                        propertyData.FractionationData.PeakFractionationSettingsData.EndLevel.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracEndSlope, propertyData.FractionationData.PeakFractionationSettingsData.EndSlope,
                        propertyData.FractionationData.PeakFractionationSettingsData.EndSlope.ToString());
                }
            }
            else if (propertyData.FractionationData.IsOutletFractionation)
            {
                // Outlet fractionation in fixed-volume or fixed-outlet mode gets the outlet
                // instruction. Example: fixed-outlet only sets max fractions to 1 and volume to
                // 20000. Fixed volume only uses MaxNumberOfFractions and FixedFractionationVolume.
                // With both flags set, max fractions is 1 and the volume is
                // FixedFractionationVolume.
                if (propertyData.FractionationData.IsFixedVolumeFractionation ||
                    propertyData.FractionationData.IsFixedOutletFractionation)
                {
                    ImportInstruction(FractionationFileFrac1, BlockNameForOutletFrac, 1, BlockNameForStartFrac,
                        instructionIndexInFractionationBlock2++);
                    UpdateVariableDefaultValueFromValueText(VariableOutletFracStartPosition,
                        propertyData.FractionationData.FractionationDestination);
                    if (propertyData.FractionationData.IsFixedOutletFractionation)
                    {
                        UpdateVariableDefaultValue(VariableOutletFracMaxNoOfFractions, MaxNoOfFractionsForFixedOutlet,
                            MaxNoOfFractionsForFixedOutlet.ToString());
                    }
                    else
                    {
                        UpdateVariableDefaultValue(VariableOutletFracMaxNoOfFractions, propertyData.FractionationData.AdvancedFractionationSettingsData.MaxNumberOfFractions,
                        propertyData.FractionationData.AdvancedFractionationSettingsData.MaxNumberOfFractions.ToString());
                    }
                    if (propertyData.FractionationData.IsFixedVolumeFractionation)
                    {
                        UpdateVariableDefaultValue(VariableOutletFracVolume, propertyData.FractionationData.FixedFractionationVolume,
                            propertyData.FractionationData.FixedFractionationVolume.ToString());
                    }
                    else
                    {
                        UpdateVariableDefaultValue(VariableOutletFracVolume, LimitMaxValueForOutletFractionation,
                            LimitMaxValueForOutletFractionation.ToString());
                    }
                }
                // Outlet peak mode mirrors the collector peak path, but uses the outlet start
                // position and the fixed-outlet rule for the maximum fraction count.
                if (propertyData.FractionationData.IsPeakFractionation)
                {
                    ImportInstruction(FractionationFileFrac1, BlockNameForPeakFracSettings, 1,
                        BlockNameForStartFrac, instructionIndexInFractionationBlock2++);
                    ImportInstruction(FractionationFileFrac1, BlockNameForOutletPeakFrac, 1, BlockNameForStartFrac,
                        instructionIndexInFractionationBlock2++);
                    UpdateVariableDefaultValueFromValueText(VariableOutletPeakFracStartPosition,
                        propertyData.FractionationData.PeakFractionationDestination);
                    if (propertyData.FractionationData.IsFixedOutletFractionation)
                    {
                        UpdateVariableDefaultValue(VariableOutletPeakFracMaxNoOfFractions, MaxNoOfFractionsForFixedOutlet,
                            MaxNoOfFractionsForFixedOutlet.ToString());
                    }
                    else
                    {
                        UpdateVariableDefaultValue(VariableOutletPeakFracMaxNoOfFractions, propertyData.FractionationData.AdvancedFractionationSettingsData.MaxNumberOfFractions,
                        propertyData.FractionationData.AdvancedFractionationSettingsData.MaxNumberOfFractions.ToString());
                    }
                    UpdateVariableDefaultValue(VariableOutletPeakFracVolume, propertyData.FractionationData.PeakFractionationVolume,
                        propertyData.FractionationData.PeakFractionationVolume.ToString());
                    UpdateVariableDefaultValueFromValueText(VariablePeakFracSource,
                        propertyData.FractionationData.PeakFractionationSettingsData.Signal);
                    UpdateVariableDefaultValueFromValueText(VariablePeakFracMode,
                        propertyData.FractionationData.PeakFractionationSettingsData.Mode);
                    UpdateVariableDefaultValue(VariablePeakFracMinPeakWidth, minPeakWidthForMethod);
                    UpdateVariableDefaultValue(VariablePeakFracStartLevel, propertyData.FractionationData.PeakFractionationSettingsData.StartLevel,
                        propertyData.FractionationData.PeakFractionationSettingsData.StartLevel.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracStartSlope, propertyData.FractionationData.PeakFractionationSettingsData.StartSlope,
                        propertyData.FractionationData.PeakFractionationSettingsData.StartSlope.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracEndLevel, propertyData.FractionationData.PeakFractionationSettingsData.EndLevel,
                        propertyData.FractionationData.PeakFractionationSettingsData.EndLevel.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracEndSlope, propertyData.FractionationData.PeakFractionationSettingsData.EndSlope,
                        propertyData.FractionationData.PeakFractionationSettingsData.EndSlope.ToString());
                }
            }
            // Whenever a start block was added, selector 2 of SystemFlow is appended as its last
            // child.
            if (propertyData.FractionationData.IsFracFractionation ||
                propertyData.FractionationData.IsOutletFractionation)
            {           
                ImportInstruction(SampleFile, BlockNameForSystemFlow, 2, BlockNameForStartFrac,
                    instructionIndexInFractionationBlock2++);
            }

            // Injection steps are placed after the start block and before the closing stop block.
            // The phase counter is passed by ref so injection steps keep the shared numbering.
            DefineMethodPhaseInjection(propertyData, ref instructionIndexInPhaseBlock, normalFlow, systemPumpPressureControl);

            // Add the instructions for fractionation
            if (propertyData.FractionationData.IncludeFractionationStop)
            {
                // The closing stop block is added only with IncludeFractionationStop and an active
                // or continued mode. It stops just the running mode, except in the
                // continue-ongoing case, which stops every mode of every enabled collector plus
                // both outlet modes.
                if (propertyData.FractionationData.IsFracFractionation ||
                propertyData.FractionationData.IsOutletFractionation ||
                propertyData.FractionationData.IsContinueOngoingFractionation)
                {
                    ImportBlock(FractionationFileFrac1, BlockNameForStopFrac, "");
                    instructionIndexInPhaseBlock++;

                    instructionIndexInFractionationBlock = 1;
                }

                // The checks run as an else-if chain. If the chosen collector's component flag is
                // false, the chain falls through to the later branches, and the stop block can be
                // left without children.
                if (propertyData.FractionationData.IsFracFractionation &&
                propertyData.FractionationData.IsFrac1 && hasFracPrimary)
                {
                    if (propertyData.FractionationData.IsPeakFractionation)
                    {
                        ImportInstruction(FractionationFileFrac1, BlockNameForPeakFrac, 2, BlockNameForStopFrac,
                            instructionIndexInFractionationBlock++);
                    }
                    if (propertyData.FractionationData.IsFixedVolumeFractionation)
                    {
                        ImportInstruction(FractionationFileFrac1, BlockNameForFrac, 2, BlockNameForStopFrac,
                            instructionIndexInFractionationBlock++);
                    }
                }
                else if (propertyData.FractionationData.IsFracFractionation &&
                propertyData.FractionationData.IsFrac2 && hasFracSecondary)
                {
                    if (propertyData.FractionationData.IsPeakFractionation)
                    {
                        ImportInstruction(FractionationFileFrac2, BlockNameForPeakFrac, 2, BlockNameForStopFrac,
                            instructionIndexInFractionationBlock++);
                    }
                    if (propertyData.FractionationData.IsFixedVolumeFractionation)
                    {
                        ImportInstruction(FractionationFileFrac2, BlockNameForFrac, 2, BlockNameForStopFrac,
                            instructionIndexInFractionationBlock++);
                    }
                }
                else if (propertyData.FractionationData.IsOutletFractionation)
                {
                    if (propertyData.FractionationData.IsPeakFractionation)
                    {
                        ImportInstruction(FractionationFileFrac1, BlockNameForOutletPeakFrac, 2, BlockNameForStopFrac,
                            instructionIndexInFractionationBlock++);
                    }
                    if (propertyData.FractionationData.IsFixedVolumeFractionation ||
                    propertyData.FractionationData.IsFixedOutletFractionation)
                    {
                        ImportInstruction(FractionationFileFrac1, BlockNameForOutletFrac, 2, BlockNameForStopFrac,
                            instructionIndexInFractionationBlock++);
                    }
                }
                else if (propertyData.FractionationData.IsContinueOngoingFractionation)
                {
                    if (hasFracPrimary)
                    {
                        ImportInstruction(FractionationFileFrac1, BlockNameForPeakFrac, 2, BlockNameForStopFrac,
                            instructionIndexInFractionationBlock++);
                        ImportInstruction(FractionationFileFrac1, BlockNameForFrac, 2, BlockNameForStopFrac,
                            instructionIndexInFractionationBlock++);
                    }
                    if (hasFracSecondary)
                    {
                        ImportInstruction(FractionationFileFrac2, BlockNameForPeakFrac, 2, BlockNameForStopFrac,
                            instructionIndexInFractionationBlock++);
                        ImportInstruction(FractionationFileFrac2, BlockNameForFrac, 2, BlockNameForStopFrac,
                            instructionIndexInFractionationBlock++);
                    }
                    ImportInstruction(FractionationFileFrac1, BlockNameForOutletPeakFrac, 2, BlockNameForStopFrac,
                        instructionIndexInFractionationBlock++);
                    ImportInstruction(FractionationFileFrac1, BlockNameForOutletFrac, 2, BlockNameForStopFrac,
                        instructionIndexInFractionationBlock++);
                }
            }

            // The pump wash after injection is skipped only for manual loop loading, the same case
            // that skips the wash during preparation.
            if (propertyData.WashSamplePumpAfter)
            {
                if (!propertyData.LoopLoading || !propertyData.FillingTechnique.Equals(ListEntryManualFilling))
                {
                    ImportInstruction(SampleFile, BlockNameForPrepareSampleLoadingInstructions, 2, "", instructionIndexInPhaseBlock++);
                }
            }

            // Only direct inject-all-sample ends with method settings selector 9, which carries
            // the three air sensor variables.
            if (propertyData.DirectLoading && propertyData.InjectAllSample)
            {
                // End method properties
                ImportInstruction(MethodFile, PhaseAPI.MethodSettingsBlockName, 9, "", instructionIndexInPhaseBlock++, 0f, VariableAirSensorInletA, VariableAirSensorInletB, VariableAirSensorSample);
            }

            // Flushes whatever the last imports and default updates left queued.
            UpdateMethodWithQueuedActions();
        }

        /// <summary>
        ///     Define part of a method phase concerning how to handle sample injection
        /// </summary>
        /// <param name="propertyData">Sample application property data to use when defining a method phase</param>
        /// <param name="instructionIndexInPhaseBlock">Index for instruction in phase block</param>
        /// <param name="normalFlow">Normal system flow rate using normal flow if linear variable</param>
        private void DefineMethodPhaseInjection(SampleApplicationPropertyData propertyData, ref int instructionIndexInPhaseBlock, float normalFlow, string systemPumpPressureControl)
        {
            // Direct loading is handled completely in this branch, which returns at the end. Loop
            // loading is considered only when direct loading is off. With neither flag set, no
            // injection steps are added.
            if (propertyData.DirectLoading)
            {
                float finalizationVolume;
                bool excludeSampleFinalization;
                // Finalization values go through the legacy adjustment, so phases stored without
                // them get computed defaults instead of a NaN volume.
                GetLegacyAdjustedFinalizationSettings(propertyData, out finalizationVolume, out excludeSampleFinalization);

                if (propertyData.InjectAllSample)
                {
                    // Inject-all-sample block order: injection valve selector 4, sample inlet from
                    // DirectSampleInlet, sample flow at normalFlow, then the optional breakthrough
                    // watch. The system pump pressure control is also copied to the sample pump.
                    ImportBlock(SampleFile, BlockNameForInjectAllSample);
                    instructionIndexInPhaseBlock++;

                    int instructionIndexInInjectAllSampleBlock = 1;

                    ImportInstruction(SampleFile, BlockNameForInjectionValve, 4, BlockNameForInjectAllSample,
                        instructionIndexInInjectAllSampleBlock);
                    instructionIndexInInjectAllSampleBlock++;

                    if (propertyData.PrimeSampleInlet)
                    {
                        ImportInstruction(SampleFile, BlockNameForSampleInlet, 1, BlockNameForInjectAllSample,
                            instructionIndexInInjectAllSampleBlock, 0f, VariableSampleInlet + UniqueExtension);
                    }
                    else
                    {
                        ImportInstruction(SampleFile, BlockNameForSampleInlet, 1, BlockNameForInjectAllSample,
                           instructionIndexInInjectAllSampleBlock);
                    }
                    UpdateVariableDefaultValueFromValueText(VariableSampleInlet, propertyData.DirectSampleInlet);
                    instructionIndexInInjectAllSampleBlock++;
                    ImportInstruction(SampleFile, BlockNameForSampleFlow, 1, BlockNameForInjectAllSample,
                        instructionIndexInInjectAllSampleBlock);
                    instructionIndexInInjectAllSampleBlock++;
                    UpdateVariableDefaultValue(VariableSampleFlowRate, normalFlow, normalFlow.ToString());
                    UpdateMethodWithQueuedActions();
                    SetLinearFlowForVariable(VariableSampleFlowRate, true, Control.UseLinearFlow);
                    UpdateMethodWithQueuedActions();
                    UpdateVariableDefaultValueFromValueText(VariablePressureControlForSamplePump, systemPumpPressureControl);
                    
                    if (propertyData.SetMaxVolume)
                    {
                        UpdateVariableDefaultValue(VariableMaximalSampleVolume, propertyData.MaxVolume,
                            propertyData.MaxVolume.ToString());
                    }
                    else
                    {
                        UpdateVariableDefaultValueFromValueText(VariableMaximalSampleVolume,
                            ParameterValueHoldUntilInfinite);
                    }
                    
                    // UV interruption adds a breakthrough watch inside the block. A WatchOff step
                    // is added later at phase level, after finalization.
                    if (propertyData.InterruptAtUV)
                    {
                        ImportInstruction(SampleFile, BlockNameForInjectUntilBreakthroughForInjectAllSample, 1,
                            BlockNameForInjectAllSample, instructionIndexInInjectAllSampleBlock);
                        
                        UpdateVariableDefaultValue(VariableBreakthroughValue, propertyData.InterruptAtUVLevel,
                            propertyData.InterruptAtUVLevel.ToString());
                    }
                    
                    // Unless finalization is excluded, the reduced-flow-rate block is imported at
                    // phase level with the sample pump pressure control passed along, and the
                    // finalization volume default is set from the adjusted value.
                    if (!excludeSampleFinalization)
                    {
                        ImportBlock(SampleFile, BlockNameForChaseSampleReducedFlowRate,
                            "", 0f, VariablePressureControlForSamplePump);
                        instructionIndexInPhaseBlock++;
                        
                        UpdateVariableDefaultValue(VariableFinalizationVolume, finalizationVolume,
                            finalizationVolume.ToString());

                        // Example: a normalFlow of 5 gives a reduced flow default of 1. A
                        // normalFlow of 0.6 keeps 0.6. Both branches then apply the same
                        // linear-flow flag.
                        if (normalFlow > MaxFlowRateForChasing)
                        {
                            UpdateVariableDefaultValue(VariableSampleFlowRateReduced, MaxFlowRateForChasing,
                                MaxFlowRateForChasing.ToString());
                            UpdateMethodWithQueuedActions();
                            SetLinearFlowForVariable(VariableSampleFlowRateReduced, true, Control.UseLinearFlow);
                            UpdateMethodWithQueuedActions();
                        }
                        else
                        {
                            UpdateVariableDefaultValue(VariableSampleFlowRateReduced, normalFlow,
                                normalFlow.ToString());
                            UpdateMethodWithQueuedActions();
                            SetLinearFlowForVariable(VariableSampleFlowRateReduced, true, Control.UseLinearFlow);
                            UpdateMethodWithQueuedActions();
                        }
                    }
                    if (propertyData.InterruptAtUV)
                    {
                        ImportInstruction(SampleFile, BlockNameForWatchOff, 1, "", instructionIndexInPhaseBlock++);
                    }

                    // Selector 2 of the sample flow always ends the inject-all-sample path at
                    // phase level.
                    ImportInstruction(SampleFile, BlockNameForSampleFlow, 2, "", instructionIndexInPhaseBlock++);
                }
                else
                {
                    // Fixed-volume direct injection puts FixedVolume into the sample volume
                    // variable. It then builds the same valve, inlet and flow sequence as
                    // inject-all-sample, without a maximum volume.
                    ImportBlock(SampleFile, BlockNameForDirectInject);
                    instructionIndexInPhaseBlock++;

                    UpdateVariableDefaultValue(VariableDirectInjectVolume, propertyData.FixedVolume,
                        propertyData.FixedVolume.ToString());

                    // Initiate the instructions counter
                    int instructionIndexInDirectInjectBlock = 1;
                    ImportInstruction(SampleFile, BlockNameForInjectionValve, 4, BlockNameForDirectInject,
                        instructionIndexInDirectInjectBlock);
                    instructionIndexInDirectInjectBlock++;

                    if (propertyData.PrimeSampleInlet)
                    {
                        ImportInstruction(SampleFile, BlockNameForSampleInlet, 1, BlockNameForDirectInject,
                            instructionIndexInDirectInjectBlock, 0f, VariableSampleInlet + UniqueExtension);
                    }
                    else
                    {
                        ImportInstruction(SampleFile, BlockNameForSampleInlet, 1, BlockNameForDirectInject,
                           instructionIndexInDirectInjectBlock);
                    }
                    UpdateVariableDefaultValueFromValueText(VariableSampleInlet, propertyData.DirectSampleInlet);
                    instructionIndexInDirectInjectBlock++;
                    ImportInstruction(SampleFile, BlockNameForSampleFlow, 1, BlockNameForDirectInject,
                        instructionIndexInDirectInjectBlock);
                    instructionIndexInDirectInjectBlock++;
                    UpdateVariableDefaultValue(VariableSampleFlowRate, normalFlow, normalFlow.ToString());
                    UpdateMethodWithQueuedActions();
                    SetLinearFlowForVariable(VariableSampleFlowRate, true, Control.UseLinearFlow);
                    UpdateMethodWithQueuedActions();

                    UpdateVariableDefaultValueFromValueText(VariablePressureControlForSamplePump, systemPumpPressureControl);

                    if (propertyData.InterruptAtUV)
                    {
                        ImportInstruction(SampleFile, BlockNameForInjectUntilBreakthrough, 1, BlockNameForDirectInject,
                            instructionIndexInDirectInjectBlock);
                        UpdateVariableDefaultValue(VariableBreakthroughValue, propertyData.InterruptAtUVLevel,
                            propertyData.InterruptAtUVLevel.ToString());
                    }
                    if (propertyData.InterruptAtUV)
                    {
                        ImportInstruction(SampleFile, BlockNameForWatchOff, 1, "", instructionIndexInPhaseBlock++);
                    }

                    // Chase
                    if (!propertyData.PrimeSampleInlet && !excludeSampleFinalization)
                    {
                        ImportBlock(SampleFile, BlockNameForChaseSample);
                        instructionIndexInPhaseBlock++;
                        ImportInstruction(SampleFile, BlockNameForChaseSampleReducedFlowRate, 3, BlockNameForChaseSample,
                            1,
                            finalizationVolume);
                    }

                    // Stop flow
                    ImportInstruction(SampleFile, BlockNameForSampleFlow, 2, "", instructionIndexInPhaseBlock++);
                }

                // Free valve
                ImportInstruction(SampleFile, BlockNameForInjectionValve, 1, "", instructionIndexInPhaseBlock++);

                // Start wash
                if (propertyData.UseSameFlowRate)
                {
                    // After either direct path, the wash flow follows the start-block rule: same
                    // flow rate uses the method block, a normalFlow above the system flow limit
                    // also uses it, and otherwise SystemFlow gets normalFlow.
                    ImportInstruction(MethodFile, BlockNameForSameFlow, 1, "", instructionIndexInPhaseBlock++, 0f,
                        ParameterFlowRate, VariablePressureControl);
                }
                else
                {
                    float lowerLimit, upperLimit;
                    int decimalCount;
                    PhaseAPI.GetParameterRange(InstructionSystemFlow, ParameterFlowRate, out lowerLimit, out upperLimit,
                        out decimalCount);
                    if (normalFlow > upperLimit)
                    {
                        ImportInstruction(MethodFile, BlockNameForSameFlow, 1, "", instructionIndexInPhaseBlock++, 0f,
                            ParameterFlowRate, VariablePressureControl);
                    }
                    else
                    {
                        ImportInstruction(SampleFile, BlockNameForSystemFlow, 1, "", instructionIndexInPhaseBlock++, 0f,
                            VariablePressureControl);
                        UpdateVariableDefaultValue(VariableSystemFlowRate, normalFlow, propertyData.FlowRate.ToString());
                        UpdateMethodWithQueuedActions();
                        SetLinearFlowForVariable(VariableSystemFlowRate, true, Control.UseLinearFlow);
                        UpdateMethodWithQueuedActions();
                    }
                }

                // Returning here keeps the loop injection steps out of direct loading.
                return;
            }

            // Loop injection gets its own phase-level block. For a capillary loop, the volume that
            // empties the loop is EmptyLoopWith. For any other loop type it is
            // SampleVolumeForSuperloop.
            if (propertyData.LoopLoading)
            {
                ImportBlock(SampleFile, BlockNameForInject);
                instructionIndexInPhaseBlock++;

                if (ListEntryCapillarLoop.Equals(propertyData.LoopType))
                {
                    UpdateVariableDefaultValue(VariableInjectVolume, propertyData.EmptyLoopWith,
                        propertyData.EmptyLoopWith.ToString());
                }
                else
                { 
                    UpdateVariableDefaultValue(VariableInjectVolume, propertyData.SampleVolumeForSuperloop,
                    propertyData.SampleVolumeForSuperloop.ToString());
                }
                
                int instructionIndexInInjectLoopBlock = 1;

                // Inlet steps are skipped entirely when BufferProStatus is set. Otherwise the
                // method inlets or the phase-specific inlets are imported, each with its own
                // default.
                if (!PhaseAPI.BufferProStatus)
                {
                    if (propertyData.UseSameInlets)
                    {
                        ImportInstruction(MethodFile, BlockNameForSameInlets, 1, BlockNameForInject,
                            instructionIndexInInjectLoopBlock++, 0f, VariableInletA);
                        ImportInstruction(MethodFile, BlockNameForSameInlets, 2, BlockNameForInject,
                            instructionIndexInInjectLoopBlock++, 0f, VariableInletB);
                    }
                    else
                    {
                        ImportInstruction(SampleFile, BlockNameForSampleApplicationInlets, 1, BlockNameForInject,
                            instructionIndexInInjectLoopBlock++, 0f);
                        UpdateVariableDefaultValueFromValueText(VariableSaInletA, propertyData.InletA);
                        ImportInstruction(SampleFile, BlockNameForSampleApplicationInlets, 2, BlockNameForInject,
                            instructionIndexInInjectLoopBlock++, 0f);
                        UpdateVariableDefaultValueFromValueText(VariableSaInletB, propertyData.InletB);
                    }
                }

                // Selector 3 of the inlets block and the percent B default are added whatever the
                // inlet choice.
                ImportInstruction(SampleFile, BlockNameForSampleApplicationInlets, 3, BlockNameForInject,
                    instructionIndexInInjectLoopBlock++);
                UpdateVariableDefaultValue(VariablePercB, propertyData.PercB, propertyData.PercB.ToString());

                // Start wash and inject
                ImportInstruction(SampleFile, BlockNameForInjectionValve, 2, BlockNameForInject,
                    instructionIndexInInjectLoopBlock++);
                // Unlike the direct path, this branch has no upper-limit check: without same flow
                // rate, SystemFlow always receives normalFlow.
                if (propertyData.UseSameFlowRate)
                {
                    ImportInstruction(MethodFile, BlockNameForSameFlow, 1, BlockNameForInject,
                        instructionIndexInInjectLoopBlock++, 0f, ParameterFlowRate, VariablePressureControl);
                }
                else
                {
                    ImportInstruction(SampleFile, BlockNameForSystemFlow, 1, BlockNameForInject,
                        instructionIndexInInjectLoopBlock++, 0f, VariablePressureControl);
                    UpdateVariableDefaultValue(VariableSystemFlowRate, normalFlow, propertyData.FlowRate.ToString());
                    UpdateMethodWithQueuedActions();
                    SetLinearFlowForVariable(VariableSystemFlowRate, true, Control.UseLinearFlow);
                    UpdateMethodWithQueuedActions();
                }

                if (propertyData.Fill)
                {
                    float lowerLimit, upperLimit;
                    int decimalCount;
                    PhaseAPI.GetParameterRange(InstructionSystemFlow, ParameterFlowRate, out lowerLimit,
                        out upperLimit, out decimalCount);

                    // Example: with BufferProStatus set and an upper limit of 150, the BufferPro
                    // fill block is used. With an upper limit of 25, or without that status, the
                    // plain fill block is used.
                    if (PhaseAPI.BufferProStatus && upperLimit > LimitDifferenceBetweenHighAndLowFlowSystem)
                    {
                        ImportInstruction(SampleFile, BlockNameForFillSystemBufferPro, 1, BlockNameForInject,
                            instructionIndexInInjectLoopBlock++);
                    }
                    else
                    {
                        ImportInstruction(SampleFile, BlockFillSystemInMethodSettings, 1, BlockNameForInject,
                            instructionIndexInInjectLoopBlock++);
                    }
                }

                // UV interruption adds the breakthrough watch inside the inject block and a
                // WatchOff step at phase level.
                if (propertyData.InterruptAtUV)
                {
                    ImportInstruction(SampleFile, BlockNameForInjectUntilBreakthrough, 1, BlockNameForInject,
                        instructionIndexInInjectLoopBlock++);
                    UpdateVariableDefaultValue(VariableBreakthroughValue, propertyData.InterruptAtUVLevel,
                        propertyData.InterruptAtUVLevel.ToString());
                    ImportInstruction(SampleFile, BlockNameForWatchOff, 1, "", instructionIndexInPhaseBlock++);
                }

                // After injection, injection valve selector 1 is added, then loop valve selector 2
                // when a loop valve exists.
                ImportInstruction(SampleFile, BlockNameForInjectionValve, 1, "", instructionIndexInPhaseBlock++);
                if (hasLoopValve && propertyData.LoopLoading)
                {
                    ImportInstruction(SampleFile, BlockNameForLoopValve, 2, "", instructionIndexInPhaseBlock++);
                }

                // For superloops, pressure limit selectors 2 and 4 are added at phase level after
                // injection, following selectors 1 and 3 that were added before loading.
                if (propertyData.LoopType.Equals(ListEntrySuperloop1) ||
                    propertyData.LoopType.Equals(ListEntrySuperloop2) ||
                    propertyData.LoopType.Equals(ListEntrySuperloop3))
                {
                    // Set the normal pressure limit
                    ImportInstruction(SampleFile, BlockNameForSuperloopPressureLimit, 2, "", instructionIndexInPhaseBlock++);
                    // Reset (0 value for default)
                    ImportInstruction(SampleFile, BlockNameForSuperloopPressureLimit, 4, "", instructionIndexInPhaseBlock++);
                }
            }
        }

        /// <summary>
        /// Keeps the sample pump pressure control in step with the system pump. It acts only when
        /// the method has the pressure control variable and its readable value differs from the
        /// cached one.
        /// </summary>
        protected override void WhenMethodChangedImplementation(object sender, MethodChangedEventArgs e)
		{
            if (PhaseAPI.MethodHasVariable(VariablePressureControl))
            {
                string systemPumpPressureControl = PhaseAPI.GetMethodParameterReadableValue(VariablePressureControl);
                if (!systemPumpPressureControl.Equals(samplePumpPressureControl))
                {
                    // The default is updated only when the method holds the sample pump variable
                    // with UniqueExtension. The cache is updated either way, so the same value is
                    // not handled again.
                    if (PhaseAPI.MethodHasVariable(VariablePressureControlForSamplePump + UniqueExtension))
                    {
                        UpdateVariableDefaultValueFromValueText(VariablePressureControlForSamplePump, systemPumpPressureControl);
                        UpdateMethodWithQueuedActions();
                    }
                    samplePumpPressureControl = systemPumpPressureControl;
                }
            }
        }

        /// <summary>
        /// Conversion is handled entirely by the control's UpdateAfterConversion.
        /// </summary>
        protected override void WhenMethodConvertedImplementation(object sender, EventArgs args)
        {
            Control.UpdateAfterConversion();
        }

		/// <summary>
		/// Reads a method parameter's readable value, appending UniqueExtension to the variable
		/// name when useUniqueExtension is true.
		/// </summary>
		internal object GetMethodParameterReadableValue(string variableName, bool useUniqueExtension)
        {
            if (useUniqueExtension)
            {
                return PhaseAPI.GetMethodParameterReadableValue(variableName + UniqueExtension);
            }
            return PhaseAPI.GetMethodParameterReadableValue(variableName);
        }

        /// <summary>
        /// For an existing method whose phase properties are already stored, sets
        /// FinalizationVolume to NaN. GetLegacyAdjustedFinalizationSettings later treats NaN as
        /// "not set" and computes defaults.
        /// </summary>
        internal void SetLegacyFinalizationDefaultProperties(SampleApplicationPropertyData propertyData)
        {
            if (PhaseAPI.GetProperties(this.PhaseBlockName) != null && !PhaseAPI.IsANewMethod)
            {
                //set finalizationvolume to NaN to distinguish new phases from legacy phases. Legacy phase finalization volume should be set to defaults
                //but legacy injection settings should remain (e.g. finalization volume is present but value should be ignored for an old flat bed injection)
                propertyData.FinalizationVolume = float.NaN;
            }
        }

        /// <summary>
        /// Resolves finalization volume and exclusion in three cases: null data uses the defaults
        /// of a fresh SampleApplicationPropertyData, a stored number is returned as is, and NaN
        /// triggers the legacy rules below.
        /// </summary>
        internal void GetLegacyAdjustedFinalizationSettings(SampleApplicationPropertyData propertyData, out float finalizationVolume, out bool excludeSampleFinalization)
        {
            if (propertyData == null)
            {
                SampleApplicationPropertyData propertyDataTmp = new SampleApplicationPropertyData();
                // With null data, the volume is 15 when IsLowFlowSystem is true and 20 otherwise.
                finalizationVolume = IsLowFlowSystem ? ChasingVolumeNormalFlow25 : ChasingVolumeNormalFlow150;
                excludeSampleFinalization = propertyDataTmp.ExcludeSampleFinalization;
                return;
            }

            excludeSampleFinalization = propertyData.ExcludeSampleFinalization;
            finalizationVolume = propertyData.FinalizationVolume;
            if (float.IsNaN(propertyData.FinalizationVolume))
            {
                //finalization volume not set, i.e. method does not contain these settings and is an old method/phase - need to simulate old defaults
                //  direct loading (not inject all sample)
                //  not priming sample inlet
                //  not excluding sample finalization
                //  old finalization vol
                excludeSampleFinalization = propertyData.DirectLoading &&
                                            !propertyData.PrimeSampleInlet &&
                                            !propertyData.InjectAllSample &&
                                            PhaseAPI.PhaseHasVariable(PhaseBlockName, "Sample_ID" + UniqueExtension) &&
                                            !PhaseAPI.MethodHasBlock(BlockNameForChaseSample + UniqueExtension);
                // Legacy example: direct inject-all-sample gives 1.5 on a low-flow system and 2
                // otherwise. Every other case gives 15 on a low-flow system and 20 otherwise. For
                // instance, fixed-volume direct injection on a system with a flow upper limit of
                // 150 gets 20.
                finalizationVolume = (propertyData.DirectLoading &&
                                     propertyData.InjectAllSample) ? (IsLowFlowSystem ? 1.5f : ChasingVolumeReducedFlow150) : //hard coded value 
                                     (propertyData.DirectLoading &&
                                      !propertyData.InjectAllSample &&
                                      !propertyData.PrimeSampleInlet &&
                                      !excludeSampleFinalization) ?
                                        (IsLowFlowSystem ? ChasingVolumeNormalFlow25 : ChasingVolumeNormalFlow150) : //hard coded value
                                        (IsLowFlowSystem ? ChasingVolumeNormalFlow25 : ChasingVolumeNormalFlow150);
            }
        }

        /// <summary>
        ///     Returns if it is considered a low flow system based on the max flow rate available for the pumps.
        /// </summary>
        /// <returns>True if the system is considered a low flow system, False if it is considered a high flow system.</returns>
        private bool IsEstimatedLowFlowSystem()
        {
            float lowerLimit, upperLimit;
            int decimalCount;
            PhaseAPI.GetParameterRange(InstructionSystemFlow, ParameterFlowRate, out lowerLimit, out upperLimit, out decimalCount);
            // The comparison is strict: an upper limit of 25 gives true, while 30 or 150 give
            // false.
            if (upperLimit < LimitDifferenceBetweenHighAndLowFlowSystem)
            {
                return true;
            }
            return false;
        }

    }
}

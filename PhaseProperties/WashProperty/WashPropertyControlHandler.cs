/*
 * Turns the wash phase's settings into method instructions by importing blocks and instructions
 * from named block files and then writing default values into the variables those imports bring
 * in. IncludedComponents reads the system's components and sets the two fraction-collector flags,
 * and DefineMethodPhase uses those flags to decide which collector instructions to import, so
 * IncludedComponents should run first. Until it runs, both flags are false. DefineMethodPhase
 * builds the phase in a fixed order: an optional stop-frac block, inlets, gradient, flow, fill,
 * the start-frac block and its setup, a fixed-volume wash or a UV-conditioned wash, and an
 * optional stop-frac block at the end, and then it applies the queued actions. The generic event
 * handler passes phase-data updates that come from other blocks on to the control.
 */
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Windows.Forms;

namespace CydaTra.UNICORN.HIC.PhaseProperties.WashProperty
{
    /// <summary>
    /// Uses PhaseAPI, PropertyControl, PhaseBlockName, UniqueExtension and the import and update
    /// helpers inherited from PhasePropertyControlHandler.
    /// </summary>
    public class WashPropertyControlHandler : PhasePropertyControlHandler
    {
        #region Enums and Constants

        /// <summary>
        /// These are the file names that ImportBlock and ImportInstruction read from: the wash
        /// blocks, the shared method-settings blocks, and one fractionation file for each fraction
        /// collector. Both fractionation files are read with the same block names.
        /// </summary>
        public const string DefaultFile = "WashBlocks";
        public const string MethodFile = "MethodSettingsBlocks";
        public const string FractionationFileFrac1 = "FractionationBlocksForWashFrac1";
        public const string FractionationFileFrac2 = "FractionationBlocksForWashFrac2";
        
        /// <summary>
        /// These are block names inside those files. Some of them, such as BlockNameForConditional,
        /// are also passed as the parent that later instructions are inserted into.
        /// </summary>
        public const string BlockNameForSameInlets = "Inlets";
        public const string BlockNameForGradient = "Gradient";
        public const string BlockNameForWashInlets = "WashInlets";
        public const string BlockNameForSameFlow = "FlowRate";
        public const string BlockNameForWashFlow = "WashFlow";
        public const string BlockNameForFillSystem = "FillSystem";
        public const string BlockNameForFillSystemBufferPro = "Fill System for BufferPro (Column Wash)";
        public const string BlockNameForWash = "Wash";
        public const string BlockNameForConditional = "Conditional column wash";
        public const string BlockNameForConditionalInPhaseMethodFile = "ConditionalWashOptions";

        /// <summary>
        /// The start and stop frac names are imported as blocks in their own right and are also the
        /// parent block for the fractionation instructions placed inside them.
        /// </summary>
        public const string BlockNameForStartFrac = "Start frac (Column Wash)";
        public const string BlockNameForFrac = "WashFractionation";
        public const string BlockNameForPeakFrac = "WashPeakFractionation";
        public const string BlockNameForOutletFrac = "WashOutletFractionation";
        public const string BlockNameForOutletPeakFrac = "WashOutletPeakFractionation";
        public const string BlockNameForStopFrac = "Stop frac (Column Wash)";
        public const string BlockNameForPeakFracSettings = "PeakFractionationSettings";

        /// <summary>
        /// These are variable names passed to UpdateVariableDefaultValue,
        /// UpdateVariableDefaultValueFromValueText and SetLinearFlowForVariable, which look up each
        /// variable by this text.
        /// </summary>
        public const string VariablePressureControl = "Pressure control";
        public const string VariableFlowRate = "Flow rate";
        public const string VariableWashFlowRate = "Flow rate (Column Wash)";
        public const string VariableInletA = "Inlet A";
        public const string VariableInletB = "Inlet B";
        public const string VariableWashInletA = "Inlet A (Column Wash)";
        public const string VariableWashInletB = "Inlet B (Column Wash)";
        public const string VariablePercB = "Percent B (Column Wash)";
        public const string VariableWashVolume = "Column wash volume";
        public const string VariableMaxWashVolume = "Max column wash volume";
        public const string VariableDeltaBaseUV = "Accepted UV fluctuation (Column Wash)";
        public const string VariableStableSignal = "Signal stable time (Column Wash)";
        public const string VariableUVLessThan = "UV less than (Column Wash)";
        public const string VariableDelayBeforeWashWatch = "Delay before column wash watch";

        /// <summary>
        /// The names ending in "frac 2" are written only on the second-collector path. That path
        /// sets no tube type, start position or last-tube action.
        /// </summary>
        public const string VariableFracVolume = "Frac volume (Column Wash)";
        public const string VariableFracVolume2 = "Frac volume (Column Wash) frac 2";
        public const string VariableFracTubeType = "Frac tube type (Column Wash)";
        public const string VariableFracStartPosition = "Frac start position (Column Wash)";
        public const string VariableFracLastTubeReached = "Last tube filled action (Column Wash)";

        public const string VariablePeakFracVolume = "Peak frac volume (Column Wash)";
        public const string VariablePeakFracVolume2 = "Peak frac volume (Column Wash) frac 2";
        public const string VariablePeakFracTubeType = "Peak frac tube type (Column Wash)";
        public const string VariablePeakFracStartPosition = "Peak frac start position (Column Wash)";
        public const string VariableOutletFracVolume = "Outlet frac volume (Column Wash)";
        public const string VariableOutletFracStartPosition = "Outlet frac start position (Column Wash)";
        public const string VariableOutletFracMaxNoOfFractions = "Outlet frac max no of frac (Column Wash)";
        public const string VariableOutletPeakFracVolume = "Outlet peak frac volume (Column Wash)";
        public const string VariableOutletPeakFracStartPosition = "Outlet peak frac start position(Column Wash)";
        public const string VariableOutletPeakFracMaxNoOfFractions = "Outlet peak frac max no of frac(Column Wash)";
        public const string VariablePeakFracSource = "Peak frac source (Column Wash)";
        public const string VariablePeakFracMode = "Peak frac mode (Column Wash)";
        public const string VariablePeakFracMinPeakWidth = "Peak frac min peak width (Column Wash)";
        public const string VariablePeakFracStartLevel = "Peak frac start level (Column Wash)";
        public const string VariablePeakFracEndLevel = "Peak frac end level (Column Wash)";
        public const string VariablePeakFracStartSlope = "Peak frac start slope (Column Wash)";
        public const string VariablePeakFracEndSlope = "Peak frac end slope (Column Wash)";

        /// <summary>
        /// These are instruction and parameter names. InstructionSystemFlow with ParameterFlowRate
        /// is used to query the flow range for the fill choice, and InstructionInletA and
        /// InstructionInletB are passed with the shared inlet imports.
        /// </summary>
        public const string InstructionSystemFlow = "System flow";
        public const string InstructionGradient = "Gradient";
        public const string InstructionWatchParametersUV = "Watch UV parameters";

        public const string InstructionFrac = "Fractionation";
        public const string InstructionFracSecondary = "Fractionation frac 2";
        public const string InstructionLastTubeFilled = "Last tube filled";
        public const string InstructionPeakFrac = "Peak Fractionation";
        public const string InstructionPeakFracParametersUV = "Peak fractionation parameters";
        public const string InstructionOutletFrac = "Fractionation in outlet valve";
        public const string InstructionOutletPeakFrac = "Peak frac in outlet valve";

        public const string InstructionInletA = "Inlet A";
        public const string InstructionInletB = "Inlet B";
        public const string InstructionSampleInlet = "Sample inlet";
        public const string InstructionColumnPosition = "Column position";
        public const string ParameterFlowRate = "Flow rate";
        public const string ParameterDeltaBaseUV = "Accepted fluctuation (+/-)";

        public const string ParameterOutletFracStartPosition = "Start position";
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
        public const string ParameterGradientTarget = "Target";

        public const string ParameterValueWatchUV1 = "UV 1";
        public const string ParameterValueWatchLessThan = "Less than";
        public const string ParameterValueWatchStableSignal = "Stable signal";
        public const string ParameterValueFracBaseVolume = "Volume";
        /// <summary>
        /// LimitMaxValueForOutletFractionation (20000) becomes the outlet fraction volume when
        /// fixed-outlet mode is used without fixed volume. MaxNoOfFractionsForFixedOutlet (1) caps
        /// the outlet fractions in fixed-outlet mode. LimitDifferenceBetweenHighAndLowFlowSystem
        /// (30) is compared with the upper flow limit to choose the fill block.
        /// </summary>
        public const float LimitMinValueForEndBlock = 0;
        public const float LimitMaxValueForEndBlock = 999999;
        public const float LimitMaxValueForOutletFractionation = 20000;
        public const float MaxNoOfFractionsForFixedOutlet = 1;
        public const float LimitDifferenceBetweenHighAndLowFlowSystem = 30;

        public const string UnitLinearFlowRate = "cm/h";
        public const string UnitVolumetricFlowRate = "ml/min";

        /// <summary>
        /// DefineMethodPhase compares these list entries to ConditionalWashType with exact Equals.
        /// Any other value imports no watch instructions and sets no watch variables.
        /// </summary>
        public const string ListEntryUVLessThan = "UV less than";
        public const string ListEntryUVStable = "Stable UV";

        public const string StringForMessageCaption = "Method Editor";
        /// <summary>
        /// The {0} placeholder takes the phase name when this is formatted.
        /// </summary>
        public const string StringForAdjustedNumberMessage = "The phase {0} had one or more parameter values that were higher than the maximum allowed value in the new base unit. " +
                        "These values have been adjusted to the maximum allowed value";

        /// <summary>
        /// IncludedComponents compares these names to each component's DisplayName, exactly and
        /// case-sensitively.
        /// </summary>
        public const string ComponentFracPrimary = "Fraction collector";
        public const string ComponentFracSecondary = "Fraction collector 2 (F9-R)";

        /// <summary>
        /// IncludedComponents replaces this list on every call. The two flags keep their previous
        /// value if the matching component is not in the list.
        /// </summary>
        public List<ComponentTypeInfo> Components;
        public bool hasFracPrimary;
        public bool hasFracSecondary;

        #endregion Enums and Constants

        #region Properties

        /// <summary>
        /// The as-cast gives null when PropertyControl is not an IWashPropertyControl, and every
        /// use below would then throw a NullReferenceException.
        /// </summary>
        private IWashPropertyControl Control
        {
            get
            {
                return PropertyControl as IWashPropertyControl;
            }
        }
        #endregion

        #region Implementation of IPhaseDataHandler
        protected override void AdditionalInit()
        {

        }

        /// <summary>
        /// Walks every component of the current system and copies IsEnabled into the matching flag.
        /// If a display name appears more than once, the last one wins. If a name is absent, its
        /// flag is not reset.
        /// </summary>
        public void IncludedComponents()
        {
            Components = PhaseAPI.GetComponentsForCurrentSystem();
            foreach(ComponentTypeInfo component in Components)
            {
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
        /// After the method is converted, the control refreshes its displayed values from the
        /// converted method.
        /// </summary>
        protected override void WhenMethodConvertedImplementation(object sender, EventArgs args)
        {
            Control.UpdateAfterConversion();
        }

        /// <summary>
        /// Only PhaseDataExchangeUpdated events are handled; other event types, or args that are
        /// not GenericEventArgs, are ignored. The payload must be a StringCollection with at least
        /// two entries. Any other payload type makes the cast throw, and fewer entries make the
        /// indexer throw ArgumentOutOfRangeException.
        /// </summary>
        protected override void WhenGenericImplementation(object sender, EventArgs args)
        {
            var localArgs = args as GenericEventArgs;
            if (localArgs != null && localArgs.eventTypeCode == (int)GenericEventType.PhaseDataExchangeUpdated)
            {
                var data = (StringCollection)localArgs.eventTypeData; // message parameters
                if (data != null)
                {
                    var senderBlockName = data[0]; // name of block that sent the update message
                    var phaseDataItem = data[1]; // message
                    if (!senderBlockName.Equals(PhaseBlockName)) // ignore your own messages
                    {
                        Control.UpdateFromPhaseDataExchangeItems(phaseDataItem);
                    }
                }
            }
        }

        /// <summary>
        /// Builds the wash phase from the settings. Two counters give the insert positions:
        /// instructionIndexInPhaseBlock for steps in the phase block, and instructionIndexInFractionationBlock for steps
        /// inside the current start or stop frac block. Each import advances its counter, so later
        /// imports land after earlier ones.
        /// </summary>
        public override void DefineMethodPhase(PhasePropertyControlSettings settings)
        {
            // This cast throws InvalidCastException when the settings are not WashPropertyData.
            var localSettings = (WashPropertyData) settings;

            // In linear-flow mode the stored value is converted to a volumetric flow for the
            // variable. The raw localSettings.FlowRate is still used later as the display text, so
            // the variable gets the converted number with the value the user typed.
            var flowRate = localSettings.FlowRate;
            if (Control.UseLinearFlow)
            {
                flowRate = PhaseAPI.GetFlowFromLinearFlow(flowRate);
            }

            // Both counters are 1-based insert positions. They are incremented after each use, so
            // the next import goes into the following slot.
            var instructionIndexInPhaseBlock = 1;
            var instructionIndexInFractionationBlock = 1;

            // When the phase neither fractionates nor continues an ongoing fractionation, a
            // stop-frac block is added ahead of everything else. It is filled with instruction 2
            // of the peak and fixed-volume blocks for each collector present, plus both outlet
            // blocks.
            if (!(localSettings.FractionationData.IsFracFractionation) && !(localSettings.FractionationData.IsOutletFractionation) && !(localSettings.FractionationData.IsContinueOngoingFractionation))
            {
                ImportBlock(FractionationFileFrac1, BlockNameForStopFrac);
                // The block takes a slot in the phase, so the phase counter moves past it. The
                // fractionation counter restarts so the block is filled from position 1.
                instructionIndexInPhaseBlock++;
                instructionIndexInFractionationBlock = 1;
                if (hasFracPrimary)
                {
                    // For example, with both collectors present the four collector instructions
                    // take positions 1 to 4 and the outlet ones take 5 and 6. With only the
                    // primary collector, the outlet ones take 3 and 4.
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

            // With BufferPro active, no inlet instructions are imported at all.
            if (!(PhaseAPI.BufferProStatus))
            {
                // Either the two inlet instructions are reused from the method-settings file, or
                // the wash-specific inlet instructions are imported and their variables are set
                // from the InletA and InletB text.
                if (localSettings.UseSameInlets)
                {
                    ImportInstruction(MethodFile, BlockNameForSameInlets, 1, "", instructionIndexInPhaseBlock++, 0f, new[] { InstructionInletA });
                    ImportInstruction(MethodFile, BlockNameForSameInlets, 2, "", instructionIndexInPhaseBlock++, 0f, new[] { InstructionInletB });
                }
                else
                {
                    ImportInstruction(DefaultFile, BlockNameForWashInlets, 1, "", instructionIndexInPhaseBlock++);
                    ImportInstruction(DefaultFile, BlockNameForWashInlets, 2, "", instructionIndexInPhaseBlock++);
                    
                    UpdateVariableDefaultValueFromValueText(VariableWashInletA, localSettings.InletA);
                    UpdateVariableDefaultValueFromValueText(VariableWashInletB, localSettings.InletB);
                }
            }

            // The gradient instruction is imported in every case, and PercB becomes its default.
            ImportInstruction(DefaultFile, BlockNameForGradient, 1, "", instructionIndexInPhaseBlock++);
            UpdateVariableDefaultValue(VariablePercB, localSettings.PercB);

            // Shared flow reuses the method-settings flow block. Otherwise the wash flow block is
            // imported and its variable is configured in three steps.
            if (localSettings.UseSameFlowRate)
            {
                ImportInstruction(MethodFile, BlockNameForSameFlow, 1, "", instructionIndexInPhaseBlock++, 0f, new[] { "Flow rate", VariablePressureControl });                
            }
            else
            {
                ImportInstruction(DefaultFile, BlockNameForWashFlow, 1, "", instructionIndexInPhaseBlock++, 0f, new[] { VariablePressureControl });
                // Queued actions are applied between the steps so that each step acts on the
                // method as the previous one left it: the import, then the linear-flow flag, then
                // the default value.
                UpdateMethodWithQueuedActions();
                // The linear-flow flag is copied from the main "Flow rate" variable, so the wash
                // flow is expressed the same way as that variable.
                SetLinearFlowForVariable(VariableWashFlowRate, true, PhaseAPI.GetLinearFlowStatus("Flow rate"));
                UpdateMethodWithQueuedActions();
                UpdateVariableDefaultValue(VariableWashFlowRate, flowRate, localSettings.FlowRate.ToString());
            }
                     
            if (localSettings.Fill)
            {
                float lower_limit, higher_limit;
                int decimalCount;
                // Only higher_limit is used. With BufferPro and an upper system flow limit above
                // 30, for example 150, the BufferPro fill block is chosen; with a limit of 25, the
                // plain FillSystem block is used.
                PhaseAPI.GetParameterRange(InstructionSystemFlow, ParameterFlowRate, out lower_limit, out higher_limit, out decimalCount);
                if (PhaseAPI.BufferProStatus && higher_limit > LimitDifferenceBetweenHighAndLowFlowSystem)
                {
                    ImportInstruction(DefaultFile, BlockNameForFillSystemBufferPro, 1, "", instructionIndexInPhaseBlock++);
                }
                else
                {
                    ImportInstruction(DefaultFile, BlockNameForFillSystem, 1, "", instructionIndexInPhaseBlock++);
                }
            }

            // The fractionation counter restarts because the start-frac block below is filled from
            // its first position.
            instructionIndexInFractionationBlock = 1;

            // The stored width is used unless UseMinPeakWidthDefault is set, in which case
            // MinPeakWidthDefault replaces it. All three peak branches below read the same result.
            float peakFracMinPeakWidth = localSettings.FractionationData.PeakFractionationSettingsData.MinPeakWidth;
            if (localSettings.FractionationData.PeakFractionationSettingsData.UseMinPeakWidthDefault)
            {
                peakFracMinPeakWidth = localSettings.FractionationData.PeakFractionationSettingsData.MinPeakWidthDefault;
            }

            // The start-frac block first gets instruction 2 of every peak, fixed-volume and outlet
            // block except the ones this phase configures. The configured instructions then follow
            // at the next positions.
            if (localSettings.FractionationData.IsFracFractionation || localSettings.FractionationData.IsOutletFractionation)
            {
                ImportBlock(FractionationFileFrac1, BlockNameForStartFrac, "");
                instructionIndexInPhaseBlock++;
                if (hasFracPrimary)
                {
                    // Example: primary collector, peak mode, both collectors present. Primary peak
                    // is skipped, so primary frac goes to 1, secondary peak to 2, secondary frac
                    // to 3, outlet peak to 4 and outlet frac to 5. The primary instruction 3 then
                    // lands at 6, the peak settings at 7 and the peak frac at 8.
                    if (!(localSettings.FractionationData.IsFracFractionation && localSettings.FractionationData.IsFrac1 && localSettings.FractionationData.IsPeakFractionation))
                    {
                        ImportInstruction(FractionationFileFrac1, BlockNameForPeakFrac, 2, BlockNameForStartFrac, instructionIndexInFractionationBlock++);
                    }
                    if (!(localSettings.FractionationData.IsFracFractionation && localSettings.FractionationData.IsFrac1 && localSettings.FractionationData.IsFixedVolumeFractionation))
                    {
                        ImportInstruction(FractionationFileFrac1, BlockNameForFrac, 2, BlockNameForStartFrac, instructionIndexInFractionationBlock++);
                    }
                }
                if (hasFracSecondary)
                {
                    if (!(localSettings.FractionationData.IsFracFractionation && localSettings.FractionationData.IsFrac2 && localSettings.FractionationData.IsPeakFractionation))
                    {
                        ImportInstruction(FractionationFileFrac2, BlockNameForPeakFrac, 2, BlockNameForStartFrac, instructionIndexInFractionationBlock++);
                    }
                    if (!(localSettings.FractionationData.IsFracFractionation && localSettings.FractionationData.IsFrac2 && localSettings.FractionationData.IsFixedVolumeFractionation))
                    {
                        ImportInstruction(FractionationFileFrac2, BlockNameForFrac, 2, BlockNameForStartFrac, instructionIndexInFractionationBlock++);
                    }
                }
                // The outlet instructions are skipped only when the outlet is the destination and
                // the mode matches: peak mode for the peak block, and fixed volume or fixed outlet
                // for the plain block.
                if (!(localSettings.FractionationData.IsOutletFractionation && localSettings.FractionationData.IsPeakFractionation))
                {
                    ImportInstruction(FractionationFileFrac1, BlockNameForOutletPeakFrac, 2, BlockNameForStartFrac, instructionIndexInFractionationBlock++);
                }
                if (!(localSettings.FractionationData.IsOutletFractionation && (localSettings.FractionationData.IsFixedVolumeFractionation || localSettings.FractionationData.IsFixedOutletFractionation)))
                {
                    ImportInstruction(FractionationFileFrac1, BlockNameForOutletFrac, 2, BlockNameForStartFrac, instructionIndexInFractionationBlock++);
                }
            }

            // frac 1
            if (localSettings.FractionationData.IsFracFractionation && localSettings.FractionationData.IsFrac1)
            {
                // Instruction 3 of the primary frac block is imported whether the mode is fixed
                // volume, peak or both, and LastTubeReached fills its action variable. The
                // secondary branch imports no such instruction.
                ImportInstruction(FractionationFileFrac1, BlockNameForFrac, 3, BlockNameForStartFrac, instructionIndexInFractionationBlock++);
                UpdateVariableDefaultValueFromValueText(VariableFracLastTubeReached, localSettings.FractionationData.AdvancedFractionationSettingsData.LastTubeReached);
                // Fixed volume takes the tube type from FractionationDestination and the start
                // position from the advanced settings.
                if (localSettings.FractionationData.IsFixedVolumeFractionation)
                {
                    ImportInstruction(FractionationFileFrac1, BlockNameForFrac, 1, BlockNameForStartFrac, instructionIndexInFractionationBlock++);
                    UpdateVariableDefaultValueFromValueText(VariableFracTubeType, localSettings.FractionationData.FractionationDestination);
                    UpdateVariableDefaultValue(VariableFracVolume, localSettings.FractionationData.FixedFractionationVolume, localSettings.FractionationData.FixedFractionationVolume.ToString());
                    UpdateVariableDefaultValueFromValueText(VariableFracStartPosition, localSettings.FractionationData.AdvancedFractionationSettingsData.StartPosition);
                }
                // The peak-settings instruction goes in before the peak frac instruction. Both the
                // peak and the fixed-volume start positions take the same StartPosition text.
                if (localSettings.FractionationData.IsPeakFractionation)
                {
                    ImportInstruction(FractionationFileFrac1, BlockNameForPeakFracSettings, 1, BlockNameForStartFrac, instructionIndexInFractionationBlock++);
                    ImportInstruction(FractionationFileFrac1, BlockNameForPeakFrac, 1, BlockNameForStartFrac, instructionIndexInFractionationBlock++);
                    UpdateVariableDefaultValueFromValueText(VariablePeakFracTubeType, localSettings.FractionationData.PeakFractionationDestination);
                    UpdateVariableDefaultValue(VariablePeakFracVolume, localSettings.FractionationData.PeakFractionationVolume, localSettings.FractionationData.PeakFractionationVolume.ToString());
                    UpdateVariableDefaultValueFromValueText(VariablePeakFracStartPosition, localSettings.FractionationData.AdvancedFractionationSettingsData.StartPosition);
                    UpdateVariableDefaultValueFromValueText(VariablePeakFracSource, localSettings.FractionationData.PeakFractionationSettingsData.Signal);
                    UpdateVariableDefaultValueFromValueText(VariablePeakFracMode, localSettings.FractionationData.PeakFractionationSettingsData.Mode);
                    UpdateVariableDefaultValue(VariablePeakFracMinPeakWidth, peakFracMinPeakWidth);
                    UpdateVariableDefaultValue(VariablePeakFracStartLevel, localSettings.FractionationData.PeakFractionationSettingsData.StartLevel, localSettings.FractionationData.PeakFractionationSettingsData.StartLevel.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracStartSlope, localSettings.FractionationData.PeakFractionationSettingsData.StartSlope, localSettings.FractionationData.PeakFractionationSettingsData.StartSlope.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracEndLevel, localSettings.FractionationData.PeakFractionationSettingsData.EndLevel, localSettings.FractionationData.PeakFractionationSettingsData.EndLevel.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracEndSlope, localSettings.FractionationData.PeakFractionationSettingsData.EndSlope, localSettings.FractionationData.PeakFractionationSettingsData.EndSlope.ToString());                 
                }
            }
            else if (localSettings.FractionationData.IsFracFractionation && localSettings.FractionationData.IsFrac2) // frac 2
            {
                if (localSettings.FractionationData.IsFixedVolumeFractionation)
                {
                    // Only the volume is written here, through VariableFracVolume2. No tube type
                    // or start position is set for the second collector.
                    ImportInstruction(FractionationFileFrac2, BlockNameForFrac, 1, BlockNameForStartFrac, instructionIndexInFractionationBlock++);
                    UpdateVariableDefaultValue(VariableFracVolume2, localSettings.FractionationData.FixedFractionationVolume, localSettings.FractionationData.FixedFractionationVolume.ToString());
                }
                if (localSettings.FractionationData.IsPeakFractionation)
                {
                    // The peak-settings instruction comes from the primary file even on the
                    // second-collector path. The peak frac instruction comes from the secondary
                    // file.
                    ImportInstruction(FractionationFileFrac1, BlockNameForPeakFracSettings, 1, BlockNameForStartFrac, instructionIndexInFractionationBlock++);
                    ImportInstruction(FractionationFileFrac2, BlockNameForPeakFrac, 1, BlockNameForStartFrac, instructionIndexInFractionationBlock++);
                    UpdateVariableDefaultValue(VariablePeakFracVolume2, localSettings.FractionationData.PeakFractionationVolume, localSettings.FractionationData.PeakFractionationVolume.ToString());
                    UpdateVariableDefaultValueFromValueText(VariablePeakFracSource, localSettings.FractionationData.PeakFractionationSettingsData.Signal);
                    UpdateVariableDefaultValueFromValueText(VariablePeakFracMode, localSettings.FractionationData.PeakFractionationSettingsData.Mode);
                    UpdateVariableDefaultValue(VariablePeakFracMinPeakWidth, peakFracMinPeakWidth);
                    UpdateVariableDefaultValue(VariablePeakFracStartLevel, localSettings.FractionationData.PeakFractionationSettingsData.StartLevel, localSettings.FractionationData.PeakFractionationSettingsData.StartLevel.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracStartSlope, localSettings.FractionationData.PeakFractionationSettingsData.StartSlope, localSettings.FractionationData.PeakFractionationSettingsData.StartSlope.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracEndLevel, localSettings.FractionationData.PeakFractionationSettingsData.EndLevel, localSettings.FractionationData.PeakFractionationSettingsData.EndLevel.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracEndSlope, localSettings.FractionationData.PeakFractionationSettingsData.EndSlope, localSettings.FractionationData.PeakFractionationSettingsData.EndSlope.ToString());
                }
            }            
            else if (localSettings.FractionationData.IsOutletFractionation) // outlet frac and peak frac
            {
                // For example, fixed outlet without fixed volume gives a maximum of 1 fraction and
                // a volume of 20000. Fixed volume alone gives MaxNumberOfFractions, which is 9
                // unless changed, and FixedFractionationVolume.
                if (localSettings.FractionationData.IsFixedVolumeFractionation || localSettings.FractionationData.IsFixedOutletFractionation)
                {
                    ImportInstruction(FractionationFileFrac1, BlockNameForOutletFrac, 1, BlockNameForStartFrac, instructionIndexInFractionationBlock++);
                    // The outlet start position comes from FractionationDestination, not from the
                    // advanced StartPosition text.
                    UpdateVariableDefaultValueFromValueText(VariableOutletFracStartPosition, localSettings.FractionationData.FractionationDestination);
                    if (localSettings.FractionationData.IsFixedOutletFractionation)
                    {
                        UpdateVariableDefaultValue(VariableOutletFracMaxNoOfFractions, MaxNoOfFractionsForFixedOutlet, MaxNoOfFractionsForFixedOutlet.ToString());
                    }
                    else
                    {
                        UpdateVariableDefaultValue(VariableOutletFracMaxNoOfFractions, localSettings.FractionationData.AdvancedFractionationSettingsData.MaxNumberOfFractions, localSettings.FractionationData.AdvancedFractionationSettingsData.MaxNumberOfFractions.ToString());
                    }

                    if (localSettings.FractionationData.IsFixedVolumeFractionation)
                    {
                        UpdateVariableDefaultValue(VariableOutletFracVolume, localSettings.FractionationData.FixedFractionationVolume, localSettings.FractionationData.FixedFractionationVolume.ToString());
                    }
                    else
                    {
                        UpdateVariableDefaultValue(VariableOutletFracVolume, LimitMaxValueForOutletFractionation, LimitMaxValueForOutletFractionation.ToString());
                    }                    
                }
                // Outlet peak fractionation follows the same pattern, taking its start position
                // from PeakFractionationDestination. The fixed-outlet cap of 1 applies here as
                // well.
                if (localSettings.FractionationData.IsPeakFractionation)
                {
                    ImportInstruction(FractionationFileFrac1, BlockNameForPeakFracSettings, 1, BlockNameForStartFrac, instructionIndexInFractionationBlock++);
                    ImportInstruction(FractionationFileFrac1, BlockNameForOutletPeakFrac, 1, BlockNameForStartFrac, instructionIndexInFractionationBlock++);
                    UpdateVariableDefaultValueFromValueText(VariableOutletPeakFracStartPosition, localSettings.FractionationData.PeakFractionationDestination);
                    if (localSettings.FractionationData.IsFixedOutletFractionation)
                    {
                        UpdateVariableDefaultValue(VariableOutletPeakFracMaxNoOfFractions, MaxNoOfFractionsForFixedOutlet, MaxNoOfFractionsForFixedOutlet.ToString());
                    }
                    else
                    {
                        UpdateVariableDefaultValue(VariableOutletPeakFracMaxNoOfFractions, localSettings.FractionationData.AdvancedFractionationSettingsData.MaxNumberOfFractions, localSettings.FractionationData.AdvancedFractionationSettingsData.MaxNumberOfFractions.ToString());
                    }
                    UpdateVariableDefaultValue(VariableOutletPeakFracVolume, localSettings.FractionationData.PeakFractionationVolume, localSettings.FractionationData.PeakFractionationVolume.ToString());
                    UpdateVariableDefaultValueFromValueText(VariablePeakFracSource, localSettings.FractionationData.PeakFractionationSettingsData.Signal);
                    UpdateVariableDefaultValueFromValueText(VariablePeakFracMode, localSettings.FractionationData.PeakFractionationSettingsData.Mode);
                    UpdateVariableDefaultValue(VariablePeakFracMinPeakWidth, peakFracMinPeakWidth);
                    UpdateVariableDefaultValue(VariablePeakFracStartLevel, localSettings.FractionationData.PeakFractionationSettingsData.StartLevel, localSettings.FractionationData.PeakFractionationSettingsData.StartLevel.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracStartSlope, localSettings.FractionationData.PeakFractionationSettingsData.StartSlope, localSettings.FractionationData.PeakFractionationSettingsData.StartSlope.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracEndLevel, localSettings.FractionationData.PeakFractionationSettingsData.EndLevel, localSettings.FractionationData.PeakFractionationSettingsData.EndLevel.ToString());
                    UpdateVariableDefaultValue(VariablePeakFracEndSlope, localSettings.FractionationData.PeakFractionationSettingsData.EndSlope, localSettings.FractionationData.PeakFractionationSettingsData.EndSlope.ToString());
                }
            }

            // A fixed-volume wash imports only the Wash block and its volume. Everything else goes
            // to the conditional wash block.
            if (localSettings.FixedVolumeWash)
            {
                ImportBlock(DefaultFile, BlockNameForWash);
                UpdateVariableDefaultValue(VariableWashVolume, localSettings.FixedWashVolume, localSettings.FixedWashVolume.ToString());
            }
            else
            {
                // The conditional block is added to the phase and counted. Then the block named by
                // VariableDelayBeforeWashWatch is imported inside it.
                ImportBlock(DefaultFile, BlockNameForConditional);
                instructionIndexInPhaseBlock++;
                ImportBlock(DefaultFile, VariableDelayBeforeWashWatch, BlockNameForConditional);

                // The watch instructions go to fixed positions 2 and 3 inside the conditional
                // block instead of using a counter. Instruction 3, common to both types, is added
                // to the phase block at the phase counter.
                if (ListEntryUVLessThan.Equals(localSettings.ConditionalWashType))
                {
                    ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 4, BlockNameForConditional, 2);
                    ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 3, "", instructionIndexInPhaseBlock++);
                    // UV less than sets the threshold and the maximum volume. Stable UV sets the
                    // maximum volume, the stable time and the accepted fluctuation.
                    UpdateVariableDefaultValue(VariableUVLessThan, localSettings.UVTreshold, localSettings.UVTreshold.ToString());
                    UpdateVariableDefaultValue(VariableMaxWashVolume, localSettings.MaxWashVolume, localSettings.MaxWashVolume.ToString());
                }
                else if (ListEntryUVStable.Equals(localSettings.ConditionalWashType))
                {
                    ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 1, BlockNameForConditional, 2);
                    ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 2, BlockNameForConditional, 3);
                    ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 3, "", instructionIndexInPhaseBlock++);
                    UpdateVariableDefaultValue(VariableMaxWashVolume, localSettings.MaxWashVolume, localSettings.MaxWashVolume.ToString());
                    UpdateVariableDefaultValue(VariableStableSignal, localSettings.StabilityTime, localSettings.StabilityTime.ToString());
                    UpdateVariableDefaultValue(VariableDeltaBaseUV, localSettings.UVFluctuation, localSettings.UVFluctuation.ToString());
                }
            }

            // When IncludeFractionationStop is false, no stop block is added at the end of the
            // phase.
            if (localSettings.FractionationData.IncludeFractionationStop)
            {
                // The closing stop block is added for active or continued fractionation, with its
                // fractionation counter restarted at 1.
                if (localSettings.FractionationData.IsFracFractionation || localSettings.FractionationData.IsOutletFractionation || localSettings.FractionationData.IsContinueOngoingFractionation)
                {
                    ImportBlock(FractionationFileFrac1, BlockNameForStopFrac);
                    instructionIndexInPhaseBlock++;
                    instructionIndexInFractionationBlock = 1;
                }
                // Stop instructions for a collector are added only when that collector is enabled.
                // In peak mode the peak stop comes before the fixed-volume stop.
                if (localSettings.FractionationData.IsFracFractionation && localSettings.FractionationData.IsFrac1 && hasFracPrimary)
                {
                    if (localSettings.FractionationData.IsPeakFractionation)
                    {
                        ImportInstruction(FractionationFileFrac1, BlockNameForPeakFrac, 2, BlockNameForStopFrac, instructionIndexInFractionationBlock++);
                    }
                    if (localSettings.FractionationData.IsFixedVolumeFractionation)
                    {
                        ImportInstruction(FractionationFileFrac1, BlockNameForFrac, 2, BlockNameForStopFrac, instructionIndexInFractionationBlock++);
                    }
                }
                else if (localSettings.FractionationData.IsFracFractionation && localSettings.FractionationData.IsFrac2 && hasFracSecondary)
                {
                    if (localSettings.FractionationData.IsPeakFractionation)
                    {
                        ImportInstruction(FractionationFileFrac2, BlockNameForPeakFrac, 2, BlockNameForStopFrac, instructionIndexInFractionationBlock++);
                    }
                    if (localSettings.FractionationData.IsFixedVolumeFractionation)
                    {
                        ImportInstruction(FractionationFileFrac2, BlockNameForFrac, 2, BlockNameForStopFrac, instructionIndexInFractionationBlock++);
                    }
                }
                else if (localSettings.FractionationData.IsOutletFractionation)
                {
                    if (localSettings.FractionationData.IsPeakFractionation)
                    {
                        ImportInstruction(FractionationFileFrac1, BlockNameForOutletPeakFrac, 2, BlockNameForStopFrac, instructionIndexInFractionationBlock++);
                    }                    
                    if (localSettings.FractionationData.IsFixedVolumeFractionation || localSettings.FractionationData.IsFixedOutletFractionation)
                    {
                        ImportInstruction(FractionationFileFrac1, BlockNameForOutletFrac, 2, BlockNameForStopFrac, instructionIndexInFractionationBlock++);
                    }
                }
                else if (localSettings.FractionationData.IsContinueOngoingFractionation)
                {
                    // Continuing an ongoing fractionation stops the same set as the opening stop
                    // block: each present collector's peak and fixed-volume blocks, then both
                    // outlet blocks.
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
            }            
            // The final call applies the imports and default values queued since the last flush.
            UpdateMethodWithQueuedActions();
        }

        /// <summary>
        /// With useUniqueExtension set, UniqueExtension is appended to the name before the lookup,
        /// so for example "Flow rate" is looked up with that suffix; otherwise the name is used
        /// unchanged.
        /// </summary>
        internal object GetMethodParameterReadableValue(string variableName, bool useUniqueExtension)
        {
            if (useUniqueExtension)
            {
                return PhaseAPI.GetMethodParameterReadableValue(variableName + UniqueExtension);
            }
            return PhaseAPI.GetMethodParameterReadableValue(variableName);
        }        
        #endregion
    }
}

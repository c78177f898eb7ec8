namespace CydaTra.UNICORN.HIC.PhaseProperties.ElutionProperty
{
    using System;
    using System.Collections.Generic;
    using System.Collections.Specialized;
    using System.ComponentModel;
    using System.Resources;
    using System.Windows.Forms;

    using CydaTra.UNICORN.API;
    using CydaTra.UNICORN.API.PhaseAPI;
    using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;

    internal class ElutionPropertyControlHandler : PhasePropertyControlHandler
    {
        #region Private fields

        #endregion

        #region Public fields

        /// <summary>
        /// The name of the file with definitions of blocks and instructions for gradient elution.
        /// </summary>
        public const string GradientFile = "ElutionBlocks";

        /// <summary>
        /// The name of the file with definitions of instructions for fractionation (1st fraction collector).
        /// </summary>
        public const string FractionationFileFrac1 = "FractionationBlocksForElutionFrac1";

        /// <summary>
        /// The name of the file with definitions of instructions for fractionation (2nd fraction collector).
        /// </summary>
        public const string FractionationFileFrac2 = "FractionationBlocksForElutionFrac2";

        /// <summary>
        /// The name of the file with definitions of blocks for method settings.
        /// </summary>
        public const string MethodFile = "MethodSettingsBlocks";

        /// <summary>
        /// The name of the block containing the instructions for setting the inlets A and B when they are not to be elution specific.
        /// </summary>
        public const string BlockNameForSameInlets = "Inlets";

        /// <summary>
        /// The name of the block containing the instructions for setting the inlets A and B when they are elution specific.
        /// </summary>
        public const string BlockNameForElInlets = "ElInlets";

        /// <summary>
        /// The name of the block containing the instructions for setting the flow rate when it is not to be elution specific.
        /// </summary>
        public const string BlockNameForSameFlow = "FlowRate";

        /// <summary>
        /// The name of the block containing the instructions for setting the flow rate when it is elution specific.
        /// </summary>
        public const string BlockNameForElFlow = "ElFlow";

        /// <summary>
        /// The name of the block containing the instructions for fill system.
        /// </summary>
        public const string BlockNameForFillSystem = "FillSystem";

        /// <summary>
        /// The name of the block containing the instructions for BufferPro with high/low flow system.
        /// </summary>
        public const string BlockNameForFillSystemBufferPro = "Fill System for BufferPro (Elution)";

        /// <summary>
        /// The name of the block containing the instructions for set flow direction.
        /// </summary>
        public const string BlockNameForFlowDirection = "Set flow direction";

        /// <summary>
        /// The name of the block for isocratic elution.
        /// </summary>
        public const string BlockNameForIsocratic = "Isocratic";

        /// <summary>
        /// The name of the block containing the instructions for isocratic elution.
        /// </summary>
        public const string BlockNameForIsocraticInstructions = "IsocraticInstructions";

        /// <summary>
        /// The name of the block containing the instructions for a gradient.
        /// </summary>
        public const string BlockNameForGradient = "Gradient";

        /// <summary>
        /// The name of the block containing the instructions for a basic linear gradient (basic mode).
        /// </summary>
        public const string BlockNameForGradientBasic = "Linear gradient";

        /// <summary>
        /// The name of the block containing the instructions for a single step gradient (basic mode).
        /// </summary>
        public const string BlockNameForSingleStepGradient = "Single step gradient";

        /// <summary>
        /// The name of the block containing the instructions for a gradient segment in the advanced mode.
        /// </summary>
        public const string BlockNameForGradientSegment = "Gradient segment";

        /// <summary>
        /// The name of the block containing the instructions for finalizing gradient.
        /// </summary>
        public const string BlockNameForGradientDelay = "Finalize Gradient";

        /// <summary>
        /// The name of the block containing the instructions for delayed start of fractionation after "Isocratic elution" phase.
        /// </summary>
        public const string BlockNameForFracDelay = "Delay fractionation";

        /// <summary>
        /// The name of the block that contains the start instructions for the fractionation in this phase.
        /// </summary>
        public const string BlockNameForStartFrac = "Start frac (Elution)";

        /// <summary>
        /// The name of the block containing the instructions for fractionation.
        /// </summary>
        public const string BlockNameForFrac = "Fractionation";

        /// <summary>
        /// The name of the block containing the instructions for peak fractionation.
        /// </summary>
        public const string BlockNameForPeakFrac = "PeakFractionation";

        /// <summary>
        /// The name of the block containing the instructions for fractionation in outlet valve.
        /// </summary>
        public const string BlockNameForOutletFrac = "OutletFractionation";

        /// <summary>
        /// The name of the block containing the instructions for peak fractionation in outlet valve.
        /// </summary>
        public const string BlockNameForOutletPeakFrac = "OutletPeakFractionation";

        /// <summary>
        /// The name of the block that contains the stop instructions for the fractionation in this phase.
        /// </summary>
        public const string BlockNameForStopFrac = "Stop frac (Elution)";

        /// <summary>
        /// The name of the block containing the instructions for peak fractionation settings.
        /// </summary>
        public const string BlockNameForPeakFracSettings = "PeakFractionationSettings";

        /// <summary>
        /// The name of the block containing the instructions for flow rate.
        /// </summary>
        public const string BlockNameForFlowRate = "FlowRate";

        /// <summary>
        /// The name of the block containing the instructions for inlets.
        /// </summary>
        public const string BlockNameForInlets = "Inlets";

        /// <summary>
        /// The name of the block containing the instructions for pressure control.
        /// </summary>
        public const string BlockNameForPressureControl = "PressureControl";

        /// <summary>
        /// The name of the variable in instructions which decides whether the properties ColumnOrificeW1, ColumnOrificeW2, ColumnDiameter, ColumnLength affect the linear and volumetric flow rates.
        /// </summary>
        public const string VariableColumn = "Column";

        /// <summary>
        /// The name of the variable in instructions which decides the column position. Valid values are: Up flow, Down flow.
        /// </summary>
        public const string VariableColumnPosition = "Column position";

        /// <summary>
        /// The name of the variable in instructions which decides whether the flow rate is controlled via pressure or not.
        /// </summary>
        public const string VariablePressureControl = "Pressure control";

        /// <summary>
        /// The name of the variable in instructions which contains the flow rate.
        /// </summary>
        public const string VariableFlowRate = "Flow rate";

        /// <summary>
        /// The name of the variable in instructions which contains the elution specific flow rate.
        /// </summary>
        public const string VariableElFlowRate = "Flow rate (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains inlet A.
        /// </summary>
        public const string VariableInletA = "Inlet A";

        /// <summary>
        /// The name of the variable in instructions which contains inlet B.
        /// </summary>
        public const string VariableInletB = "Inlet B";

        /// <summary>
        /// The name of the variable in instructions which contains the elution specific inlet A.
        /// </summary>
        public const string VariableElInletA = "Inlet A (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the elution specific inlet B.
        /// </summary>
        public const string VariableElInletB = "Inlet B (Elution)";

        /// <summary>
        /// The name of the variable in instructions which indicates whether the flow direction is to be the same as the linear driection, or the opposite
        /// </summary>
        public const string VariableFlowDirection = "Flow direction (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the percent B for isocratic elution.
        /// </summary>
        public const string VariableIsocraticPercB = "Percent B (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the length of the isocratic elution.
        /// </summary>
        public const string VariableLenghtOfIsocraticElution = "Isocratic elution length";

        /// <summary>
        /// The name of the variable in instructions which contains the percent B at the beginning of an optional isocratic elution phase before the gradient elution phase.
        /// </summary>
        public const string VariableStartAtPercB = "Percent B (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the percent B at the end of the gradient elution.
        /// </summary>
        public const string VariableTargetPercB = "Gradient target (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the gradient length..
        /// </summary>
        public const string VariableGradientLength = "Gradient length (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the percent B at the end of a gradient segment in a multi-segment gradient.
        /// </summary>
        public const string VariableGradientPercBForGradientSegment = "Gradient target for elution segment";

        /// <summary>
        /// The name of the variable in instructions which contains the gradient segment length to be used in a multi-segment gradient.
        /// </summary>
        public const string VariableLengthOfGradientSegment = "Length of elution gradient segment";

        /// <summary>
        /// The name of the variable in instructions which contains the gradient segment length to be used in a multi-segment step gradient.
        /// </summary>
        public const string VariableEndBlockGradientSegment = "Length of elution segment";

        /// <summary>
        /// The name of the variable in instructions which contains the gradient segment length in a single-step gradient.
        /// </summary>
        public const string VariableSingleStepGradientLength = "Length of elution step gradient";

        /// <summary>
        /// The name of the variable in instructions which contains the percent B at the end of a single-step gradient.
        /// </summary>
        public const string VariableSingleStepGradientPercB = "Percent B for step gradient (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the volume in the Finalize gradient block.
        /// </summary>
        public const string VariableGradientDelayVolume = "Finalize gradient volume";

        /// <summary>
        /// The name of the variable in instructions which contains the delay fractionation volume in the Delay fractionation block.
        /// </summary>
        public const string VariableFractionationDelayVolume = "Delay fractionation with";

        /// <summary>
        /// The name of the variable in instructions which contains the fraction volume (volume to be pumpedoted before switching to a new tube).
        /// </summary>
        public const string VariableFracVolume = "Frac volume (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the fraction volume (volume to be pumpedoted before switching to a new tube).
        /// </summary>
        public const string VariableFracVolume2 = "Frac volume (Elution) frac 2";

        /// <summary>
        /// The name of the variable in instructions which contains the type of tube to be used for fractionation.
        /// </summary>
        public const string VariableFracTubeType = "Frac tube type (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the start position for the fractionation.
        /// </summary>
        public const string VariableFracStartPosition = "Frac start position (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the flag that determines whether to start a new tube after the last one is filled up
        /// or wrap to the primary tube.
        /// </summary>
        public const string VariableFracLastTubeReached = "Last tube filled action (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the fraction volume which may be different from the fixed fraction volume).
        /// </summary>
        public const string VariablePeakFracVolume = "Peak frac volume (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the fraction volume which may be different from the fixed fraction volume).
        /// </summary>
        public const string VariablePeakFracVolume2 = "Peak frac volume (Elution) frac 2";

        /// <summary>
        /// The name of the variable in instructions which contains the type of tube to be used for peak fractionation.
        /// </summary>
        public const string VariablePeakFracTubeType = "Peak frac tube type (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the start position for peak fractionation.
        /// </summary>
        public const string VariablePeakFracStartPosition = "Peak frac start position (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the fraction volume for fractionation in outlet valve.
        /// </summary>
        public const string VariableOutletFracVolume = "Outlet frac volume (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the start position for fractionation in outlet valve.
        /// </summary>
        public const string VariableOutletFracStartPosition = "Outlet frac start position (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the maximum number of fractions for fractionation in outlet valve.
        /// </summary>
        public const string VariableOutletFracMaxNoOfFractions = "Outlet frac max no of frac (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the fraction volume for peak fractionation in outlet valve.
        /// </summary>
        public const string VariableOutletPeakFracVolume = "Outlet peak frac volume (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the start position for peak fractionation in outlet valve.
        /// </summary>
        public const string VariableOutletPeakFracStartPosition = "Outlet peak frac start position (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the maximum number of fractions for peak fractionation in outlet valve.
        /// </summary>
        public const string VariableOutletPeakFracMaxNoOfFractions = "Outlet peak frac max no of frac (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the source for peak fractionation (UV or analog).
        /// </summary>
        public const string VariablePeakFracSource = "Peak frac source (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the mode for peak fractionation (peak or threshold).
        /// </summary>
        public const string VariablePeakFracMode = "Peak frac mode (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the minimum peak width for peak fractionation.
        /// </summary>
        public const string VariablePeakFracMinPeakWidth = "Peak frac min peak width (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the start level for peak fractionation.
        /// </summary>
        public const string VariablePeakFracStartLevel = "Peak frac start level (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the end level for peak fractionation.
        /// </summary>
        public const string VariablePeakFracEndLevel = "Peak frac end level (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the start slope for peak fractionation.
        /// </summary>
        public const string VariablePeakFracStartSlope = "Peak frac start slope (Elution)";

        /// <summary>
        /// The name of the variable in instructions which contains the end slope for peak fractionation.
        /// </summary>
        public const string VariablePeakFracEndSlope = "Peak frac end slope (Elution)";

        /// <summary>
        /// Contains the Method design instruction name for the system flow definition
        /// </summary>
        public const string InstructionSystemFlow = "System flow";

        /// <summary>
        /// Contains the instruction name for the UV parameter definition
        /// </summary>
        public const string InstructionWatchParametersUV = "WatchParametersUV";

        /// <summary>
        /// Contains the instruction name for the pH parameter definition
        /// </summary>
        public const string InstructionWatchParametersPh = "Watch parameters pH";

        /// <summary>
        /// Contains the instruction name for fractionation
        /// </summary>
        public const string InstructionFrac = "Fractionation";

        /// <summary>
        /// Contains the instruction name for fractionation in second frac sub system
        /// </summary>
        public const string InstructionFracSecondary = "Fractionation frac 2";

        /// <summary>
        /// Contains the instruction name for fractionation last tube filled
        /// </summary>
        public const string InstructionLastTubeFilled = "Last tube filled";

        /// <summary>
        /// Contains the instruction name for peak fractionation
        /// </summary>
        public const string InstructionPeakFrac = "Peak Fractionation";

        /// <summary>
        /// Contains the instruction name for the peak fractionation parameter definition
        /// </summary>
        public const string InstructionPeakFracParametersUV = "Peak fractionation parameters";

        /// <summary>
        /// Contains the instruction name for the peak fractionation parameter definition with analog source
        /// </summary>
        public const string InstructionPeakFracParametersAnalog = "Peak frac parameters analog in";

        /// <summary>
        /// Contains the instruction name for outlet fractionation parameter definition
        /// </summary>
        public const string InstructionOutletFrac = "Fractionation in outlet valve";

        /// <summary>
        /// Contains the instruction name for peak outlet fractionation
        /// </summary>
        public const string InstructionOutletPeakFrac = "Peak frac in outlet valve";

        /// <summary>
        /// Contains the instruction name for the inlet A definition
        /// </summary>
        public const string InstructionInletA = "Inlet A";

        /// <summary>
        /// Contains the instruction name for the inlet B definition
        /// </summary>
        public const string InstructionInletB = "Inlet B";

        /// <summary>
        /// Contains the instruction name for the sample inlet definition
        /// </summary>
        public const string InstructionSampleInlet = "Sample inlet";

        /// <summary>
        /// Contains the instruction name for the column position definition
        /// </summary>
        public const string InstructionColumnPosition = "Column position";

        /// <summary>
        /// Contains the instruction name for the gradient start
        /// </summary>
        public const string InstructionGradient = "Gradient";

        /// <summary>
        /// Contains the instruction name for the flow rate definition
        /// </summary>
        public const string ParameterFlowRate = "Flow rate";

        /// <summary>
        /// Contains the parameter name for the delta baseUV definition
        /// </summary>
        public const string ParameterDeltaBaseUV = "Accepted fluctuation (+/-)";

        /// <summary>
        /// Contains the parameter name for the delta basePh definition
        /// </summary>
        public const string ParameterDeltaBasePh = "Accepted fluctuation (+/-)";

        /// <summary>
        /// Contains the parameter name for the peak fractionation parameter definition
        /// </summary>
        public const string ParameterFracVolume = "Fraction size";

        /// <summary>
        /// Contains the parameter name for fractionation definition
        /// </summary>
        public const string ParameterFracTubeType = "Tube type";

        /// <summary>
        /// Contains the parameter name for fractionation definition
        /// </summary>
        public const string ParameterFracStartPosition = "Start position";

        /// <summary>
        /// Contains the parameter name for fractionation definition
        /// </summary>
        public const string ParameterFracLastTubeFilled = "Action";

        /// <summary>
        /// Contains the parameter name for the peak fractionation
        /// </summary>
        public const string ParameterPeakFracVolume = "Fraction size";

        /// <summary>
        /// Contains the parameter name for the peak width
        /// </summary>
        public const string ParameterPeakFracParametersUVMinPeakWidth = "Minimum peak width";

        /// <summary>
        /// Contains the parameter name for the start level
        /// </summary>
        public const string ParameterPeakFracParametersUVStartLevel = "Start level";

        /// <summary>
        /// Contains the parameter name for the start slope
        /// </summary>
        public const string ParameterPeakFracParametersUVStartSlope = "Start slope";

        /// <summary>
        /// Contains the parameter name for the end level
        /// </summary>
        public const string ParameterPeakFracParametersUVEndLevel = "End level";

        /// <summary>
        /// Contains the parameter name for the end slope
        /// </summary>
        public const string ParameterPeakFracParametersUVEndSlope = "End slope";

        /// <summary>
        /// Contains the parameter name for the mode
        /// </summary>
        public const string ParameterPeakFracParametersUVMode = "Mode";

        /// <summary>
        /// Contains the parameter name for fractionation in outlet valve definition
        /// </summary>
        public const string ParameterOutletFracVolume = "Fraction size / outlet";

        /// <summary>
        /// Contains the parameter name for peak fractionation in outlet valve definition
        /// </summary>
        public const string ParameterOutletPeakFracVolume = "Fraction size / outlet";

        /// <summary>
        /// Contains the parameter name for fractionation in outlet valve definition
        /// </summary>
        public const string ParameterOutletFracStartPosition = "Start position";

        /// <summary>
        /// Contains the parameter name for fractionation in outlet valve definition
        /// </summary>
        public const string ParameterOutletFracMaxNo = "Max no of fractions";

        /// <summary>
        /// Contains the parameter name for the inlet valve definition
        /// </summary>
        public const string ParameterValvePosition = "Position";

        /// <summary>
        /// Contains the parameter name for the gradient target definition
        /// </summary>
        public const string ParameterGradientTarget = "Target";

        /// <summary>
        /// Contains the parameter name for the gradient length definition
        /// </summary>
        public const string ParameterGradientLength = "Length";

        /// <summary>
        /// The value text of the column up flow parameter.
        /// </summary>
        public const string ParameterValueColumnUpflow = "Up flow";

        /// <summary>
        /// The value text of the fraction collector volume base unit.
        /// </summary>
        public const string ParameterValueFracBaseVolume = "Volume";

        /// <summary>
        /// The length which is always set for step gradients (0 CV, which can also be set as 0 ml)
        /// </summary>
        public const float LengthOfStepSegment = 0.0f; //CV

        /// <summary>
        /// The default value of the finalize gradient volume 25.
        /// </summary>
        public const float FinalizeGradientVolume25 = 2.0f;

        /// <summary>
        /// The default value of the finalize gradient volume 25/-Buffer Pro.
        /// </summary>
        public const float FinalizeGradientVolume25BufferPro = 7.0f;

        /// <summary>
        /// The default value of the finalize gradient volume 150.
        /// </summary>
        public const float FinalizeGradientVolume150 = 5.0f;

        /// <summary>
        /// The default value of the finalize gradient volume 150/-Buffer Pro.
        /// </summary>
        public const float FinalizeGradientVolume150BufferPro = 10.0f;

        /// <summary>
        /// The maximum number of fractions in each outlet fractionation event when using fixed outlet fractionation, i.e. it is always set to 1.
        /// </summary>
        public const float MaxNoOfFractionsForFixedOutlet = 1.0f;

        /// <summary>
        /// The limiter: default min value of the end block of the gradient segment in the table.
        /// </summary>
        public const float LimitMinValueForEndBlock = 0.0f;

        /// <summary>
        /// The limiter: default max value of the end block of the gradient segment in the table.
        /// </summary>
        public const float LimitMaxValueForEndBlock = 999999f;

        /// <summary>
        /// The limiter: default max value for outlet fractionation (fraction size when fractionation in outlet is used).
        /// </summary>
        public const float LimitMaxValueForOutletFractionation = 20000f;

        /// <summary>
        /// The limiter: if difference between high flow and low flow for a system is greater than this value it is considered a high/low flow system
        /// </summary>
        public const float LimitDifferenceBetweenHighAndLowFlowSystem = 30f;

        /// <summary>
        /// The limiter: unit linear flow.
        /// </summary>
        public const string UnitLinearFlowRate = "cm/h";

        /// <summary>
        /// The limiter: unit volumetric flow.
        /// </summary>
        public const string UnitVolumetricFlowRate = "ml/min";

        /// <summary>
        /// The string for the message caption
        /// </summary>
        public const string StringForMessageCaption = "Method Editor";

        /// <summary>
        /// Contains the string that when adjusted parameter values
        /// </summary>
        public const string StringForAdjustedNumberMessage =
            "The phase {0} had one or more parameter values that were higher than the maximum allowed value in the new base unit. These values have been adjusted to the maximum allowed value";

        /// <summary>
        /// Contains the list name for the Linear gradient type entry
        /// </summary>
        public const string ListEntryLinearGradient = "Linear";

        /// <summary>
        /// Contains the list name for the Step gradient type entry
        /// </summary>
        public const string ListEntryStepGradient = "Step";

        /// <summary>
        /// Contains the list name for the Step with fill gradient type entry
        /// </summary>
        public const string ListEntryStepGradientWithFill = "Step with fill";

        /// <summary>
        /// Display names matched exactly against the system components in IncludedComponents.
        /// </summary>
        public const string ComponentFracPrimary = "Fraction collector";
        public const string ComponentFracSecondary = "Fraction collector 2 (F9-R)";

        /// <summary>
        /// Components
        /// </summary>
        public List<ComponentTypeInfo> Components;

        /// <summary>
        /// If system has fraction collector
        /// </summary>
        public bool hasFracPrimary = false;

        /// <summary>
        /// If system has second fraction collector
        /// </summary>
        public bool hasFracSecondary = false;

        /// <summary>
        /// Width of table with gradient segments.
        /// </summary>
        public const int WidthOfGradientTable = 309;

        /// <summary>
        /// Width of scroll bar of table with gradient segments.
        /// </summary>
        public const int WidthOfScrollBar = 17;

        /// <summary>
        /// Number of rows visible in the table at any time.
        /// </summary>
        public const int NumberOfRowsVisibleInTable = 4;

        #endregion

        #region Properties
        /// <summary>
        /// Null if the attached control does not implement IElutionPropertyControl, so the members
        /// that use it expect an elution control.
        /// </summary>
        private IElutionPropertyControl Control { get { return this.PropertyControl as IElutionPropertyControl; } }
        #endregion

        #region Public methods

        /// <summary>
        /// Performs additional initializations after the parent class is initialized.
        /// </summary>
        protected override void AdditionalInit()
        {
        }


        /// <summary>
        /// Sets the collector flags from the enabled state of the components whose display names
        /// match exactly. A component that is missing leaves its flag as it was, false unless set
        /// by an earlier call. This must run before DefineMethodPhase, which reads the flags.
        /// </summary>
        public void IncludedComponents()
        {
            Components = this.PhaseAPI.GetComponentsForCurrentSystem();
            foreach (ComponentTypeInfo c in Components)
            {
                if(c.DisplayName.Equals(ComponentFracPrimary))
                {
                    hasFracPrimary = c.IsEnabled;
                }
                if (c.DisplayName.Equals(ComponentFracSecondary))
                {
                    hasFracSecondary = c.IsEnabled;
                }
            }
        }

        /// <summary>
        /// Implements the event handler for when the method has been converted to a new base unit.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">Some event data.</param>
        protected override void WhenMethodConvertedImplementation(Object sender, EventArgs e)
        {
            this.Control.UpdateAfterConversion();
        }

        /// <summary>
        /// Implements the event handler for when a generic event has arrived.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="args">Some event data.</param>
        protected override void WhenGenericImplementation(Object sender, EventArgs args)
        {
            GenericEventArgs e = args as GenericEventArgs;
            if(e != null)
            {
                // Reacts only to phase data exchange updates. The payload is read as [0] = the
                // name of the source phase block and [1] = the changed items.
                if(e.eventTypeCode == (int)GenericEventType.PhaseDataExchangeUpdated)
                {
                    StringCollection data = e.eventTypeData as StringCollection;

                    if(data != null)
                    {
                        string changedSourcePhaseBlockName = data[0];
                        string changedPhaseDataExchangeItems = data[1];

                        // Updates that came from this phase itself are ignored, so its own change
                        // is not fed back into it.
                        if(!changedSourcePhaseBlockName.Equals(this.PhaseBlockName))
                        {
                            this.Control.UpdateFromPhaseDataExchangeItems(changedPhaseDataExchangeItems);
                        }
                    }
                }
            }
        }


        /// <summary>
        /// Generates the actual method phase using the handed over settings.
        /// </summary>
        /// <param name="settings">Settings from the property control.</param>
        public override void DefineMethodPhase(PhasePropertyControlSettings settings)
        {
            ElutionPropertyData propertyData = (ElutionPropertyData)settings;

            // The entered flow may be linear, in cm/h. It is converted to volumetric flow for the
            // method, while its original text is kept for display.
            float flowToSet = propertyData.FlowRate;

            if(this.Control.UseLinearFlow)
            {
                flowToSet = this.PhaseAPI.GetFlowFromLinearFlow(flowToSet);
            }

            // Counts instructions at the phase level; imports that do not add a top-level entry
            // leave it unchanged.
            int instructionIndexInPhaseBlock = 1;
            int instructionIndexofFractionationInFile = 1;

            // Fractionation
            if(!propertyData.FractionationData.IsFracFractionation &&
               !propertyData.FractionationData.IsOutletFractionation &&
               !propertyData.FractionationData.IsContinueOngoingFractionation)
            {
                this.ImportBlock(FractionationFileFrac1, BlockNameForStopFrac, string.Empty);
                instructionIndexInPhaseBlock++;
                instructionIndexofFractionationInFile =1 ;
                if(hasFracPrimary)
                {
                    // The argument 2 is the row in the fractionation file that holds the stop
                    // (off) form of an instruction; row 1 holds the start form, and row 3 the
                    // last-tube action.
                    this.ImportInstruction(FractionationFileFrac1, BlockNameForPeakFrac, 2, BlockNameForStopFrac, instructionIndexofFractionationInFile++, 0f, null);
                    this.ImportInstruction(FractionationFileFrac1, InstructionFrac, 2, BlockNameForStopFrac, instructionIndexofFractionationInFile++, 0f, null);
                }
                if(hasFracSecondary)
                {
                    this.ImportInstruction(FractionationFileFrac2, BlockNameForPeakFrac, 2, BlockNameForStopFrac, instructionIndexofFractionationInFile++, 0f, null);
                    this.ImportInstruction(FractionationFileFrac2, InstructionFrac, 2, BlockNameForStopFrac, instructionIndexofFractionationInFile++, 0f, null);
                }
                // Outlet instructions are stopped whatever components are present, because they
                // are not gated on hasFracPrimary or hasFracSecondary.
                this.ImportInstruction(FractionationFileFrac1, BlockNameForOutletPeakFrac, 2, BlockNameForStopFrac, instructionIndexofFractionationInFile++, 0f, null);
                this.ImportInstruction(FractionationFileFrac1, BlockNameForOutletFrac, 2, BlockNameForStopFrac, instructionIndexofFractionationInFile++, 0f, null);
            }
            // With BufferPro active, no inlet instructions are imported, and the elution-specific
            // InletA and InletB are ignored.
            if(!this.PhaseAPI.BufferProStatus)
            {
                //Inlets and inlet valves
                if(propertyData.UseSameInlets)
                {
                    //if BufferPro not available
                    this.ImportInstruction(MethodFile, BlockNameForInlets, 1, "", instructionIndexInPhaseBlock++, 0f, new string[] { VariableInletA });
                    this.ImportInstruction(MethodFile, BlockNameForInlets, 2, "", instructionIndexInPhaseBlock++, 0f, new string[] { VariableInletB });
                }
                else
                {
                    this.ImportInstruction(GradientFile, BlockNameForElInlets, 1, "", instructionIndexInPhaseBlock++);
                    this.ImportInstruction(GradientFile, BlockNameForElInlets, 2, "", instructionIndexInPhaseBlock++);
                    // Default values are set after the import, so the variables exist in the
                    // method before they are written.
                    this.UpdateVariableDefaultValueFromValueText(VariableElInletA, propertyData.InletA);
                    this.UpdateVariableDefaultValueFromValueText(VariableElInletB, propertyData.InletB);
                }
            }
            //Flow direction
            if(propertyData.ReversedFlow)
            {
                // Only reversed flow adds a column position instruction; normal flow relies on the
                // position already in effect.
                this.ImportInstruction(GradientFile, BlockNameForFlowDirection, 1, "", instructionIndexInPhaseBlock++, 0f, new string[] { VariableColumnPosition });
                this.UpdateVariableDefaultValueFromValueText(VariableFlowDirection, ParameterValueColumnUpflow);
            }

            // One instruction serves both the isocratic percent B and the start-at percent B
            // before a gradient. Both constants name the same variable, "Percent B (Elution)".
            if(propertyData.IsIsocratic || (!propertyData.IsIsocratic && propertyData.AddStartAtPercB))
            {
                // Batch mode
                this.ImportInstruction(GradientFile, BlockNameForIsocraticInstructions, 1, "", instructionIndexInPhaseBlock++);

                this.UpdateVariableDefaultValue(propertyData.IsIsocratic ? VariableIsocraticPercB : VariableStartAtPercB,
                                                propertyData.IsIsocratic ? propertyData.IsocraticPercB : propertyData.StartAtPercB);
            }

            if(propertyData.UseSameFlowRate)
            {
                // Flow rate
                this.ImportInstruction(MethodFile, BlockNameForFlowRate, 1, "", instructionIndexInPhaseBlock++, 0f, new string[] { VariableFlowRate, VariablePressureControl });
            }
            else
            {
                this.ImportInstruction(GradientFile, BlockNameForElFlow, 1, "", instructionIndexInPhaseBlock++, 0f, new string[] { VariablePressureControl });
                // The method keeps the volumetric value flowToSet and shows the text of the value
                // as entered. The queued actions must be applied before the linear-flow flag is
                // set, and again afterwards.
                this.UpdateVariableDefaultValue(VariableElFlowRate, flowToSet, propertyData.FlowRate.ToString());
                this.UpdateMethodWithQueuedActions();

                this.SetLinearFlowForVariable(VariableElFlowRate, true, this.Control.UseLinearFlow);
                this.UpdateMethodWithQueuedActions();
            }

            // Fill runs for an isocratic elution with Fill set, or before a gradient with
            // StartAtFill set.
            if((propertyData.IsIsocratic && propertyData.Fill) || (!propertyData.IsIsocratic && propertyData.StartAtFill))
            {
                // Fill
                float minFlow, maxFlow;
                int digits;
                this.PhaseAPI.GetParameterRange(InstructionSystemFlow, ParameterFlowRate, out minFlow, out maxFlow, out digits);
                // The BufferPro fill block is used only on a high/low flow system, taken as one
                // whose maximum system flow is above 30; for example, a maximum of 25 uses the
                // plain FillSystem block even with BufferPro.
                if(this.PhaseAPI.BufferProStatus && maxFlow > LimitDifferenceBetweenHighAndLowFlowSystem)
                    this.ImportInstruction(GradientFile, BlockNameForFillSystemBufferPro, 1, "", instructionIndexInPhaseBlock++);
                else
                    // If BufferPro is not available
                    this.ImportInstruction(GradientFile, BlockNameForFillSystem, 1, "", instructionIndexInPhaseBlock++);
            }

            if(propertyData.IsIsocratic && propertyData.DelayedFractionation)
            {
                // Fractionation in Isocratic
                this.ImportBlock(GradientFile, BlockNameForIsocratic, string.Empty);
                instructionIndexInPhaseBlock++;
                this.UpdateVariableDefaultValue(VariableLenghtOfIsocraticElution, propertyData.LengthOfIsocraticElution);

                if(propertyData.FractionationData.IsFracFractionation || propertyData.FractionationData.IsOutletFractionation)
                {
                    // Fractionation
                    float IsoLength = propertyData.LengthOfIsocraticElution - propertyData.DelayFractionationWith;

                    if(IsoLength<0)
                    {
                        IsoLength = 0;
                    }

                    this.UpdateVariableDefaultValue(VariableLenghtOfIsocraticElution, IsoLength);
                    // The delay block is nested in the Isocratic block so that it runs before
                    // Start frac, which is also placed under Isocratic.
                    this.ImportBlock(GradientFile, BlockNameForFracDelay, BlockNameForIsocratic);
                    this.UpdateVariableDefaultValue(VariableFractionationDelayVolume, propertyData.DelayFractionationWith);
                }
            }
            // Fractionation
            this.DefineMethodPhaseFractionation(propertyData, ref instructionIndexInPhaseBlock);
            if(propertyData.IsIsocratic)
            {
                // The delayed case already imported the Isocratic block above; importing it again
                // here would duplicate the elution.
                if (!propertyData.DelayedFractionation)
                {
                    // Batch Mode
                    this.ImportBlock(GradientFile, BlockNameForIsocratic, string.Empty);
                    instructionIndexInPhaseBlock++;
                    this.UpdateVariableDefaultValue(VariableLenghtOfIsocraticElution, propertyData.LengthOfIsocraticElution, propertyData.LengthOfIsocraticElution.ToString());
                }
            }
            else
            {
                // A single segment uses the basic blocks and variables. Two or more segments each
                // get an indexed Gradient segment block. An empty list goes to the loop and
                // imports no segment, and the finalize check below then adds nothing.
                if(propertyData.gradientSegments.Count == 1)
                {
                    if(propertyData.gradientSegments[0].type.Equals(ListEntryStepGradient) ||
                       propertyData.gradientSegments[0].type.Equals(ListEntryStepGradientWithFill))
                    {
                        // The length and percent B variables are written after the block import,
                        // because they only exist once the block is in the method.
                        this.ImportBlock(GradientFile, BlockNameForSingleStepGradient, string.Empty);
                        instructionIndexInPhaseBlock++;

                        if(propertyData.gradientSegments[0].type.Equals(ListEntryStepGradientWithFill))
                        {
                            float minFlow, maxFlow;
                            int digits;
                            this.PhaseAPI.GetParameterRange(InstructionSystemFlow, ParameterFlowRate, out minFlow, out maxFlow, out digits);
                            if(this.PhaseAPI.BufferProStatus && maxFlow > LimitDifferenceBetweenHighAndLowFlowSystem)
                                this.ImportInstruction(GradientFile, BlockNameForFillSystemBufferPro, 1, BlockNameForSingleStepGradient, 2);
                            else
                                // If BufferPro is not available
                                this.ImportInstruction(MethodFile, BlockNameForFillSystem, 1, BlockNameForSingleStepGradient, 2);
                        }

                        this.UpdateVariableDefaultValue(VariableSingleStepGradientPercB, propertyData.gradientSegments[0].percB, propertyData.gradientSegments[0].percB.ToString());
                        this.UpdateVariableDefaultValue(VariableSingleStepGradientLength, propertyData.gradientSegments[0].length, propertyData.gradientSegments[0].length.ToString());
                    }
                    else
                    {
                        this.ImportBlock(GradientFile, BlockNameForGradientBasic, string.Empty);
                        instructionIndexInPhaseBlock++;

                        this.UpdateVariableDefaultValue(VariableTargetPercB, propertyData.gradientSegments[0].percB, propertyData.gradientSegments[0].percB.ToString());
                        this.UpdateVariableDefaultValue(VariableGradientLength, propertyData.gradientSegments[0].length, propertyData.gradientSegments[0].length.ToString());
                    }
                }
                else
                {
                    for(int i = 0; i < propertyData.gradientSegments.Count; i++)
                    {
                        int segmentIndex = i + 1;

                        // The block is imported with the segment number, so each segment gets its
                        // own block name, which is rebuilt by GetNameWithIndex for the fill
                        // import.
                        this.ImportBlock(GradientFile, BlockNameForGradientSegment, segmentIndex);
                        instructionIndexInPhaseBlock++;

                        if(propertyData.gradientSegments[i].type.Equals(ListEntryStepGradientWithFill))
                        {
                            float minFlow, maxFlow;
                            int digits;
                            this.PhaseAPI.GetParameterRange(InstructionSystemFlow, ParameterFlowRate, out minFlow, out maxFlow, out digits);
                            if(this.PhaseAPI.BufferProStatus && maxFlow > LimitDifferenceBetweenHighAndLowFlowSystem)
                                this.ImportInstruction(GradientFile, BlockNameForFillSystemBufferPro, 1, GetNameWithIndex(BlockNameForGradientSegment, segmentIndex), 2);
                            else
                                // If BufferPro is not available
                                this.ImportInstruction(MethodFile, BlockNameForFillSystem, 1, GetNameWithIndex(BlockNameForGradientSegment, segmentIndex), 2);
                        }

                        // The variables are indexed by segment, so segment i+1 writes to the copy
                        // that belongs to its own block.
                        this.UpdateVariableDefaultValueWithSameVariableNameAsExisting(VariableGradientPercBForGradientSegment, segmentIndex, propertyData.gradientSegments[i].percB, propertyData.gradientSegments[i].percB.ToString());

                        if(propertyData.gradientSegments[i].type.Equals(ListEntryStepGradient) ||
                           propertyData.gradientSegments[i].type.Equals(ListEntryStepGradientWithFill))
                        {
                            // A step segment holds its volume in the end-block variable and sets
                            // the gradient length to 0 (LengthOfStepSegment), so the change in
                            // percent B is immediate.
                            this.UpdateVariableDefaultValueWithSameVariableNameAsExisting(VariableEndBlockGradientSegment, segmentIndex,
                                                                                          propertyData.gradientSegments[i].length, propertyData.gradientSegments[i].length.ToString());

                            this.UpdateVariableDefaultValueWithSameVariableNameAsExisting(VariableLengthOfGradientSegment, segmentIndex,
                                                                                          LengthOfStepSegment, LengthOfStepSegment.ToString());
                        }
                        else
                        {
                            this.UpdateVariableDefaultValueWithSameVariableNameAsExisting(VariableLengthOfGradientSegment, segmentIndex,
                                                                                          propertyData.gradientSegments[i].length, propertyData.gradientSegments[i].length.ToString());
                        }
                    }
                }

                // Finalize gradient is added only when the last segment is linear; after a final
                // step it is skipped even when requested.
                if(propertyData.FinalizeGradient && propertyData.gradientSegments.Count > 0 && propertyData.gradientSegments[propertyData.gradientSegments.Count-1].type.Equals(ListEntryLinearGradient))
                {
                    this.ImportBlock(GradientFile, BlockNameForGradientDelay, "");
                    instructionIndexInPhaseBlock++;
                    this.UpdateVariableDefaultValue(VariableGradientDelayVolume, propertyData.FinalizeGradientVolume, propertyData.FinalizeGradientVolume.ToString());
                }
            }

            // The index inside the stop block starts again at 1. Only the instructions this phase
            // started are stopped, except for continue-ongoing, which stops every instruction the
            // system can have, because what is running is unknown.
            if(propertyData.FractionationData.IncludeFractionationStop)
            {
                instructionIndexofFractionationInFile=1;

                // Fractionation off
                if(propertyData.FractionationData.IsFracFractionation ||
                   propertyData.FractionationData.IsOutletFractionation ||
                   propertyData.FractionationData.IsContinueOngoingFractionation)
                {
                    // Stop Fractionation
                    this.ImportBlock(FractionationFileFrac1, BlockNameForStopFrac, "");
                    instructionIndexInPhaseBlock++;
                }


                // Frac1 is tested before Frac2, so if both flags are set, only collector 1 is
                // stopped; the start logic applies the same order.
                if(propertyData.FractionationData.IsFracFractionation && propertyData.FractionationData.IsFrac1)
                {
                    if(propertyData.FractionationData.IsPeakFractionation)
                    {
                        // Peak is stopped before fixed volume here, in the order the start block
                        // configured them.
                        this.ImportInstruction(FractionationFileFrac1, BlockNameForPeakFrac, 2, BlockNameForStopFrac,
                                               instructionIndexofFractionationInFile++);
                    }

                    if(propertyData.FractionationData.IsFixedVolumeFractionation)
                    {
                        this.ImportInstruction(FractionationFileFrac1, InstructionFrac, 2, BlockNameForStopFrac,
                                               instructionIndexofFractionationInFile++);
                    }
                }
                else if(propertyData.FractionationData.IsFracFractionation && propertyData.FractionationData.IsFrac2)
                {
                    if(propertyData.FractionationData.IsPeakFractionation)
                    {
                        this.ImportInstruction(FractionationFileFrac2, BlockNameForPeakFrac, 2, BlockNameForStopFrac,
                                               instructionIndexofFractionationInFile++);
                    }

                    if(propertyData.FractionationData.IsFixedVolumeFractionation)
                    {
                        this.ImportInstruction(FractionationFileFrac2, InstructionFrac, 2, BlockNameForStopFrac,
                                               instructionIndexofFractionationInFile++);
                    }
                }
                else if(propertyData.FractionationData.IsOutletFractionation)
                {
                    if(propertyData.FractionationData.IsPeakFractionation)
                    {
                        this.ImportInstruction(FractionationFileFrac1, BlockNameForOutletPeakFrac, 2, BlockNameForStopFrac,
                                               instructionIndexofFractionationInFile++);
                    }

                    // Outlet fixed-volume and fixed-outlet modes both use the OutletFractionation
                    // instruction, so either one needs that stop.
                    if(propertyData.FractionationData.IsFixedVolumeFractionation || propertyData.FractionationData.IsFixedOutletFractionation )
                    {
                        this.ImportInstruction(FractionationFileFrac1, BlockNameForOutletFrac, 2, BlockNameForStopFrac,
                                               instructionIndexofFractionationInFile++);
                    }
                }
                else if(propertyData.FractionationData.IsContinueOngoingFractionation)
                {
                    // The full stop set is rebuilt from the present components, in the same order
                    // as the stop block at the start of the phase.
                    if(hasFracPrimary)
                    {
                        this.ImportInstruction(FractionationFileFrac1, BlockNameForPeakFrac, 2, BlockNameForStopFrac,
                                               instructionIndexofFractionationInFile++);
                        this.ImportInstruction(FractionationFileFrac1, InstructionFrac, 2, BlockNameForStopFrac,
                                               instructionIndexofFractionationInFile++);
                    }

                    if(hasFracSecondary)
                    {
                        this.ImportInstruction(FractionationFileFrac2, BlockNameForPeakFrac, 2, BlockNameForStopFrac,
                                               instructionIndexofFractionationInFile++);
                        this.ImportInstruction(FractionationFileFrac2, InstructionFrac, 2, BlockNameForStopFrac,
                                               instructionIndexofFractionationInFile++);
                    }

                    this.ImportInstruction(FractionationFileFrac1, BlockNameForOutletPeakFrac, 2, BlockNameForStopFrac,
                                           instructionIndexofFractionationInFile++);
                    this.ImportInstruction(FractionationFileFrac1, BlockNameForOutletFrac, 2, BlockNameForStopFrac,
                                           instructionIndexofFractionationInFile++);
                }
            }

            // Applies the variable updates and imports still queued, so the method reflects the
            // whole phase when this returns.
            this.UpdateMethodWithQueuedActions();
        }

        #endregion

        /// <summary>
        /// Returns an empty collection when the system gives no positions for the inlet, never
        /// null.
        /// </summary>
        internal StringCollection GetInletAList()
        {
            StringCollection inletAList = new StringCollection();

            String[] values = this.PhaseAPI.GetParameterValueTextsForParameter(InstructionInletA, ParameterValvePosition);
            if(values != null)
            {
                inletAList.AddRange(values);
            }

            return inletAList;
        }

        internal StringCollection GetInletBList()
        {
            StringCollection inletBList = new StringCollection();

            String[] values = this.PhaseAPI.GetParameterValueTextsForParameter(InstructionInletB, ParameterValvePosition);
            if(values != null)
            {
                inletBList.AddRange(values);
            }

            return inletBList;
        }

        /// <summary>
        /// Provides a string collection with possible parameter values for a given instruction/parameter pair.
        /// </summary>
        /// <param name="instructionName">The name of the instruction.</param>
        /// <param name="parameterName">The name of the parameter.</param>
        /// <returns>A string collection with parameter values for a given instruction/parameter pair.</returns>
        internal StringCollection GetListValuesForParameter(string instructionName, string parameterName)
        {
            StringCollection stringCollection = new StringCollection();
            string[] parameterValueTextArray = this.PhaseAPI.GetParameterValueTextsForParameter(instructionName, parameterName);

            if(parameterValueTextArray != null)
            {
                stringCollection.AddRange(parameterValueTextArray);
            }

            return stringCollection;
        }

        /// <summary>
        /// Provides the value in readable form for a method parameter.
        /// </summary>
        /// <param name="variableName">The full name of the method parameter.</param>
        /// <param name="useUniqueExtension">The name of the method parameter.</param>
        /// <returns>The value as a readable string.</returns>
        internal object GetMethodParameterReadableValue(string variableName, Boolean useUniqueExtension)
        {
            // With the unique extension, the name refers to this phase's own copy of the
            // parameter.
            if(useUniqueExtension)
            {
               return this.PhaseAPI.GetMethodParameterReadableValue(variableName + this.UniqueExtension);
            }
            else
            {
                return this.PhaseAPI.GetMethodParameterReadableValue(variableName);
            }
        }

        /// <summary>
        /// The default finalize volume depends on system size and BufferPro. On a 25 system it is
        /// 2, or 7 with BufferPro; on any other system it is 5, or 10 with BufferPro.
        /// </summary>
        internal float GetDefaultFinalizeGradientVolume()
        {
            // Any system that IsAvant25 does not recognise gets the 150 values.
            if(MethodSettingsProperty.SharedUtilityMethods.IsAvant25(this.PhaseAPI))
            {
                if(!this.PhaseAPI.BufferProStatus)
                    return FinalizeGradientVolume25;
                else
                    return FinalizeGradientVolume25BufferPro;
            }
            else
            {
                if(!this.PhaseAPI.BufferProStatus)
                    return FinalizeGradientVolume150;
                else
                    return FinalizeGradientVolume150BufferPro;
            }
        }
        #region Private methods

        /// <summary>
        /// Generates the method phase fractionation for this phase.
        /// </summary>
        /// <param name="propertyData">Settings from the property control.</param>
        /// <param name="instructionIndexInPhaseBlock">The instruction index that is to be used to set the instructions in sequence.</param>
        private void DefineMethodPhaseFractionation(ElutionPropertyData propertyData, ref int instructionIndexInPhaseBlock)
        {
            // Counts positions inside the Start frac block and starts again at 1, separately from
            // the counter of the same name in DefineMethodPhase.
            int instructionIndexofFractionationInFile = 1;

            // Peak width is set to one of the defult values requested or to the value that was input by the user.
            float peakWidth = propertyData.FractionationData.PeakFractionationSettingsData.MinPeakWidth;
            // The default width takes precedence over the entered width whenever
            // UseMinPeakWidthDefault is set, in all three peak branches.
            if(propertyData.FractionationData.PeakFractionationSettingsData.UseMinPeakWidthDefault)
            {
                peakWidth = propertyData.FractionationData.PeakFractionationSettingsData.MinPeakWidthDefault;
            }

            if(propertyData.FractionationData.IsFracFractionation ||
               propertyData.FractionationData.IsOutletFractionation)
            {
                // With delayed fractionation in isocratic mode, the start block goes under the
                // Isocratic block so it follows the Delay fractionation step imported there;
                // otherwise it goes at the top level of the phase.
                if(propertyData.DelayedFractionation &&
                   propertyData.IsIsocratic)
                {
                    // Batch Mode
                    this.ImportBlock(FractionationFileFrac1, BlockNameForStartFrac, BlockNameForIsocratic);
                    instructionIndexInPhaseBlock++;
                }
                else
                {
                    this.ImportBlock(FractionationFileFrac1, BlockNameForStartFrac, string.Empty);
                    instructionIndexInPhaseBlock++;
                }

                if(hasFracPrimary)
                {
                    // Fractionation
                    if(!(propertyData.FractionationData.IsFracFractionation &&
                        propertyData.FractionationData.IsFrac1 &&
                        propertyData.FractionationData.IsPeakFractionation))
                    {
                        this.ImportInstruction(FractionationFileFrac1, BlockNameForPeakFrac, 2, BlockNameForStartFrac,
                                            instructionIndexofFractionationInFile++);
                    }

                    if(!(propertyData.FractionationData.IsFracFractionation &&
                        propertyData.FractionationData.IsFrac1 &&
                        propertyData.FractionationData.IsFixedVolumeFractionation))
                    {
                        this.ImportInstruction(FractionationFileFrac1, InstructionFrac, 2,
                                            BlockNameForStartFrac, instructionIndexofFractionationInFile++);
                    }
                }

                if(hasFracSecondary)
                {

                    if(!(propertyData.FractionationData.IsFracFractionation &&
                         propertyData.FractionationData.IsFrac2 &&
                         propertyData.FractionationData.IsPeakFractionation))
                    {
                        this.ImportInstruction(FractionationFileFrac2, BlockNameForPeakFrac, 2, BlockNameForStartFrac,
                                               instructionIndexofFractionationInFile++);
                    }

                    if(!(propertyData.FractionationData.IsFracFractionation &&
                         propertyData.FractionationData.IsFrac2 &&
                         propertyData.FractionationData.IsFixedVolumeFractionation))
                    {
                        this.ImportInstruction(FractionationFileFrac2, InstructionFrac, 2, BlockNameForStartFrac,
                                               instructionIndexofFractionationInFile++);
                    }
                }

                // The outlet peak instruction is stopped in every case except outlet peak
                // fractionation, so it is imported even when no fraction collector is present.
                if(!(propertyData.FractionationData.IsOutletFractionation &&
                     propertyData.FractionationData.IsPeakFractionation))
                {
                    this.ImportInstruction(FractionationFileFrac1, BlockNameForOutletPeakFrac, 2, BlockNameForStartFrac,
                                           instructionIndexofFractionationInFile++);
                }

                // An outlet block is stopped here unless outlet fractionation uses it for fixed
                // volume or fixed outlet, the same two modes that configure BlockNameForOutletFrac
                // below.
                if(!(propertyData.FractionationData.IsOutletFractionation &&
                     (propertyData.FractionationData.IsFixedVolumeFractionation || propertyData.FractionationData.IsFixedOutletFractionation)))
                {
                    this.ImportInstruction(FractionationFileFrac1, BlockNameForOutletFrac, 2,
                                           BlockNameForStartFrac, instructionIndexofFractionationInFile++);
                }
            }

            // The instruction imported from row 3 of InstructionFrac is the last-tube action and
            // is set only for collector 1; the collector 2 branch below sets no tube type, start
            // position or last-tube action.
            if(propertyData.FractionationData.IsFracFractionation && propertyData.FractionationData.IsFrac1)
            {
                this.ImportInstruction(FractionationFileFrac1, InstructionFrac, 3, BlockNameForStartFrac,
                                       instructionIndexofFractionationInFile++);
                this.UpdateVariableDefaultValueFromValueText(VariableFracLastTubeReached,
                                                             propertyData.FractionationData.AdvancedFractionationSettingsData.LastTubeReached);

                if(propertyData.FractionationData.IsFixedVolumeFractionation)
                {
                    this.ImportInstruction(FractionationFileFrac1, InstructionFrac, 1, BlockNameForStartFrac,
                                           instructionIndexofFractionationInFile++);
                    this.UpdateVariableDefaultValueFromValueText(VariableFracTubeType, propertyData.FractionationData.FractionationDestination);
                    this.UpdateVariableDefaultValue(VariableFracVolume, propertyData.FractionationData.FixedFractionationVolume);
                    this.UpdateVariableDefaultValueFromValueText(VariableFracStartPosition,
                                                                 propertyData.FractionationData.AdvancedFractionationSettingsData.StartPosition);
                }

                if(propertyData.FractionationData.IsPeakFractionation)
                {
                    this.ImportInstruction(FractionationFileFrac1, BlockNameForPeakFracSettings, 1,
                                        BlockNameForStartFrac, instructionIndexofFractionationInFile++);
                    this.ImportInstruction(FractionationFileFrac1, BlockNameForPeakFrac, 1, BlockNameForStartFrac,
                                        instructionIndexofFractionationInFile++);
                    this.UpdateVariableDefaultValueFromValueText(VariablePeakFracTubeType, propertyData.FractionationData.PeakFractionationDestination);
                    this.UpdateVariableDefaultValue(VariablePeakFracVolume, propertyData.FractionationData.PeakFractionationVolume);
                    this.UpdateVariableDefaultValueFromValueText(VariablePeakFracStartPosition,
                                                                 propertyData.FractionationData.AdvancedFractionationSettingsData.StartPosition);
                    this.UpdateVariableDefaultValueFromValueText(VariablePeakFracSource, propertyData.FractionationData.PeakFractionationSettingsData.Signal);
                    this.UpdateVariableDefaultValueFromValueText(VariablePeakFracMode, propertyData.FractionationData.PeakFractionationSettingsData.Mode);
                    this.UpdateVariableDefaultValue(VariablePeakFracMinPeakWidth, peakWidth);
                    this.UpdateVariableDefaultValue(VariablePeakFracStartLevel, propertyData.FractionationData.PeakFractionationSettingsData.StartLevel);
                    this.UpdateVariableDefaultValue(VariablePeakFracStartSlope, propertyData.FractionationData.PeakFractionationSettingsData.StartSlope);
                    this.UpdateVariableDefaultValue(VariablePeakFracEndLevel, propertyData.FractionationData.PeakFractionationSettingsData.EndLevel);
                    this.UpdateVariableDefaultValue(VariablePeakFracEndSlope, propertyData.FractionationData.PeakFractionationSettingsData.EndSlope);
                }

            }
            else if(propertyData.FractionationData.IsFracFractionation && propertyData.FractionationData.IsFrac2)
            {
                if(propertyData.FractionationData.IsFixedVolumeFractionation)
                {
                    this.ImportInstruction(FractionationFileFrac2, InstructionFrac, 1, BlockNameForStartFrac,
                                           instructionIndexofFractionationInFile++);
                    this.UpdateVariableDefaultValue(VariableFracVolume2, propertyData.FractionationData.FixedFractionationVolume);
                }

                if(propertyData.FractionationData.IsPeakFractionation)
                {
                    // The peak settings instruction comes from the collector 1 file even for
                    // collector 2, so source, mode, width, levels and slopes share the same
                    // variables in both cases.
                    this.ImportInstruction(FractionationFileFrac1, BlockNameForPeakFracSettings, 1,
                                        BlockNameForStartFrac, instructionIndexofFractionationInFile++);
                    this.ImportInstruction(FractionationFileFrac2, BlockNameForPeakFrac, 1, BlockNameForStartFrac,
                                        instructionIndexofFractionationInFile++);
                    this.UpdateVariableDefaultValue(VariablePeakFracVolume2, propertyData.FractionationData.PeakFractionationVolume);
                    this.UpdateVariableDefaultValueFromValueText(VariablePeakFracSource, propertyData.FractionationData.PeakFractionationSettingsData.Signal);
                    this.UpdateVariableDefaultValueFromValueText(VariablePeakFracMode, propertyData.FractionationData.PeakFractionationSettingsData.Mode);
                    this.UpdateVariableDefaultValue(VariablePeakFracMinPeakWidth, peakWidth);
                    this.UpdateVariableDefaultValue(VariablePeakFracStartLevel, propertyData.FractionationData.PeakFractionationSettingsData.StartLevel);
                    this.UpdateVariableDefaultValue(VariablePeakFracStartSlope, propertyData.FractionationData.PeakFractionationSettingsData.StartSlope);
                    this.UpdateVariableDefaultValue(VariablePeakFracEndLevel, propertyData.FractionationData.PeakFractionationSettingsData.EndLevel);
                    this.UpdateVariableDefaultValue(VariablePeakFracEndSlope, propertyData.FractionationData.PeakFractionationSettingsData.EndSlope);
                }
            }
            else if(propertyData.FractionationData.IsOutletFractionation)
            {

                if(propertyData.FractionationData.IsFixedVolumeFractionation || propertyData.FractionationData.IsFixedOutletFractionation)
                {
                    this.ImportInstruction(FractionationFileFrac1, BlockNameForOutletFrac, 1, BlockNameForStartFrac,
                                           instructionIndexofFractionationInFile++);
                    // The fixed outlet start position comes from the fractionation destination,
                    // not from the advanced start position.
                    this.UpdateVariableDefaultValueFromValueText(VariableOutletFracStartPosition, propertyData.FractionationData.FractionationDestination);
                    if(propertyData.FractionationData.IsFixedOutletFractionation)
                    {
                        // With fixed outlet fractionation, MaxNoOfFractionsForFixedOutlet
                        // overrides the user's advanced maximum number of fractions.
                        this.UpdateVariableDefaultValue(VariableOutletFracMaxNoOfFractions, MaxNoOfFractionsForFixedOutlet,
                                                        MaxNoOfFractionsForFixedOutlet.ToString());
                    }
                    else
                    {
                        this.UpdateVariableDefaultValue(VariableOutletFracMaxNoOfFractions,
                                                        propertyData.FractionationData.AdvancedFractionationSettingsData.MaxNumberOfFractions,
                                                        propertyData.FractionationData.AdvancedFractionationSettingsData.MaxNumberOfFractions.ToString());
                    }


                    if(propertyData.FractionationData.IsFixedVolumeFractionation)
                    {
                        this.UpdateVariableDefaultValue(VariableOutletFracVolume, propertyData.FractionationData.FixedFractionationVolume);
                    }
                    else if(propertyData.FractionationData.IsFixedOutletFractionation)
                    {
                        // Fixed outlet fractionation has no user volume; the fraction size is set
                        // to the outlet maximum of 20000 together with at most 1 fraction, so each
                        // outlet event takes a single fraction.
                        this.UpdateVariableDefaultValue(VariableOutletFracVolume, LimitMaxValueForOutletFractionation);
                    }
                }
                if(propertyData.FractionationData.IsPeakFractionation)
                {
                    this.ImportInstruction(FractionationFileFrac1, BlockNameForPeakFracSettings, 1,
                                        BlockNameForStartFrac, instructionIndexofFractionationInFile++);
                    this.ImportInstruction(FractionationFileFrac1, BlockNameForOutletPeakFrac, 1, BlockNameForStartFrac,
                                        instructionIndexofFractionationInFile++);
                    // The outlet peak start position comes from the peak destination.
                    this.UpdateVariableDefaultValueFromValueText(VariableOutletPeakFracStartPosition, propertyData.FractionationData.PeakFractionationDestination);
                    if(propertyData.FractionationData.IsFixedOutletFractionation)
                    {
                        this.UpdateVariableDefaultValue(VariableOutletPeakFracMaxNoOfFractions, MaxNoOfFractionsForFixedOutlet,
                                                        MaxNoOfFractionsForFixedOutlet.ToString());
                    }
                    else
                    {
                        this.UpdateVariableDefaultValue(VariableOutletPeakFracMaxNoOfFractions,
                                                        propertyData.FractionationData.AdvancedFractionationSettingsData.MaxNumberOfFractions,
                                                        propertyData.FractionationData.AdvancedFractionationSettingsData.MaxNumberOfFractions.ToString());
                    }
                    this.UpdateVariableDefaultValue(VariableOutletPeakFracVolume, propertyData.FractionationData.PeakFractionationVolume);
                    this.UpdateVariableDefaultValueFromValueText(VariablePeakFracSource, propertyData.FractionationData.PeakFractionationSettingsData.Signal);
                    this.UpdateVariableDefaultValueFromValueText(VariablePeakFracMode, propertyData.FractionationData.PeakFractionationSettingsData.Mode);
                    this.UpdateVariableDefaultValue(VariablePeakFracMinPeakWidth, peakWidth);
                    this.UpdateVariableDefaultValue(VariablePeakFracStartLevel, propertyData.FractionationData.PeakFractionationSettingsData.StartLevel);
                    this.UpdateVariableDefaultValue(VariablePeakFracStartSlope, propertyData.FractionationData.PeakFractionationSettingsData.StartSlope);
                    this.UpdateVariableDefaultValue(VariablePeakFracEndLevel, propertyData.FractionationData.PeakFractionationSettingsData.EndLevel);
                    this.UpdateVariableDefaultValue(VariablePeakFracEndSlope, propertyData.FractionationData.PeakFractionationSettingsData.EndSlope);
                }
            }
        }
        #endregion
    }
}

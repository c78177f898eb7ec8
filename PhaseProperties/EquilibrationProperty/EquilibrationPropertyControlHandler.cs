using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.PhaseAPI;


namespace CydaTra.UNICORN.HIC.PhaseProperties.EquilibrationProperty
{
    /// <summary>
    /// Equilibration phase property control handler.
    /// </summary>
    public class EquilibrationPropertyControlHandler : PhasePropertyControlHandler
    {
        #region Public constants

        /// <summary>
        /// Constant specifying the method file name for the default file (this file)
        /// </summary>
        public const string DefaultFile = "EquilibrationBlocks";

        /// <summary>
        /// Constant to show that the method settings file is also looped 
        /// </summary>
        public const string MethodFile = "MethodSettingsBlocks";

        /// <summary>
        /// Constant specifying the name of the block with the inlets included in the default file (this file)
        /// </summary>
        public const string BlockNameForSameInlets = "Inlets";

        /// <summary>
        /// Constant specifying the name of the block with the separate inlets included in the default file
        /// </summary>
        public const string BlockNameForEqInlets = "EqInlets";

        /// <summary>
        /// Constant specifying the name of the block with the flowrate included in the default file (this file)
        /// </summary>
        public const string BlockNameForSameFlow = "FlowRate";

        /// <summary>
        /// Constant specifying the name of the block with the separate flowrate included in the default file
        /// </summary>
        public const string BlockNameForEqFlow = "EqFlow";

        /// <summary>
        /// Constant specifying the name of the block with the gradient included in the default file (this file)
        /// </summary>
        public const string BlockNameForGradient = "Gradient";

        /// <summary>
        /// Constant specifying the name of the block with the fill system included in the default file (this file)
        /// </summary>
        public const string BlockNameForFillSystem = "FillSystem";

        /// <summary>
        /// Constant specifying the name of the block with the fill system for BufferPro included in the default file (this file)
        /// </summary>
        public const string BlockNameForFillSystemBufferPro = "Fill System for BufferPro (Equilibration)";

        /// <summary>
        /// Constant specifying the name of the block Equilibrate included in the default file (this file)
        /// </summary>
        public const string BlockNameForEquilibrate = "Equilibrate";

        /// <summary>
        /// Constant specifying the name of the block Conditional which is included in the defalt file
        /// </summary>
        public const string BlockNameForConditional = "Conditional equilibration";

        /// <summary>
        /// Constant specifying the name of a block Conditional which is included in the defalt file
        /// </summary>
        public const string BlockNameForConditional2 = "Cond greater than and stable pH (Equilibration)";

        /// <summary>
        /// Constant specifying the name of a block Conditional which is included in the defalt file
        /// </summary>
        public const string BlockNameForConditional3 = "Cond greater than and stable cond (Equilibration)";

        /// <summary>
        /// Constant specifying the name of a block Conditional which is included in the defalt file
        /// </summary>
        public const string BlockNameForConditional4 = "Cond less than and stable pH (Equilibration)";

        /// <summary>
        /// Constant specifying the name of a block Conditional which is included in the defalt file
        /// </summary>
        public const string BlockNameForConditional5 = "Cond less than and stable cond (Equilibration)";

        /// <summary>
        /// Constant specifying the name of the group Conditional which is included in the defalt file
        /// </summary>
        public const string BlockNameForConditionalInPhaseMethodFile = "ConditionalEquilibrationOptions";

        /// <summary>
        /// Constant specifying the name of the block Hold until UV
        /// </summary>
        public const string BlockNameForHoldUntilUV = "Hold until UV stable signal";

        /// <summary>
        /// Constant specifying the name of the group FlowRate
        /// </summary>
        public const string BlockNameForFlowRate = "FlowRate";

        /// <summary>
        /// Constant specifying the name of the group Inlets
        /// </summary>
        public const string BlockNameForInlets = "Inlets";

        /// <summary>
        /// Constant specifying the name of the phase variable "Column position"
        /// </summary>
        public const string VariableColumnPosition = "Column position";

        /// <summary>
        /// Constant specifying the name of the phase variable "Pressure control"
        /// </summary>
        public const string VariablePressureControl = "Pressure control";

        /// <summary>
        /// Constant specifying the name of the phase variable "Flow rate"
        /// </summary>
        public const string VariableFlowRate = "Flow rate";

        /// <summary>
        /// Constant specifying the name of the phase variable "Flow rate"
        /// </summary>
        public const string VariableEqFlowRate = "Flow rate (Equilibration)";

        /// <summary>
        /// Constant specifying the name of the phase variable "Percent B"
        /// </summary>
        public const string VariablePercentB = "Percent B (Equilibration)";

        /// <summary>
        /// Constant specifying the name of the phase variable "Inlet A"
        /// </summary>
        public const string VariableInletA = "Inlet A";

        /// <summary>
        /// Constant specifying the name of the phase variable "Inlet B"
        /// </summary>
        public const string VariableInletB = "Inlet B";

        /// <summary>
        /// Constant specifying the name of the phase variable "Inlet A"
        /// </summary>
        public const string VariableEqInletA = "Inlet A (Equilibration)";

        /// <summary>
        /// Constant specifying the name of the phase variable "Inlet B"
        /// </summary>
        public const string VariableEqInletB = "Inlet B (Equilibration)";

        /// <summary>
        /// Constant specifying the name of the phase variable "Equilibration volume"
        /// </summary>
        public const string VariableEquilibrationVolume = "Equilibration volume";

        /// <summary>
        /// Constant specifying the name of the phase variable "Max equilibration volume"
        /// </summary>
        public const string VariableMaxEquilibrationVolume = "Max equilibration volume";

        /// <summary>
        /// Constant specifying the name of the phase variable "pH fluctuation"
        /// </summary>
        public const string VariableDeltaBasePh = "Accepted pH fluctuation (Equilibration)";

        /// <summary>
        /// Constant specifying the name of the phase variable "UV fluctuation"
        /// </summary>
        public const string VariableDeltaBaseUV = "Accepted UV fluctuation (Equilibration)";

        /// <summary>
        /// Constant specifying the name of the phase variable "Cond fluctuation"
        /// </summary>
        public const string VariableDeltaBaseCond = "Accepted cond fluctuation (Equilibration)";

        /// <summary>
        /// Constant specifying the name of the phase variable "Stable signal"
        /// </summary>
        public const string VariableStableSignal = "Signal stable time (Equilibration)";

        /// <summary>
        /// Constant specifying the name of the phase variable "Conductivity greater than"
        /// </summary>
        public const string VariableCondGreaterThan = "Conductivity greater than (Equilibration)";

        /// <summary>
        /// Constant specifying the name of the phase variable "Conductivity less than"
        /// </summary>
        public const string VariableCondLessThan = "Conductivity less than (Equilibration)";

        /// <summary>
        /// Constant specifying the name of the phase variable "Delay before watch starts"
        /// </summary>
        public const string VariableDelayBeforeEquilibrationWatch = "Delay before equilibration watch";

        /// <summary>
        /// Constant specifying the String that is used to specify the system instruction to set up the flow rate
        /// </summary>
        public const string InstructionSystemFlow = "System flow";

        /// <summary>
        /// Constant specifying the String that is used to specify the system instruction to do a UV wash (either UV1 or UV2)
        /// </summary>
        public const string InstructionWatchParametersUV = "Watch UV parameters";

        /// <summary>
        /// Constant specifying the String that is used to specify the system instruction to do a pH wash
        /// </summary>
        public const string InstructionWatchParametersPh = "Watch pH parameters";

        /// <summary>
        /// Constant specifying the String that is used to specify the system instruction to do a cond wash
        /// </summary>
        public const string InstructionWatchParametersCond = "Watch cond parameters";

        /// <summary>
        /// Constant specifying the String that is used to specify the system instruction to set up the method gradient
        /// </summary>
        public const string InstructionGradient = "Gradient";

        /// <summary>
        /// Constant specifying the name of the parameter FlowRate which is found in the system instruction "System flow"
        /// </summary>
        public const string ParameterFlowRate = "Flow rate";

        /// <summary>
        /// Constant specifying the name of the parameter AcceptableFluctuation (UV) which is found in the system instructions "Watch parameters" with UV1 or UV2 promt
        /// </summary>
        public const string ParameterDeltaBaseUV = "Accepted fluctuation (+/-)";

        /// <summary>
        /// Constant specifying the name of the parameter AcceptableFluctuation (PH) which is found in the system instructions " Watch parameters" with pH promt
        /// </summary>
        public const string ParameterDeltaBasePh = "Accepted fluctuation (+/-)";

        /// <summary>
        /// Constant specifying the name of the parameter AcceptableFluctuation (Cond) which is found in the system instructions " Watch parameters" with cond promt
        /// </summary>
        public const string ParameterDeltaBaseCond = "Accepted fluctuation (+/-)";

        /// <summary>
        /// Constant specifying the name of the parameter Target which is found in the system instruction "Gradient"
        /// </summary>
        public const string ParameterGradientTarget = "Target";

        /// <summary>
        /// Constant specifying the String that is used to specify the system instructions "Watch parameters"
        /// </summary>
        public const string ParameterValueWatchCond = "Conductivity";

        /// <summary>
        /// Constant specifying the String that is used to specify the parameter value "Greater than"
        /// </summary>
        public const string ParameterValueWatchGreaterThan = "Greater than";

        /// <summary>
        /// Constant specifying the String that is used to specify the parameter value "Stable signal"
        /// </summary>
        public const string ParameterValueWatchStableSignal = "Stable signal";

        /// <summary>
        /// Constant specifying the limit for when there is a large difference between low and high flow rate
        /// </summary>
        public const float LimitDifferenceBetweenHighAndLowFlowSystem = 30.0f;

        /// <summary>
        /// Constant making sure there is not a .00000001 deviation for EndBlocks
        /// </summary>
        public const float LimitMinValueForEndBlock = 0.0f;

        /// <summary>
        /// Constant making sure there is not a .00000001 deviation for EndBlocks
        /// </summary>
        public const float LimitMaxValueForEndBlock = 999999.0f;

        /// <summary>
        /// Constant specifying the alternative flow rate for the phase property, this is added since we check the readable value
        /// </summary>
        public const String UnitLinearFlowRate = "cm/h";

        /// <summary>
        /// Constant specifying the alternative flow rate for the phase property, this is added since we check the readable value
        /// </summary>
        public const String UnitVolumetricFlowRate = "ml/min";

        /// <summary>
        /// Constant specifying the string message caption for method editor
        /// </summary>
        public const string StringForMessageCaption = "Method Editor";

        /// <summary>
        /// Constant specifying the message about if GradientVolume has been adjusted to fit inside new base unit
        /// </summary>
        public const string StringForAdjustedNumberMessage = "The phase"
                + " {0}"
                + " had one or more parameter values that were higher than the maximum allowed value in the new base unit. "
                + "These values have been adjusted to the maximum allowed value";

        /// <summary>
        /// Constant specifying the conductivity less than label in conditional equilibration settings
        /// </summary>
        public const string StringForCondLessThanLabel = "Conductivity Less Than";

        /// <summary>
        /// Constant specifying the conductivity greater than label in conditional equilibration settings
        /// </summary>
        public const string StringForCondGreaterThanLabel = "Conductivity Greater Than";

        /// <summary>
        /// Constant specifying the text in the two checkboxes on wash inlets
        /// </summary>
        public const string StringForWashInletCheckboxText = "Inlet ";

        /// <summary>
        /// Constant specifying the message about the mandatory Aw wash
        /// </summary>
        public const string StringForMandatoryAInletWashMessage = "It is mandatory to wash the A-inlet when the B-inlet is " +
                                                              "selected otherwise the system will be filled with B-buffer when the equilibration is started.";
        /// <summary>
        /// Constant with list entry Conductivity greater than
        /// </summary>
        public const string ListEntryCondGreaterThan = "Conductivity greater than";
        /// <summary>
        /// Constant with list entry Conductivity greater than followed by stable conductivity
        /// </summary>
        public const string ListEntryCondGreaterThanFollowedByStableCond = "Conductivity greater than followed by stable conductivity";
        /// <summary>
        /// Constant with list entry Conductivity greater than followed by stable pH
        /// </summary>
        public const string ListEntryCondGreaterThanFollowedByStablepH = "Conductivity greater than followed by stable pH";
        /// <summary>
        /// Constant with list entry Conductivity less than
        /// </summary>
        public const string ListEntryCondLessThan = "Conductivity less than";
        /// <summary>
        /// Constant with list entry Conductivity less than followed by stable conductivity.
        /// </summary>
        public const string ListEntryCondLessThanFollowedByStableCond = "Conductivity less than followed by stable conductivity";
        /// <summary>
        /// Constant with list entry Conductivity less than followed by stable pH
        /// </summary>
        public const string ListEntryCondLessThanFollowedByStablepH = "Conductivity less than followed by stable pH";
        /// <summary>
        /// Constant with list entry Stable UV
        /// </summary>
        public const string ListEntryStableUV = "Stable UV";
        /// <summary>
        /// Constant with list entry Stable pH
        /// </summary>
        public const string ListEntryStablepH = "Stable pH";
        /// <summary>
        /// Constant specifying the name of the UV module
        /// </summary>
        public const string ComponentUVSecond = "UV monitor 2nd (U9-L)";
        #endregion

        #region Private or public fields
        
        /// <summary>
        /// Get current system components
        /// </summary> 
        public List<ComponentTypeInfo> Components;

        /// <summary>
        /// Setting that specifies if second UV module is enabled
        /// </summary>
        public bool hasUVSecond;
        #endregion

        #region Private properties

        /// <summary>
        /// Gets the property handler with the correct cast
        /// </summary>
        private IEquilibrationPropertyControl Control => PropertyControl as IEquilibrationPropertyControl;

        #endregion

        #region PhasePropertyControlHandler methods

        /// <summary>
        /// Overrides the empty AdditionalInit method of the base class. This method is called as a part of the PropertyControlHandler initialization.
        /// </summary>
        protected override void AdditionalInit()
        {
        }

        /// <summary>
        /// Method called whenever a method is converted. The default implementation of this method is empty. 
        /// This method should therefore be overridden in any PropertyHandler with variables that have
        /// a custom converter implemented since this method is used to update the GUI with new values.
        /// </summary>
        /// <param name="sender">Specify that the method converted</param>
        /// <param name="args">Specify as an <see cref="EventArgs"/></param>
        protected override void WhenMethodConvertedImplementation(object sender, EventArgs args)
        {
            // The control refreshes its displayed values after a conversion, for example after a
            // change of base unit.
            Control.UpdateAfterConversion();
        }

        /// <summary>
        /// Method for getting components
        /// </summary>
        public void IncludedComponents()
        {
            // The component list is replaced on every call, and it reflects the current system
            // only.
            Components = PhaseAPI.GetComponentsForCurrentSystem();
            foreach (var component in Components)
            {
                // Components are matched by display name only.
                switch (component.DisplayName)
                {
                    case ComponentUVSecond:
                        // If more than one entry matches, the last one wins. If none match,
                        // hasUVSecond keeps its previous value.
                        hasUVSecond = component.IsEnabled;
                        break;
                }
            }
        }

        /// <summary>
        /// Overrides the DefineMethodPhase method of the base class. The value of all properties in the specified
        /// PhasePropertyControlSettings are imported as method variables, which can control that the method is executed in
        /// the manner specified in the UI. This method is also responsible for creating a valid
        /// method, by importing all system instructions that are needed to run the specified method..
        /// </summary>
        /// <param name="settings">
        /// Must be cast to the concrete type that is specified as generic type when the PhasePropertyControlHandler
        /// class was derived for concrete implementation.
        /// </param>
        public override void DefineMethodPhase(PhasePropertyControlSettings settings)
        {
            var equilibrationSettings = (EquilibrationPropertyData)settings;
            // When the UI works in linear flow, the stored value is converted to volumetric flow
            // for the method variable. The readable string below still carries the value as the
            // user entered it.
            var flowRate = Control.UseLinearFlow ? PhaseAPI.GetFlowFromLinearFlow(equilibrationSettings.FlowRate) : equilibrationSettings.FlowRate;
            // instructionIndex is the position of the next top-level instruction in the phase. It stays 0
            // when BufferPro is active because no inlet instructions are added then.
            var instructionIndex = 0;
            // With BufferPro active, no inlet instructions are imported at all.
            if (!PhaseAPI.BufferProStatus)
            {
                if (equilibrationSettings.UseSameInlets)
                {
                    // With shared inlets, the method settings block items are bound to the common
                    // Inlet A and Inlet B variables, so this phase follows the inlet values set
                    // elsewhere in the method.
                    ImportInstruction(MethodFile, BlockNameForInlets, 1, "", 0, 0f, new[] { VariableInletA });
                    ImportInstruction(MethodFile, BlockNameForInlets, 2, "", 1, 0f, new[] { VariableInletB });
                }
                else
                {
                    // With separate inlets, the phase gets its own inlet block with no binding.
                    // Its values are filled in from the settings right after.
                    ImportInstruction(DefaultFile, BlockNameForEqInlets, 1, "", 0, 0f, null);
                    ImportInstruction(DefaultFile, BlockNameForEqInlets, 2, "", 1, 0f, null);
                    SetParameterListValue(equilibrationSettings.InletA, VariableEqInletA);
                    SetParameterListValue(equilibrationSettings.InletB, VariableEqInletB);
                }
                // The two inlet instructions occupy positions 0 and 1, so the next instruction
                // starts at position 2.
                instructionIndex = 2;
            }
            if (equilibrationSettings.UseSameFlowRate)
            {
                // Binding both flow rate and pressure control keeps this phase in step with the
                // method-wide settings. Example: without BufferPro this goes to position 2 and
                // instructionIndex becomes 3.
                ImportInstruction(MethodFile, BlockNameForFlowRate, 1, "", instructionIndex, 0f, new[] { VariableFlowRate, VariablePressureControl });
                instructionIndex++;
            }
            else
            {
                // Only pressure control is bound here. The flow rate comes from the phase's own
                // Equilibration flow variable.
                ImportInstruction(DefaultFile, BlockNameForEqFlow, 1, "", instructionIndex, 0f, new[] { VariablePressureControl });
                instructionIndex++;
                // Queued imports are applied first so the Equilibration flow variable exists
                // before its linear flow setting is changed.
                UpdateMethodWithQueuedActions();
                // The linear flow flag of the phase variable mirrors the current status of the
                // system flow parameter.
                SetLinearFlowForVariable(VariableEqFlowRate, true, PhaseAPI.GetLinearFlowStatus(ParameterFlowRate));
                // Applied again so the default value below is set against the updated linear flow
                // state.
                UpdateMethodWithQueuedActions();
                UpdateVariableDefaultValue(VariableEqFlowRate, flowRate, equilibrationSettings.FlowRate.ToString());
            }
            if (equilibrationSettings.WashInletA || equilibrationSettings.WashInletB)
            {
                // When both inlets are washed, gradient item 3 and a fill item are added here. The
                // A-inlet branch below then also runs, so four instructions are added in total.
                if (equilibrationSettings.WashInletB && equilibrationSettings.WashInletA)
                { 
                        // The post-increment places the instruction at the current position and
                        // then advances the counter for the next one.
                        ImportInstruction(DefaultFile, BlockNameForGradient, 3, "", instructionIndex++, 0f, null);
                        ImportInstruction(DefaultFile, BlockNameForFillSystem, 4, "", instructionIndex++, 0f, null);    
                }
                if (equilibrationSettings.WashInletA)
                {
                        // The A-inlet wash is a gradient item 2 followed by the same fill item.
                        ImportInstruction(DefaultFile, BlockNameForGradient, 2, "", instructionIndex++, 0f, null);
                        ImportInstruction(DefaultFile, BlockNameForFillSystem, 4, "", instructionIndex++, 0f, null);        
                }
            }
            // The main equilibration gradient is always added after any inlet washes. Its target
            // comes from Percent B (Equilibration).
            ImportInstruction(DefaultFile, BlockNameForGradient, 1, "", instructionIndex++, 0f, null);   
            UpdateVariableDefaultValue(VariablePercentB, equilibrationSettings.PercB, equilibrationSettings.PercB.ToString());
            if (equilibrationSettings.Fill)
            {
                // Only the upper flow limit of System flow is used here. It separates high-flow
                // systems from low-flow systems.
                PhaseAPI.GetParameterRange(InstructionSystemFlow, ParameterFlowRate, out float _, out float UpperLimit, out int _);
                // A BufferPro system whose maximum flow exceeds 30 gets the BufferPro-specific
                // fill block. All other systems get the standard fill item.
                if (PhaseAPI.BufferProStatus && UpperLimit > LimitDifferenceBetweenHighAndLowFlowSystem)
                {
                    ImportInstruction(DefaultFile, BlockNameForFillSystemBufferPro, 1, "", instructionIndex++, 0f, null);
                }
                else
                { 
                    ImportInstruction(DefaultFile, BlockNameForFillSystem, 1, "", instructionIndex++, 0f, null);
                }
                if (!equilibrationSettings.ReEquilibrate)
                {
                    // ImportBlock takes no position argument, yet the counter is still advanced.
                    // This keeps later top-level positions aligned with the added block.
                    ImportBlock(DefaultFile, BlockNameForHoldUntilUV, "", 0f, null);
                    instructionIndex++;
                    // When not re-equilibrating, fill item 2 follows the UV hold block.
                    ImportInstruction(DefaultFile, BlockNameForFillSystem, 2, "", instructionIndex++, 0f, null);
                    // hasUVSecond is set only by IncludedComponents. It stays false unless that
                    // method has run and found the second UV monitor enabled.
                    if (hasUVSecond)
                    {
                        ImportInstruction(DefaultFile, BlockNameForFillSystem, 3, "", instructionIndex++, 0f, null);
                    }
                }
            }
            // Fixed-volume and conditional equilibration exclude each other. Exactly one of the
            // two paths is imported.
            if (equilibrationSettings.FixedVolumeEquilibration)
            {
                // The Equilibrate block runs for the volume set in Equilibration volume.
                ImportBlock(DefaultFile, BlockNameForEquilibrate, "", 0f, null);
                UpdateVariableDefaultValue(VariableEquilibrationVolume, equilibrationSettings.FixedEquilibrationVolume, equilibrationSettings.FixedEquilibrationVolume.ToString());
                instructionIndex++;
                
            }
            else
            {
                // The conditional block is the container for the delay block and the watch items
                // that are nested into it below.
                ImportBlock(DefaultFile, BlockNameForConditional, "", 0f, null);
                instructionIndex++;
                // The third argument nests the delay block inside the conditional block rather
                // than placing it at the top level.
                ImportBlock(DefaultFile, VariableDelayBeforeEquilibrationWatch, BlockNameForConditional, 0f, null);
                // The match is an exact, case-sensitive string comparison with the list entry
                // constants. Any other text imports only the conditional and delay blocks, with no
                // watch items and no variable defaults.
                switch (equilibrationSettings.ConditionalEquilibration)
                {
                    case ListEntryCondGreaterThan:
                        // This item goes to fixed position 2 inside the conditional block, not at
                        // the phase counter.
                        ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 7, BlockNameForConditional, 2, 0f, null);
                        // Item 9 is placed at the top level of the phase, at the running counter
                        // position.
                        ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 9, "", instructionIndex++, 0f, null);
                        // The single threshold value from the settings feeds the greater-than
                        // variable here and the less-than variable in the less-than cases.
                        UpdateVariableDefaultValue(VariableCondGreaterThan, equilibrationSettings.ConductivityTreshold, equilibrationSettings.ConductivityTreshold.ToString());
                        UpdateVariableDefaultValue(VariableMaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume.ToString());
                        break;
                    case ListEntryCondGreaterThanFollowedByStableCond:
                        // The stable-signal variants import a whole prepared block into the
                        // conditional block instead of single items.
                        ImportBlock(DefaultFile, BlockNameForConditional3, BlockNameForConditional, 0f, null);
                        ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 9, "", instructionIndex++, 0f, null);
                        UpdateVariableDefaultValue(VariableCondGreaterThan, equilibrationSettings.ConductivityTreshold, equilibrationSettings.ConductivityTreshold.ToString());
                        UpdateVariableDefaultValue(VariableDeltaBaseCond, equilibrationSettings.ConductivityFluctuation, equilibrationSettings.ConductivityFluctuation.ToString());
                        UpdateVariableDefaultValue(VariableStableSignal, equilibrationSettings.StabilityTime, equilibrationSettings.StabilityTime.ToString());
                        UpdateVariableDefaultValue(VariableMaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume.ToString());
                        UpdateVariableDefaultValue(VariableMaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume.ToString());
                        break;
                    case ListEntryCondGreaterThanFollowedByStablepH:
                        ImportBlock(DefaultFile, BlockNameForConditional2, BlockNameForConditional, 0f, null);
                        ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 9, "", instructionIndex++, 0f, null);
                        // The variants that end with stable pH also add item 3 at the top level,
                        // after item 9.
                        ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 3, "", instructionIndex++, 0f, null);
                        UpdateVariableDefaultValue(VariableCondGreaterThan, equilibrationSettings.ConductivityTreshold, equilibrationSettings.ConductivityTreshold.ToString());
                        UpdateVariableDefaultValue(VariableMaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume.ToString());
                        UpdateVariableDefaultValue(VariableMaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume.ToString());
                        UpdateVariableDefaultValue(VariableDeltaBasePh, equilibrationSettings.PHFluctuation, equilibrationSettings.PHFluctuation.ToString());
                        UpdateVariableDefaultValue(VariableStableSignal, equilibrationSettings.StabilityTime, equilibrationSettings.StabilityTime.ToString());
                        break;
                    case ListEntryCondLessThan:
                        // This is the same layout as the greater-than case, using item 8 instead
                        // of item 7.
                        ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 8, BlockNameForConditional, 2, 0f, null);
                        ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 9, "", instructionIndex++, 0f, null);
                        UpdateVariableDefaultValue(VariableCondLessThan, equilibrationSettings.ConductivityTreshold, equilibrationSettings.ConductivityTreshold.ToString());
                        UpdateVariableDefaultValue(VariableMaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume.ToString());
                        break;
                    case ListEntryCondLessThanFollowedByStableCond:
                        ImportBlock(DefaultFile, BlockNameForConditional5, BlockNameForConditional, 0f, null);
                        ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 9, "", instructionIndex++, 0f, null);
                        UpdateVariableDefaultValue(VariableDeltaBaseCond, equilibrationSettings.ConductivityFluctuation, equilibrationSettings.ConductivityFluctuation.ToString());
                        UpdateVariableDefaultValue(VariableCondLessThan, equilibrationSettings.ConductivityTreshold, equilibrationSettings.ConductivityTreshold.ToString());
                        UpdateVariableDefaultValue(VariableMaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume.ToString());
                        UpdateVariableDefaultValue(VariableMaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume.ToString());
                        UpdateVariableDefaultValue(VariableStableSignal, equilibrationSettings.StabilityTime, equilibrationSettings.StabilityTime.ToString());
                        break;
                    case ListEntryCondLessThanFollowedByStablepH:
                        ImportBlock(DefaultFile, BlockNameForConditional4, BlockNameForConditional, 0f, null);
                        ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 9, "", instructionIndex++, 0f, null);
                        ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 3, "", instructionIndex++, 0f, null);
                        UpdateVariableDefaultValue(VariableCondLessThan, equilibrationSettings.ConductivityTreshold, equilibrationSettings.ConductivityTreshold.ToString());
                        UpdateVariableDefaultValue(VariableStableSignal, equilibrationSettings.StabilityTime, equilibrationSettings.StabilityTime.ToString());
                        UpdateVariableDefaultValue(VariableDeltaBasePh, equilibrationSettings.PHFluctuation, equilibrationSettings.PHFluctuation.ToString());
                        UpdateVariableDefaultValue(VariableMaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume.ToString());
                        UpdateVariableDefaultValue(VariableMaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume.ToString());
                        break;
                    case ListEntryStablepH:
                        // Stable pH uses items 1 and 2 at positions 2 and 3 inside the conditional
                        // block, followed by item 3 at the top level.
                        ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 1, BlockNameForConditional, 2, 0f, null);
                        ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 2, BlockNameForConditional, 3, 0f, null);
                        ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 3, "", instructionIndex++, 0f, null);
                        UpdateVariableDefaultValue(VariableStableSignal, equilibrationSettings.StabilityTime, equilibrationSettings.StabilityTime.ToString());
                        UpdateVariableDefaultValue(VariableDeltaBasePh, equilibrationSettings.PHFluctuation, equilibrationSettings.PHFluctuation.ToString());
                        UpdateVariableDefaultValue(VariableMaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume.ToString());
                        break;
                    case ListEntryStableUV:
                        // Stable UV uses the same layout with items 4, 5 and 6.
                        ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 4, BlockNameForConditional, 2, 0f, null);
                        ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 5, BlockNameForConditional, 3, 0f, null);
                        ImportInstruction(DefaultFile, BlockNameForConditionalInPhaseMethodFile, 6, "", instructionIndex++, 0f, null);
                        UpdateVariableDefaultValue(VariableMaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume, equilibrationSettings.MaxEquilibrationVolume.ToString());
                        UpdateVariableDefaultValue(VariableStableSignal, equilibrationSettings.StabilityTime, equilibrationSettings.StabilityTime.ToString());
                        UpdateVariableDefaultValue(VariableDeltaBaseUV, equilibrationSettings.UVFluctuation, equilibrationSettings.UVFluctuation.ToString());
                        break;
                }
            }
            // When not re-equilibrating, fill item 2 (and item 3 when the second UV monitor is
            // enabled) is added again after equilibration.
            if (!equilibrationSettings.ReEquilibrate)
            {
                ImportInstruction(DefaultFile, BlockNameForFillSystem, 2, "", instructionIndex++, 0f, null);
                if (hasUVSecond)
                { 
                    ImportInstruction(DefaultFile, BlockNameForFillSystem, 3, "", instructionIndex++, 0f, null);
                }
            }
            // Applies every queued import and variable update so the phase is complete when this
            // method returns.
            UpdateMethodWithQueuedActions();
        }


        /// <summary>
        /// Save the property settings to a custom setting xml file to local disc.
        /// </summary>
        public void SaveSettings()
        {
            // The control exports the current UI state.
            var settings = Control.ExportPhaseProperties();
            // The settings are stored under this phase's block name.
            PhaseAPI.SaveSettings(PhaseBlockName, settings);
        }

        /// <summary>
        /// Retrieves a string collection of the UI texts for the method parameter connected to Inlet A
        /// </summary>
        /// <returns>String collection of UI texts</returns>
        internal StringCollection GetInletAlist()
        {
            // The inlet choices come from the Inlet A variable of the method settings file for
            // this phase.
            var readableValues = PhaseAPI.GetParameterValueTextsForVariable(MethodFile, PhaseBlockName, VariableInletA);
            var stringCollection = new StringCollection();
            // A null result yields an empty collection, so callers always get a collection object.
            if (readableValues != null)
            {
                stringCollection.AddRange(readableValues);
            }
            return stringCollection;
        } 

        /// <summary>
        /// Retrieves a string collection of the UI texts for the method parameter connected to Inlet B
        /// </summary>
        /// <returns>String collection of UI texts</returns>
        internal StringCollection GetInletBlist()
        {
            // This mirrors GetInletAlist but reads the Inlet B variable.
            var readableValues = PhaseAPI.GetParameterValueTextsForVariable(MethodFile, PhaseBlockName, VariableInletB);
            var stringCollection = new StringCollection();
            if (readableValues != null)
            {
                stringCollection.AddRange(readableValues);
            }
            return stringCollection;
        }

        /// <summary>
        /// Gets the method parameter readable value for a given phase variable name or a unique extension 
        /// is added to the template name in order to get the value for the method variable.
        /// </summary>
        /// <param name="variableName">The template value corrsponding method variable name of the parameter.</param>
        /// <param name="useUniqueExtension">true if the unique extension should be added to templatename to create method variable name.</param>
        internal object GetMethodParameterReadableValue(string variableName, bool useUniqueExtension)
        {
            // With the flag set, UniqueExtension is appended to the template name to form the
            // actual method variable name.
            if (useUniqueExtension)
            {
                return PhaseAPI.GetMethodParameterReadableValue(variableName + UniqueExtension);
            }
            
                // Without the flag, the name is used as given.
                return PhaseAPI.GetMethodParameterReadableValue(variableName);
            
        }
        #endregion
    }
}

using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.PhaseAPI;
using System;
using System.Collections.Generic;

namespace CydaTra.UNICORN.HIC.PhaseProperties.ColumnPerformanceTestProperty {
    /// <summary>
    /// Builds the column performance test phase from stored settings by importing named blocks and
    /// instructions from the default, method settings and loop wash files, then setting each
    /// block's variable defaults. The block and variable names below must match the names in those
    /// files exactly.
    /// </summary>
    public class ColumnPerformanceTestPropertyControlHandler : PhasePropertyControlHandler {
        #region private fields and properties
        /// <summary>
        /// Sample pump pressure control value as specified in the Column performance test property
        /// </summary>
        private string samplePumpPressureControl;

        /// <summary>
        /// The property control
        /// </summary>
        private IColumnPerformanceTestPropertyControl Control => PropertyControl as IColumnPerformanceTestPropertyControl;

        #endregion private fields and properties

        #region public fields and properties
        /// <summary>
        /// A list of components from the current system. This is used to decide if a loop valve is included
        /// in the current system.
        /// </summary>
        public List<ComponentTypeInfo> Components;

        /// <summary>
        /// Set only by IncludedComponents; until that runs it stays false, so DefineMethodPhase
        /// leaves out every loop wash and loop valve step and GetLoopPositions returns an empty
        /// array unless internal method development is enabled.
        /// </summary>
        public bool hasLoopValve;

        /// <summary>
        /// Name of the file where the default method is saved
        /// </summary>
        public const string DefaultFile = "HETPTestBlocks";

        /// <summary>
        /// Name of the file where predefined method blocks are saved
        /// </summary>
        public const string MethodFile = "MethodSettingsBlocks";

        /// <summary>
        /// Name of the file where the method blocks for Loop Wash are saved
        /// </summary>
        public const string LoopWashFile = "LoopWashBlocks";

        /// <summary>
        /// Name of the block that defines pump wash in the default method
        /// </summary>
        public const string BlockNameForPumpWash = "PumpWash";

        /// <summary>
        /// Name of the block that defines applying sample in the default method
        /// </summary>
        public const string BlockNameForApplySample = "Apply sample";

        /// <summary>
        /// Name of the block that defines direct injection in the default method
        /// </summary>
        public const string BlockNameForDirectInjection = "Direct injection";

        /// <summary>
        /// Name of the block that defines eluting sample in the default method
        /// </summary>
        public const string BlockNameForEluteSample = "Elute sample";

        /// <summary>
        /// Name of the block that defines a new chromatogram in the default method
        /// </summary>
        public const string BlockNameForChromatogram = "NewChromatogram";

        /// <summary>
        /// Name of the block that sets flow rate and pressure control. Used if flow rates are not the same
        ///</summary>
        public const string BlockNameForSystemFlow = "SystemFlow";

        /// <summary>
        /// Name of the block that defines elution with the same flow as for the sample
        /// </summary>
        public const string BlockNameForSameFlow = "FlowRate";

        /// <summary>
        /// Block that defines the column position
        /// </summary>
        public const string BlockNameForColumnPosition = "Column position";

        /// <summary>
        /// Block that loads the loop when using load loop for application of a sample
        /// </summary>
        public const string BlockNameForLoadLoop = "Load loop (Column Performance Test)";

        /// <summary>
        /// Block that is added after adding a sample (ready to connect, empty loop)
        /// </summary>
        public const string BlockNameForAfterLoadLoop = "After load loop (Column Performance Test)";

        /// <summary>
        /// Name of the block that defines test note
        /// </summary>
        public const string BlockNameForTestNote = "Test note";

        /// <summary>
        /// Name of the block that defines the loop wash
        /// </summary>
        public const string BlockNameForLoopWash = "LoopWashColumnPerformanceTest";

        /// <summary>
        /// Name of the block that sets the loop position 
        /// </summary>
        public const string BlockNameForLoopValve = "Loop Valve";

        /// <summary>
        /// Name of the variable that defines flow rate for the block System flow
        ///</summary>
        public const string VariableFlowRate = "Flow rate";

        /// <summary>
        /// Name of the variable that defines pressure control for the block System flow
        /// </summary>
        public const string VariablePressureControl = "Pressure control";

        /// <summary>
        /// Name of variable that defines pressure control used for the sample pump wash
        /// </summary>
        public const string VariablePressureControlForSamplePump = "Pressure control (sample pump) (Col Perf Test)";

        /// <summary>
        /// Name of the variable that defines flow rate for the Phase property
        /// </summary>
        public const string VariableHETPFlowRate = "Flow rate (Column Performance Test)";

        /// <summary>
        /// Name of the variable that defines flow rate of the sample pump
        /// </summary>
        public const string VariableSampleFlowRate = "Flow rate (sample pump) (Column Perf Test)";

        /// <summary>
        /// Name of the variable that defines volume to empty loop with
        /// </summary>
        public const string VariableEmptyLoopWith = "Empty loop with (Column Performance Test)";

        /// <summary>
        /// Name of the variable that defines volume to apply
        /// </summary>
        public const string VariableSampleVolume = "Sample volume (Column Performance Test)";

        /// <summary>
        /// Name of the variable that defines volume to elute
        /// </summary>
        public const string VariableElutionVolume = "Elution volume (Column Performance Test)";

        /// <summary>
        /// Name of the variable that defines column position 
        /// </summary>
        public const string VariableColumnPosition = "Column position";

        /// <summary>
        /// Name of the variable that defines if flow is up or down 
        /// </summary>
        public const string VariableFlowDirection = "Flow direction (Column Performance Test)";

        /// <summary>
        /// Name of the variable that defines injector position that is used when wash procedure is performed
        /// </summary>
        public const string VariableSampleInlet = "Sample inlet (Column Performance Test)";
        /// <summary>
        /// Injector position written for the direct injection and load loop blocks, separate from
        /// VariableSampleInlet, which is written after either of them.
        /// </summary>
        public const string VariableSampleInletToWash = "Wash sample inlet (Column Performance Test)";

        /// <summary>
        /// Name of the variable that defines sample volume 
        /// </summary>
        public const string VariableFillLoopWith = "Fill loop with (Column Performance Test)";

        /// <summary>
        /// Name of the variable defining test note
        /// </summary>
        public const string VariableTestNote = "Column performance test note";

        /// <summary>
        /// Name of the variable defining the new chromatogram name
        /// </summary>
        public const string VariableNewChromatogramName = "New chromatogram name (Column Performance Test)";

        /// <summary>
        /// Variable that defines loop position
        /// </summary>
        public const string VariableLoopPosition = "Loop position (Column Performance Test)";

        /// <summary>
        /// Instruction System flow
        /// </summary>
        public const string InstructionSystemFlow = "System flow";

        /// <summary>
        /// Instruction Sample inlet.
        /// </summary>
        public const string InstructionSampleInlet = "Sample inlet";

        /// <summary>
        /// Parameter for instruction System flow, specifying flow rate
        /// </summary>
        public const string ParameterFlowRate = "Flow rate";

        /// <summary>
        /// Parameter for instruction Sample inlet, specifying inlet position
        /// </summary>
        public const string ParameterInletPosition = "Position";

        /// <summary>
        /// Parameter value for instruction Column position, specifying up flow
        /// </summary>
        public const string ParameterValueColumnUpflow = "Up flow";

        /// <summary>
        /// Default value for pressure control
        /// </summary>
        public const string DefaultValueForPressureControl = "Pre column pressure";

        /// <summary>
        /// Minimum value for volume/time in end block
        /// </summary>
        public const float LimitMinValueForEndBlock = 0f;

        /// <summary>
        /// Maximum value for volume/time in end block
        /// </summary>
        public const float LimitMaxValueForEndBlock = 999999f;

        /// <summary>
        /// Name of the unit used for specifying linear flow
        /// </summary>
        public const string UnitLinearFlowRate = "cm/h";

        /// <summary>
        /// Name of the unit used for specifying volumetric flow
        /// </summary>
        public const string UnitVolumetricFlowRate = "ml/min";

        /// <summary>
        /// Message caption
        /// </summary>
        public const string StringForMessageCaption = "Method Editor";

        /// <summary>
        /// Message shown when parameter values have been adjusted
        /// </summary>
        public const string StringForAdjustedNumberMessage = "The phase {0} had one or more parameter values that were higher than the maximum allowed value in the new base unit. These values have been adjusted to the maximum allowed value";

        /// <summary>
        /// Default test note name
        /// </summary>
        public const string StringForNewChromatogramDefaultName = "Column Performance Test";

        #endregion public fields and properties

        #region protected and internal methods

        /// <summary>
        /// Nothing beyond the base initialisation is needed for this phase.
        /// </summary>
        protected override void AdditionalInit() { }

        /// <summary>
        /// After a method conversion the control refreshes its displayed values from the converted
        /// method.
        /// </summary>
        protected override void WhenMethodConvertedImplementation(object sender, EventArgs args) {
            Control.UpdateAfterConversion();
        }

        /// <summary>
        /// Keeps the sample pump pressure control in step with the method's system pressure
        /// control. It acts only when the readable value differs from the last one seen, so
        /// repeated change events with the same value queue no updates.
        /// </summary>
        protected override void WhenMethodChangedImplementation(object sender, MethodChangedEventArgs e) {
            // Update parameters for sample pump wash
            if (PhaseAPI.MethodHasVariable(VariablePressureControl)) {
                // This assumes the readable value is not null, because Equals is called on it.
                string pressureControlValue = PhaseAPI.GetMethodParameterReadableValue(VariablePressureControl);
                if (!pressureControlValue.Equals(samplePumpPressureControl)) {
                    // The sample pump variable is looked up with UniqueExtension appended, because
                    // variables added by this phase carry that suffix; without the suffix the
                    // check would not find it.
                    if (PhaseAPI.MethodHasVariable(VariablePressureControlForSamplePump + UniqueExtension)) {
                        UpdateVariableDefaultValueFromValueText(VariablePressureControlForSamplePump, pressureControlValue);
                        // The queued default value update must be applied here, because this runs
                        // from a change event rather than from DefineMethodPhase, which applies
                        // its own queue at the end.
                        UpdateMethodWithQueuedActions();
                    }
                    // The value is remembered even when the sample pump variable is absent, so the
                    // same value is not compared again on later events.
                    samplePumpPressureControl = pressureControlValue;
                }
            }
        }

        /// <summary>
        /// Check if a loop valve is defined in the current system
        /// </summary>
        public void IncludedComponents() {
            // Replaces the whole list on each call.
            Components = PhaseAPI.GetComponentsForCurrentSystem();
            // Any later match overwrites hasLoopValve, so with both valve types present the last
            // one in the list decides. With neither present, the earlier value is kept.
            foreach (ComponentTypeInfo component in Components) {
                if (component.DisplayName.Equals("Loop valve (V9-L)") ||
                    component.DisplayName.Equals("Loop valve (V9H-L)")) {
                    hasLoopValve = component.IsEnabled;
                }
            }
        }
        #endregion protected and internal methods

        #region public methods

        /// <summary>
        /// Define the phase of the method.
        /// </summary>
        /// <param name="settings">The phase settings.</param>
        public override void DefineMethodPhase(PhasePropertyControlSettings settings) {
            // The settings must be ColumnPerformanceTestPropertyData; any other type throws
            // InvalidCastException here.
            ColumnPerformanceTestPropertyData data = (ColumnPerformanceTestPropertyData)settings;

            // In linear mode the flow is converted to volumetric before use, while the raw
            // FlowRate is still passed on as the text value in both cases.
            float usedFlowRate = data.FlowRate;
            if (Control.UseLinearFlow) {
                usedFlowRate = PhaseAPI.GetFlowFromLinearFlow(usedFlowRate);
            }

            // Falls back to the default pressure control name when the method has no pressure
            // control variable yet.
            string pressureValue = DefaultValueForPressureControl;
            if (PhaseAPI.MethodHasVariable(VariablePressureControl)) {
                pressureValue = PhaseAPI.GetMethodParameterReadableValue(VariablePressureControl);
            }

            // Running insertion position for ImportInstruction. It is also incremented after
            // ImportBlock, so it counts the blocks in this phase and not only the instructions.
            int line = 1;
            // The HETP flag on the phase is set only on the first definition; the data object then
            // records that it has been done.
            if (!data.DefinedMethodPhase) {
                PhaseAPI.IsHETP = true;
                data.DefinedMethodPhase = true;
            }

            // The chromatogram block goes first, so its name default below applies to a block that
            // already exists.
            ImportInstruction(DefaultFile, BlockNameForChromatogram, 1, "", line);
            line++;

            // An empty test note falls back to the default chromatogram name, so the chromatogram
            // never gets an empty name.
            if (string.IsNullOrEmpty(data.TestNote)) {
                UpdateVariableDefaultValue(VariableNewChromatogramName, StringForNewChromatogramDefaultName, StringForNewChromatogramDefaultName);
            } else {
                UpdateVariableDefaultValue(VariableNewChromatogramName, data.TestNote, data.TestNote);
            }

            ImportInstruction(DefaultFile, BlockNameForTestNote, 1, "", line);
            line++;
            UpdateVariableDefaultValue(VariableTestNote, data.TestNote, data.TestNote);

            // With reversed flow, the column position is switched to up flow before the sample is
            // applied. The method settings instruction imported near the end of this method
            // restores it.
            if (data.ReversedFlow) {
                ImportInstruction(DefaultFile, BlockNameForColumnPosition, 1, "", line, 0f, new[] { BlockNameForColumnPosition });
                line++;
                UpdateVariableDefaultValueFromValueText(VariableFlowDirection, ParameterValueColumnUpflow);
            }

            // If manual loop filling is on, the user should start blue pump manually after mixing the sample

            if (!data.ManualFilling) {
                if (data.DirectInjection) {
                    ImportBlock(DefaultFile, BlockNameForDirectInjection);
                    line++;
                    UpdateVariableDefaultValue(VariableSampleVolume, data.SampleVolume);
                    UpdateVariableDefaultValueFromValueText(VariableSampleInletToWash, data.SampleInlet);
                    UpdateVariableDefaultValueFromValueText(VariablePressureControlForSamplePump, pressureValue);
                } else {
                    if (hasLoopValve) {
                        // Postfix increments: the loop wash goes at the current line and the loop
                        // valve at the next one, with line advanced past both.
                        ImportInstruction(LoopWashFile, BlockNameForLoopWash, 1, "", line++);
                        ImportInstruction(DefaultFile, BlockNameForLoopValve, 1, "", line++);
                        UpdateVariableDefaultValueFromValueText(VariableLoopPosition, data.LoopPosition);
                    }
                    ImportBlock(DefaultFile, BlockNameForLoadLoop);
                    UpdateVariableDefaultValueFromValueText(VariableSampleInletToWash, data.SampleInlet);
                    UpdateVariableDefaultValue(VariableFillLoopWith, data.FillLoopWith);
                    line++;
                }
                // Set for direct injection and loop loading alike. The flow used is the volumetric
                // one, after any linear conversion above.
                UpdateVariableDefaultValue(VariableSampleFlowRate, usedFlowRate, data.FlowRate.ToString());
                UpdateVariableDefaultValueFromValueText(VariableSampleInlet, data.SampleInlet);

                // The after load loop block is imported as three separate instructions, numbered 1
                // to 3, on consecutive lines.
                ImportInstruction(DefaultFile, BlockNameForAfterLoadLoop, 1, "", line);
                line++;
                ImportInstruction(DefaultFile, BlockNameForAfterLoadLoop, 2, "", line);
                line++;
                ImportInstruction(DefaultFile, BlockNameForAfterLoadLoop, 3, "", line);
                line++;

                // A second loop wash runs after loading, only for loop loading on a system that
                // has a loop valve.
                if (hasLoopValve && !data.DirectInjection) {
                    ImportInstruction(LoopWashFile, BlockNameForLoopWash, 1, "", line++);
                }
            }

            // With the same flow, the flow rate and pressure control are taken from the method
            // settings block. Otherwise a separate system flow block with its own flow rate
            // variable is added.
            if (data.UseSameFlowRate) {
                ImportInstruction(MethodFile, BlockNameForSameFlow, 1, "", line, 0f, new[] { VariableFlowRate, VariablePressureControl });
                line++;
            } else {
                ImportInstruction(DefaultFile, BlockNameForSystemFlow, 1, "", line, 0f, new[] { VariablePressureControl });
                line++;
                // Adds the phase's own flow rate variable, in linear flow when the method uses it.
                UpdateMethodWithQueuedActions();
                // The new variable takes the same linear or volumetric mode as the method's main
                // flow rate variable.
                SetLinearFlowForVariable(VariableHETPFlowRate, true, PhaseAPI.GetLinearFlowStatus(VariableFlowRate));
                UpdateVariableDefaultValue(VariableHETPFlowRate, usedFlowRate, data.FlowRate.ToString());
            }

            // With manual filling, the loop wash and valve come after the flow settings, not
            // before loading as in the automatic path.
            if (data.ManualFilling && hasLoopValve) {
                ImportInstruction(LoopWashFile, BlockNameForLoopWash, 1, "", line++);
                ImportInstruction(DefaultFile, BlockNameForLoopValve, 1, "", line++);
                UpdateVariableDefaultValueFromValueText(VariableLoopPosition, data.LoopPosition);
            }

            // Direct injection puts the sample straight in, so the block that empties the loop
            // onto the column is skipped.
            if (!data.DirectInjection) {
                ImportBlock(DefaultFile, BlockNameForApplySample);
                line++;
                UpdateVariableDefaultValue(VariableEmptyLoopWith, data.EmptyLoopWith);
            }

            ImportBlock(DefaultFile, BlockNameForEluteSample);
            line++;
            UpdateVariableDefaultValue(VariableElutionVolume, data.ElutionVolume);

            if (data.ReversedFlow) {
                // Instruction 7 of the method settings block is imported, after elution, to undo
                // the column position set earlier for reversed flow.
                ImportInstruction(MethodFile, PhaseAPI.MethodSettingsBlockName, 7, "", line, 0f, new[] { BlockNameForColumnPosition });
                line++;
            }

            // All queued variable and block changes take effect only here.
            UpdateMethodWithQueuedActions();
        }

        /// <summary>
        /// Get an array of available loop positions, based on if the control system has a loop valve
        /// </summary>
        /// <returns>Array with loop positions</returns>
        public string[] GetLoopPositions() {
            // Positions 1 to 5 are offered only with a loop valve or internal method development;
            // otherwise the array is empty, not null.
            string[] loopPositions = new string[0];
            if (hasLoopValve || PhaseAPI.IsInternalMethodDevelopmentEnabled) {
                loopPositions = new[] { "1", "2", "3", "4", "5" };
            }
            return loopPositions;
        }

        /// <summary>
        /// Passing true reads the phase's own copy of the variable, named with UniqueExtension
        /// appended.
        /// </summary>
        internal object GetMethodParameterReadableValue(string variableName, bool useUniqueExtension) {
            if (useUniqueExtension) {
                return PhaseAPI.GetMethodParameterReadableValue(variableName + UniqueExtension);
            } else {
                return PhaseAPI.GetMethodParameterReadableValue(variableName);
            }
        }

        #endregion public methods
    }
}

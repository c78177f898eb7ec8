using System;
using System.Collections.Generic;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.CIPSystemProperty
{
    /// <summary>
    /// Custom handler to edit CIP system phases
    /// </summary>
    public class CIPSystemPropertyControlHandler : PhasePropertyControlHandler
    {
      
        private string systemPumpPressureControl;
        bool methodSettingsHasDeltaColumnPressure;
        bool thisPhaseHasDeltaColumnPressure;
        string phaseNameMS;
        string phaseNameCurrentPhase; 

        #region structs

        /// <summary>
        /// A struct to store a CIP item (several are used in a list)
        /// </summary>
        public struct CIPItem
        {
            /// <summary>
            /// Indicates if the CIP item is using inlet A
            /// </summary>
            public bool IsInletA;
            /// <summary>
            /// Indicates if the CIP item is using inlet B
            /// </summary>
            public bool IsInletB;
            /// <summary>
            /// Indicates if the CIP item is using a sample inlet
            /// </summary>
            public bool IsSampleInlet;
            /// <summary>
            /// Contains the inlet valve position (if any)
            /// </summary>
            public string Inlet;
            /// <summary>
            /// Contains the column valve position (if any)
            /// </summary>
            public string ColumnPosition;
            /// <summary>
            /// Contains the outlet valve position (if any)
            /// </summary>
            public string Outlet;

            /// <summary>
            /// Constructor for a CIPItem
            /// </summary>
            /// <param name="isInletA">Indicates if CIP indtem is inletA</param>
            /// <param name="isInletB">Indicates if CIP indtem is inletB</param>
            /// <param name="isSampleInlet">Indicates if CIP indtem is sampleInlet</param>
            /// <param name="inlet">Inlet name</param>
            /// <param name="columnPosition">Column valve position</param>
            /// <param name="outlet">Outlet valve position</param>
            public CIPItem(bool isInletA, bool isInletB, bool isSampleInlet, String inlet, String columnPosition, String outlet)
            {
                IsInletA = isInletA;
                IsInletB = isInletB;
                IsSampleInlet = isSampleInlet;
                Inlet = inlet;
                ColumnPosition = columnPosition;
                Outlet = outlet;
            }
        }

        #endregion

        #region constants



        /// <summary>
        /// Default file
        /// </summary>
        public const String DefaultFile = "CIPSystemBlocks";
        /// <summary>
        /// File for the method settings
        /// </summary>
        public const String MethodFile = "MethodSettingsBlocks";

        /// <summary>
        /// Constant for BlockNameForFlowRate
        /// </summary>
        public const String BlockNameForFlowRate = "FlowRate";
        /// <summary>
        /// Constant for BlockNameForBufferPrep
        /// </summary>
        public const String BlockNameForBufferPrep = "BufferPro";
        /// <summary>
        /// Constant for BlockNameForGeneralInstructions
        /// </summary>
        public const String BlockNameForGeneralInstructions = "General instructions";
        /// <summary>
        /// Constant for BlockNameForCIPSystemStepInstructions
        /// </summary>
        public const String BlockNameForCIPSystemStepInstructions = "More general instructions";
        /// <summary>
        /// Constant for BlockNameForCIPPHvalve
        /// </summary>
        public const String BlockNameForCIPPHvalve = "CIP pH cell";
        /// <summary>
        /// Constant for BlockNameForCIPAccumulator
        /// </summary>
        public const String BlockNameForCIPAccumulator = "Accumulator maintenance";
        /// <summary>
        /// Constant for BlockNameForCIPFractionCollectorSecondary
        /// </summary>
        public const String BlockNameForCIPFractionCollectorSecondary = "Fraction collector 2 maintenance";
        /// <summary>
        /// Constant for BlockNameForCIPSampleLoop
        /// </summary>
        public const String BlockNameForCIPSampleLoop = "Sample loop maintenance";
        /// <summary>
        /// Constant for BlockNameForCIPInjectionValveSystem
        /// </summary>
        public const String BlockNameForCIPInjectionValveSystem = "Maintenance of injection valve (system pump)";
        /// <summary>
        /// Constant for BlockNameForCIPInjectionValveSample
        /// </summary>
        public const String BlockNameForCIPInjectionValveSample = "Maintenance of injection valve (sample pump)";
        /// <summary>
        /// Constant for BlockNameForCIPSampleLoop1
        /// </summary>
        public const String BlockNameForCIPSampleLoop1 = "Sample loop maintenance loop 1";
        /// <summary>
        /// Constant for BlockNameForCIPSampleLoop2
        /// </summary>
        public const String BlockNameForCIPSampleLoop2 = "Sample loop maintenance loop 2";
        /// <summary>
        /// Constant for BlockNameForCIPSampleLoop3
        /// </summary>
        public const String BlockNameForCIPSampleLoop3 = "Sample loop maintenance loop 3";
        /// <summary>
        /// Constant for BlockNameForCIPSampleLoop4
        /// </summary>
        public const String BlockNameForCIPSampleLoop4 = "Sample loop maintenance loop 4";
        /// <summary>
        /// Constant for BlockNameForCIPSampleLoop5
        /// </summary>
        public const String BlockNameForCIPSampleLoop5 = "Sample loop maintenance loop 5";
        /// <summary>
        /// Constant for BlockNameForCIPSampleLoopByPass
        /// </summary>
        public const String BlockNameForCIPSampleLoopByPass = "Sample loop maintenance loop by-pass";
        /// <summary>
        /// Constant for BlockNameForCIPSampleLoopSamplePumpLoadPosition
        /// </summary>
        public const String BlockNameForCIPSampleLoopSamplePumpLoadPosition = "Maintenance of sample pump load position";
        /// <summary>
        /// Constant for BlockNameForCIPItem
        /// </summary>
        public const String BlockNameForCIPItem = "Flow path";
        /// <summary>
        /// Constant for BlockNameForCIPItemInstructions
        /// </summary>
        public const String BlockNameForCIPItemInstructions = "CIP flow path instructions";
        /// <summary>
        /// Constant for BlockPumpWash
        /// </summary>
        public const String BlockPumpWash = "Pump wash";
        /// <summary>
        /// Constant for BlockNameForMessagesAndPauses
        /// </summary>
        public const String BlockNameForMessagesAndPauses = "Messages and pauses";
        /// <summary>
        /// Constant for BlockNameForBeforeBInlets
        /// </summary>
        public const String BlockNameForBeforeBInlets = "Before B inlets";
        /// <summary>
        /// Constant for BlockNameForAfterBInlets
        /// </summary>
        public const String BlockNameForAfterBInlets = "After B inlets";
        /// <summary>
        /// Constant for BlockNameForBeforeSampleInlets
        /// </summary>
        public const String BlockNameForBeforeSampleInlets = "Before sample inlets";
        /// <summary>
        /// Constant for BlockNameForAfterSampleInlets
        /// </summary>
        public const String BlockNameForAfterSampleInlets = "After sample inlets";
        /// <summary>
        /// Constant for BlockNameForCIPSampleFlowpaths
        /// </summary>
        public const String BlockNameForCIPSampleFlowpaths = "Sample flow paths";
        /// <summary>
        /// Constant for BlockNameForCIPSystemFlowpaths
        /// </summary>
        public const String BlockNameForCIPSystemFlowpaths = "System flow paths";

        /// <summary>
        /// Constant for BlockNameForCIPSampleInlet
        /// </summary>
        public const String BlockNameForCIPSampleInlet = "Sample inlet";

        /// <summary>
        /// Constant for BlockNameForResetSystem
        /// </summary>
        public const String BlockNameForResetSystem = "Reset system";

        /// <summary>
        /// Constant for BlockFillSystemInMethodSettings
        /// </summary>
        public const String BlockFillSystemInMethodSettings = "FillSystem";




        /// <summary>
        /// Constant for VariableFlowRate
        /// </summary>
        public const String VariableFlowRate = "Flow rate";
        /// <summary>
        /// Constant for VariableColumnPosition
        /// </summary>
        public const String VariableColumnPosition = "Column position";
        /// <summary>
        /// Constant for VariableMeasurePH
        /// </summary>
        public const String VariableMeasurePH = "pH cell";
        /// <summary>
        /// Constant for VariablePreColumnPressureLimit
        /// </summary>
        public const String VariablePreColumnPressureLimit = "Pre column pressure limit";
        /// <summary>
        /// Constant as prefix for VariableDeltaColumnPressureLimit
        /// </summary>
        public const String VariableDeltaColumnPressureLimit = "Delta column pressure limit";
        /// <summary>
        /// Constant for VariableUseFlowRestrictor
        /// </summary>
        public const String VariableUseFlowRestrictor = "Flow restrictor";
        /// <summary>
        /// Constant for VariablePressureControlOnMethod
        /// </summary>
        public const String VariablePressureControlOnMethod = "Pressure control";
        /// <summary>
        /// Constant for VariableFlowRateForSystemCIP
        /// </summary>
        public const String VariableFlowRateForSystemCIP = "Flow rate (System maintenance)";
        /// <summary>
        /// Constant for VariableSamplePumpFlowRateForSystemCIP
        /// </summary>
        public const String VariableSamplePumpFlowRateForSystemCIP = "Sample pump flow rate (System maintenance)";
        /// <summary>
        /// Constant for VariablePressureControlOnSystemPump
        /// </summary>
        public const String VariablePressureControlOnSystemPump = "Pressure control (System maintenance)";
        /// <summary>
        /// Constant for VariablePressureControlOnSamplePump
        /// </summary>
        public const String VariablePressureControlOnSamplePump = "Sample pump pressure ctrl(System maintenance)";
        /// <summary>
        /// Constant for VariableCIPSampleInlet
        /// </summary>
        public const String VariableCIPSampleInlet = "Sample inlet for maintenance";
        /// <summary>
        /// Constant for VariableCIPSampleInletVolume
        /// </summary>
        public const String VariableCIPSampleInletVolume = "Volume for sample inlet";
        /// <summary>
        /// Constant for VariableCIPSamplePumpWasteVolume
        /// </summary>
        public const String VariableCIPSamplePumpWasteVolume = "Volume for sample pump waste position";
        /// <summary>
        /// Constant for VariableCIPSampleLoopVolume
        /// </summary>        
        public const string VariableCIPSampleLoopVolume = "Volume for sample loop";
        /// <summary>
        /// Constant for VariableCIPSampleLoopVolumeLoop1
        /// </summary>        
        public const String VariableCIPSampleLoopVolumeLoop1 = "Volume for sample loop 1";
        /// <summary>
        /// Constant for VariableCIPSampleLoopVolumeLoop2
        /// </summary>        
        public const String VariableCIPSampleLoopVolumeLoop2 = "Volume for sample loop 2";
        /// <summary>
        /// Constant for VariableCIPSampleLoopVolumeLoop3
        /// </summary>      
        public const String VariableCIPSampleLoopVolumeLoop3 = "Volume for sample loop 3";
        /// <summary>
        /// Constant for VariableCIPSampleLoopVolumeLoop4
        /// </summary>        
        public const String VariableCIPSampleLoopVolumeLoop4 = "Volume for sample loop 4";
        /// <summary>
        /// Constant for VariableCIPSampleLoopVolumeLoop5
        /// </summary>        
        public const String VariableCIPSampleLoopVolumeLoop5 = "Volume for sample loop 5";
        /// <summary>
        /// Constant for VariableCIPSamplePumpLoadVolume
        /// </summary>
        public const String VariableCIPSamplePumpLoadVolume = "Volume for sample pump load position";
        /// <summary>
        /// Constant for VariableFirstSelectedColumnPosition
        /// </summary>
        public const String VariableFirstSelectedColumnPosition = "First selected column position";
        /// <summary>
        /// Constant for VariableFirstSelectedOutletPosition
        /// </summary>
        public const String VariableFirstSelectedOutletPosition = "First selected outlet valve position";
        /// <summary>
        /// Constant for VariableInletAForFlowpath
        /// </summary>
        public const String VariableInletAForFlowpath = "Inlet A for flow path";
        /// <summary>
        /// Constant for VariableInletBForFlowpath
        /// </summary>
        public const String VariableInletBForFlowpath = "Inlet B for flow path";
        /// <summary>
        /// Constant for VariableColumnPositionForFlowpath
        /// </summary>
        public const String VariableColumnPositionForFlowpath = "Column position for flow path";
        /// <summary>
        /// Constant for VariableOutletForFlowpath
        /// </summary>
        public const String VariableOutletForFlowpath = "Outlet for flow path";
        /// <summary>
        /// Constant for VariableVolumeForFlowpath
        /// </summary>
        public const String VariableVolumeForFlowpath = "Volume for flow path";
        /// <summary>
        /// Constant for VariableVolumeForpHCell
        /// </summary>
        public const String VariableVolumeForpHCell = "Volume for pH cell";
        /// <summary>
        /// Constant for VariableWashQInlets
        /// </summary>
        public const String VariableWashQInlets = "Wash Q inlets";
        /// <summary>
        /// Constant for VariableWashInletA
        /// </summary>
        public const String VariableWashInletA = "Wash inlet A";
        /// <summary>
        /// Constant for VariableWashInletB
        /// </summary>
        public const String VariableWashInletB = "Wash inlet B";
        /// <summary>
        /// Constant for VariableWashSampleInlet
        /// </summary>
        public const String VariableWashSampleInlet = "Wash sample inlet";
        /// <summary>
        /// Constant for VariableWashQInlet
        /// </summary>
        public const String VariableWashQInlet = "Wash Q inlets";
        /// <summary>
        /// Constant for VariablePauseTimeAfterCIPSolution
        /// </summary>
        public const String VariablePauseTimeAfterCIPSolution = "Pause at end of system maintenance phase";
        /// <summary>
        /// Constant for VariableMessageForPause
        /// </summary>
        public const String VariableMessageForPause = "Message for manual pause";
        /// <summary>
        /// Constant for VariableMessageForCIPSolution
        /// </summary>
        public const String VariableMessageForCIPSolution = "System maintenance solution note";


        /// <summary>
        /// Constant for InstructionSystemFlow
        /// </summary>
        public const String InstructionSystemFlow = "System flow";
        /// <summary>
        /// Constant for InstructionInletA
        /// </summary>
        public const String InstructionInletA = "Inlet A";
        /// <summary>
        /// Constant for InstructionInletB
        /// </summary>
        public const String InstructionInletB = "Inlet B";
        /// <summary>
        /// Constant for InstructionSampleInlet
        /// </summary>
        public const String InstructionSampleInlet = "Sample inlet";
        /// <summary>
        /// Constant for InstructionColumnPosition
        /// </summary>
        public const String InstructionColumnPosition = "Column position";
        /// <summary>
        /// Constant for InstructionOutletValve
        /// </summary>
        public const String InstructionOutletValve = "Outlet valve";
        /// <summary>
        /// Constant for InstructionPause
        /// </summary>
        public const String InstructionPause = "Pause";
        /// <summary>
        /// Constant for InstructionAccumulatorWash
        /// </summary>
        public const String InstructionAccumulatorWash = "Accumulator wash";

        /// <summary>
        /// Constant for InstructionBufferPropH
        /// </summary>
        public const String InstructionBufferPropH = "BufferPro pH";

        /// <summary>
        /// Constant for ParameterFlowRate
        /// </summary>
        public const String ParameterFlowRate = "Flow rate";
        /// <summary>
        /// Constant for ParameterValvePosition
        /// </summary>
        public const String ParameterValvePosition = "Position";
        /// <summary>
        /// Constant for ParameterPauseTime
        /// </summary>
        public const String ParameterPauseTime = "Time";

        /// <summary>
        /// Constant for ValAllQInlets
        /// </summary>
        public const String ParameterValAllQInlets = "All";

        /// <summary>
        /// Constant for parameter value PressureControlOff
        /// </summary>
        public const String ParameterValPressureControlOff = "Off";
        /// <summary>
        /// Constant for parameter value PressureControlOnForSystemPump
        /// </summary>
        public const String ParameterValPressureControlOnForSystemPump = "System pressure";
        /// <summary>
        /// Constant for parameter value PressureControlOnForSamplePump
        /// </summary>
        public const String ParameterValPressureControlOnForSamplePump = "Sample pressure";    
        /// <summary>
        /// Constant for LimitMinValueForEndBlock
        /// </summary>
        public const float LimitMinValueForEndBlock = 0;
        /// <summary>
        /// Constant for LimitMaxValueForEndBlock
        /// </summary>
        public const float LimitMaxValueForEndBlock = 999999;

 

        /// <summary>
        /// Constant for limit number of characters depending on font etc.
        /// </summary>
        public const int MaxNumberOfCharsInMessage = 500;


        /// <summary>
        /// Constant for DefaultSamplePumpWashVolume
        /// </summary>
        public const float DefaultSamplePumpWashVolume = 60f;

        /// <summary>
        /// Constant for LimitDifferenceBetweenHighAndLowFlowSystem
        /// </summary>
        public const float LimitDifferenceBetweenHighAndLowFlowSystem = 30f;

        /// <summary>
        /// Constant for ListEntrySuperloop1
        /// </summary>
        public const String ListEntrySuperloop1 = "Superloop, 10 ml";
        /// <summary>
        /// Constant for ListEntrySuperloop2
        /// </summary>
        public const String ListEntrySuperloop2 = "Superloop, 50 ml";
        /// <summary>
        /// Constant for ListEntrySuperloop3
        /// </summary>
        public const String ListEntrySuperloop3 = "Superloop, 150 ml";

        /// <summary>
        /// Constant for AccumulatorWashVolume
        /// </summary>
        public const float AccumulatorWashVolume = 34f;

        /// <summary>
        /// Constant for FracionCollectorWashVolume
        /// </summary>
        public const float FractionCollectorWashVolume = 6f;

        /// <summary>
        /// Constant for QinletWashVolume
        /// </summary>
        public const float QinletWashVolumeMDL = 80f;

        /// <summary>
        /// Constant for QinletWashVolume
        /// </summary>
        public const float QinletWashVolumeMDH = 160f;
        /// <summary>
        /// Constant for CIPSampleValveVolume
        /// </summary>
        public const float CIPSampleValveVolume = 5f;
        /// <summary>
        /// Constant for CIPLoopByPassVolume
        /// </summary>
        public const float CIPLoopByPassWashVolume = 5f;

        /// <summary>
        /// Constant for SolutionNotePrefix
        /// </summary>
        public const String SolutionNotePrefix = "Solution note: ";

        /// <summary>
        /// Constant for CleanInjectionValveDescription
        /// {0}: Manual sample pump position
        /// {1}: extra option for > Sample pump position, if a sample inlet: " or"
        /// {2}: extra row for "> all q positions", if a sample inlet
        /// </summary>
        public const String CleanInjectionValveDescription = "For complete cleaning: {0}  -  select a sample inlet{1}  -  clean the manual injection{2}     port using a syringe";
        /// <summary>
        /// Constatnt for QinletDescription
        /// {0}: Sample pump position volume (ml)
        /// /// </summary>
        public const String QinletDescription = "Q inlets (1-4), {0} ml";

        public const string ComponentLoopValve = "Loop valve (V9-L)";

        public const string ComponentLoopValve150 = "Loop valve (V9H-L)";

        public const string ComponentFracSecondary = "Fraction collector 2 (F9-R)";
  
        public String[] componentListArray;

        public List<ComponentTypeInfo> Components;

        public bool hasLoopValve = false;
        public bool hasFracSecondary = false;
        
        /// <summary>
        /// Reads which components the current system has. hasLoopValve follows the enabled state of
        /// either loop valve model. hasFracSecondary follows the second fraction collector. If a
        /// component is listed more than once, the last entry wins.
        /// </summary>
        public void IncludedComponents()
        {
            // A flag keeps its earlier value when its component is not in the list. Both flags
            // start as false.
            Components = PhaseAPI.GetComponentsForCurrentSystem();
            foreach (ComponentTypeInfo component in Components)
            {
                if (component.DisplayName.Equals(CIPSystemPropertyControlHandler.ComponentLoopValve) ||
                    component.DisplayName.Equals(CIPSystemPropertyControlHandler.ComponentLoopValve150))
                {
                    hasLoopValve = component.IsEnabled;
                }

                if (component.DisplayName.Equals(CIPSystemPropertyControlHandler.ComponentFracSecondary))
                {
                    hasFracSecondary = component.IsEnabled;
                }
            }
        }

        #endregion

        /// <summary>
        /// Get the control casted as an ICIPSystemPropertyControl
        /// </summary>
        private ICIPSystemPropertyControl Control
        {
            get { return PropertyControl as ICIPSystemPropertyControl; }
        }

        #region PELMEVEL methods

        /// <summary>
        /// AdditionalInit
        /// </summary>
        protected override void AdditionalInit()
        {
        }

        /// <summary>
        /// called when the method has changed
        /// </summary>
        /// <param name="sender">human friendly reason</param>
        /// <param name="e">See API docs</param>
        protected override void WhenMethodChangedImplementation(object sender, MethodChangedEventArgs e)
        {
   
            // The delta pressure check runs before the pressure control values are synchronised.
            UpdateTextMethodWhenDeltaColumnPressureEnabledOrDisabledInMethodSettings();
            UpdatePressureFlowRegulationFromMethodSettings();
        }


        /// <summary>
        /// Keeps the pressure control defaults of the system pump and sample pump in step with the
        /// "Pressure control" value in the method settings. Any value other than "Off" selects the
        /// pump's pressure mode.
        /// </summary>
        private void UpdatePressureFlowRegulationFromMethodSettings()
        {
            // Check if Pressure control is adjusted in method settings
            if (PhaseAPI.MethodHasVariable(VariablePressureControlOnMethod))
            {
                String pumpPressureControlOnMethod = PhaseAPI.GetMethodParameterReadableValue(VariablePressureControlOnMethod);
                // systemPumpPressureControl caches the last value that was applied, so repeated
                // method change events only rewrite the defaults when the value actually changes.
                // It starts as null, so the first event that finds the variable always applies it.
                if (!pumpPressureControlOnMethod.Equals(systemPumpPressureControl))
                {
                    // Only the pump variables that this phase actually contains are updated. Their
                    // names carry the phase's UniqueExtension.
                    if (PhaseAPI.MethodHasVariable(VariablePressureControlOnSystemPump + UniqueExtension))
                    {
                        if (pumpPressureControlOnMethod.Equals(ParameterValPressureControlOff))
                        {
                            UpdateVariableDefaultValueFromValueText(VariablePressureControlOnSystemPump, ParameterValPressureControlOff);
                            UpdateMethodWithQueuedActions();
                        }
                        else
                        {
                            UpdateVariableDefaultValueFromValueText(VariablePressureControlOnSystemPump, ParameterValPressureControlOnForSystemPump);
                            UpdateMethodWithQueuedActions();
                        }
                    }
                    if (PhaseAPI.MethodHasVariable(VariablePressureControlOnSamplePump + UniqueExtension))
                    {
                        if (pumpPressureControlOnMethod.Equals(ParameterValPressureControlOff))
                        {
                            UpdateVariableDefaultValueFromValueText(VariablePressureControlOnSamplePump, ParameterValPressureControlOff);
                            UpdateMethodWithQueuedActions();
                        }
                        else
                        {
                            UpdateVariableDefaultValueFromValueText(VariablePressureControlOnSamplePump, ParameterValPressureControlOnForSamplePump);
                            UpdateMethodWithQueuedActions();
                        }
                    }
                    // The cache is updated even when neither pump variable is present in this
                    // phase.
                    systemPumpPressureControl = pumpPressureControlOnMethod;
                }
            }
        }

        /// <summary>
        /// Marks the phase dirty when this phase and the method settings disagree on having a delta
        /// column pressure limit. The dirty phase can then be defined again, with or without the
        /// delta pressure instructions.
        /// </summary>
        private void UpdateTextMethodWhenDeltaColumnPressureEnabledOrDisabledInMethodSettings()
        {
            phaseNameMS = PhaseAPI.MethodSettingsBlockName;
            phaseNameCurrentPhase = PhaseBlockName;

            thisPhaseHasDeltaColumnPressure = PhaseAPI.PhaseHasVariable(phaseNameCurrentPhase, VariableDeltaColumnPressureLimit);
            methodSettingsHasDeltaColumnPressure = PhaseAPI.PhaseHasVariable(phaseNameMS, VariableDeltaColumnPressureLimit);

            if (thisPhaseHasDeltaColumnPressure != methodSettingsHasDeltaColumnPressure)
            {
                Dirty = true; 
            }

        }

        /// <summary>
        /// called when the method has been converted
        /// </summary>
        /// <param name="sender">human friendly reason</param>
        /// <param name="args">See API docs</param>
        protected override void WhenMethodConvertedImplementation(object sender, EventArgs args)
        {
            // The control refreshes itself after the method has been converted.
            Control.UpdateAfterConversion();
        }

        #endregion

        /// <summary>
        /// DefineMethodPhase
        /// </summary>
        /// <param name="settings">settings</param>
        public override void DefineMethodPhase(PhasePropertyControlSettings settings)
        {
            // Any value other than "Off" (including when the method settings have no pressure
            // control variable) makes both pump variables take their pressure mode.
            CIPSystemPropertyData data = (CIPSystemPropertyData)settings;

            // Check if Pressure control is adjusted in method settings
            phaseNameMS = PhaseAPI.MethodSettingsBlockName;
            // Pressure control defaults to "Off" when the method settings do not define it.
            String pressureControlOnMethod = ParameterValPressureControlOff;
            if (PhaseAPI.MethodHasVariable(VariablePressureControlOnMethod))
            {
                pressureControlOnMethod = PhaseAPI.GetMethodParameterReadableValue(VariablePressureControlOnMethod);
            }

            PhaseAPI.SetBaseParameterData(PhaseBlockName, PhaseBlockName, PhaseAPI.ColumnNameOfAnyColumn, RetentionTypeName.CH);

            // Instructions at the top level of the phase are placed by a running position that
            // starts at 1. Each import increments it, so the order of the code below is the order
            // of the steps in the phase. Some block imports pass 0 as their position but still
            // increment the counter, so later positions keep counting past them.
            int instructionBlockIndex = 1;
            // With pause and acknowledge, instructions 3 and 4 show the comment as the manual
            // pause message. Otherwise, instruction 5 shows it as a solution note with
            // SolutionNotePrefix in front.
            if (data.PauseAndAcknowledge)
            {
                ImportInstruction(DefaultFile, BlockNameForMessagesAndPauses, 3, "", instructionBlockIndex);
                instructionBlockIndex++;
                ImportInstruction(DefaultFile, BlockNameForMessagesAndPauses, 4, "", instructionBlockIndex);
                instructionBlockIndex++;

                UpdateVariableDefaultValue(VariableMessageForPause, data.Comment, data.Comment);
            }
            else
            {
                ImportInstruction(DefaultFile, BlockNameForMessagesAndPauses, 5, "", instructionBlockIndex);
                instructionBlockIndex++;

                String solutionNote = SolutionNotePrefix + data.Comment;
                UpdateVariableDefaultValue(VariableMessageForCIPSolution, solutionNote, solutionNote);
            }


            // BufferPro instruction 3 is imported here at the start of the phase. Its instruction
            // 2 is imported near the end, after the step instructions.
            if (PhaseAPI.BufferProStatus)
            {
                ImportInstruction(MethodFile, BlockNameForBufferPrep, 3, "", instructionBlockIndex);
                instructionBlockIndex++;
            }

            // Either the pH cell instruction or general instruction 2 takes this position, so the
            // counter is incremented once after the choice.
            if (data.PhCell)
            {
                ImportInstruction(DefaultFile, BlockNameForCIPPHvalve, 1, "", instructionBlockIndex);
            }
            else
            {
                ImportInstruction(DefaultFile, BlockNameForGeneralInstructions, 2, "", instructionBlockIndex);
            }
            instructionBlockIndex++;

     
            // Inform user, that A11 has no pressure limit and that D has a restricted pressure limit
            ImportInstruction(DefaultFile, BlockNameForGeneralInstructions, 3, "", instructionBlockIndex);
            instructionBlockIndex++;


            // Inform user, that D10 has a delta pressure limit (conditional on delta pressure limit being enabled in Method settings)
            if (PhaseAPI.PhaseHasVariable(phaseNameMS, VariableDeltaColumnPressureLimit))
            {
                ImportInstruction(DefaultFile, BlockNameForGeneralInstructions, 4, "", instructionBlockIndex);
                instructionBlockIndex++;
            }

    

            // Position in items of the first inlet A flow path, or -1 when no A inlet is selected.
            // The flow path loop below imports the "After B inlets" instruction just before this
            // position. When it stays -1, that instruction is imported near the end of the phase
            // instead.
            int indexA = -1;

            // The number of flow paths is the largest of: all selected inlets together, the column
            // positions, and the outlets. Example: 2 B inlets, 1 A inlet, 4 column positions and 1
            // outlet give 4 flow paths.
            int flowPathCount = (data.InletA.Count + data.InletB.Count);
            flowPathCount = Math.Max(flowPathCount, data.ColumnPosition.Count);
            flowPathCount = Math.Max(flowPathCount, data.Outlet.Count);

            CIPItem[] items = new CIPItem[flowPathCount];
            // B inlets fill the first slots in reverse order. With InletB = [B1, B2], items[0]
            // gets B2 and items[1] gets B1.
            for (int i = 0; i < data.InletB.Count; i++)
            {
                items[data.InletB.Count - i - 1].IsInletB = true;
                items[data.InletB.Count - i - 1].Inlet = data.InletB[i];
            }
            int index = data.InletB.Count - 1;
            if (data.InletA.Count > 0)
            {
                indexA = data.InletB.Count;
            }
            // A inlets follow the B inlets, also in reverse order. With InletB = [B1, B2] and
            // InletA = [A1, A2], items[2] gets A2 and items[3] gets A1.
            for (int i = 0; i < data.InletA.Count; i++)
            {
                index = (data.InletB.Count + data.InletA.Count) - i - 1;
                items[index].IsInletA = true;
                items[index].Inlet = data.InletA[i];
            }
            // The value mainIndex set here is not read again in this method.
            int mainIndex = (data.InletA.Count);
            // index is the last slot that holds an inlet (A count + B count - 1). Slots after it
            // repeat that last inlet.
            index = data.InletB.Count + data.InletA.Count - 1;
            for (int i = index + 1; i < flowPathCount; i++)
            {
                // CIPItem is a struct, so this assignment copies the value. Column positions and
                // outlets set later on one slot do not change the others.
                items[i] = items[index];
            }

            // Column positions are assigned in the order given, starting at the first flow path.
            // Remaining flow paths reuse the last given position. Example: positions [C1, C2] over
            // 4 flow paths give C1, C2, C2, C2.
            for (int i = 0; i < data.ColumnPosition.Count; i++)
            {
                items[i].ColumnPosition = data.ColumnPosition[i];
            }
            for (int i = data.ColumnPosition.Count; data.ColumnPosition.Count > 0 && i < flowPathCount; i++)
            {
                items[i].ColumnPosition = items[data.ColumnPosition.Count - 1].ColumnPosition;
            }

            // Outlets follow the same rule as column positions: in the order given, then the last
            // one repeated for the remaining flow paths.
            for (int i = 0; i < data.Outlet.Count; i++)
            {
                items[i].Outlet = data.Outlet[i];
            }
            for (int i = data.Outlet.Count; i < flowPathCount; i++)
            {
                items[i].Outlet = items[data.Outlet.Count - 1].Outlet;
            }

            // The pump wash block is imported only when Q inlet washing is selected and the
            // strategy has the BufferPro pH instruction. When imported, it washes all Q inlets.
            if (data.Qinlets)
            {
                if (PhaseAPI.StrategyHasInstruction(InstructionBufferPropH))
                {

                    ImportBlock(DefaultFile, BlockPumpWash, "", 0);
                    instructionBlockIndex++;

                    if (data.Qinlets)
                    {
                        UpdateVariableDefaultValueFromValueText(VariableWashQInlets, ParameterValAllQInlets);
                    }
                }
            }

            ImportInstruction(DefaultFile, BlockNameForCIPSystemStepInstructions, 1, "", instructionBlockIndex);
            instructionBlockIndex++;

            // The system pump flow rate for maintenance takes the user's flow rate. The sample
            // pump flow rate below takes the same value.
            UpdateVariableDefaultValue(VariableFlowRateForSystemCIP, data.FlowRate);
            if (pressureControlOnMethod.Equals(ParameterValPressureControlOff))
            {
                UpdateVariableDefaultValueFromValueText(VariablePressureControlOnSystemPump, ParameterValPressureControlOff);
            }
            else
            {
                UpdateVariableDefaultValueFromValueText(VariablePressureControlOnSystemPump, ParameterValPressureControlOnForSystemPump);
            }

            // Sample inlets get their own inner block. Its instructions are placed by innerIndex,
            // which starts again at 1.
            if (data.SampleInlet.Count > 0)
            {
                ImportBlock(DefaultFile, BlockNameForCIPSampleFlowpaths, "", 0);
                instructionBlockIndex++;

                int innerIndex = 1;
                ImportInstruction(DefaultFile, BlockNameForBeforeSampleInlets, 1, BlockNameForCIPSampleFlowpaths, innerIndex);
                innerIndex++;
                ImportInstruction(DefaultFile, BlockNameForBeforeSampleInlets, 2, BlockNameForCIPSampleFlowpaths, innerIndex);
                innerIndex++;
                ImportInstruction(DefaultFile, BlockNameForCIPSystemStepInstructions, 2, BlockNameForCIPSampleFlowpaths, innerIndex);
                innerIndex++;
                UpdateVariableDefaultValue(VariableSamplePumpFlowRateForSystemCIP, data.FlowRate);
                if (pressureControlOnMethod.Equals(ParameterValPressureControlOff))
                {
                    UpdateVariableDefaultValueFromValueText(VariablePressureControlOnSamplePump, ParameterValPressureControlOff);
                }
                else
                {
                    UpdateVariableDefaultValueFromValueText(VariablePressureControlOnSamplePump, ParameterValPressureControlOnForSamplePump);
                }
                ImportInstruction(DefaultFile, BlockNameForBeforeSampleInlets, 3, BlockNameForCIPSampleFlowpaths, innerIndex);
                // The first flow path's column position and outlet are used while the sample flow
                // paths run, so items must already be filled in.
                UpdateVariableDefaultValueFromValueText(VariableFirstSelectedColumnPosition, items[0].ColumnPosition);
                innerIndex++;
                ImportInstruction(DefaultFile, BlockNameForBeforeSampleInlets, 4, BlockNameForCIPSampleFlowpaths, innerIndex);
                UpdateVariableDefaultValueFromValueText(VariableFirstSelectedOutletPosition, items[0].Outlet);
                innerIndex++;



                // Each sample inlet gets its own numbered block, starting at 1. The inlet choice
                // is set on the variable that carries the same number.
                for (int i = 0; i < data.SampleInlet.Count; i++)
                {
                    ImportBlock(DefaultFile, BlockNameForCIPSampleInlet, i + 1, BlockNameForCIPSampleFlowpaths, 0);
                    SetParameterListValue(data.SampleInlet[i], VariableCIPSampleInlet, i + 1);
                    innerIndex++;
                }

                // Injection valve cleaning through the sample pump is added only when sample loop
                // cleaning is selected. Its waste position volume is fixed at CIPSampleValveVolume
                // (5 ml).
                if (data.SampleLoop)
                {
                    ImportBlock(DefaultFile, BlockNameForCIPInjectionValveSample, BlockNameForCIPSampleFlowpaths, 0);
                    innerIndex++;
                    UpdateVariableDefaultValue(VariableCIPSamplePumpWasteVolume, CIPSampleValveVolume);
                }
                ImportInstruction(DefaultFile, BlockNameForAfterSampleInlets, 1, BlockNameForCIPSampleFlowpaths, innerIndex);
                innerIndex++;
                ImportInstruction(DefaultFile, BlockNameForAfterSampleInlets, 2, BlockNameForCIPSampleFlowpaths, innerIndex);
                innerIndex++;
                // Step instruction 1 is imported again at the end of the sample flow paths, with
                // the system pump flow rate and pressure control variables of this phase passed by
                // their unique names.
                ImportInstruction(DefaultFile, BlockNameForCIPSystemStepInstructions, 1, BlockNameForCIPSampleFlowpaths, innerIndex, 0, new String[] { VariableFlowRateForSystemCIP + UniqueExtension, VariablePressureControlOnSystemPump + UniqueExtension });
            }

            if (data.InletB.Count > 0)
            {
                ImportInstruction(DefaultFile, BlockNameForBeforeBInlets, 1, "", instructionBlockIndex);
                instructionBlockIndex++;
            }



            // Each flow path becomes a numbered "Flow path" block, numbered from 1. Its inner
            // instructions are placed by innerBlockIndex, which starts again at 1 in every block.
            for (int i = 0; i < flowPathCount; i++)
            {
                int num = i + 1;

                // The "After B inlets" instruction goes between the last B flow path and the first
                // A flow path.
                if (i == indexA)
                {
                    ImportInstruction(DefaultFile, BlockNameForAfterBInlets, 1, "", instructionBlockIndex);
                    instructionBlockIndex++;
                }

                ImportBlock(DefaultFile, BlockNameForCIPItem, num, String.Empty, 0);
                instructionBlockIndex++;


                // starting innerBlockIndex counting for inner blocks regardless
                int innerBlockIndex = 1;
                if (items[i].IsInletA)
                {
                    ImportInstruction(DefaultFile, BlockNameForCIPItemInstructions, 1, GetNameWithIndex(BlockNameForCIPItem, num), innerBlockIndex, num);
                    SetParameterListValue(items[i].Inlet, VariableInletAForFlowpath, num);
                    innerBlockIndex++;
                }
                else if (items[i].IsInletB)
                {
                    ImportInstruction(DefaultFile, BlockNameForCIPItemInstructions, 2, GetNameWithIndex(BlockNameForCIPItem, num), innerBlockIndex, num);
                    SetParameterListValue(items[i].Inlet, VariableInletBForFlowpath, num);
                    innerBlockIndex++;
                }
                else
                {
                    // A slot marked as neither inlet A nor inlet B still gets the inlet A
                    // instruction, but no inlet value is set for it.
                    ImportInstruction(DefaultFile, BlockNameForCIPItemInstructions, 1, GetNameWithIndex(BlockNameForCIPItem, num), innerBlockIndex, num);
                    innerBlockIndex++;
                }

                ImportInstruction(DefaultFile, BlockNameForCIPItemInstructions, 5, GetNameWithIndex(BlockNameForCIPItem, num), innerBlockIndex, num);
                innerBlockIndex++;

                // An empty or null column position or outlet leaves the imported default in place.
                if (!string.IsNullOrEmpty(items[i].ColumnPosition))
                {
                    SetParameterListValue(items[i].ColumnPosition, VariableColumnPositionForFlowpath, num);
                }

                ImportInstruction(DefaultFile, BlockNameForCIPItemInstructions, 4, GetNameWithIndex(BlockNameForCIPItem, num), innerBlockIndex, num);

                if (!string.IsNullOrEmpty(items[i].Outlet))
                {
                    SetParameterListValue(items[i].Outlet, VariableOutletForFlowpath, num);
                }

                // Every flow path gets the same volume, set on the volume variable numbered to
                // match.
                UpdateVariableDefaultValueWithSameVariableNameAsExisting(
                     VariableVolumeForFlowpath,
                     num,
                     data.Volume);

            }

            if (data.SampleLoop)
            {
                int innerblockIndex = 1;

                // With a loop valve, loop 1 is always cleaned. NbrOfLoopsIndex adds loops: 0 gives
                // 1 loop, 1 gives 2, and so on up to 4, which gives 5. The by-pass and the sample
                // pump load position follow the loops. Without a loop valve, a single sample loop
                // block is used.
                if (hasLoopValve)
                {
                    ImportBlock(DefaultFile, BlockNameForCIPInjectionValveSystem, String.Empty, 0);
                    instructionBlockIndex++;

                    ImportBlock(DefaultFile, BlockNameForCIPSampleLoop1, BlockNameForCIPInjectionValveSystem, 0);
                    innerblockIndex++;

                    UpdateVariableDefaultValue(VariableCIPSampleLoopVolumeLoop1, data.VolumeForLoopCleaning);
                    if (data.NbrOfLoopsIndex.Equals(4) || data.NbrOfLoopsIndex.Equals(3) || data.NbrOfLoopsIndex.Equals(2) || data.NbrOfLoopsIndex.Equals(1))
                    {
                        ImportBlock(DefaultFile, BlockNameForCIPSampleLoop2, BlockNameForCIPInjectionValveSystem, 0);
                        innerblockIndex++;
                        UpdateVariableDefaultValue(VariableCIPSampleLoopVolumeLoop2, data.VolumeForLoopCleaning);

                    }

                    if (data.NbrOfLoopsIndex.Equals(4) || data.NbrOfLoopsIndex.Equals(3) || data.NbrOfLoopsIndex.Equals(2))
                    {
                        ImportBlock(DefaultFile, BlockNameForCIPSampleLoop3, BlockNameForCIPInjectionValveSystem, 0);
                        innerblockIndex++;
                        UpdateVariableDefaultValue(VariableCIPSampleLoopVolumeLoop3, data.VolumeForLoopCleaning);
                    }

                    if (data.NbrOfLoopsIndex.Equals(4) || data.NbrOfLoopsIndex.Equals(3))
                    {
                        ImportBlock(DefaultFile, BlockNameForCIPSampleLoop4, BlockNameForCIPInjectionValveSystem, 0);
                        innerblockIndex++;
                        UpdateVariableDefaultValue(VariableCIPSampleLoopVolumeLoop4, data.VolumeForLoopCleaning);
                    }

                    if (data.NbrOfLoopsIndex.Equals(4))
                    {
                        ImportBlock(DefaultFile, BlockNameForCIPSampleLoop5, BlockNameForCIPInjectionValveSystem, 0);
                        innerblockIndex++;
                        UpdateVariableDefaultValue(VariableCIPSampleLoopVolumeLoop5, data.VolumeForLoopCleaning);
                    }

                    ImportBlock(DefaultFile, BlockNameForCIPSampleLoopByPass, BlockNameForCIPInjectionValveSystem, 0);
                    innerblockIndex++;

                    ImportBlock(DefaultFile, BlockNameForCIPSampleLoopSamplePumpLoadPosition, BlockNameForCIPInjectionValveSystem, 0);
                    innerblockIndex++;

                    // The load position volume is fixed at CIPLoopByPassWashVolume (5 ml),
                    // whatever loop volume the user entered.
                    UpdateVariableDefaultValue(VariableCIPSamplePumpLoadVolume, CIPLoopByPassWashVolume);


                    ImportInstruction(DefaultFile, BlockNameForGeneralInstructions, 5, BlockNameForCIPInjectionValveSystem, innerblockIndex);
                    innerblockIndex++;
                }
                else
                {
                    ImportBlock(DefaultFile, BlockNameForCIPInjectionValveSystem, String.Empty, 0);
                    instructionBlockIndex++;

                    ImportBlock(DefaultFile, BlockNameForCIPSampleLoop, BlockNameForCIPInjectionValveSystem, 0);
                    innerblockIndex++;

                    ImportBlock(DefaultFile, BlockNameForCIPSampleLoopSamplePumpLoadPosition, BlockNameForCIPInjectionValveSystem, 0);
                    innerblockIndex++;

                    UpdateVariableDefaultValue(VariableCIPSampleLoopVolume, data.VolumeForLoopCleaning);

                    UpdateVariableDefaultValue(VariableCIPSamplePumpLoadVolume, CIPLoopByPassWashVolume);
                    ImportInstruction(DefaultFile, BlockNameForGeneralInstructions, 5, BlockNameForCIPInjectionValveSystem, innerblockIndex);
                    innerblockIndex++;
                }
            }

            if (data.FractionCollector)
            {
                ImportBlock(DefaultFile, BlockNameForCIPAccumulator, String.Empty, 0);
                instructionBlockIndex++;
            }

            // The second fraction collector is cleaned only when it is both selected and present
            // and enabled on the system. This depends on IncludedComponents having been called
            // first.
            if ((data.FractionCollectorSecondary) && (hasFracSecondary))
            {
                ImportBlock(DefaultFile, BlockNameForCIPFractionCollectorSecondary, String.Empty, 0);
                instructionBlockIndex++;
            }

            if (PhaseAPI.gPII != null)
            {
                PhaseAPI.gPII.LogInfo("", "Parent block is (" + PhaseAPI.GetParentBlockName() + "), pause time is (" + data.PauseTime + ")");
            }
            // A pause time greater than 0 adds the timed pause instructions.
            if (data.PauseTime > 0)
            {
                ImportInstruction(DefaultFile, BlockNameForMessagesAndPauses, 1, "", instructionBlockIndex);
                instructionBlockIndex++;
                ImportInstruction(DefaultFile, BlockNameForMessagesAndPauses, 2, "", instructionBlockIndex);
                instructionBlockIndex++;

                UpdateVariableDefaultValue(VariablePauseTimeAfterCIPSolution, data.PauseTime);
            }

            // When no A inlet is selected, the flow path loop never reaches indexA, so the "After
            // B inlets" instruction is imported here instead.
            if (data.InletA.Count == 0)
            {
                ImportInstruction(DefaultFile, BlockNameForAfterBInlets, 1, "", instructionBlockIndex);
                instructionBlockIndex++;
            }


            ImportInstruction(DefaultFile, BlockNameForCIPSystemStepInstructions, 4, "", instructionBlockIndex);
            instructionBlockIndex++;

            if (PhaseAPI.BufferProStatus)
            {
                ImportInstruction(MethodFile, BlockNameForBufferPrep, 2, "", instructionBlockIndex);
                instructionBlockIndex++;
            }


            // The reset system block and its inner instructions reuse method settings
            // instructions. Each import passes the variable names listed with it.
            ImportBlock(DefaultFile, BlockNameForResetSystem, String.Empty, 0,  new string[] { VariableColumnPosition });

            // Instructions inside the reset block are counted separately, starting at 1.
            int tmpInstructionBlockIndex = 1;
            // This is where the reset flow begins, similiar to InitiateMethodStatement (Show, constant etc is listed here)
            ImportInstruction(MethodFile, PhaseAPI.MethodSettingsBlockName, 7, BlockNameForResetSystem, tmpInstructionBlockIndex, 0, new string[] { VariableColumnPosition });
            tmpInstructionBlockIndex++;

            ImportInstruction(MethodFile, PhaseAPI.MethodSettingsBlockName, 8, BlockNameForResetSystem, tmpInstructionBlockIndex, 0, new string[] { VariableMeasurePH, VariableUseFlowRestrictor });
            tmpInstructionBlockIndex++;

            // The pressure sign: used for different purposes
            ImportInstruction(MethodFile, PhaseAPI.MethodSettingsBlockName, 1, BlockNameForResetSystem, tmpInstructionBlockIndex, 0, new string[] { VariablePreColumnPressureLimit });
            tmpInstructionBlockIndex++;

            // The delta column pressure limit is reset only when the method settings define it.
            // This matches the informational instruction imported earlier.
            if (PhaseAPI.PhaseHasVariable(phaseNameMS, VariableDeltaColumnPressureLimit))
            { 
                ImportInstruction(MethodFile, PhaseAPI.MethodSettingsBlockName, 2, BlockNameForResetSystem, tmpInstructionBlockIndex, 0, new string[] { VariableDeltaColumnPressureLimit });
                tmpInstructionBlockIndex++;
            }

            // The Buffer import command is also missing in the calculation steps, using index 6 for that
            ImportInstruction(MethodFile, PhaseAPI.MethodSettingsBlockName, 6, BlockNameForResetSystem, tmpInstructionBlockIndex, 0);

            // Imports and variable updates are queued, and nothing reaches the method until this
            // call.
            UpdateMethodWithQueuedActions();
     }

    /// <summary>
    /// When useUniqueExtension is true, the variable name gets this phase's UniqueExtension, so the
    /// phase's own copy of the variable is read rather than the method-level one.
    /// </summary>
    internal object GetMethodParameterValue(string variableName, bool useUniqueExtension)
    {
        return useUniqueExtension ? PhaseAPI.GetMethodParameterValue(variableName + UniqueExtension) : PhaseAPI.GetMethodParameterValue(variableName);
    }
  }
}

/*
 * Builds the column-packing method phase. DefineMethodPhase reads the user's choices from
 * IntelligentPackingPropertyData and writes a readable summary into the phase information. It then
 * imports blocks and instructions from two block files in a fixed order and sets the default
 * values of the imported variables. A running index tracks top-level positions, and a separate
 * index tracks steps placed inside the Purge Trapped Air block, so the call order decides where
 * each step lands. Queued API actions are applied where later steps depend on earlier ones, and
 * once more at the end. The list helpers fill the property control's choices from the block files'
 * parameter texts.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Text;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.Domain;
using CydaTra.UNICORN.API.PhaseAPI;


namespace CydaTra.UNICORN.HIC.PhaseProperties.IntelligentPackingProperty
{
    /// <summary>
    /// Links the property control to the phase API. The block, instruction and variable names below
    /// are lookup keys into the block files, so each must match the text used there exactly.
    /// </summary>
    class IntelligentPackingPropertyControlHandler : PhasePropertyControlHandler
    {
        #region --- Constants ---

        public const string IPPhaseIdentifier = "IntelligentPacking";

        public const string NameofAxiChrom = "AxiChrom";

        /// <summary>
        /// DefaultFile supplies the packing blocks. MethodFile supplies the method-settings,
        /// BufferPro and same-inlet instructions, and the inlet value lists.
        /// </summary>
        public const string DefaultFile = "IntelligentPackingBlocks";
        public const string MethodFile = "MethodSettingsBlocks";

        public const string BlockNameForBufferPro = "BufferPro";
        public const string BlockNameForSameInlets = "Inlets";
        public const string BlockNameForIPInlets = "IPInlets";
        public const string BlockNameForPressureLimits = "Packing pressure limit";
        public const string BlockNameForInitPhase = "InitPhase";
        public const string BlockNameForReset = "ResetSettings";
        public const string BlockNameForPurgeHydraulicChamber = "Purge Hydraulic Chamber";
        public const string BlockNameForConsolidateAndCompress = "Consolidate and Compress Bed";
        public const string BlockNameForConsolidationPart2 = "Consolidation part 2";
        public const string BlockNameForPackToTargetBedHeight = "Pack to Target Bed Height";
        public const string BlockNameForPurgeTrappedAir = "Purge Trapped Air";
        public const string BlockNameForGradient = "Gradient";
        public const string BlockNameForFlowConditioning = "Flow Conditioning";

        // Block variables
        public const string VariableColumnPosition = "Column position";
        public const string VariableDeltaColumnPressureLimit = "Delta column pressure limit";
        public const string VariableColumnPositionHydraulic = "Column position for hydraulic chamber";
        public const string VariablePressureControl = "Pressure control";
        public const string VariableFlowRate = "Flow rate";
        public const string VariablePercentB = "Percent B (Intelligent Packing)";
        public const string VariablePackingFlowRate = "Flow rate (Intelligent Packing)";
        public const string VariablePreColumnPressureLimit = "Pre column pressure limit";
        public const string VariableInletA = "Inlet A";
        public const string VariableInletB = "Inlet B";
        public const string VariableIPInletA = "Inlet A (Intelligent Packing)";
        public const string VariableIPInletB = "Inlet B (Intelligent Packing)";
        public const string VariableHydraulicInletA = "Inlet A for hydraulic chamber position";
        public const string VariablePurgeTrappedAir = "Purge Trapped Air";
        public const string VariableTimeForFlowConditioning = "Flow conditioning time";
        public const string VariableFlowCondFlowRate = "Flow rate (Flow Conditioning)";
        public const string VariablePackingFactor = "Packing factor";

        public const string VariableColumnHydraulicArea = "Column hydraulic area";
        public const string VariableColumnHardwareLength = "Column hardware length";
        public const string VariableVolumeForConsolidationPart1 = "Volume for consolidation part 1";
        public const string VariablePackingMaxPressure = "Packing max pressure";

        public const string InstructionSystemFlow = "System flow";
        public const string ParameterFlowRate = "Flow rate";

        public const string InstructionCompression = "Compression";
        public const string ParameterPackingFactor = "Packing factor";

        public const string InstructionGradient = "Gradient";
        public const string ParameterTarget = "Target";

        public const float LimitMinValueForEndBlock = 0.0f;
        public const float LimitMaxValueForEndBlock = 999999.0f;
        public const float LimitMaxValueForSlurrryConcentration = 80.0f;

        /// <summary>
        /// These four strings are the same slurry line with 0 to 3 decimals for the volume; {1}
        /// takes the resin percentage.
        /// </summary>
        public const string SlurryRecipeRow1_F0 = "Prepare {0:F0} l slurry with {1}% resin.";
        public const string SlurryRecipeRow1_F1 = "Prepare {0:F1} l slurry with {1}% resin.";
        public const string SlurryRecipeRow1_F2 = "Prepare {0:F2} l slurry with {1}% resin.";
        public const string SlurryRecipeRow1_F3 = "Prepare {0:F3} l slurry with {1}% resin.";

        public const string SlurryRecipeRow2 = "Exchange liquid in slurry to {0} and fill into the column.";
        public const string SlurryRecipeRow2Ethanol = "Make sure that the liquid in the slurry is 20% ethanol.";

        public const string LabelColumnNotAllowed = "Please select an AxiChrom column to enable intelligent packing";
        public const string LabelBedHeightNotAllowed = "The bed height of the selected column is out of range";

        /// <summary>
        /// Display formats. LabelEstimatedTime is also used in the phase summary, so an estimated
        /// time of 12 shows as "12 min".
        /// </summary>
        public const string LabelTargetBedHeight = "{0} cm";
        public const string LabelEstimatedTime = "{0} min";

        public const string LabelEstimatedTimeText = "Estimated time until bed contact warning: ";

        public const string PackBufferDistilledWater = "distilled water";
        public const string PackBuffer04MNaCl = "0.4 M NaCl";
        public const string PackBuffer10mMNaCl = "10 mM NaCl";
        public const string PackBuffer20PercEthanol = "20 % ethanol";
        #endregion

        #region  ---Propertys---

        /// <summary>
        /// The `as` cast yields null when the attached control does not implement this interface.
        /// </summary>
        IIntelligentPackingPropertyControl Control
        {
            get
            {
                return this.PropertyControl as IIntelligentPackingPropertyControl;
            }
        }

        #endregion
        #region --- Methods ---

        /// <summary>
        /// Does nothing except apply queued actions unless the selected column allows intelligent
        /// packing. Otherwise it sets the phase text and imports the steps. Most imports pass 0.0f
        /// and null, and the variable-name arrays differ per step.
        /// </summary>
        public override void DefineMethodPhase( PhasePropertyControlSettings settings)
        {
            // Casting settings of any other type throws, so the caller must pass this phase's own
            // data object.
            IntelligentPackingPropertyData data = ( IntelligentPackingPropertyData) settings;
            if (data.IntelligentPackingColumn)
            {
                StringBuilder stringBuilder = new StringBuilder();

                // Name, hardware, resin and target bed height for the summary come from the
                // currently selected column type.
                ColumnTypeData columnType = PhaseAPI.GetColumnTypeParameters(PhaseAPI.ColumnTypeName);
                // Summary lines only, with no effect on which blocks get imported.
                if (data.GEApprovedPacking)
                {
                    stringBuilder.AppendLine("Standard approved method");
                }
                else
                {
                    stringBuilder.AppendLine("Customized method");
                }

                
                stringBuilder.AppendLine("Column type: " + columnType.Name);
                stringBuilder.AppendLine("Column hardware: " + columnType.HardwareName);
                stringBuilder.AppendLine("Resin: " + columnType.MediaName);
                stringBuilder.AppendLine("Target bed height: " + columnType.BedHeight.ToString() + " cm");

                // Same choice that later selects between the Consolidation part 2 block and the
                // Pack to Target Bed Height block.
                if (data.PackWithPackFactor)
                {
                    stringBuilder.AppendLine("Packing factor: " + data.PackingFactor.ToString());
                }
                else
                {
                    stringBuilder.AppendLine("Packing to target bed height");
                }

                stringBuilder.AppendLine("Adapter velocity during packing: " + data.AdapterVelocity.ToString() + " cm/h");
                stringBuilder.AppendLine("");
                stringBuilder.AppendLine(LabelEstimatedTimeText + String.Format(LabelEstimatedTime, data.EstimatedTime));
                stringBuilder.AppendLine("");

                if (data.EnableFlowConditioning)
                {
                    stringBuilder.AppendLine("Flow conditioning velocity: " + data.FlowConditioningFlowRate.ToString() + " cm/h");
                    stringBuilder.AppendLine("Flow conditioning duration: " + data.FlowConditioningTime.ToString() + " min");
                    stringBuilder.AppendLine("");
                }

                // The slurry recipe is listed only when both the media and the approved method are
                // chosen. The two rows are printed exactly as stored in the data.
                if (data.IntelligentPackingMedia && data.GEApprovedPacking)
                {
                    stringBuilder.AppendLine("Slurry recipe: ");
                    stringBuilder.AppendLine(data.SlurryRecipeRow1);
                    stringBuilder.AppendLine(data.SlurryRecipeRow2);
                    stringBuilder.AppendLine("");
                }

                stringBuilder.AppendLine("Column connection:");
                string columnPosition = PhaseAPI.GetMethodParameterReadableValue(VariableColumnPosition);
                // Builds the port names by appending A or B to the position texts. For example,
                // column position "C1" and hydraulic position "C2" give inlet C1A, outlet C1B, and
                // C2B on the T-connection.
                stringBuilder.AppendLine("Connect the column inlet to " + columnPosition + "A on the column position valve and the column outlet to " + columnPosition + "B and " + data.ColumnPositionForHydraulicChamber + "B with a T-connection.");
                stringBuilder.AppendLine("Connect the hydraulic chamber inlet to " + data.ColumnPositionForHydraulicChamber + "A on the column position valve");
                stringBuilder.AppendLine("");

                string phaseInfo = stringBuilder.ToString();

                // Clears first, so re-defining the phase replaces the earlier summary instead of
                // adding to it.
                PhaseAPI.ResetPhaseInformation( base.PhaseBlockName);
                PhaseAPI.SetPhaseInformation( base.PhaseBlockName, phaseInfo);

                // Counts top-level positions. It is also incremented after ImportBlock calls,
                // which take no index, so each later instruction lands after those blocks.
                int currentIndex = 0;



                ImportBlock( DefaultFile, BlockNameForPressureLimits, "", 0.0f, null); currentIndex++;

                ImportInstruction( DefaultFile, BlockNameForInitPhase, "Evacuate", "", currentIndex, 0.0f, null); currentIndex++;
                // BufferPro steps are inserted only when that status is on, and each one shifts
                // every later top-level position by one.
                if (PhaseAPI.BufferProStatus)
                {
                    ImportInstruction(MethodFile, BlockNameForBufferPro, "EditFlow", "", currentIndex, 0.0f, null);
                    currentIndex++;
                }
                ImportInstruction( DefaultFile, BlockNameForInitPhase, "Fill", "", currentIndex, 0.0f, null); currentIndex++;
                ImportInstruction( DefaultFile, BlockNameForInitPhase, "System flow", "", currentIndex, 0.0f, null); currentIndex++;

                SetParameterListValue(data.InletForHydralicChamberLiquid, VariableHydraulicInletA);

                // Optional extra fill step. Its index increment keeps the following Reset Flow
                // position correct.
                if (data.FillSystemWithSelectedHydralicChamberLiquid)
                {
                    ImportInstruction(DefaultFile, BlockNameForInitPhase, "Fill with selected inlet and set to C1", "", currentIndex, 0.0f, null); currentIndex++;
                }

                ImportInstruction( DefaultFile, BlockNameForReset, "Reset Flow", "", currentIndex, 0.0f, null); currentIndex++;
                ImportBlock( DefaultFile, BlockNameForPurgeHydraulicChamber, "", 0.0f, null); currentIndex++;
                // The two calls differ only in the variable-name array: with no unique extension,
                // the packing flow-rate variable is passed in it.
                if (!string.IsNullOrEmpty(base.UniqueExtension))
                {
                    ImportBlock( DefaultFile, BlockNameForConsolidateAndCompress, "", 0.0f, null);
                }
                else
                {
                    ImportBlock( DefaultFile, BlockNameForConsolidateAndCompress, "", 0.0f, new string[] { VariablePackingFlowRate });
                }
                currentIndex++;
                if (PhaseAPI.BufferProStatus)
                {
                    ImportInstruction(MethodFile, BlockNameForBufferPro, "AutoFillWithInletB", "", currentIndex, 0.0f, null);
                    currentIndex++;
                }
                ImportBlock( DefaultFile, BlockNameForPurgeTrappedAir, "", 0.0f, new string[] { VariableInletA, VariableColumnPosition, VariableFlowRate, VariablePressureControl, VariablePreColumnPressureLimit }); currentIndex++;

                
                // Positions inside Purge Trapped Air count from 0 and are independent of
                // currentIndex. With BufferPro on, the inlet steps are skipped and the gradient
                // step takes position 0.
                Int32 subBlockIndex = 0;

                if (!PhaseAPI.BufferProStatus)
                {
                    // Same inlets use the MethodFile instructions bound to the shared Inlet A and
                    // Inlet B variables. Otherwise, the IP-specific inlets are imported and set to
                    // the user's choices.
                    if (data.UseSameInlets)
                    {
                        ImportInstruction(MethodFile, BlockNameForSameInlets, "SelectA", BlockNameForPurgeTrappedAir, subBlockIndex, 0.0f, new String[] { VariableInletA });
                        subBlockIndex++;

                        ImportInstruction(MethodFile, BlockNameForSameInlets, "SelectB", BlockNameForPurgeTrappedAir, subBlockIndex, 0.0f, new String[] { VariableInletB });
                        subBlockIndex++;
                    }
                    else
                    {
                        ImportInstruction(DefaultFile, BlockNameForIPInlets, "SelectA", BlockNameForPurgeTrappedAir, subBlockIndex, 0.0f, null);
                        subBlockIndex++;

                        ImportInstruction(DefaultFile, BlockNameForIPInlets, "SelectB", BlockNameForPurgeTrappedAir, subBlockIndex, 0.0f, null);
                        subBlockIndex++;

                        SetParameterListValue(data.InletA, VariableIPInletA);
                        SetParameterListValue(data.InletB, VariableIPInletB);
                    }
                }

                // The gradient step's Percent B default becomes the stored PercB, with the same
                // value shown as text.
                ImportInstruction(DefaultFile, BlockNameForGradient, "Add step", BlockNameForPurgeTrappedAir, subBlockIndex, 0.0f, null);
                UpdateVariableDefaultValue(VariablePercentB, data.PercB, data.PercB.ToString());
                subBlockIndex++;

                // Back at top level, after the Purge Trapped Air block. The method-settings
                // instructions that follow come from the block whose name the API reports.
                ImportInstruction( DefaultFile, BlockNameForReset, "Reset Flow", "", currentIndex, 0.0f, null); currentIndex++;
                ImportInstruction(MethodFile, PhaseAPI.MethodSettingsBlockName, "Set Lin C1 to column volume per hour without adapter", "", currentIndex, 0.0f, new String[] { VariableColumnPosition }); currentIndex++;
                ImportInstruction(MethodFile, PhaseAPI.MethodSettingsBlockName, "Set Pressure Control Delta", "", currentIndex, 0.0f, new String[] { VariableDeltaColumnPressureLimit }); currentIndex++;


                if (data.EnableFlowConditioning)
                {
                    // Adds the flow-conditioning block with its duration default, then converts
                    // its flow variable to linear flow.
                    ImportBlock( DefaultFile, BlockNameForFlowConditioning, "", 0.0f, new string[] { VariableColumnPosition, VariablePressureControl }); currentIndex++;
                    UpdateVariableDefaultValue(VariableTimeForFlowConditioning, data.FlowConditioningTime, data.FlowConditioningTime.ToString());

                    // Queued actions are applied before and after the linear-flow switch, so the
                    // switch runs after the block import and before the default value is written.
                    UpdateMethodWithQueuedActions();
                    SetLinearFlowForVariable( VariableFlowCondFlowRate, true, true);
                    UpdateMethodWithQueuedActions();

                    // The stored value is a linear velocity. The API converts it to a volumetric
                    // flow for the default, while the display text keeps the linear figure.
                    UpdateVariableDefaultValue(VariableFlowCondFlowRate, PhaseAPI.GetFlowFromLinearFlow(data.FlowConditioningFlowRate), data.FlowConditioningFlowRate.ToString());
                }


                if (data.PackWithPackFactor)
                {
                    // Both alternatives are placed inside Consolidate and Compress Bed instead of
                    // at top level, so currentIndex is not advanced.
                    ImportBlock( DefaultFile, BlockNameForConsolidationPart2, BlockNameForConsolidateAndCompress, 0.0f, null);
                    UpdateVariableDefaultValue( VariablePackingFactor, data.PackingFactor, data.PackingFactor.ToString());
                }
                else
                {
                    ImportBlock( DefaultFile, BlockNameForPackToTargetBedHeight, BlockNameForConsolidateAndCompress, 0.0f, null);
                }



                //Set IP variable values in the ConsolidateAndCompress block
                float flowRate = data.AdapterVelocity * data.IPHydralicArea / 60;
                // Adapter velocity times hydraulic area, divided by 60 and rounded to 2 decimals.
                // For example, 60 × 12.5 / 60 = 12.5; with area 0 the result is 0.
                UpdateVariableDefaultValue(VariablePackingFlowRate, Math.Round(flowRate,2), Math.Round(flowRate, 2).ToString());

                // The area is rounded to 3 decimals. The other column-derived values are passed
                // through unrounded.
                UpdateVariableDefaultValue(VariableColumnHydraulicArea, Math.Round( data.IPHydralicArea, 3), Math.Round(data.IPHydralicArea, 3).ToString());
                UpdateVariableDefaultValue(VariableColumnHardwareLength, data.IPColumnLength, data.IPColumnLength.ToString());
                UpdateVariableDefaultValue(VariableVolumeForConsolidationPart1, data.IPVolumeForConsolidationPart1, data.IPVolumeForConsolidationPart1.ToString());
                UpdateVariableDefaultValue(VariablePackingMaxPressure, data.IPPressureLimit, data.IPPressureLimit.ToString());

                SetParameterListValue(data.ColumnPositionForHydraulicChamber, VariableColumnPositionHydraulic);
            }

            // Runs even when no packing steps were queued, so any pending actions are applied on
            // every call.
            UpdateMethodWithQueuedActions();
        }


        /// <summary>
        /// The control is refreshed only when the selected column type resolves and has a hardware
        /// name. A null at either level leaves the control unchanged.
        /// </summary>
        protected override void  WhenColumnListChangedImplementation(object sender, MethodColumnChangedEventArgs e)
        {
            ColumnTypeData columnType = PhaseAPI.GetColumnTypeParameters(PhaseAPI.ColumnTypeName);

            if (columnType != null)
            {
                if (columnType.HardwareName != null)
                {
                    Control.UpdateWhenMethodColumnChanged();
                }
            }
        }

        #endregion

       
        /// <summary>
        /// The choices come from the Inlet A variable in MethodFile for this phase block. A null
        /// from the API yields an empty collection.
        /// </summary>
        internal StringCollection GetInletAlist()
        {
            string[] items = PhaseAPI.GetParameterValueTextsForVariable(MethodFile, base.PhaseBlockName, VariableInletA);
            StringCollection inlets = new StringCollection();
            if (items != null)
            {
                inlets.AddRange(items);
            }
            return inlets;
        }

        /// <summary>
        /// Same as the Inlet A list, but for the Inlet B variable.
        /// </summary>
        internal StringCollection GetInletBlist()
        {
            string[] items = PhaseAPI.GetParameterValueTextsForVariable(MethodFile, base.PhaseBlockName, VariableInletB);
            StringCollection inlets = new StringCollection();
            if (items != null)
            {
                inlets.AddRange(items);
            }
            return inlets;
        }

        /// <summary>
        /// Reads Column position from DefaultFile, unlike the inlet lists, and likewise returns an
        /// empty collection on null.
        /// </summary>
        internal StringCollection GetColumnPositionList()
        {
            StringCollection columnPositions = new StringCollection();
            string[] items = PhaseAPI.GetParameterValueTextsForVariable(DefaultFile, base.PhaseBlockName, VariableColumnPosition);
            if (items != null)
            {
                columnPositions.AddRange(items);
            }
            return columnPositions;
        }

        protected override void AdditionalInit()
        {
        }
    }
}

/*
 * Turns a list of column maintenance steps into a method phase by importing instruction and block
 * templates from two instruction files and filling in their variables. DefineMethodPhase walks the
 * steps in order. For each step it adds a step block, an optional pause block, and either a
 * step-gradient or a linear-gradient instruction. It ends with the method settings and BufferPro
 * instructions. IncludedComponents reads the system's components into the fraction collector
 * flags, and GetOutletList relies on those flags, so IncludedComponents must run before outlets
 * are listed. The remaining getters read allowed value texts from the CIP instruction file and
 * return them as string collections.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.CIPColumnProperty
{
	/// <summary>
	/// CIP column blocks property control handlers
	/// </summary>
	public class CIPColumnPropertyControlHandler : PhasePropertyControlHandler
	{
		#region public members
		
		#region Public fields
		/// <summary>
		/// Denotes if the primary fraction collector is available in the system.
		/// </summary>
		public bool hasFracPrimary = false;
		
		/// <summary>
		/// Set by IncludedComponents only when the primary flag is set and "Fraction collector 2
		/// (F9-R)" is enabled. When set, GetOutletList drops "Out 10/Frac 2".
		/// </summary>
		public bool hasFracSecondary = false;
		
		/// <summary>
		/// Updated only when IncludedComponents finds "Outlet valve (V9-O)", so it keeps its
		/// earlier value if that component is not listed.
		/// </summary>
		public bool hasOutletValve = false;
		#endregion
		#region Public constants
		/// <summary>
		/// Denotes the name of the file containing instructions.
		/// </summary>
		public const string DefaultFile = "CIPColumnBlocks";
		/// <summary>
		/// Method instruction.
		/// </summary>
		public const string MethodFile = "MethodSettingsBlocks";
		/// <summary>
		/// Bufferpro
		/// </summary>
		public const string BlockNameForBufferPrep = "BufferPro";
		/// <summary>
		/// Block name for column maintenance step.
		/// </summary>
		public const string BlockNameForCIPColumnStep = "Column maintenance step";
		/// <summary>
		/// Block name for column maintenance pause.
		/// </summary>
		public const string BlockNameForCIPColumnPause = "Column maintenance pause";
		/// <summary>
		/// Block name for step gradient.
		/// </summary>
		public const string BlockNameForStepGradient = "StepGradient";
		/// <summary>
		/// Block name for linear gradient.
		/// </summary>
		public const string BlockLinearGradient = "LinearGradient";
		/// <summary>
		/// Block name for new chromatogram.
		/// </summary>
		public const string BlockNewChromatogram = "NewChromatogram";
		/// <summary>
		/// Block name for init phase.
		/// </summary>
		public const string BlockInitPhase = "InitPhase";
		/// <summary>
		/// Block name for fill system.
		/// </summary>
		public const string BlockFillSystem = "FillSystem";
		/// <summary>
		/// Has the same value as BlockFillSystem.
		/// </summary>
		public const string BlockFillSystemInMethodSettings = "FillSystem";
		public const string VariableFlowRate = "Flow rate";
		public const string VariablePressureControl = "Pressure control";
		public const string VariableMeasurePH = "pH cell";
		public const string VariableUseFlowRestrictor = "Flow restrictor";
		public const string VariableLengthOfPauseAfterColumnCIPStep = "Pause length after column maintenance step";
		public const string VariableLengthOfColumnCIPStep = "Length of column maintenance step";
		public const string VariableMessageForColumnCIPStep = "Message for column maintenance step";
		public const string VariableGradientLengthOfColumnCIPStep = "Gradient length of column maintenance step";
		public const string VariableFlowRateForColumnCIPStep = "Flow rate for column maintenance step";
		public const string VariableInletAForColumnCIPStep = "Inlet A for column maintenance step";
		public const string VariableInletBForColumnCIPStep = "Inlet B for column maintenance step";
		public const string VariableFlowDirectionForColumnCIPStep = "Flow direction for column maintenance step";
		public const string VariablePercentBForColumnCIPStep = "Percent B for column maintenance step";
		public const string VariableOutletForColumnCIPStep = "Outlet position for column maintenance step";
		public const string VariableWashInletAForColumnCIPStep = "Inlet A for wash in column maintenance step";
		public const string VariableWashInletBForColumnCIPStep = "Inlet B for wash in column maintenance step";
		/// <summary>
		/// In the linear-gradient case this variable gets SystemWashVolumeForLinearGradient as both
		/// its value and its shown text.
		/// </summary>
		public const string VariableFillSystemForColumnCIPStep = "Fill system before column maintenance step";
		public const string VariableColumnPosition = "Column position";
		#endregion
		#region Public Fields
		/// <summary>
		/// Stays null until IncludedComponents fills it from the current system.
		/// </summary>
		public List<ComponentTypeInfo> Components;
		#endregion
		#endregion
		
		#region private members
		
		#region private Fields
		
		/// <summary>
		/// Null when PropertyControl does not implement ICIPColumnPropertyControl, and then any
		/// member access through it throws NullReferenceException.
		/// </summary>
		private ICIPColumnPropertyControl Control { get { return PropertyControl as ICIPColumnPropertyControl; } }

		#endregion
		
		#region Private constants
		public const string InstructionSystemFlow = "System flow";
		public const string InstructionGradient = "Gradient";
		public const string InstructionPause = "Pause";
		public const string ParameterFlowRate = "Flow rate";
		public const string ParameterTarget = "Target";
		public const string ParameterPauseTime = "Time";
		public const float LimitMinValueForEndBlock = 0f;
		public const float LimitMaxValueForEndBlock = 100000f;
		public const int NoOfDecimalsForEndBlock = 2;
		public const string UnitLinearFlowRate = "cm/h";
		public const string UnitVolumetricFlowRate = "ml/min";
		public const string StringForMessageCaption = "Method Editor";
		/// <summary>
		/// {0} is filled with the phase name.
		/// </summary>
		public const string StringForAdjustedNumberMessage = "The phase {0} had one or more parameter values that were higher than the maximum allowed value in the new base unit. These values have been adjusted to the maximum allowed value";
		public const string StringForMessageBoxTitle = "Method Editor";
		public const string StringForNoDefaultValuesForAny = "There are no default CIP values for the column 'Any'";
		public const string StringForNoDefaultValuesForAffinity = "There are no default values available for the selected column. Please consult your column instructions.";
		public const string StringForNoDefaultValuesForTechnique = "At the moment, there is no default CIP for your selected technique";
		public const string StringForCIPSolution = "Maintenance solution: ";
		public const int MaxNumberOfCharsInMessage = 100;
		public const int WidthOfCIPTablePanel = 875;
		public const int WidthOfScrollBar = 17;
		public const int NumberOfRowsVisibleInTable = 9;
		/// <summary>
		/// Kept as a string because it is passed as both the value and the display text of the fill
		/// system variable.
		/// </summary>
		public const string SystemWashVolumeForLinearGradient = "10";
		#endregion
		
		#region Protected method implementations
		protected override void AdditionalInit()
		{
		}
		/// <summary>
		/// After a method conversion the control refreshes its own view of the data.
		/// </summary>
		protected override  void WhenMethodConvertedImplementation(object sender, EventArgs args)
		{
			Control.UpdateAfterConversion();
		}
        /// <summary>
        /// Scans every component by exact display name; if a name appears twice, the last match
        /// wins. For example, outlet valve on, fraction collector on and collector 2 off gives
        /// primary true and secondary false.
        /// </summary>
        public void IncludedComponents()
		{
			var hasFractionCollector = false;
			var hasFractionCollector2 = false;
			Components = PhaseAPI.GetComponentsForCurrentSystem();
			foreach (var item in Components)
			{
				if (item.DisplayName.Equals("Outlet valve (V9-O)"))
				{
					hasOutletValve = item.IsEnabled;
				}

				if (item.DisplayName.Equals("Fraction collector"))
				{
					hasFractionCollector = item.IsEnabled;
				}

				if (item.DisplayName.Equals("Fraction collector 2 (F9-R)"))
				{
					hasFractionCollector2 = item.IsEnabled;
				}
			}

			// The primary collector counts only together with the outlet valve, and the secondary
			// only together with the primary.
			hasFracPrimary = hasFractionCollector && hasOutletValve;
			hasFracSecondary = (hasFracPrimary && hasFractionCollector2);
		}
		/// <summary>
		/// Keeps a running instructionIndex so each top-level instruction or block lands after the
		/// previous one. Steps use 1-based block indexes, so two steps give blocks "Column
		/// maintenance step" 1 and 2. Queued actions are applied at the end.
		/// </summary>
		public override void DefineMethodPhase(PhasePropertyControlSettings settings)
		{
			// Throws InvalidCastException if settings is not CIPColumnPropertyData.
			var data = (CIPColumnPropertyData) settings;

			// Only the first non-prepare definition marks the phase as CIP; the flag on the data
			// stops this from repeating.
			if (data.DefinedMethodPhase == false && data.IsPrepare == false)
			{
				PhaseAPI.IsCIP = true;
				data.DefinedMethodPhase = true;
			}

			var fillValues = new StringCollection();
			var instructionIndex = 1;

			//Buffer Pro.
			if (PhaseAPI.BufferProStatus)
			{
				// BufferPro instruction 3 opens the phase, and its instruction 2 is added near the
				// end.
				ImportInstruction(MethodFile, BlockNameForBufferPrep, 3, "", instructionIndex);
				instructionIndex = instructionIndex + 1;
			}

			// Init phase
			ImportInstruction(DefaultFile, BlockInitPhase, 1, "", instructionIndex, 0, VariableUseFlowRestrictor);
			instructionIndex = instructionIndex + 1;
			fillValues.Clear();
			// With zero steps, only the init, method settings and BufferPro instructions are
			// imported.
			for (var i = 0; i < data.CIPColumnSteps.Count; i++)
			{
				var flowrate = data.CIPColumnSteps[i].flowRate;
				// The flow is converted from linear to volumetric before use. The original number
				// is still passed as the shown text further down.
				if (data.PropertyDataUsesLinearFlowRate)
				{
					flowrate = PhaseAPI.GetFlowFromLinearFlow(flowrate);
				}

				// Block names and variable names take this 1-based index, for example step i = 0
				// uses "Column maintenance step" index 1.
				var blockIndex = i + 1;

				// Add CIP step block
				ImportBlock(DefaultFile, BlockNameForCIPColumnStep, blockIndex, "",0, VariableColumnPosition, VariablePressureControl);
				// Blocks also take a top-level position, so the index advances for each imported
				// block.
				instructionIndex = instructionIndex + 1;

				// Add pause block if needed
				if (data.CIPColumnSteps[i].pause > 0)
				{
					ImportBlock(DefaultFile, BlockNameForCIPColumnPause, blockIndex, "");
					instructionIndex = instructionIndex + 1;
					UpdateVariableDefaultValueWithSameVariableNameAsExisting(VariableLengthOfPauseAfterColumnCIPStep,
						blockIndex, data.CIPColumnSteps[i].pause);
				}

				// Step block
				if (data.CIPColumnSteps[i].gradient == false)
				{
					// Inside the step block, the step-gradient instruction goes to position 6 and
					// the optional fill system instruction to 7.
					var blockInstructionIndex = 6;
					ImportInstruction(DefaultFile, BlockNameForStepGradient, 1, PhasePropertyControlHandler.GetNameWithIndex(BlockNameForCIPColumnStep, blockIndex), blockInstructionIndex, blockIndex);
					blockInstructionIndex = blockInstructionIndex + 1;

					// For a step gradient, the step volume becomes the length of the step.
					UpdateVariableDefaultValueWithSameVariableNameAsExisting(VariableLengthOfColumnCIPStep, blockIndex,	data.CIPColumnSteps[i].volume);

					// Fill system
					if (data.CIPColumnSteps[i].fillSystem)
					{
						ImportInstruction(DefaultFile, "FillSystem", 2, PhasePropertyControlHandler.GetNameWithIndex(BlockNameForCIPColumnStep, blockIndex), blockInstructionIndex, blockIndex);
					}
				}
				else
				{
					// Linear gradient block
					var blockInstructionIndex = 7;
					// With fill system on, two FillSystem instructions take positions 7 and 8, the
					// wash inlets copy the step inlets, and the linear gradient moves to position
					// 9. Otherwise the gradient stays at 7.
					if (data.CIPColumnSteps[i].fillSystem)
					{
						ImportInstruction(DefaultFile, "FillSystem", 1, PhasePropertyControlHandler.GetNameWithIndex(BlockNameForCIPColumnStep, blockIndex), blockInstructionIndex, blockIndex);
						ImportInstruction(DefaultFile, "FillSystem", 2, PhasePropertyControlHandler.GetNameWithIndex(BlockNameForCIPColumnStep, blockIndex), blockInstructionIndex + 1, blockIndex);

						SetParameterListValue(data.CIPColumnSteps[i].inletA, VariableWashInletAForColumnCIPStep, blockIndex);
						SetParameterListValue(data.CIPColumnSteps[i].inletB, VariableWashInletBForColumnCIPStep, blockIndex);

						UpdateVariableDefaultValueWithSameVariableNameAsExisting(VariableFillSystemForColumnCIPStep, blockIndex, SystemWashVolumeForLinearGradient, SystemWashVolumeForLinearGradient);

						blockInstructionIndex = 9;
					}

					ImportInstruction(DefaultFile, BlockLinearGradient, 1, PhasePropertyControlHandler.GetNameWithIndex(BlockNameForCIPColumnStep, blockIndex), blockInstructionIndex, blockIndex);
					// For a linear gradient, the step volume becomes the gradient length instead
					// of the step length.
					UpdateVariableDefaultValueWithSameVariableNameAsExisting(VariableGradientLengthOfColumnCIPStep, blockIndex, data.CIPColumnSteps[i].volume);
				}

				UpdateVariableDefaultValueWithSameVariableNameAsExisting(VariableFlowRateForColumnCIPStep,
					blockIndex, flowrate, data.CIPColumnSteps[i].flowRate.ToString());
				// Queued actions are applied so the flow-rate variable is updated before its unit
				// is set. The second call applies the unit change before the next step.
				UpdateMethodWithQueuedActions();
				// The unit of the flow must be specified based on selection in ui
				SetLinearFlowForVariable(VariableFlowRateForColumnCIPStep, blockIndex, true, Control.UseLinearFlow);
				UpdateMethodWithQueuedActions();

				// CIP solution 
				UpdateVariableDefaultValueWithSameVariableNameAsExisting(VariableMessageForColumnCIPStep, blockIndex,
					StringForCIPSolution + data.CIPColumnSteps[i].comment,
					StringForCIPSolution + data.CIPColumnSteps[i].comment);
				UpdateVariableDefaultValueWithSameVariableNameAsExisting(VariablePercentBForColumnCIPStep, blockIndex,
					data.CIPColumnSteps[i].percB);
				// List-type variables are set from the step's chosen texts: inlets, flow direction
				// and outlet.
				SetParameterListValue(data.CIPColumnSteps[i].inletA, VariableInletAForColumnCIPStep, blockIndex);
				SetParameterListValue(data.CIPColumnSteps[i].inletB, VariableInletBForColumnCIPStep, blockIndex);
				SetParameterListValue(data.CIPColumnSteps[i].flowDirection, VariableFlowDirectionForColumnCIPStep,blockIndex);
				SetParameterListValue(data.CIPColumnSteps[i].outlet, VariableOutletForColumnCIPStep, blockIndex);
			}

			// Method Settings block
			ImportInstruction(MethodFile, PhaseAPI.MethodSettingsBlockName, 7, "", instructionIndex, 0, VariableColumnPosition);
			instructionIndex = instructionIndex + 1;
			// Method settings instructions go in the order 7, 6, then BufferPro 2, then 8, after
			// all step blocks.
			ImportInstruction(MethodFile, PhaseAPI.MethodSettingsBlockName, 6, "", instructionIndex);
			instructionIndex = instructionIndex + 1;

			if (PhaseAPI.BufferProStatus)
			{
				ImportInstruction(MethodFile, BlockNameForBufferPrep, 2, "", instructionIndex);
				instructionIndex = instructionIndex + 1;
			}

			// Method settings
			ImportInstruction(MethodFile, PhaseAPI.MethodSettingsBlockName, 8, "", instructionIndex, 0,
				VariableUseFlowRestrictor, VariableMeasurePH);
			instructionIndex = instructionIndex + 1;

			UpdateMethodWithQueuedActions();
		}

		/// <summary>
		/// Returns an empty collection instead of null when the instruction file has no value texts
		/// for the variable; the same holds for the other list getters.
		/// </summary>
		internal StringCollection GetInletAlist()
		{
			var valueTexts = PhaseAPI.GetParameterValueTextsForVariable(DefaultFile, PhaseBlockName, VariableInletAForColumnCIPStep);
			var retlist = new StringCollection();

			if (valueTexts != null)
			{
				retlist.AddRange(valueTexts);
			}

			return retlist;
		}

		internal StringCollection GetInletBlist()
		{
			var valueTexts = PhaseAPI.GetParameterValueTextsForVariable(DefaultFile, PhaseBlockName, VariableInletBForColumnCIPStep);
			var retlist = new StringCollection();

			if (valueTexts != null)
			{
				retlist.AddRange(valueTexts);
			}

			return retlist;
		}

		/// <summary>
		/// Always drops "Fraction collector". It also drops "Out 10/Frac 2" when hasFracSecondary
		/// is set, which depends on IncludedComponents having run. Remove does nothing when the
		/// text is absent.
		/// </summary>
		internal StringCollection GetOutletList()
		{
			var valueTexts = PhaseAPI.GetParameterValueTextsForVariable(DefaultFile, PhaseBlockName, VariableOutletForColumnCIPStep);
			var retlist = new StringCollection();

			if (valueTexts != null)
			{
				retlist.AddRange(valueTexts);

				// Remove fraction collector from outlet chips
				// Not supported for column maintenance in this way
				retlist.Remove("Fraction collector");
				
				if (hasFracSecondary == true)
				{
					retlist.Remove("Out 10/Frac 2");
				}
			}

			return retlist;
		}

		internal StringCollection GetFlowDirections()
		{
			var valueTexts = PhaseAPI.GetParameterValueTextsForVariable(DefaultFile, PhaseBlockName, VariableFlowDirectionForColumnCIPStep);
			var retlist = new StringCollection();

			if (valueTexts != null)
			{
				retlist.AddRange(valueTexts);
			}

			return retlist;
		}

		/// <summary>
		/// Builds the method parameter name as "name_(index)", optionally followed by
		/// UniqueExtension. For example "Percent B for column maintenance step" with index 2
		/// becomes "Percent B for column maintenance step_(2)".
		/// </summary>
		internal string GetMethodParameterReadableValue(string variableName, int index, bool useUniqueExtension)
		{
			if (useUniqueExtension)
			{
				return PhaseAPI.GetMethodParameterReadableValue(string.Format("{0}_({1})", variableName, index) + UniqueExtension);
			}
			return PhaseAPI.GetMethodParameterReadableValue(string.Format("{0}_({1})", variableName, index));
		}

		/// <summary>
		/// Gives static access to the base class's indexed-name helper.
		/// </summary>
		internal static string GetVariableNameWithIndex(string name, int index)
		{
			return GetNameWithIndex(name, index);
		}
		#endregion
		#endregion
	}
}

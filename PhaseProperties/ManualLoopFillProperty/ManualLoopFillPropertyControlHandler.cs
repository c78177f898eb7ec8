/*
 * Turns the Manual Loop Fill settings into method-editor content by importing blocks and
 * instructions from the ManualLoopFill and LoopWashBlocks method files. IncludedComponents has to
 * run before DefineMethodPhase, because it reads the current system's components and sets
 * hasLoopValve; while that flag is false, DefineMethodPhase imports nothing. When the flag is
 * true, the start settings come first, followed by one Loop block per loop, from the highest
 * selected number down to Loop 1. Each Loop block holds a by-pass wash, two loop-wash
 * instructions, a fill block and an optional finalize block. The wash inlet and volume settings
 * are then written to method variables, and UpdateMethodWithQueuedActions is called last.
 */
using System;
using System.Collections.Generic;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;

namespace CydaTra.UNICORN.HIC.PhaseProperties.ManualLoopFillProperty
{
	/// <summary>
	/// ManualLoopFillPropertyControlHandler handles the phase Manual Loop Fill in the method.
	/// </summary>
	public class ManualLoopFillPropertyControlHandler : PhasePropertyControlHandler
	{
		/// <summary>
		/// The as cast yields null instead of throwing when PropertyControl does not implement
		/// IManualLoopFillPropertyControl, so any reader of Control must allow for null.
		/// </summary>
		private IManualLoopFillPropertyControl Control => PropertyControl as IManualLoopFillPropertyControl;

		/// <summary>
		/// These hold variable names with the base handler's UniqueExtension appended.
		/// DefineMethodPhase rebuilds all three on every call and passes them to the imported
		/// loop-wash instructions.
		/// </summary>
		private string variableLoopWashInletLoopUE;
		private string variableLoopWashVolumeLoopUE;
		private string variableLoopWashVolumeLoopByPassUE;

		/// <summary>
		/// Starts false and is written only by IncludedComponents; DefineMethodPhase imports
		/// nothing while it is false.
		/// </summary>
		public bool hasLoopValve = false;

		/// <summary>
		/// Method-file names passed as the first argument of every import: DefaultFile supplies the
		/// blocks and start settings, and LoopWashFile supplies the loop-wash instructions.
		/// </summary>
		public const string DefaultFile = "ManualLoopFill";
		public const string LoopWashFile = "LoopWashBlocks";

		//Instructions in the default file.
		public const string BlockNameForLoopValve = "LoopValve";

		/// <summary>
		/// Block names are passed verbatim, both as the block to import and as the parent name for
		/// content placed inside the Loop N blocks. Changing one Loop N constant therefore changes
		/// both uses.
		/// </summary>
		public const string BlockNameForLoopByPassWash1 = "Loop by-pass wash 1";
		public const string BlockNameForLoopByPassWash2 = "Loop by-pass wash 2";
		public const string BlockNameForLoopByPassWash3 = "Loop by-pass wash 3";
		public const string BlockNameForLoopByPassWash4 = "Loop by-pass wash 4";
		public const string BlockNameForLoopByPassWash5 = "Loop by-pass wash 5";
		public const string BlockNameForLoopByPassWashFinal = "Loop by-pass wash final";
		public const string BlockNameForLoop5Fill = "Loop 5 fill";
		public const string BlockNameForLoop4Fill = "Loop 4 fill";
		public const string BlockNameForLoop3Fill = "Loop 3 fill";
		public const string BlockNameForLoop2Fill = "Loop 2 fill";
		public const string BlockNameForLoop1Fill = "Loop 1 fill";
		public const string BlockNameForFinalizeSampleInjectionLoop5 = "Finalize sample injection loop 5";
		public const string BlockNameForFinalizeSampleInjectionLoop4 = "Finalize sample injection loop 4";
		public const string BlockNameForFinalizeSampleInjectionLoop3 = "Finalize sample injection loop 3";
		public const string BlockNameForFinalizeSampleInjectionLoop2 = "Finalize sample injection loop 2";
		public const string BlockNameForFinalizeSampleInjectionLoop1 = "Finalize sample injection loop 1";
		public const string BlockNameForLoop5 = "Loop 5";
		public const string BlockNameForLoop4 = "Loop 4";
		public const string BlockNameForLoop3 = "Loop 3";
		public const string BlockNameForLoop2 = "Loop 2";
		public const string BlockNameForLoop1 = "Loop 1";
		public const string BlockNameForLoopWashManualLoopFill = "LoopWashManualLoopFill";
		public const string BlockNameForStartSettings = "StartSettings";

		public const string VariableLoopPosition = "Loop position";
		public const string VariableLoopWashInletLoop = "Loop wash inlet (manual loop fill)";
		public const string VariableLoopWashVolumeLoop = "Loop wash volume (manual loop fill)";
		public const string VariableLoopWashVolumeLoopByPass = "Loop wash volume (manual loop fill) by-pass";
		public const string VariablePauseTime = "PauseTime";
		public const string InstructionSystemFlow = "System flow";
		public const string InstructionGradient = "Gradient";
		public const string InstructionLoopWash = "Loop wash";
		public const string InstructionInletA = "Inlet A";
		public const string InstructionInletB = "Inlet B";
		public const string InstructionSampleInlet = "Sample inlet";
		public const string InstructionColumnPosition = "Column position";
		public const string ParameterFlowRate = "Flow rate";
		public const string ParameterValvePosition = "Position";
		public const string ParameterWashVolume = "Wash volume";


		//It should be possible for the system to ramp the flow ongoing if user changes the system during the method.
		//( 30ml/min for now )
		public const float LimitDifferenceBetweenHighAndLowFlowSystem = 30.0f;

		public const float LimitMinValueForEndBlock = 0.0f;
		public const float LimitMaxValueForEndBlock = 999999f;
		public const float LimitMaxValueForOutletFractionation = 20000f;

		public const string StringForMessageCaption = "Method Editor";
		public const string StringForAdjustedNumberMessage = "The phase {0} had one or more parameter values that were higher than the maximum allowed value in the new base unit. These values have been adjusted to the maximum allowed value";

		// Constants for Loop Valve(V9-L) and Loop Valve(V9H-L)
		public List<ComponentTypeInfo> Components;
		public const string ComponentLoopValve = "Loop valve (V9-L)";
		public const string ComponentLoopValve150 = "Loop valve (V9H-L)";

		/// <summary>
		/// Empty override, so the handler adds no setup of its own to the base initialisation.
		/// </summary>
		protected override void AdditionalInit()
		{
		}

		/// <summary>
		/// Method to know if the current system configuration contains the components, Loop valve(V9-L) or Loop valve(V9H-L).
		/// </summary>
		public void IncludedComponents()
		{
			Components = PhaseAPI.GetComponentsForCurrentSystem();
			// Every component is checked and nothing stops the loop early, so if both loop valve
			// types are listed, the later one decides. For example, an enabled V9-L followed by a
			// disabled V9H-L leaves hasLoopValve false. With no match, the flag keeps its earlier
			// value.
			foreach (var component in Components)
			{
				if (component.DisplayName.Equals(ComponentLoopValve) || component.DisplayName.Equals(ComponentLoopValve150))
				{
					hasLoopValve = component.IsEnabled;
				}
			}
		}

		/// <summary>
		/// Method that defines the method editor phase code
		/// </summary>
		/// <param name="settings">Settings from the phase property control</param>
		public override void DefineMethodPhase(PhasePropertyControlSettings settings)
		{
			// A direct cast, so settings of another type throw InvalidCastException here, before
			// the hasLoopValve check.
			var data = (ManualLoopFillPropertyData)settings;

			variableLoopWashInletLoopUE = VariableLoopWashInletLoop + UniqueExtension;
			variableLoopWashVolumeLoopUE = VariableLoopWashVolumeLoop + UniqueExtension;
			variableLoopWashVolumeLoopByPassUE = VariableLoopWashVolumeLoopByPass + UniqueExtension;

			//Do nothing when Loop valve(V9-L) or Loop valve(V9H-L) is not in the configuration.
			if (hasLoopValve)
			{
				// Each counter goes up by one for every item added to its block. ImportBlock calls
				// bump it afterwards without passing it, and ImportInstruction receives the
				// current value through a post-increment. In Loop 5, the by-pass wash block moves
				// loop5Id from 0 to 1, the two wash instructions get 1 and 2, and the fill and
				// finalize blocks take it to 4 and then 5.
				int startSettingsId = 0;
				int loop5Id = 0;
				int loop4Id = 0;
				int loop3Id = 0;
				int loop2Id = 0;
				int loop1Id = 0;

				// Import start settings block.
				ImportInstruction(DefaultFile, BlockNameForStartSettings, 1, "", startSettingsId++, 0f, null);
				ImportInstruction(DefaultFile, BlockNameForStartSettings, 2, "", startSettingsId++, 0f, null);

				//import wash instructions for loop 5. Only when 5 loops is checked.
				if (data.NbrOfLoops == "5")
				{
					// The Loop block goes in at top level, and everything inside the braces below
					// is imported with it as parent.
					ImportBlock(DefaultFile, BlockNameForLoop5, "", 0f);
					startSettingsId++;
					{
						ImportBlock(DefaultFile, BlockNameForLoopByPassWash5, BlockNameForLoop5, 0f);
						loop5Id++;
						// Instruction 6, paired with the by-pass wash volume variable, comes first
						// in every loop. The second instruction's number equals the loop's own
						// number (5 here, 1 for Loop 1), and it is paired with the loop wash
						// volume variable.
						ImportInstruction(LoopWashFile, BlockNameForLoopWashManualLoopFill, 6, BlockNameForLoop5, loop5Id++, 0f, new string[] { variableLoopWashInletLoopUE, variableLoopWashVolumeLoopByPassUE });
						ImportInstruction(LoopWashFile, BlockNameForLoopWashManualLoopFill, 5, BlockNameForLoop5, loop5Id++, 0f, new string[] { variableLoopWashInletLoopUE, variableLoopWashVolumeLoopUE });
						ImportBlock(DefaultFile, BlockNameForLoop5Fill, BlockNameForLoop5, 0f);
						loop5Id++;
						// PartialLoopFill, which the settings data sets to true by default, adds
						// the finalize sample injection block after the fill block.
						if (data.PartialLoopFill)
						{
							ImportBlock(DefaultFile, BlockNameForFinalizeSampleInjectionLoop5, BlockNameForLoop5, 0f);
							loop5Id++;
						}
					}
				}
				//import wash instructions for loop 4. Only when 4 or 5 loops is checked.
				if (data.NbrOfLoops == "4" || data.NbrOfLoops == "5")
				{
					ImportBlock(DefaultFile, BlockNameForLoop4, "", 0f);
					startSettingsId++;
					{
						ImportBlock(DefaultFile, BlockNameForLoopByPassWash4, BlockNameForLoop4, 0f);
						loop4Id++;
						ImportInstruction(LoopWashFile, BlockNameForLoopWashManualLoopFill, 6, BlockNameForLoop4, loop4Id++, 0f, new string[] { variableLoopWashInletLoopUE, variableLoopWashVolumeLoopByPassUE });
						ImportInstruction(LoopWashFile, BlockNameForLoopWashManualLoopFill, 4, BlockNameForLoop4, loop4Id++, 0f, new string[] { variableLoopWashInletLoopUE, variableLoopWashVolumeLoopUE });
						ImportBlock(DefaultFile, BlockNameForLoop4Fill, BlockNameForLoop4, 0f);
						loop4Id++;
						if (data.PartialLoopFill)
						{
							ImportBlock(DefaultFile, BlockNameForFinalizeSampleInjectionLoop4, BlockNameForLoop4, 0f);
							loop4Id++;
						}
					}
					// Loops 4, 3 and 2 each end with these two calls, and the pair runs once more
					// after Loop 1, each time with data.WashInlet and data.LoopWashVolume.
					SetParameterListValue(data.WashInlet, VariableLoopWashInletLoop);
					UpdateVariableDefaultValue(VariableLoopWashVolumeLoop, data.LoopWashVolume);
				}
				//import wash instructions for loop 3. Only when 3, 4 or 5 loops is checked.
				if (data.NbrOfLoops == "3" || data.NbrOfLoops == "4" || data.NbrOfLoops == "5")
				{
					ImportBlock(DefaultFile, BlockNameForLoop3, "", 0f);
					startSettingsId++;
					{
						ImportBlock(DefaultFile, BlockNameForLoopByPassWash3, BlockNameForLoop3, 0f);
						loop3Id++;
						ImportInstruction(LoopWashFile, BlockNameForLoopWashManualLoopFill, 6, BlockNameForLoop3, loop3Id++, 0f, new string[] { variableLoopWashInletLoopUE, variableLoopWashVolumeLoopByPassUE });
						ImportInstruction(LoopWashFile, BlockNameForLoopWashManualLoopFill, 3, BlockNameForLoop3, loop3Id++, 0f, new string[] { variableLoopWashInletLoopUE, variableLoopWashVolumeLoopUE });
						ImportBlock(DefaultFile, BlockNameForLoop3Fill, BlockNameForLoop3, 0f);
						loop3Id++;
						if (data.PartialLoopFill)
						{
							ImportBlock(DefaultFile, BlockNameForFinalizeSampleInjectionLoop3, BlockNameForLoop3, 0f);
							loop3Id++;
						}
					}
					SetParameterListValue(data.WashInlet, VariableLoopWashInletLoop);
					UpdateVariableDefaultValue(VariableLoopWashVolumeLoop, data.LoopWashVolume);
				}
				//import wash instructions for loop 2. Only when 2, 3, 4 or 5 loops is checked.
				if (data.NbrOfLoops == "2" || data.NbrOfLoops == "3" || data.NbrOfLoops == "4" || data.NbrOfLoops == "5")
				{
					ImportBlock(DefaultFile, BlockNameForLoop2, "", 0f);
					startSettingsId++;
					{
						ImportBlock(DefaultFile, BlockNameForLoopByPassWash2, BlockNameForLoop2, 0f);
						loop2Id++;
						ImportInstruction(LoopWashFile, BlockNameForLoopWashManualLoopFill, 6, BlockNameForLoop2, loop2Id++, 0f, new string[] { variableLoopWashInletLoopUE, variableLoopWashVolumeLoopByPassUE });
						ImportInstruction(LoopWashFile, BlockNameForLoopWashManualLoopFill, 2, BlockNameForLoop2, loop2Id++, 0f, new string[] { variableLoopWashInletLoopUE, variableLoopWashVolumeLoopUE });
						ImportBlock(DefaultFile, BlockNameForLoop2Fill, BlockNameForLoop2, 0f);
						loop2Id++;
						if (data.PartialLoopFill)
						{
							ImportBlock(DefaultFile, BlockNameForFinalizeSampleInjectionLoop2, BlockNameForLoop2, 0f);
							loop2Id++;
						}
					}					
					SetParameterListValue(data.WashInlet, VariableLoopWashInletLoop);
					UpdateVariableDefaultValue(VariableLoopWashVolumeLoop, data.LoopWashVolume);
				}

				//import wash instructions for loop 1.
				ImportBlock(DefaultFile, BlockNameForLoop1, "", 0f);
				startSettingsId++;
				{
					ImportBlock(DefaultFile, BlockNameForLoopByPassWash1, BlockNameForLoop1, 0f);
					loop1Id++;
					ImportInstruction(LoopWashFile, BlockNameForLoopWashManualLoopFill, 6, BlockNameForLoop1, loop1Id++, 0f, new string[] { variableLoopWashInletLoopUE, variableLoopWashVolumeLoopByPassUE });
					ImportInstruction(LoopWashFile, BlockNameForLoopWashManualLoopFill, 1, BlockNameForLoop1, loop1Id++, 0f, new string[] { variableLoopWashInletLoopUE, variableLoopWashVolumeLoopUE });
					ImportBlock(DefaultFile, BlockNameForLoop1Fill, BlockNameForLoop1, 0f);
					loop1Id++;
					if (data.PartialLoopFill)
					{
						ImportBlock(DefaultFile, BlockNameForFinalizeSampleInjectionLoop1, BlockNameForLoop1, 0f);
						loop1Id++;
					}
					// Only Loop 1 ends with the final by-pass wash block, which makes it the last
					// item of the last Loop block.
					ImportBlock(DefaultFile, BlockNameForLoopByPassWashFinal, BlockNameForLoop1, 0f);
					loop1Id++;
				}
				//Update the properties of the imported blocks if the user has updated the wash block.
				SetParameterListValue(data.WashInlet, VariableLoopWashInletLoop);
				UpdateVariableDefaultValue(VariableLoopWashVolumeLoop, data.LoopWashVolume);

				// Called once, after all imports and variable updates, and only inside the
				// hasLoopValve branch.
				UpdateMethodWithQueuedActions();
			}
		}
	}
}

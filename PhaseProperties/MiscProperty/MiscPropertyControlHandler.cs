using System;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MiscProperty
{
    /// <summary>
    /// MiscPropertyControlHandler class handles interactions between the property control (window) and the method editor.
    /// </summary>
    public class MiscPropertyControlHandler : PhasePropertyControlHandler
    {
        /// <summary>
        /// Trimmed copies of the text fields are kept in fields between calls, but each is only
        /// refreshed when its step is enabled, so a value left over from an earlier call can remain
        /// here.
        /// </summary>
        private string newChromatogramTextTrim;
        private string setMarkTextTrim;
        private String messageTextTrim;

        /// <summary>
        /// The path and file name of the instruction file.
        /// </summary>
        public const string DefaultFile = "Miscellaneous";


        /// <summary>
        /// The name of the block in the instruction file.
        /// </summary>
        public const string BlockNameForMisc = "Misc";

        /// <summary>
        /// The delay block name for delay volume
        /// </summary>
        public const string BlockNameFordelayVolume = "Method Delay";

        /// <summary>
        /// The name of the variable when the chromatogram is to be named.
        /// </summary>
        public const string VariableChromatogramName = "Chromatogram name";

        /// <summary>
        /// The name of the variable when set mark is to used
        /// </summary>
        public const string VariableSetMark = "Set mark";

        /// <summary>
        /// The name of the variable when the a message is to be displayed.
        /// </summary>
        public const string VariableMessage = "Message";

        /// <summary>
        /// The name of the variable when the a timer is to be displayed.
        /// </summary>
        public const string VariableTimer = "Timer";

        /// <summary>
        /// The name of the variable when the a delay volume has to be calculated.
        /// </summary>
        public const string VariableDelayVolume = "Method delay";

        /// <summary>
        /// The name of the instruction that will pause the method.
        /// </summary>
        public const string InstructionPause = "Pause";

        /// <summary>
        /// The name of the parameter that defines the pause time..
        /// </summary>
        public const string ParameterTimer = "Time";

        /// <summary>
        /// The min value for the block end, in this case the min 'End after' time in seconds.
        /// </summary>
        public const float LimitMinValueForEndBlock = 0f;

        /// <summary>
        /// The max value for the block end, in this case the max 'End after' time in seconds.
        /// </summary>
        public const float LimitMaxValueForEndBlock = 999999f; //Currently the largest possible volume time

        /// <summary>
        /// The string for the check message caption shown in the Unicorn method editor
        /// </summary>
        public const string StringForMessageCaption = "Method Editor";
        /// <summary>
        /// The string for the check message caption which is shown when the delayed value is adjusted 
        /// because of a change in base unit for the arbitrary delay phase
        /// </summary>
        public const string StringForAdjustedNumberMessage = "The phase {0} had one or more parameter values that were higher than the maximum allowed value in the new base unit. These values have been adjusted to the maximum allowed value";

        /// <summary>
        /// Returns a reference to the properties window as a IMiscPropertyControl interface.
        /// </summary>
        private IMiscPropertyControl Control
        {
            // Yields null if the property window does not implement IMiscPropertyControl, so
            // callers must not assume a non-null result.
            get { return PropertyControl as IMiscPropertyControl; }
        }

        /// <summary>
        /// This method is called from PhasePropertyControl to update the method.
        /// </summary>
        /// <param name="settings">Control data.</param>
        public override void DefineMethodPhase(PhasePropertyControlSettings settings)
        {
            // The cast yields null for any other settings type, and the first property access
            // below would then throw NullReferenceException.
            MiscPropertyData data = settings as MiscPropertyData;
            // Each step that adds to the method increments this counter, so enabled steps keep the
            // fixed order chromatogram, mark, delay, message, pause, timer. Example: with only
            // mark and timer enabled, the mark gets sort order 0 and the timer gets 1.
            int sortOrderNumber = 0;

            // First check if a new chromatogram is to be created
            if (data.NewChromatogram)
            {
                // Trim throws if NewChromatogramText is null. The data constructor starts it as an
                // empty string, but a deserialized or assigned null is not guarded against.
                newChromatogramTextTrim = data.NewChromatogramText.Trim();
                // Instruction number 1 is imported only while the flag is set, so leaving the box
                // unchecked adds nothing to the method, even when a name was typed.
                ImportInstruction(DefaultFile, BlockNameForMisc, 1, "", sortOrderNumber++);
                // If the chromatogram should be named, update the default value of the variable
                if (!string.IsNullOrEmpty(newChromatogramTextTrim))
                {
                    // An empty or whitespace-only name leaves the variable at its default from the
                    // instruction file.
                    UpdateVariableDefaultValue(VariableChromatogramName, newChromatogramTextTrim, newChromatogramTextTrim);
                }
            }

            // Check if a new mark is to be set
            if (data.SetMark)
            {
                // Unlike the chromatogram name and message, the mark text is applied even when it
                // is empty after trimming.
                setMarkTextTrim = data.SetMarkText.Trim();
                ImportInstruction(DefaultFile, BlockNameForMisc, 2, "", sortOrderNumber++);
                UpdateVariableDefaultValue(VariableSetMark, setMarkTextTrim, setMarkTextTrim);
                
            }

            // Check if a delay volume should be added to the method
            if (data.DelayVolume)
            {
                // The delay volume is a whole block rather than an instruction, so it takes no
                // sort order argument. The counter is still advanced to keep the later steps
                // numbered in the same way.
                ImportBlock(DefaultFile, BlockNameFordelayVolume, "");
                sortOrderNumber++;
                // The volume is passed as a float with no range check here.
                // LimitMinValueForEndBlock and LimitMaxValueForEndBlock are not applied in this
                // method.
                UpdateVariableDefaultValue(VariableDelayVolume, data.DelayVolumeVolume);
            }

            // Now check if a message should be displayed
            if (data.Message)
            {
                // Trim throws on a null MessageText, in the same way as the chromatogram name.
                messageTextTrim = data.MessageText.Trim();
                ImportInstruction(DefaultFile, BlockNameForMisc, 3, "", sortOrderNumber++); // Instruction #3 is show message
                if (!string.IsNullOrEmpty(messageTextTrim))
                {
                    UpdateVariableDefaultValue(VariableMessage, messageTextTrim, messageTextTrim);
                }
            }

  

            // The pause only applies together with a message. PauseAfterMessage on its own imports
            // nothing.
            if (data.PauseAfterMessage && data.Message)
            {
                ImportInstruction(DefaultFile, BlockNameForMisc, 4, "", sortOrderNumber++); // Instruction #4 is pause
            }

            // Check if the method should pause for a certain time
            if (data.Timer)
            {
                ImportInstruction(DefaultFile, BlockNameForMisc, 5, "", sortOrderNumber++); // Instruction #5 is pause-timer
                // The timer value is passed unchecked, so zero or negative values go straight to
                // the variable.
                UpdateVariableDefaultValue(VariableTimer, data.TimerPauseTime);
            }

            // Imports and variable updates above are only queued, and nothing reaches the method
            // until this call runs. It must therefore stay last.
            UpdateMethodWithQueuedActions();
        }

        /// <summary>
        /// Nothing extra is set up for this phase.
        /// </summary>
        protected override void AdditionalInit()
        {
        }
    }
}

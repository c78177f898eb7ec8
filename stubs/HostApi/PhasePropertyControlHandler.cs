// Stand-in for the host method editor's API (the real one can't be had): only the members the
// phase-property library calls, written from its callers.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Globalization;
using CydaTra.UNICORN.API.GUI.InputControls;
using CydaTra.UNICORN.API.StandIn;

namespace CydaTra.UNICORN.API.PhaseAPI
{
    /// <summary>Base of the phase handlers. Method changes are queued (ImportBlock, ImportInstruction,
    /// variable writes) and applied to the method by UpdateMethodWithQueuedActions. Variable names
    /// given to the queue methods get the phase's UniqueExtension appended.</summary>
    public abstract class PhasePropertyControlHandler
    {
        private readonly List<Action<StandInMethod, MethodPhase>> queue = new List<Action<StandInMethod, MethodPhase>>();
        private StandInMethod method;

        public IUNICORNPhaseAPI PhaseAPI { get; private set; }
        public PhasePropertyControl PropertyControl { get; set; }
        public string PhaseBlockName { get; private set; }
        public string PhaseName { get; private set; }
        public string UniqueExtension { get; private set; }

        public bool Dirty
        {
            get { return PropertyControl != null && PropertyControl.IsDirty; }
            set { if (PropertyControl != null) PropertyControl.IsDirty = value; }
        }

        /// <summary>Rebuilds the whole phase from the settings.</summary>
        public abstract void DefineMethodPhase(PhasePropertyControlSettings settings);

        protected abstract void AdditionalInit();

        protected virtual void WhenMethodChangedImplementation(object sender, MethodChangedEventArgs e) { }
        protected virtual void WhenMethodConvertedImplementation(object sender, EventArgs e) { }
        protected virtual void WhenGenericImplementation(object sender, EventArgs e) { }
        protected virtual void WhenColumnListChangedImplementation(object sender, MethodColumnChangedEventArgs e) { }

        // ---- Binding and host events -----------------------------------------------------

        internal void Bind(IUNICORNPhaseAPI api, string phaseBlockName, string phaseName, string uniqueExtension)
        {
            Unbind();
            PhaseAPI = api;
            PhaseBlockName = phaseBlockName;
            PhaseName = phaseName;
            UniqueExtension = uniqueExtension;
            method = api as StandInMethod;
            if (method != null)
            {
                method.MethodChanged += OnMethodChanged;
                method.MethodConverted += OnMethodConverted;
                method.ColumnListChanged += OnColumnListChanged;
                method.Generic += OnGeneric;
            }
            AdditionalInit();
        }

        internal void Unbind()
        {
            if (method == null) return;
            method.MethodChanged -= OnMethodChanged;
            method.MethodConverted -= OnMethodConverted;
            method.ColumnListChanged -= OnColumnListChanged;
            method.Generic -= OnGeneric;
            method = null;
        }

        private void OnMethodChanged(object s, MethodChangedEventArgs e) { Run(() => WhenMethodChangedImplementation(s, e)); }
        private void OnMethodConverted(object s, EventArgs e) { Run(() => WhenMethodConvertedImplementation(s, e)); }
        private void OnColumnListChanged(object s, MethodColumnChangedEventArgs e) { Run(() => WhenColumnListChangedImplementation(s, e)); }
        private void OnGeneric(object s, EventArgs e)
        {
            // The phase-data exchange goes to the other phases, not back to the phase that published.
            GenericEventArgs g = e as GenericEventArgs;
            StringCollection data = g != null ? g.eventTypeData as StringCollection : null;
            if (data != null && data.Count > 0 && data[0] == PhaseBlockName && method != null && g.eventTypeCode == method.PhaseDataExchangeEventCode) return;
            Run(() => WhenGenericImplementation(s, e));
        }

        private void Run(Action action)
        {
            try { action(); }
            catch (Exception ex) { HandleException(ex); }
        }

        internal void ClearPhase() { queue.Clear(); if (method != null) method.BeginRebuild(PhaseBlockName); }

        internal void MarkMethodModified() { if (method != null) method.IsModified = true; }

        /// <summary>Shows the error (a dialog in a running GUI application) and logs it.</summary>
        public void HandleException(Exception ex)
        {
            if (method != null) method.ReportError(PhaseName, ex);
            else StandInMethod.ShowError(PhaseName, ex);
        }

        // ---- Queries ---------------------------------------------------------------------

        /// <summary>Whether the method has this phase's variable (name + UniqueExtension).</summary>
        public bool HasVariable(string name) { return HasVariable(name, true); }

        public bool HasVariable(string name, bool useUniqueExtension)
        {
            return PhaseAPI.MethodHasVariable(useUniqueExtension ? name + UniqueExtension : name);
        }

        /// <summary>"name_(index)".</summary>
        public static string GetNameWithIndex(string name, int index)
        {
            return string.Format(CultureInfo.InvariantCulture, "{0}_({1})", name, index);
        }

        /// <summary>The value the previous phase published with SetPhaseValue (null if none); with
        /// searchAllPrevious, the nearest earlier phase that published it.</summary>
        public object GetFromPreviousPhase(string name, bool searchAllPrevious)
        {
            return method != null ? method.GetFromPreviousPhase(PhaseBlockName, name, searchAllPrevious) : null;
        }

        // ---- Ranges ----------------------------------------------------------------------

        /// <summary>Sets the box's range and decimals from the strategy's instruction parameter.</summary>
        public void SetRange(string instruction, string parameter, ValidatedInputBox inputBox)
        {
            float min, max;
            int decimals;
            PhaseAPI.GetParameterRange(instruction, parameter, out min, out max, out decimals);
            inputBox.SetLimits(min, max, decimals);
        }

        /// <summary>Sets the box's range from a phase-method variable; parameterValues are the
        /// instruction's other parameter values that select the range (e.g. signal and condition).</summary>
        public void SetRangeFromPhaseMethod(string blockGroup, string variable, Dictionary<int, string> parameterValues, ValidatedInputBox inputBox)
        {
            VariableInfo info = method != null ? method.System.FindVariable(blockGroup, variable, parameterValues) : null;
            if (info != null && info.HasRange) inputBox.SetLimits(info.Min, info.Max, info.Decimals);
        }

        // ---- Queued method changes -------------------------------------------------------

        /// <summary>Imports a block from an instruction file into target ("" = the phase block).</summary>
        public void ImportBlock(string file, string block, string target = "", float index = 0, params string[] boundVariables)
        {
            Enqueue((m, p) => p.AddBlock(file, block, (int)index, target, -1, boundVariables));
        }

        /// <summary>Imports a block, named block_(index), into target after what is there; the
        /// library passes 0 for sortOrder and counts the block in its own positions.</summary>
        public void ImportBlock(string file, string block, int index, string target = "", int sortOrder = -1, params string[] boundVariables)
        {
            Enqueue((m, p) => p.AddBlock(file, block, index, target, -1, boundVariables));
        }

        /// <summary>Imports instruction number instruction of a block in an instruction file at
        /// sortOrder in target, at a breakpoint (when > 0) of the block's length.</summary>
        public void ImportInstruction(string file, string block, int instruction, string target, int sortOrder, float breakpoint = 0, params string[] boundVariables)
        {
            string number = instruction.ToString(CultureInfo.InvariantCulture);
            Enqueue((m, p) => p.AddInstruction(file, block, number, target, sortOrder, 0, breakpoint, boundVariables));
        }

        /// <summary>As above; index (when > 0) is the index of the step the instruction belongs to.</summary>
        public void ImportInstruction(string file, string block, int instruction, string target, int sortOrder, int index, params string[] boundVariables)
        {
            string number = instruction.ToString(CultureInfo.InvariantCulture);
            Enqueue((m, p) => p.AddInstruction(file, block, number, target, sortOrder, index, 0, boundVariables));
        }

        public void ImportInstruction(string file, string block, string instructionName, string target, int sortOrder, float breakpoint = 0, params string[] boundVariables)
        {
            Enqueue((m, p) => p.AddInstruction(file, block, instructionName, target, sortOrder, 0, breakpoint, boundVariables));
        }

        /// <summary>Sets a variable's value (and readable text) in the method.</summary>
        public void UpdateVariableDefaultValue(string variable, object value, string readableValue = null)
        {
            string name = variable + UniqueExtension;
            Enqueue((m, p) => m.SetVariable(p, name, value, readableValue));
        }

        /// <summary>Sets a list variable from its readable text.</summary>
        public void UpdateVariableDefaultValueFromValueText(string variable, string valueText)
        {
            UpdateVariableDefaultValue(variable, valueText, valueText);
        }

        /// <summary>Sets the indexed variable variable_(index).</summary>
        public void UpdateVariableDefaultValueWithSameVariableNameAsExisting(string variable, int index, object value, string readableValue = null)
        {
            UpdateVariableDefaultValue(GetNameWithIndex(variable, index), value, readableValue);
        }

        public void SetLinearFlowForVariable(string variable, bool useUniqueExtension, bool linearFlow)
        {
            string name = useUniqueExtension ? variable + UniqueExtension : variable;
            Enqueue((m, p) => m.SetLinearFlow(p, name, linearFlow));
        }

        public void SetLinearFlowForVariable(string variable, int index, bool useUniqueExtension, bool linearFlow)
        {
            SetLinearFlowForVariable(GetNameWithIndex(variable, index), useUniqueExtension, linearFlow);
        }

        /// <summary>Sets a list variable to one of its value texts.</summary>
        public void SetParameterListValue(string valueText, string variable)
        {
            UpdateVariableDefaultValueFromValueText(variable, valueText);
        }

        public void SetParameterListValue(string valueText, string variable, int index)
        {
            UpdateVariableDefaultValueFromValueText(GetNameWithIndex(variable, index), valueText);
        }

        /// <summary>Applies the queued changes to the method, in order.</summary>
        public void UpdateMethodWithQueuedActions()
        {
            if (method == null) { queue.Clear(); return; }
            MethodPhase phase = method.PhaseForRebuild(PhaseBlockName, PhaseName, UniqueExtension);
            List<Action<StandInMethod, MethodPhase>> actions = new List<Action<StandInMethod, MethodPhase>>(queue);
            queue.Clear();
            foreach (Action<StandInMethod, MethodPhase> action in actions) action(method, phase);
        }

        private void Enqueue(Action<StandInMethod, MethodPhase> action) { queue.Add(action); }
    }
}

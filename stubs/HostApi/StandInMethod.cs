// Stand-in for the host method editor's API (the real one can't be had): a method on a system,
// answering the phases' IUNICORNPhaseAPI calls from the data file and the in-memory method.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Xml;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.API.StandIn
{
    /// <summary>A method of several phases on the system of the data file. A host adds phases
    /// (AddPhase), binds a panel to each (Bind), raises the host events (Raise*), and saves or
    /// loads the method with every phase's settings (Save, Load).</summary>
    public class StandInMethod : IUNICORNPhaseAPI
    {
        public const string MainBlockName = "Main";

        private readonly PhaseLogger logger = new PhaseLogger();

        public StandInMethod(SystemData system)
        {
            System = system;
            ColumnTypeName = system.Column.Name;
            BaseRetentionForMainBlock = system.BaseUnit;
            IsANewMethod = true;
            PhaseDataExchangeEventCode = 4;
            foreach (MethodVariable v in system.MethodVariables)
                Variables.Add(new MethodVariable { Name = v.Name, Value = v.Value, Text = v.Text, LinearFlow = v.LinearFlow, Owner = system.MethodSettingsBlockName });
        }

        public SystemData System { get; private set; }
        public readonly List<MethodPhase> Phases = new List<MethodPhase>();
        public readonly List<MethodVariable> Variables = new List<MethodVariable>();
        /// <summary>Change lists the phases wrote after a conversion, and errors they reported.</summary>
        public readonly List<string> ConvertChanges = new List<string>();
        public readonly List<string> Errors = new List<string>();
        public bool IsModified { get; set; }

        // ---- Host events -----------------------------------------------------------------

        public event EventHandler<MethodChangedEventArgs> MethodChanged;
        public event EventHandler MethodConverted;
        public event EventHandler<MethodColumnChangedEventArgs> ColumnListChanged;
        public event EventHandler Generic;
        /// <summary>Raised when a phase reports a gradient change (RaiseGradientChanged).</summary>
        public event EventHandler GradientChanged;

        /// <summary>Code of the phase-data-exchange event raised after SetPhaseValue (the library's
        /// GenericEventType.PhaseDataExchangeUpdated; set it from there).</summary>
        public int PhaseDataExchangeEventCode { get; set; }

        public void RaiseMethodChanged() { if (MethodChanged != null) MethodChanged(this, new MethodChangedEventArgs()); }
        public void RaiseMethodConverted() { if (MethodConverted != null) MethodConverted(this, EventArgs.Empty); }
        public void RaiseColumnListChanged() { if (ColumnListChanged != null) ColumnListChanged(this, new MethodColumnChangedEventArgs()); }
        public void RaiseGeneric(int eventTypeCode, object eventTypeData) { if (Generic != null) Generic(this, new GenericEventArgs(eventTypeCode, eventTypeData)); }

        // ---- Host side: phases, variables, save and load ---------------------------------

        /// <summary>Appends a phase; the first phase of a name gets the name as block and an empty
        /// UniqueExtension, later ones "name n" and " (n)".</summary>
        public MethodPhase AddPhase(string phaseName)
        {
            int n = Phases.Count(p => p.PhaseName == phaseName) + 1;
            string block = n == 1 ? phaseName : phaseName + " " + n;
            while (FindPhase(block) != null) block = phaseName + " " + ++n;
            var phase = new MethodPhase { BlockName = block, PhaseName = phaseName, UniqueExtension = n == 1 ? "" : " (" + n + ")" };
            Phases.Add(phase);
            return phase;
        }

        public MethodPhase FindPhase(string blockName) { return Phases.Find(p => p.BlockName == blockName); }

        /// <summary>Binds a panel to a phase and runs its lifecycle (with the phase's stored settings,
        /// or defaults for a new phase).</summary>
        public void Bind(PhasePropertyControl panel, MethodPhase phase)
        {
            phase.Control = panel;
            phase.PanelType = panel.GetType().FullName;
            panel.Initialize(this, phase.BlockName, phase.PhaseName, phase.UniqueExtension, phase.Settings);
        }

        public MethodVariable FindVariable(string name) { return Variables.Find(v => v.Name == name); }

        /// <summary>Sets a method variable (as the method settings would); numbers are kept as float.</summary>
        public void SetVariable(string name, object value, string text = null)
        {
            SetVariable(null, name, value, text);
        }

        internal void SetVariable(MethodPhase phase, string name, object value, string text)
        {
            MethodVariable v = FindVariable(name);
            if (v == null)
            {
                v = new MethodVariable { Name = name, Owner = phase != null ? phase.BlockName : System.MethodSettingsBlockName };
                Variables.Add(v);
            }
            if (value is int || value is long || value is short || value is byte || value is double || value is decimal) value = Convert.ToSingle(value, CultureInfo.InvariantCulture);
            v.Value = value;
            v.Text = text ?? (value is float ? ((float)value).ToString(LocalNumberFormatInfo) : Convert.ToString(value, CultureInfo.CurrentCulture));
        }

        internal void SetLinearFlow(MethodPhase phase, string name, bool linear)
        {
            MethodVariable v = FindVariable(name);
            if (v == null) { SetVariable(phase, name, null, ""); v = FindVariable(name); }
            // The value stays volumetric; its readable text follows the new flow mode.
            if (v.LinearFlow != linear && v.Value is float) v.Text = FlowText((float)v.Value, linear);
            v.LinearFlow = linear;
        }

        /// <summary>Readable text of a volumetric flow, in linear flow when linear.</summary>
        private string FlowText(float flow, bool linear)
        {
            return (linear ? GetLinearFlow(flow) : flow).ToString(LocalNumberFormatInfo);
        }

        /// <summary>Sets the method's column (a host raises RaiseColumnListChanged after it). Linear-flow
        /// variables keep their volumetric value; their readable text follows the new column.</summary>
        public void SetColumn(string columnTypeName)
        {
            ColumnTypeName = columnTypeName;
            foreach (MethodVariable v in Variables)
                if (v.LinearFlow && v.Value is float) v.Text = FlowText((float)v.Value, true);
        }

        /// <summary>Saves every bound panel, then writes the method (phases with settings XML, body,
        /// published values; variables) to one file. The method is no longer new.</summary>
        public void Save(string path)
        {
            foreach (MethodPhase phase in Phases)
                if (phase.Control != null && !phase.Control.IsDisposed) phase.Control.SavePhase();
            var doc = new XmlDocument();
            XmlElement root = doc.CreateElement("Method");
            doc.AppendChild(root);
            root.SetAttribute("system", System.SystemName);
            root.SetAttribute("column", ColumnTypeName);
            root.SetAttribute("baseUnit", UnitName(BaseRetentionForMainBlock));
            root.SetAttribute("isCIP", IsCIP ? "true" : "false");
            root.SetAttribute("isHETP", IsHETP ? "true" : "false");
            root.SetAttribute("bufferPro", BufferProStatus ? "true" : "false");
            foreach (MethodVariable v in Variables) v.Write(root);
            foreach (MethodPhase p in Phases)
            {
                XmlElement e = doc.CreateElement("Phase");
                root.AppendChild(e);
                e.SetAttribute("block", p.BlockName);
                e.SetAttribute("name", p.PhaseName);
                e.SetAttribute("extension", p.UniqueExtension);
                e.SetAttribute("panel", p.PanelType ?? "");
                e.SetAttribute("information", p.Information);
                if (p.BaseUnit.HasValue) { e.SetAttribute("baseUnit", UnitName(p.BaseUnit.Value)); e.SetAttribute("baseBlock", p.BaseBlock); e.SetAttribute("baseColumn", p.BaseColumn); }
                if (p.Settings != null) e.AppendChild(doc.CreateElement("Settings")).AppendChild(doc.ImportNode(p.Settings.Document.DocumentElement, true));
                foreach (KeyValuePair<string, object> value in p.Values)
                {
                    XmlElement ve = (XmlElement)e.AppendChild(doc.CreateElement("Value"));
                    ve.SetAttribute("name", value.Key);
                    MethodVariable.WriteValue(ve, value.Value);
                }
                WriteItems(e, p.Items);
            }
            doc.Save(path);
            IsANewMethod = false;
            IsModified = false;
        }

        /// <summary>Reads a method written by Save; bind a panel of each phase's PanelType to restore it.</summary>
        public static StandInMethod Load(string path, SystemData system)
        {
            var doc = new XmlDocument { PreserveWhitespace = true };
            doc.Load(path);
            XmlElement root = doc.DocumentElement;
            var method = new StandInMethod(system) { IsANewMethod = false };
            method.Variables.Clear();
            method.ColumnTypeName = root.GetAttribute("column");
            method.BaseRetentionForMainBlock = (RetentionTypeName)Enum.Parse(typeof(RetentionTypeName), root.GetAttribute("baseUnit"));
            method.IsCIP = root.GetAttribute("isCIP") == "true";
            method.IsHETP = root.GetAttribute("isHETP") == "true";
            method.BufferProStatus = root.GetAttribute("bufferPro") == "true";
            foreach (XmlElement v in root.SelectNodes("Variable")) method.Variables.Add(MethodVariable.Read(v));
            // A method of another system is converted to this one, as the host converts it: values
            // outside this system's ranges are moved to the nearest limit.
            if (root.GetAttribute("system") != system.SystemName)
                foreach (MethodVariable v in method.Variables)
                {
                    VariableInfo info = v.Value is float ? system.FindVariable(null, v.Name, null) : null;
                    if (info == null || !info.HasRange || ((float)v.Value >= info.Min && (float)v.Value <= info.Max)) continue;
                    v.Value = Math.Min(Math.Max((float)v.Value, info.Min), info.Max);
                    v.Text = method.FlowText((float)v.Value, v.LinearFlow);
                }
            foreach (XmlElement e in root.SelectNodes("Phase"))
            {
                var p = new MethodPhase
                {
                    BlockName = e.GetAttribute("block"),
                    PhaseName = e.GetAttribute("name"),
                    UniqueExtension = e.GetAttribute("extension"),
                    PanelType = e.GetAttribute("panel"),
                    Information = e.GetAttribute("information"),
                };
                if (e.HasAttribute("baseUnit"))
                {
                    p.BaseUnit = (RetentionTypeName)Enum.Parse(typeof(RetentionTypeName), e.GetAttribute("baseUnit"));
                    p.BaseBlock = e.GetAttribute("baseBlock");
                    p.BaseColumn = e.GetAttribute("baseColumn");
                }
                XmlElement settings = (XmlElement)e.SelectSingleNode("Settings/*");
                if (settings != null)
                {
                    var sd = new XmlDocument { PreserveWhitespace = true };
                    sd.AppendChild(sd.ImportNode(settings, true));
                    p.Settings = new PhasePropertyXmlDocument(sd);
                }
                foreach (XmlElement ve in e.SelectNodes("Value")) p.Values[ve.GetAttribute("name")] = MethodVariable.ReadValue(ve);
                ReadItems(e, p.Items);
                method.Phases.Add(p);
            }
            return method;
        }

        private static void WriteItems(XmlElement parent, List<MethodItem> items)
        {
            foreach (MethodItem i in items)
            {
                XmlElement e = (XmlElement)parent.AppendChild(parent.OwnerDocument.CreateElement(i.IsBlock ? "Block" : "Instruction"));
                e.SetAttribute("name", i.Name);
                e.SetAttribute("file", i.File);
                e.SetAttribute("source", i.Source);
                if (!i.IsBlock) e.SetAttribute("instruction", i.Instruction);
                e.SetAttribute("index", i.Index.ToString(CultureInfo.InvariantCulture));
                e.SetAttribute("at", i.Breakpoint.ToString("R", CultureInfo.InvariantCulture));
                e.SetAttribute("variables", string.Join("|", i.BoundVariables));
                WriteItems(e, i.Children);
            }
        }

        private static void ReadItems(XmlElement parent, List<MethodItem> items)
        {
            foreach (XmlNode n in parent.ChildNodes)
            {
                XmlElement e = n as XmlElement;
                if (e == null || (e.Name != "Block" && e.Name != "Instruction")) continue;
                var i = new MethodItem
                {
                    IsBlock = e.Name == "Block",
                    Name = e.GetAttribute("name"),
                    File = e.GetAttribute("file"),
                    Source = e.GetAttribute("source"),
                    Instruction = e.GetAttribute("instruction"),
                    Index = int.Parse(e.GetAttribute("index"), CultureInfo.InvariantCulture),
                    Breakpoint = float.Parse(e.GetAttribute("at"), CultureInfo.InvariantCulture),
                    BoundVariables = e.GetAttribute("variables").Length == 0 ? new string[0] : e.GetAttribute("variables").Split('|'),
                };
                ReadItems(e, i.Children);
                items.Add(i);
            }
        }

        /// <summary>The method as plain text: variables of the method settings, then each phase in
        /// order with its blocks and instructions, information and variables.</summary>
        public string ToText()
        {
            var text = new StringBuilder();
            text.AppendLine("Method on " + System.SystemName + ", column " + ColumnTypeName + ", base unit " + UnitName(BaseRetentionForMainBlock));
            WriteVariables(text, System.MethodSettingsBlockName);
            for (int n = 0; n < Phases.Count; n++)
            {
                MethodPhase p = Phases[n];
                text.AppendLine("Phase " + (n + 1) + ": " + p.BlockName + " (" + p.PhaseName + ")");
                if (p.BaseUnit.HasValue) text.AppendLine("  Base: " + UnitName(p.BaseUnit.Value) + ", column " + p.BaseColumn);
                if (p.Information.Length > 0) text.AppendLine("  Information: " + p.Information.Replace(Environment.NewLine, " / "));
                p.WriteItems(text, p.Items, "  ");
                WriteVariables(text, p.BlockName);
            }
            return text.ToString();
        }

        /// <summary>One name per unit (the enum's spellings share values).</summary>
        public static string UnitName(RetentionTypeName unit)
        {
            switch (unit)
            {
                case RetentionTypeName.CV: return "CV";
                case RetentionTypeName.Volume: return "Volume";
                case RetentionTypeName.Time: return "Time";
                default: return unit.ToString();
            }
        }

        private void WriteVariables(StringBuilder text, string owner)
        {
            foreach (MethodVariable v in Variables)
                if (v.Owner == owner)
                    text.AppendLine("  Variable " + v.Name + " = " + v.Text + (v.LinearFlow ? " (linear flow)" : ""));
        }

        // ---- Used by the phase handlers ---------------------------------------------------

        internal void BeginRebuild(string phaseBlock)
        {
            MethodPhase phase = FindPhase(phaseBlock);
            if (phase != null) phase.PendingClear = true;
        }

        /// <summary>The phase to apply queued actions to; its old body and variables are removed
        /// first when a rebuild has begun.</summary>
        internal MethodPhase PhaseForRebuild(string phaseBlock, string phaseName, string uniqueExtension)
        {
            MethodPhase phase = FindPhase(phaseBlock);
            if (phase == null)
            {
                phase = new MethodPhase { BlockName = phaseBlock, PhaseName = phaseName, UniqueExtension = uniqueExtension };
                Phases.Add(phase);
            }
            if (phase.PendingClear)
            {
                phase.PendingClear = false;
                phase.Items.Clear();
                Variables.RemoveAll(v => v.Owner == phase.BlockName);
            }
            return phase;
        }

        internal object GetFromPreviousPhase(string phaseBlock, string name, bool searchAllPrevious)
        {
            int index = Phases.FindIndex(p => p.BlockName == phaseBlock);
            for (int i = index - 1; i >= 0; i--)
            {
                object value;
                if (Phases[i].Values.TryGetValue(name, out value)) return value;
                if (!searchAllPrevious) break;
            }
            return null;
        }

        internal void ReportError(string source, Exception ex)
        {
            Errors.Add(source + ": " + ex);
            logger.LogInfo(source, ex.ToString());
            ShowError(source, ex);
        }

        /// <summary>Shows the error in a dialog when a GUI message loop runs, else on stderr.</summary>
        internal static void ShowError(string source, Exception ex)
        {
            if (Application.MessageLoop) MessageBox.Show(ex.Message, source ?? "Phase", MessageBoxButtons.OK, MessageBoxIcon.Error);
            else Console.Error.WriteLine("Phase error (" + source + "): " + ex);
        }

        // ---- IUNICORNPhaseAPI -------------------------------------------------------------

        public RetentionTypeName BaseRetentionForMainBlock { get; set; }
        public bool BufferProStatus { get; set; }
        public bool IsInternalMethodDevelopmentEnabled { get; set; }
        public bool IsANewMethod { get; set; }
        public bool IsCIP { get; set; }
        public bool IsHETP { get; set; }
        public string ColumnTypeName { get; set; }
        public string ColumnFlowUnit { get { return System.ColumnFlowUnit; } }
        public string LinearFlowUnit { get { return System.LinearFlowUnit; } }
        public string FlowUnitForStrategy { get { return System.FlowUnit; } }
        public string ColumnNameOfAnyColumn { get { return System.AnyColumnName; } }
        /// <summary>The method's column type in the data file (null for any column).</summary>
        private ColumnInfo CurrentColumn { get { return System.FindColumn(ColumnTypeName); } }
        public bool ColumnTypeIsAny { get { return CurrentColumn == null; } }
        public float ColumnTypeDefaultFlow { get { return ColumnTypeIsAny ? 0f : CurrentColumn.DefaultFlow; } }
        public float ColumnTypeLinearFlow { get { return ColumnTypeIsAny ? 0f : CurrentColumn.LinearFlow; } }
        public float ColumnTypeMinPeakWidth { get { return ColumnTypeIsAny ? 0f : CurrentColumn.MinPeakWidth; } }
        public float ColumnTypeVolume { get { return ColumnTypeIsAny ? 0f : CurrentColumn.Volume; } }
        public TechniqueName ColumnTypeTechnique { get { return ColumnTypeIsAny ? TechniqueName.other : CurrentColumn.Technique; } }
        public NumberFormatInfo LocalNumberFormatInfo { get { return CultureInfo.CurrentCulture.NumberFormat; } }
        public string MethodSettingsBlockName { get { return System.MethodSettingsBlockName; } }
        public PhaseLogger gPII { get { return logger; } }

        public ColumnTypeData GetColumnTypeParameters(string columnTypeName)
        {
            ColumnInfo column = System.FindColumn(columnTypeName);
            if (column != null)
                return new ColumnTypeData { Name = column.Type.Name, HardwareName = column.Type.HardwareName, MediaName = column.Type.MediaName, BedHeight = column.Type.BedHeight };
            return columnTypeName == System.AnyColumnName ? new ColumnTypeData { Name = columnTypeName, HardwareName = "", MediaName = "" } : null;
        }

        public List<ComponentTypeInfo> GetComponentsForCurrentSystem()
        {
            return System.Components.Select(c => new ComponentTypeInfo { DisplayName = c.DisplayName, IsEnabled = c.IsEnabled }).ToList();
        }

        public float GetFlowFromLinearFlow(float linearFlow) { return SystemData.FromLinearFlow(linearFlow, ColumnTypeIsAny ? 0f : CurrentColumn.Diameter); }

        public float GetLinearFlow(float flow) { return SystemData.ToLinearFlow(flow, ColumnTypeIsAny ? 0f : CurrentColumn.Diameter); }

        public bool GetLinearFlowStatus(string variable)
        {
            MethodVariable v = FindVariable(variable);
            return v != null && v.LinearFlow;
        }

        public string GetMethodParameterReadableValue(string variable)
        {
            MethodVariable v = FindVariable(variable);
            return v != null ? v.Text ?? "" : "";
        }

        public object GetMethodParameterValue(string variable)
        {
            MethodVariable v = FindVariable(variable);
            return v != null ? v.Value : null;
        }

        public string GetMethodParameterUnit(string blockGroup, string phaseBlock, string variable, Dictionary<int, string> parameterValues)
        {
            VariableInfo info = System.FindVariable(blockGroup, variable, parameterValues);
            return info != null ? info.Unit : "";
        }

        public void GetParameterRange(string instruction, string parameter, out float min, out float max, out int decimals)
        {
            VariableInfo info = System.FindParameter(instruction, parameter);
            if (info == null || !info.HasRange) info = System.DefaultRange;
            min = info.Min;
            max = info.Max;
            decimals = info.Decimals;
        }

        public string[] GetParameterValueTextsForParameter(string instruction, string parameter)
        {
            VariableInfo info = System.FindParameter(instruction, parameter);
            return info != null ? (string[])info.Values.Clone() : new string[0];
        }

        public string[] GetParameterValueTextsForVariable(string file, string block, string variable)
        {
            VariableInfo info = System.FindVariable(file, variable, null);
            return info != null ? (string[])info.Values.Clone() : new string[0];
        }

        public string GetParentBlockName() { return MainBlockName; }

        /// <summary>The phase's stored settings (null when the method has no such phase or no settings).</summary>
        public object GetProperties(string block)
        {
            MethodPhase phase = FindPhase(block);
            return phase != null ? phase.Settings : null;
        }

        public bool MethodHasBlock(string block)
        {
            return Phases.Exists(p => p.BlockName == block || MethodPhase.FindBlock(p.Items, block) != null);
        }

        public bool MethodHasVariable(string variable) { return FindVariable(variable) != null; }

        public bool PhaseHasVariable(string phaseBlock, string variable)
        {
            return Variables.Exists(v => v.Name == variable && v.Owner == phaseBlock);
        }

        public bool StrategyHasInstruction(string instruction) { return System.Instructions.Contains(instruction); }

        public void RaiseGradientChanged(object sender)
        {
            IsModified = true;
            if (GradientChanged != null) GradientChanged(sender, EventArgs.Empty);
        }

        public void ResetPhaseInformation(string phaseBlock)
        {
            MethodPhase phase = FindPhase(phaseBlock);
            if (phase != null) phase.Information = "";
        }

        public void SetPhaseInformation(string phaseBlock, string information)
        {
            MethodPhase phase = FindPhase(phaseBlock);
            if (phase != null) phase.Information = information ?? "";
        }

        /// <summary>Publishes a value for the following phases; when it changes, raises the
        /// phase-data-exchange event with {phaseBlock, name} to the other phases.</summary>
        public void SetPhaseValue(string phaseBlock, string name, object value)
        {
            MethodPhase phase = FindPhase(phaseBlock);
            if (phase == null) return;
            object old;
            if (phase.Values.TryGetValue(name, out old) && Equals(old, value)) return;
            phase.Values[name] = value;
            RaiseGeneric(PhaseDataExchangeEventCode, new StringCollection { phaseBlock, name });
        }

        public void SaveSettings(string phaseBlock, PhasePropertyXmlDocument settings)
        {
            MethodPhase phase = FindPhase(phaseBlock);
            if (phase != null) phase.Settings = settings;
        }

        public void SetBaseParameterData(string phaseBlock, string block, string columnName, RetentionTypeName baseUnit)
        {
            MethodPhase phase = FindPhase(phaseBlock);
            if (phase == null) return;
            phase.BaseBlock = block;
            phase.BaseColumn = columnName;
            phase.BaseUnit = baseUnit;
        }

        public void WriteConvertChanges(List<string> changes)
        {
            if (changes == null) return;
            ConvertChanges.AddRange(changes);
            foreach (string change in changes) logger.LogInfo("Convert", change);
        }
    }
}

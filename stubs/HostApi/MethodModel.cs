// Stand-in for the host method editor's API (the real one can't be had): the in-memory method the
// phase handlers build (phases, their blocks and instructions, variables).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text;
using System.Xml;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.API.StandIn
{
    /// <summary>A method variable: value, readable text, linear-flow flag and the phase block that
    /// owns it (the method settings block for the method's own variables).</summary>
    public class MethodVariable
    {
        public string Name, Text, Owner;
        public object Value;
        public bool LinearFlow;

        internal void Write(XmlElement parent)
        {
            XmlElement e = parent.OwnerDocument.CreateElement("Variable");
            parent.AppendChild(e);
            e.SetAttribute("name", Name);
            e.SetAttribute("owner", Owner);
            WriteValue(e, Value);
            e.SetAttribute("text", Text);
            e.SetAttribute("linear", LinearFlow ? "true" : "false");
        }

        internal static MethodVariable Read(XmlElement e)
        {
            return new MethodVariable
            {
                Name = e.GetAttribute("name"),
                Owner = e.GetAttribute("owner"),
                Value = ReadValue(e),
                Text = e.GetAttribute("text"),
                LinearFlow = e.GetAttribute("linear") == "true",
            };
        }

        internal static void WriteValue(XmlElement e, object value)
        {
            if (value == null) return;
            e.SetAttribute("type", value is float ? "float" : value is bool ? "bool" : "string");
            e.SetAttribute("value", value is float ? ((float)value).ToString("R", CultureInfo.InvariantCulture) : Convert.ToString(value, CultureInfo.InvariantCulture));
        }

        internal static object ReadValue(XmlElement e)
        {
            string v = e.GetAttribute("value");
            switch (e.GetAttribute("type"))
            {
                case "float": return float.Parse(v, CultureInfo.InvariantCulture);
                case "bool": return bool.Parse(v);
                case "string": return v;
                default: return null;
            }
        }
    }

    /// <summary>A block or an instruction imported into a phase.</summary>
    public class MethodItem
    {
        public bool IsBlock;
        /// <summary>Instruction file, block in it, and instruction (number or name) for an instruction.</summary>
        public string File, Source, Instruction;
        /// <summary>Name in the method (blocks: source block, "_(index)", and the phase's extension).</summary>
        public string Name;
        public int Index;
        /// <summary>Where in its block an instruction runs (0: in order).</summary>
        public float Breakpoint;
        /// <summary>Variables the item is bound to, as the handler named them.</summary>
        public string[] BoundVariables = new string[0];
        public readonly List<MethodItem> Children = new List<MethodItem>();
    }

    /// <summary>One phase of the method: its block, settings XML, body, published values and
    /// information text.</summary>
    public class MethodPhase
    {
        public string BlockName, PhaseName, UniqueExtension;
        /// <summary>Full name of the panel type that edits this phase (set when a panel is bound).</summary>
        public string PanelType;
        public PhasePropertyXmlDocument Settings;
        public readonly List<MethodItem> Items = new List<MethodItem>();
        public readonly Dictionary<string, object> Values = new Dictionary<string, object>();
        public string Information = "";
        public string BaseBlock, BaseColumn;
        public RetentionTypeName? BaseUnit;
        internal PhasePropertyControl Control;
        internal bool PendingClear;

        internal void AddBlock(string file, string block, int index, string target, int sortOrder, string[] boundVariables)
        {
            string name = (index > 0 ? PhasePropertyControlHandler.GetNameWithIndex(block, index) : block) + UniqueExtension;
            Insert(target, sortOrder, new MethodItem { IsBlock = true, File = file, Source = block, Name = name, Index = index, BoundVariables = boundVariables ?? new string[0] });
        }

        internal void AddInstruction(string file, string block, string instruction, string target, int sortOrder, int index, float breakpoint, string[] boundVariables)
        {
            Insert(target, sortOrder, new MethodItem { File = file, Source = block, Instruction = instruction, Name = block + " #" + instruction, Index = index, Breakpoint = breakpoint, BoundVariables = boundVariables ?? new string[0] });
        }

        private void Insert(string target, int sortOrder, MethodItem item)
        {
            List<MethodItem> list = Items;
            if (!string.IsNullOrEmpty(target))
            {
                MethodItem parent = FindBlock(Items, target + UniqueExtension) ?? FindBlock(Items, target);
                if (parent != null) list = parent.Children;
            }
            if (sortOrder >= 0 && sortOrder < list.Count) list.Insert(sortOrder, item);
            else list.Add(item);
        }

        internal static MethodItem FindBlock(List<MethodItem> items, string name)
        {
            foreach (MethodItem i in items)
            {
                if (i.IsBlock && i.Name == name) return i;
                MethodItem found = FindBlock(i.Children, name);
                if (found != null) return found;
            }
            return null;
        }

        internal void WriteItems(StringBuilder text, List<MethodItem> items, string indent)
        {
            foreach (MethodItem i in items)
            {
                if (i.IsBlock) text.Append(indent).Append("Block ").Append(i.Name).Append("  [").Append(i.File).Append('/').Append(i.Source).Append(']');
                else text.Append(indent).Append("Instruction ").Append(i.Instruction).Append(" of ").Append(i.File).Append('/').Append(i.Source);
                if (!i.IsBlock && i.Index > 0) text.Append(" (step ").Append(i.Index).Append(')');
                if (i.Breakpoint > 0) text.Append(" at ").Append(i.Breakpoint.ToString(CultureInfo.InvariantCulture));
                if (i.BoundVariables.Length > 0) text.Append("  uses: ").Append(string.Join(", ", i.BoundVariables));
                text.AppendLine();
                WriteItems(text, i.Children, indent + "  ");
            }
        }
    }
}

// Stand-in for the host method editor's API (the real one can't be had): the system, strategy and
// column data the host would supply, read from the plain data file StandInSystem.xml.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Xml;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.API.StandIn
{
    /// <summary>A strategy instruction parameter, or a method variable's description: value texts,
    /// range, decimals and unit. A variable entry's name may list several names separated by '|';
    /// a name ending in '*' matches every variable starting with the rest. "when" lists parameter
    /// values (separated by '|') that must all be among the caller's values.</summary>
    public class VariableInfo
    {
        public string Name, Group, Instruction, Parameter, Unit;
        public string[] Values = new string[0];
        public string[] When = new string[0];
        public bool HasRange;
        public float Min, Max;
        public int Decimals;
    }

    /// <summary>A column type of the data file.</summary>
    public class ColumnInfo
    {
        public ColumnTypeData Type = new ColumnTypeData();
        public TechniqueName Technique = TechniqueName.other;
        public float Volume, Diameter, DefaultFlow, LinearFlow, MinPeakWidth;
    }

    /// <summary>The data file: system name, units, components, strategy instructions and their
    /// parameters, method variables' descriptions, the columns and the initial method variables.</summary>
    public class SystemData
    {
        public const string DefaultFileName = "StandInSystem.xml";

        public string SystemName = "", FlowUnit = "ml/min", LinearFlowUnit = "cm/h", ColumnFlowUnit = "ml/min";
        public string MethodSettingsBlockName = "Method Settings", AnyColumnName = "Any";
        public RetentionTypeName BaseUnit = RetentionTypeName.Volume;
        public readonly List<ComponentTypeInfo> Components = new List<ComponentTypeInfo>();
        public readonly List<string> Instructions = new List<string>();
        public readonly List<VariableInfo> Parameters = new List<VariableInfo>();
        public readonly List<VariableInfo> Variables = new List<VariableInfo>();
        public readonly List<MethodVariable> MethodVariables = new List<MethodVariable>();
        public readonly VariableInfo DefaultRange = new VariableInfo { HasRange = true, Min = 0, Max = 999999, Decimals = 2 };

        /// <summary>The columns of the data file; a new method starts with the first (Column).</summary>
        public readonly List<ColumnInfo> Columns = new List<ColumnInfo>();
        public ColumnTypeData Column { get { return Columns.Count > 0 ? Columns[0].Type : new ColumnTypeData(); } }

        /// <summary>The column type of that name (null for the "any column" entry and unknown names).</summary>
        public ColumnInfo FindColumn(string name) { return Columns.Find(c => c.Type.Name == name); }

        /// <summary>Reads the data file; without a path, StandInSystem.xml next to this assembly.</summary>
        public static SystemData Load(string path = null)
        {
            if (path == null)
            {
                // Next to the assembly's original location (test runners may run a shadow copy).
                string dir = Path.GetDirectoryName(new Uri(typeof(SystemData).Assembly.CodeBase).LocalPath);
                path = Path.Combine(dir, DefaultFileName);
                if (!File.Exists(path)) path = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, DefaultFileName);
            }
            var doc = new XmlDocument();
            doc.Load(path);
            var data = new SystemData();
            XmlElement system = (XmlElement)doc.DocumentElement.SelectSingleNode("System");
            data.SystemName = system.GetAttribute("name");
            data.FlowUnit = system.GetAttribute("flowUnit");
            data.LinearFlowUnit = system.GetAttribute("linearFlowUnit");
            data.ColumnFlowUnit = system.GetAttribute("columnFlowUnit");
            data.MethodSettingsBlockName = system.GetAttribute("methodSettingsBlock");
            data.BaseUnit = (RetentionTypeName)Enum.Parse(typeof(RetentionTypeName), system.GetAttribute("baseUnit"));
            foreach (XmlElement e in system.SelectNodes("Component"))
                data.Components.Add(new ComponentTypeInfo { DisplayName = e.GetAttribute("name"), IsEnabled = e.GetAttribute("enabled") != "false" });
            foreach (XmlElement e in system.SelectNodes("Instruction"))
            {
                data.Instructions.Add(e.GetAttribute("name"));
                foreach (XmlElement p in e.SelectNodes("Parameter"))
                {
                    VariableInfo info = ReadInfo(p);
                    info.Instruction = e.GetAttribute("name");
                    info.Parameter = p.GetAttribute("name");
                    data.Parameters.Add(info);
                }
            }
            foreach (XmlElement e in system.SelectNodes("Variable"))
            {
                VariableInfo info = ReadInfo(e);
                info.Group = e.GetAttribute("group");
                info.Instruction = e.GetAttribute("instruction");
                info.Parameter = e.GetAttribute("parameter");
                data.Variables.Add(info);
            }
            XmlElement defaults = (XmlElement)system.SelectSingleNode("DefaultRange");
            if (defaults != null) { VariableInfo d = ReadInfo(defaults); data.DefaultRange.Min = d.Min; data.DefaultRange.Max = d.Max; data.DefaultRange.Decimals = d.Decimals; }

            data.AnyColumnName = ((XmlElement)doc.DocumentElement.SelectSingleNode("Column")).GetAttribute("anyColumnName");
            foreach (XmlElement column in doc.DocumentElement.SelectNodes("Column"))
                data.Columns.Add(new ColumnInfo
                {
                    Type = new ColumnTypeData
                    {
                        Name = column.GetAttribute("name"),
                        HardwareName = column.GetAttribute("hardware"),
                        MediaName = column.GetAttribute("media"),
                        BedHeight = Float(column, "bedHeight"),
                    },
                    Technique = (TechniqueName)Enum.Parse(typeof(TechniqueName), column.GetAttribute("technique")),
                    Diameter = Float(column, "diameter"),
                    Volume = Float(column, "volume"),
                    DefaultFlow = Float(column, "defaultFlow"),
                    LinearFlow = Float(column, "linearFlow"),
                    MinPeakWidth = Float(column, "minPeakWidth"),
                });

            foreach (XmlElement e in doc.DocumentElement.SelectNodes("MethodVariable"))
                data.MethodVariables.Add(MethodVariable.Read(e));
            return data;
        }

        /// <summary>The strategy's instruction parameter (null if the strategy has none).</summary>
        public VariableInfo FindParameter(string instruction, string parameter)
        {
            return Parameters.Find(p => p.Instruction == instruction && p.Parameter == parameter);
        }

        /// <summary>The description of a method variable; group and parameterValues narrow the match
        /// when given. A variable tied to an instruction parameter takes that parameter's data.</summary>
        public VariableInfo FindVariable(string group, string variable, Dictionary<int, string> parameterValues)
        {
            VariableInfo best = null;
            foreach (VariableInfo v in Variables)
            {
                bool nameMatches = Array.Exists(v.Name.Split('|'), n => n.EndsWith("*", StringComparison.Ordinal)
                    ? variable.StartsWith(n.Substring(0, n.Length - 1), StringComparison.Ordinal)
                    : n == variable);
                if (!nameMatches || (v.Group.Length > 0 && group != null && v.Group != group)) continue;
                if (Array.Exists(v.When, w => parameterValues == null || !parameterValues.ContainsValue(w))) continue;
                if (best == null || v.When.Length > best.When.Length) best = v;
            }
            if (best != null && best.Instruction.Length > 0) return FindParameter(best.Instruction, best.Parameter) ?? best;
            return best;
        }

        /// <summary>Linear flow (LinearFlowUnit, cm/h) of a volumetric flow (ml/min) in a column of
        /// that diameter (cm); unchanged without a diameter.</summary>
        public static float ToLinearFlow(float flow, float diameter)
        {
            double area = Math.PI * diameter * diameter / 4;
            return area > 0 ? (float)(flow * 60 / area) : flow;
        }

        public static float FromLinearFlow(float linearFlow, float diameter)
        {
            double area = Math.PI * diameter * diameter / 4;
            return area > 0 ? (float)(linearFlow * area / 60) : linearFlow;
        }

        private static VariableInfo ReadInfo(XmlElement e)
        {
            var info = new VariableInfo { Name = e.GetAttribute("name"), Unit = e.GetAttribute("unit") };
            if (e.HasAttribute("values")) info.Values = e.GetAttribute("values").Split(';');
            if (e.HasAttribute("when")) info.When = e.GetAttribute("when").Split('|');
            if (e.HasAttribute("min"))
            {
                info.HasRange = true;
                info.Min = Float(e, "min");
                info.Max = Float(e, "max");
                info.Decimals = e.HasAttribute("decimals") ? int.Parse(e.GetAttribute("decimals"), CultureInfo.InvariantCulture) : 0;
            }
            return info;
        }

        private static float Float(XmlElement e, string attribute)
        {
            return e.HasAttribute(attribute) ? float.Parse(e.GetAttribute(attribute), CultureInfo.InvariantCulture) : 0f;
        }
    }
}

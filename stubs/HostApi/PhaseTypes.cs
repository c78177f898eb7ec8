// Stand-in for the host method editor's API (the real one can't be had): only the members the
// phase-property library calls, written from its callers.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Xml;

namespace CydaTra.UNICORN.API.PhaseAPI
{
    /// <summary>What the host asks of every phase panel.</summary>
    public interface IPhase
    {
        bool UseLinearFlow { get; }
        PhasePropertyXmlDocument ExportPhaseProperties();
    }

    /// <summary>Base of the phases' settings classes.</summary>
    [Serializable]
    public class PhasePropertyControlSettings : ICloneable
    {
        public virtual object Clone() { return MemberwiseClone(); }
    }

    /// <summary>A phase's settings as XML (written by SerializationUtilities).</summary>
    public class PhasePropertyXmlDocument
    {
        public PhasePropertyXmlDocument(XmlDocument document) { Document = document; }
        public XmlDocument Document { get; private set; }
        public string OuterXml { get { return Document.OuterXml; } }
        public static PhasePropertyXmlDocument Parse(string xml)
        {
            var doc = new XmlDocument();
            doc.LoadXml(xml);
            return new PhasePropertyXmlDocument(doc);
        }
    }

    /// <summary>A component of the current system.</summary>
    public class ComponentTypeInfo
    {
        public string DisplayName { get; set; }
        public bool IsEnabled { get; set; }
    }

    /// <summary>Data of a column type.</summary>
    public class ColumnTypeData
    {
        public string Name { get; set; }
        public string HardwareName { get; set; }
        public string MediaName { get; set; }
        public float BedHeight { get; set; }
    }

    public class MethodChangedEventArgs : EventArgs { }
    public class MethodColumnChangedEventArgs : EventArgs { }

    /// <summary>A host event with a code and data, e.g. the phase-data exchange:
    /// eventTypeData is then a StringCollection {source phase block, item name}.</summary>
    public class GenericEventArgs : EventArgs
    {
        public int eventTypeCode;
        public object eventTypeData;
        public GenericEventArgs(int code, object data) { eventTypeCode = code; eventTypeData = data; }
    }

    /// <summary>The host's log (gPII).</summary>
    public class PhaseLogger
    {
        public readonly List<string> Lines = new List<string>();
        public void LogInfo(string source, string message)
        {
            string line = DateTime.Now.ToString("s", CultureInfo.InvariantCulture) + " " + source + " " + message;
            Lines.Add(line);
            System.Diagnostics.Trace.WriteLine(line);
        }
    }

    /// <summary>The host services a phase uses.</summary>
    public interface IUNICORNPhaseAPI
    {
        RetentionTypeName BaseRetentionForMainBlock { get; }
        bool BufferProStatus { get; }
        string ColumnFlowUnit { get; }
        string LinearFlowUnit { get; }
        string FlowUnitForStrategy { get; }
        string ColumnNameOfAnyColumn { get; }
        string ColumnTypeName { get; }
        float ColumnTypeDefaultFlow { get; }
        float ColumnTypeLinearFlow { get; }
        float ColumnTypeMinPeakWidth { get; }
        float ColumnTypeVolume { get; }
        bool ColumnTypeIsAny { get; }
        TechniqueName ColumnTypeTechnique { get; }
        bool IsANewMethod { get; }
        bool IsCIP { get; set; }
        bool IsHETP { get; set; }
        bool IsInternalMethodDevelopmentEnabled { get; }
        NumberFormatInfo LocalNumberFormatInfo { get; }
        string MethodSettingsBlockName { get; }
        PhaseLogger gPII { get; }

        ColumnTypeData GetColumnTypeParameters(string columnTypeName);
        List<ComponentTypeInfo> GetComponentsForCurrentSystem();
        float GetFlowFromLinearFlow(float linearFlow);
        float GetLinearFlow(float flow);
        bool GetLinearFlowStatus(string variable);
        string GetMethodParameterReadableValue(string variable);
        string GetMethodParameterUnit(string blockGroup, string phaseBlock, string variable, Dictionary<int, string> parameterValues);
        object GetMethodParameterValue(string variable);
        void GetParameterRange(string instruction, string parameter, out float min, out float max, out int decimals);
        string[] GetParameterValueTextsForParameter(string instruction, string parameter);
        string[] GetParameterValueTextsForVariable(string file, string block, string variable);
        string GetParentBlockName();
        object GetProperties(string block);
        bool MethodHasBlock(string block);
        bool MethodHasVariable(string variable);
        bool PhaseHasVariable(string phaseBlock, string variable);
        bool StrategyHasInstruction(string instruction);
        void RaiseGradientChanged(object sender);
        void ResetPhaseInformation(string phaseBlock);
        void SetPhaseInformation(string phaseBlock, string information);
        void SetPhaseValue(string phaseBlock, string name, object value);
        void SaveSettings(string phaseBlock, PhasePropertyXmlDocument settings);
        void SetBaseParameterData(string phaseBlock, string block, string columnName, RetentionTypeName baseUnit);
        void WriteConvertChanges(List<string> changes);
    }
}

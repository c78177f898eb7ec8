// Stand-in for the host method editor's API (the real one can't be had): only the members the
// phase-property library calls, written from its callers, plus the calls a host makes.
using System;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using CydaTra.UNICORN.API.GUI.InputControls;

namespace CydaTra.UNICORN.API.PhaseAPI
{
    /// <summary>Base of every phase panel. The host binds it with Initialize, then the panel
    /// redefines its phase in the method through DefineMethodPhase; SavePhase stores its settings.</summary>
    public class PhasePropertyControl : UserControl, IPhase
    {
        /// <summary>What a phase redefinition tells the method: None and NotAnEvent leave the
        /// method unmodified, CheckInlet marks it modified.</summary>
        public enum EventToSend { None, CheckInlet, NotAnEvent }

        private readonly PhasePropertyControlHandler handler;
        private PhasePropertyControlSettings settings;

        public PhasePropertyControl(PhasePropertyControlHandler handler)
        {
            this.handler = handler;
            if (handler != null) handler.PropertyControl = this;
        }

        public PhasePropertyControlHandler Handler { get { return handler; } }

        /// <summary>The phase's settings; setting them shows them (with IgnoreEvents on).</summary>
        public PhasePropertyControlSettings Settings
        {
            get { return settings; }
            set
            {
                settings = value;
                bool ignore = IgnoreEvents;
                IgnoreEvents = true;
                try { UpdateControlProperties(); }
                finally { IgnoreEvents = ignore; }
            }
        }

        public bool IgnoreEvents { get; set; }
        public bool IsDirty { get; set; }
        public bool UseLinearFlow { get; set; }
        /// <summary>Whether flows are shown in the column's flow unit.</summary>
        public bool UseColumnFlow { get; set; }
        public Font TitleFont { get; set; }
        public Font SubtitleFont { get; set; }
        public string Title { get; set; }
        public Point HelpButtonLocation { get; set; }
        public string PhaseIdentifier { get; set; }

        // ---- Host side -------------------------------------------------------------------

        /// <summary>Runs the panel lifecycle: binds the handler, Init, InitSettings (defaults when
        /// settings is null) and UpdateGUIWithNewMethodInformation. A new phase (no settings) is
        /// then defined in the method.</summary>
        public void Initialize(IUNICORNPhaseAPI api, string phaseBlockName, string phaseName, string uniqueExtension, PhasePropertyXmlDocument phaseSettings)
        {
            handler.Bind(api, phaseBlockName, phaseName, uniqueExtension ?? string.Empty);
            Init(api);
            InitSettings(phaseSettings);
            if (Settings == null) Settings = CreateDefaultSettings();
            UpdateGUIWithNewMethodInformation();
            if (phaseSettings == null)
            {
                DefineMethodPhase(EventToSend.None, true);
                api.SaveSettings(phaseBlockName, ExportPhaseProperties());
            }
        }

        /// <summary>Takes the panel's values, redefines the phase and stores its settings XML.</summary>
        public PhasePropertyXmlDocument SavePhase()
        {
            DefineMethodPhase(EventToSend.None, true);
            PhasePropertyXmlDocument xml = ExportPhaseProperties();
            handler.PhaseAPI.SaveSettings(handler.PhaseBlockName, xml);
            IsDirty = false;
            return xml;
        }

        // ---- Overridables ----------------------------------------------------------------

        protected virtual PhasePropertyControlSettings CreateDefaultSettings() { return new PhasePropertyControlSettings(); }

        protected virtual PhasePropertyXmlDocument ExportPhaseProperties() { return SerializationUtilities.SaveSettings(Settings); }

        PhasePropertyXmlDocument IPhase.ExportPhaseProperties() { return ExportPhaseProperties(); }

        protected virtual void Init(IUNICORNPhaseAPI callBack) { }

        protected virtual void InitSettings(PhasePropertyXmlDocument phaseProperties)
        {
            if (phaseProperties == null) { Settings = CreateDefaultSettings(); return; }
            PhasePropertyControlSettings loaded = SerializationUtilities.LoadSettings(phaseProperties, GetType().Assembly);
            if (loaded == null) throw new APIArgumentException();
            Settings = loaded;
        }

        /// <summary>Settings to GUI.</summary>
        protected virtual void UpdateControlProperties() { }

        /// <summary>GUI to settings.</summary>
        protected virtual void UpdateDataProperties() { }

        /// <summary>Called after the method's information changed.</summary>
        public virtual void UpdateGUIWithNewMethodInformation() { }

        public virtual void UpdateControlLayout() { PerformLayout(); }

        // ---- Helpers for the panels ------------------------------------------------------

        public void DefineMethodPhase() { Define(true); }

        public void DefineMethodPhase(bool force) { Define(true); }

        public void DefineMethodPhase(EventToSend eventToSend, bool force) { Define(eventToSend == EventToSend.CheckInlet); }

        private void Define(bool markModified)
        {
            try
            {
                UpdateDataProperties();
                handler.ClearPhase();
                handler.DefineMethodPhase(Settings);
                handler.UpdateMethodWithQueuedActions();
                if (markModified) handler.MarkMethodModified();
            }
            catch (Exception ex)
            {
                handler.HandleException(ex);
            }
        }

        /// <summary>Takes the GUI values and stores the settings XML in the method.</summary>
        public void SynchDataPropertiesAndPhaseXml()
        {
            UpdateDataProperties();
            handler.PhaseAPI.SaveSettings(handler.PhaseBlockName, ExportPhaseProperties());
        }

        /// <summary>Hooked to the input boxes' Validated events: keeps the box in range and marks
        /// the panel dirty.</summary>
        public void WhenInputBoxValidated(object sender, EventArgs e)
        {
            if (IgnoreEvents) return;
            ValidatedInputBox box = sender as ValidatedInputBox;
            if (box == null && sender is Control)
                foreach (Control child in ((Control)sender).Controls)
                    if ((box = child as ValidatedInputBox) != null) break;
            if (box != null) box.Revalidate();
            IsDirty = true;
        }

        /// <summary>Sets a flow box's range, decimals, unit label and range label from the strategy
        /// range of instruction/parameter, in linear flow when UseLinearFlow is on.</summary>
        public void SetFlowFieldLimits(string instruction, string parameter, ValidatedInputBox inputBox, Label unitLabel, Label rangeLabel)
        {
            IUNICORNPhaseAPI api = handler.PhaseAPI;
            float min, max;
            int decimals;
            api.GetParameterRange(instruction, parameter, out min, out max, out decimals);
            string unit = api.FlowUnitForStrategy;
            if (UseLinearFlow)
            {
                min = api.GetLinearFlow(min);
                max = api.GetLinearFlow(max);
                unit = api.LinearFlowUnit;
            }
            else if (UseColumnFlow)
            {
                unit = api.ColumnFlowUnit;
            }
            if (inputBox != null) inputBox.SetLimits(min, max, decimals);
            // A flow the box showed in the other flow mode is converted to this one.
            FloatInputBox flowBox = inputBox as FloatInputBox;
            if (flowBox != null && flowBox.LimitedInLinearFlow.HasValue && flowBox.LimitedInLinearFlow != UseLinearFlow && flowBox.Text.Length > 0)
                flowBox.FloatValue = UseLinearFlow ? api.GetLinearFlow(flowBox.FloatValue) : api.GetFlowFromLinearFlow(flowBox.FloatValue);
            if (flowBox != null) flowBox.LimitedInLinearFlow = UseLinearFlow;
            if (unitLabel != null) unitLabel.Text = unit;
            if (rangeLabel != null)
                rangeLabel.Text = "(" + DecimalNumberInputBox<float>.FormatValue(min, decimals, false) + "-" + DecimalNumberInputBox<float>.FormatValue(max, decimals, true) + ")";
        }

        public static float ConvertCVToMl(float cv, float columnVolume) { return cv * columnVolume; }

        public static float ConvertMlToCV(float ml, float columnVolume) { return columnVolume != 0 ? ml / columnVolume : ml; }

        public static float ConvertMinToMl(float minutes, float flow) { return minutes * flow; }

        public static float ConvertMlToMin(float ml, float flow) { return flow != 0 ? ml / flow : ml; }

        protected override void Dispose(bool disposing)
        {
            if (disposing && handler != null) handler.Unbind();
            base.Dispose(disposing);
        }
    }
}

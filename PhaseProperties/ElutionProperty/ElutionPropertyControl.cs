/*
 * Edits the elution phase of a method. It loads ElutionPropertyData from the phase XML, pushes it
 * into the flow, inlet, isocratic, gradient-table and fractionation controls, and writes the
 * controls back into the data before export. Lists and limits come from the strategy once, in
 * Init, and UpdateGUIWithNewMethodInformation re-syncs flow mode, base unit, inlets and defaults
 * after each method change. Edits reach the method either as handler variable updates flushed with
 * UpdateMethodWithQueuedActions, or through RedefineMethodPhase when the phase's structure
 * changes. Every GUI handler returns early while IgnoreEvents is set, so writes made by the code
 * itself do not redefine the phase.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Windows.Forms;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.GUI;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using CydaTra.UNICORN.API.GUI.InputControls;
using CydaTra.UNICORN.HIC.PhaseProperties.Fractionation;

namespace CydaTra.UNICORN.HIC.PhaseProperties.ElutionProperty
{
    /// <summary>
    /// Editor panel for the elution phase. It keeps the settings object, the on-screen controls and
    /// the method variables in step, and it acts as the callback for the embedded fractionation
    /// control.
    /// </summary>
    public class ElutionPropertyControl : PhasePropertyControl, IElutionPropertyControl, IFractionationControlCallback
    {
        /// <summary>
        /// Must match the order of the columns in Columns.AddRange in InitializeComponent; every
        /// cell access by index in this class depends on that order.
        /// </summary>
        private const int ColumnIndexRowNumber = 0;
        /// <summary>
        /// The Type column holds one of the three entries that
        /// InitPropertiesWithStrategyInformation adds to dgvColumnType, and UpdateDataProperties
        /// stores that cell text as the segment type.
        /// </summary>
        private const int ColumnIndexType = 1;
        /// <summary>
        /// The %B column takes its limits and decimals from txtIsocraticPercB once the strategy
        /// range has been applied to that box.
        /// </summary>
        private const int ColumnIndexPercentB = 2;
        /// <summary>
        /// The Length column uses the end-block limits, and its header shows the unit that
        /// SetLengthLabels writes.
        /// </summary>
        private const int ColumnIndexLength = 3;

        /// <summary>
        /// Set at the end of the first Init call, so later Init calls skip the one-time setup.
        /// </summary>
        private bool mInitialized = false;
        /// <summary>
        /// Last seen buffer-preparation status. UpdateGUIWithNewMethodInformation compares it with
        /// the live status and redefines the method phase only when the status has changed.
        /// </summary>
        private bool mIsBufferPrep = false;
        /// <summary>
        /// True from the first Init until the first UpdateControlProperties. That first pass then
        /// applies the units from method settings once and sets the unit labels.
        /// </summary>
        private bool mNotYetUpdatedWithMethodSettingsUnits = false;
        /// <summary>
        /// Snapshot of the settings as first loaded. Conversion clamping and the change
        /// descriptions written after conversion are measured against it.
        /// </summary>
        private ElutionPropertyData originalSettings;

        /// <summary>
        /// The handler is created before the controls exist. It gets its back reference right after
        /// InitializeComponent, so handler calls made later during setup can reach this control.
        /// </summary>
        public ElutionPropertyControl()
            : base(new ElutionPropertyControlHandler())
        {
            // InitializeComponent creates every control and wires the event handlers, so each
            // control field below is null until this call returns.
            InitializeComponent();
            this.Handler.PropertyControl = this;

            // With ForceRange set, the input boxes hold values inside their limits. The limits
            // themselves are replaced later from the strategy.
            txtFlowRate.ForceRange = true;
            txtIsocraticPercB.ForceRange = true;
            txtIsocraticLength.ForceRange = true;
            txtDelayFractionation.ForceRange = true;
            txtStartAtPercB.ForceRange = true;
            txtFinalizeGradientVolume.ForceRange = true;
            // Styling is applied after InitializeComponent, so it overrides the fonts and colors
            // the designer assigned.
            SetUserInterfaceProperties();
        }

        /// <summary>
        /// Only fonts, colors and one border color are set here. Positions and sizes stay as the
        /// designer placed them.
        /// </summary>
        private void SetUserInterfaceProperties()
        {
            // Main Font for all of the control elements
            Font = MimeraFontDefinitions.NormalFont;

            // Font for the Title and Subtitle
            this.TitleFont = MimeraFontDefinitions.TitleFont;
            // The subtitle uses the tiny font, the same one as the unit and range labels further
            // down.
            this.SubtitleFont = MimeraFontDefinitions.TinyFont;

            // Main Backcolor and forecolor for all of the control elements
            BackColor = MimeraColorDefinitions.ControlBackColor;
            ForeColor = MimeraColorDefinitions.ControlForeColor;

            //Font for Method Phase labels
            this.lblHeaderFlowRate.Font = MimeraFontDefinitions.NormalHighlightFont;
            // The three section headers share the highlighted font.
            this.lblHeaderInlets.Font = MimeraFontDefinitions.NormalHighlightFont;
            this.lblHeaderElution.Font = MimeraFontDefinitions.NormalHighlightFont;

            // Each input box has a unit label and most have a range label. The delay and finalize
            // volume boxes have a unit label only.
            this.lblFlowRateUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblFlowRateRange.Font = MimeraFontDefinitions.TinyFont;

            this.lblIsocraticPercBUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblIsocraticPercBRange.Font = MimeraFontDefinitions.TinyFont;

            this.lblIsocraticLengthUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblIsocraticLengthRange.Font = MimeraFontDefinitions.TinyFont;

            this.lblDelayFractionationUnit.Font = MimeraFontDefinitions.TinyFont;

            this.lblStartAtPercBUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblStartAtPercBRange.Font = MimeraFontDefinitions.TinyFont;

            this.lblFinalizeGradientVolumeUnit.Font = MimeraFontDefinitions.TinyFont;

            // Border of the panel that wraps the gradient segment table, whose width
            // AdjustTableWidth changes.
            this.pnlGradientSegments.BorderColor = MimeraColorDefinitions.DarkBorderColor;
        }

        /// <summary>
        /// The as cast yields null when Settings is null or of another type. Init checks for that
        /// before it passes fractionation data, while the other members use the result without a
        /// check and expect settings to exist.
        /// </summary>
        private ElutionPropertyData PropertyData
        {
            get
            {
                return Settings as ElutionPropertyData;
            }
        }

        /// <summary>
        /// The constructor creates the handler as an ElutionPropertyControlHandler, so this cast
        /// returns it for the life of the control.
        /// </summary>
        private ElutionPropertyControlHandler ElutionHandler
        {
            get
            {
                return Handler as ElutionPropertyControlHandler;
            }
        }

        /// <summary>
        /// Runs the one-time setup on the first call only. The buffer-prep status and the included
        /// components must be read before the fractionation control and the strategy lists are
        /// built, because both depend on them.
        /// </summary>
        protected override void Init(IUNICORNPhaseAPI callBack)
        {
            // Later calls skip the block and only repeat the assignment at the end, which leaves
            // the flag true.
            if (!this.mInitialized)
            {
                // The first UpdateControlProperties after this point will pull the units from the
                // method settings phase.
                mNotYetUpdatedWithMethodSettingsUnits = true;
                // This seeds the last-seen status, so the first UpdateGUIWithNewMethodInformation
                // redefines the phase only if the status has changed since Init.
                mIsBufferPrep = this.Handler.PhaseAPI.BufferProStatus;

                // The handler's hasFracPrimary and hasFracSecondary are read right after this
                // call, here and later in UpdatePeakFracParameterLimitsAndUnits.
                this.ElutionHandler.IncludedComponents();

                // When no settings exist yet, the fractionation control starts from its own
                // defaults instead of saved fractionation data.
                if (this.PropertyData != null)
                {
                    // The fractionation control gets this panel as its
                    // IFractionationControlCallback, so its edits come back through the explicit
                    // interface members further down.
                    this.fractionationControl.Init(this, this.PropertyData.FractionationData, this.ElutionHandler.hasFracPrimary, this.ElutionHandler.hasFracSecondary);
                }
                else
                {
                    this.fractionationControl.Init(this, this.ElutionHandler.hasFracPrimary, this.ElutionHandler.hasFracSecondary);
                }
                // This runs after the fractionation control is initialized, because it fills that
                // control's type, destination, start position, last tube, signal and mode lists
                // and sets its volume limits.
                this.InitPropertiesWithStrategyInformation();
            }
            this.mInitialized = true;
        }

        /// <summary>
        /// Loads the settings object from the phase XML. A null document leaves the current
        /// settings in place. A document that cannot be deserialized throws.
        /// </summary>
        protected override void InitSettings(PhasePropertyXmlDocument phaseProperties)
        {
            if (phaseProperties != null)
            {
                this.Settings = SerializationUtilities.LoadSettings(phaseProperties, System.Reflection.Assembly.GetExecutingAssembly());
                if (this.Settings == null)
                {
                    // Settings already holds the null that LoadSettings returned when this
                    // exception is raised.
                    throw new APIArgumentException();
                }
                // The snapshot is taken only on the first load. Conversion runs InitSettings
                // again, and retaking the snapshot then would lose the pre-conversion values.
                if (originalSettings == null)
                {
                    // AdjustFlowRateAfterConversion and the GetChangeDescription call in
                    // UpdateAfterConversion both read this snapshot.
                    originalSettings = (ElutionPropertyData)this.Settings.Clone();
                }
            }
        }

        protected override PhasePropertyControlSettings CreateDefaultSettings()
        {
            // Defaults come from the ElutionPropertyData constructor. UpdateControlProperties
            // later replaces the finalize volume with the system default unless
            // FinalizeGradientUserDefined is set.
            return (new ElutionPropertyData());
        }

        protected override PhasePropertyXmlDocument ExportPhaseProperties()
        {
            // The data object is serialized as it stands. A caller that needs the current GUI
            // values in it must run UpdateDataProperties first, as UpdateAfterConversion does
            // before it rebuilds the phase.
            return SerializationUtilities.SaveSettings(this.PropertyData);
        }

        /// <summary>
        /// Re-syncs the panel after the method changes. It refreshes inlet locking for buffer
        /// preparation, the main flow rate, the flow units and base unit, the default finalize
        /// volume and the fractionation peak width.
        /// </summary>
        public override void UpdateGUIWithNewMethodInformation()
        {
            // The base class refresh runs before any of this panel's own updates.
            base.UpdateGUIWithNewMethodInformation();

            // During buffer preparation the inlets are forced to follow the main settings and are
            // disabled a few lines below.
            if (this.Handler.PhaseAPI.BufferProStatus)
            {
                // Setting Checked fires chkSameInletsAsMain_CheckedChanged unless IgnoreEvents is
                // set. That handler runs UpdateInlets and marks the panel dirty.
                this.chkSameInletsAsMain.Checked = true;
                // Read-only is turned off so that, while buffer preparation is on, only the
                // disabled state governs the boxes.
                this.cboInletA.ReadOnly = false;
                this.cboInletB.ReadOnly = false;
            }
            else
            {
                // Without buffer preparation the inlets follow the check box: when it is checked
                // they are read-only and copied from the main settings.
                this.UpdateInlets();
            }
            // These lines run on every call. Outside buffer preparation they re-enable the
            // controls that an earlier buffer-prep pass disabled.
            this.chkSameInletsAsMain.Enabled = !this.Handler.PhaseAPI.BufferProStatus;
            this.lblInletA.Enabled = !this.Handler.PhaseAPI.BufferProStatus;
            this.lblInletB.Enabled = !this.Handler.PhaseAPI.BufferProStatus;
            this.cboInletA.Enabled = !this.Handler.PhaseAPI.BufferProStatus;
            this.cboInletB.Enabled = !this.Handler.PhaseAPI.BufferProStatus;

            // A phase with its own flow rate keeps its value here. Only the flow mode and limits
            // are refreshed, in the next call.
            if (this.chkSameFlowRateAsMain.Checked)
            {
                this.UpdateGUIwithMainFlowRate();
            }

            // This can lead to UpdateGUIWithNewBaseUnit, which converts the stored lengths and
            // reloads every control.
            this.UseUnitsFromMethodSettingsPhase();

            // The default finalize volume depends on the system and on buffer preparation, so a
            // volume the user has not chosen follows it.
            if (!this.PropertyData.FinalizeGradientUserDefined)
            {
                // Only the box changes here. The stored FinalizeGradientVolume follows on the next
                // UpdateControlProperties or UpdateDataProperties.
                this.txtFinalizeGradientVolume.FloatValue = this.ElutionHandler.GetDefaultFinalizeGradientVolume();
            }

            // Redefines the phase only when buffer-prep status actually flips, which avoids
            // rebuilding the phase on every method update.
            if (this.Handler.PhaseAPI.BufferProStatus != this.mIsBufferPrep)
            {
                // The status is recorded before the redefine, so the next method update compares
                // against the new status.
                mIsBufferPrep = this.Handler.PhaseAPI.BufferProStatus;
                // This call passes no argument, unlike the false that RedefineMethodPhase and the
                // flow check box handler pass.
                DefineMethodPhase();
            }

            // This runs on every method update because the column-dependent default min peak width
            // can change after initialization.
            if (!this.Handler.PhaseAPI.ColumnTypeIsAny)
            {
                // When the column type is Any the default width is left as last set.
                this.fractionationControl.UpdateDefaultMinPeakWidth(this.Handler.PhaseAPI.ColumnTypeMinPeakWidth);
            }
        }

        /// <summary>
        /// Aligns the linear-flow mode with the main "Flow rate" variable. It refreshes the flow
        /// limits and converts the elution lengths when the method's base unit differs from the
        /// stored one.
        /// </summary>
        private void UseUnitsFromMethodSettingsPhase()
        {
            // Without a main Flow rate variable the linear-flow mode and limits are left alone.
            // The base unit check below still runs.
            if (this.ElutionHandler.HasVariable(ElutionPropertyControlHandler.VariableFlowRate, false))
            {
                bool linearFlowFromMethod = this.Handler.PhaseAPI.GetLinearFlowStatus(ElutionPropertyControlHandler.VariableFlowRate);
                // When the linear-flow mode has changed, the phase's own flow variable is switched
                // to match, but only if this phase uses its own flow rate.
                if (!this.UseLinearFlow.Equals(linearFlowFromMethod))
                {
                    // For example, if the main settings switch from volumetric to linear flow,
                    // UseLinearFlow becomes true and SetFlowFieldLimits reloads the box limits and
                    // unit label for the new mode.
                    this.UseLinearFlow = linearFlowFromMethod;
                    this.SetFlowFieldLimits();
                    if ((!this.chkSameFlowRateAsMain.Checked) && this.ElutionHandler.HasVariable(ElutionPropertyControlHandler.VariableElFlowRate))
                    {
                        // The phase's own flow variable is switched to the new mode and the queued
                        // change is flushed to the method at once. The number shown in the box is
                        // not converted here.
                        this.Handler.SetLinearFlowForVariable(ElutionPropertyControlHandler.VariableElFlowRate, true, linearFlowFromMethod);
                        this.Handler.UpdateMethodWithQueuedActions();
                        this.IsDirty = true;
                    }
                }
                else
                {
                    this.SetFlowFieldLimits();
                }
            }

            // A base unit mismatch means the stored lengths are in the old unit.
            // UpdateGUIWithNewBaseUnit converts them and records the new unit.
            if (!PropertyData.BaseUnit.Equals(ElutionHandler.PhaseAPI.BaseRetentionForMainBlock))
            {
                this.UpdateGUIWithNewBaseUnit(PropertyData.BaseUnit, ElutionHandler.PhaseAPI.BaseRetentionForMainBlock);
            }
        }

        #region IElutionPropertyControl Members

        /// <summary>
        /// Called after a method conversion. It re-fits the flow rate, writes the GUI back into the
        /// data, rebuilds the phase, and logs any differences from the pre-conversion snapshot.
        /// </summary>
        public void UpdateAfterConversion()
        {
            // With the same flow rate as main, the units are aligned first, so the main value
            // copied below is checked against limits in the right mode.
            if (PropertyData.UseSameFlowRate)
            {
                this.UseUnitsFromMethodSettingsPhase();
                // Setting Checked fires chkSameFlowRateAsMain_CheckedChanged unless IgnoreEvents
                // is set, and that handler redefines the phase. The explicit call below copies the
                // main value in either case.
                this.chkSameFlowRateAsMain.Checked = true;
                this.UpdateGUIwithMainFlowRate(); // this will force to the flow from method
            }
            else
            {
                this.AdjustFlowRateAfterConversion();
            }
            // GUI values go into the data before the phase is rebuilt and before the data is
            // compared with the snapshot.
            this.UpdateDataProperties();
            this.DefineMethodPhase();

            // Each entry describes one difference from the pre-conversion snapshot. The phase name
            // is inserted first as a heading line, and nothing is written when the list is empty.
            List<string> changeDescriptions = ((ElutionPropertyData)Settings).GetChangeDescription(originalSettings);
            if (changeDescriptions.Count > 0)
            {
                changeDescriptions.Insert(0, this.Handler.PhaseName);
                this.Handler.PhaseAPI.WriteConvertChanges(changeDescriptions);
            }
        }

        /// <summary>
        /// An empty item name means a full refresh. Otherwise only "FractionationThroughPhase"
        /// triggers an update.
        /// </summary>
        public void UpdateFromPhaseDataExchangeItems(string phaseDataItem = "")
        {
            if (string.IsNullOrEmpty(phaseDataItem) || phaseDataItem.Equals("FractionationThroughPhase"))
            {
                this.fractionationControl.UpdateFractionationSettingFromPhaseExchangeData(false);
            }
        }
        #endregion

        /// <summary>
        /// Restores the pre-conversion flow rate when it still fits the box's new limits. Otherwise
        /// it clamps to the nearer limit.
        /// </summary>
        private void AdjustFlowRateAfterConversion()
        {
            // For example, with a snapshot value of 30 and box limits of 0 to 25, the value is
            // above the range, so the text becomes 25 formatted with the box's decimals. A
            // snapshot of 10 is restored as it is, and an equal value changes nothing.
            if (this.originalSettings.FlowRate != this.txtFlowRate.Value)
            {
                if (this.originalSettings.FlowRate <= this.txtFlowRate.MaxValue && this.originalSettings.FlowRate >= this.txtFlowRate.MinValue)
                {
                    this.txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue(this.originalSettings.FlowRate, this.txtFlowRate.Decimals, true);
                }
                else if (this.originalSettings.FlowRate > this.txtFlowRate.MaxValue)
                {
                    this.txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue(this.txtFlowRate.MaxValue, this.txtFlowRate.Decimals, true);
                }
                else if (this.originalSettings.FlowRate < this.txtFlowRate.MinValue)
                {
                    this.txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue(this.txtFlowRate.MinValue, this.txtFlowRate.Decimals, true);
                }
            }
        }

        #region IFractionationControlCallback Members
        /// <summary>
        /// These are explicit interface members. The fractionation control reaches them only
        /// through its IFractionationControlCallback reference, and they are not visible as members
        /// of ElutionPropertyControl.
        /// </summary>
        PhasePropertyControlHandler IFractionationControlCallback.Handler
        {
            get
            {
                return this.Handler;
            }
        }

        void IFractionationControlCallback.SetDirtyFlag()
        {
            this.IsDirty = true;
        }

        bool IFractionationControlCallback.GetDirtyFlag()
        {
            return (this.IsDirty);
        }

        bool IFractionationControlCallback.IsANewMethod
        {
            get
            {
                return (this.Handler.PhaseAPI.IsANewMethod);
            }
        }

        /// <summary>
        /// Intentionally empty. This panel defines its method phase through its own handlers.
        /// </summary>
        void IFractionationControlCallback.UpdateMethodPhase()
        {
        }

        /// <summary>
        /// Every variable change is followed by flushing the queued actions to the method and
        /// marking the panel dirty.
        /// </summary>
        void IFractionationControlCallback.UpdateVariableValue(string variableName, object value, string readableValue)
        {
            this.Handler.UpdateVariableDefaultValue(variableName, value, readableValue);
            this.Handler.UpdateMethodWithQueuedActions();
            this.IsDirty = true;
        }

        void IFractionationControlCallback.UpdateVariableValueFromValueText(string variableName, string newValue)
        {
            // This works like UpdateVariableValue, except that the handler takes the new value as
            // text.
            this.Handler.UpdateVariableDefaultValueFromValueText(variableName, newValue);
            this.Handler.UpdateMethodWithQueuedActions();
            this.IsDirty = true;
        }

        void IFractionationControlCallback.HandleException(Exception error)
        {
            this.Handler.HandleException(error);
        }

        void IFractionationControlCallback.UpdateMaxNoOfFractions(bool isOutletFractionation)
        {
            // The range for the maximum fraction count is read from the outlet fractionation
            // instruction's max-number parameter and written into the fractionation control's
            // input box.
            this.Handler.SetRange(ElutionPropertyControlHandler.InstructionOutletFrac, ElutionPropertyControlHandler.ParameterOutletFracMaxNo, this.fractionationControl.MaxFractionsInputBox);
        }

        /// <summary>
        /// Refills both destination lists from the strategy: outlet start positions for outlet
        /// fractionation, otherwise tube types. Each list then selects its first entry if it has
        /// one.
        /// </summary>
        public void UpdateFractionationDestinations(bool isOutletFractionation)
        {
            // The caller's IgnoreEvents value is saved and restored at the end, so if events were
            // already ignored when this was called, they stay ignored.
            bool origIgnoreEvents = this.fractionationControl.IgnoreEvents;
            this.fractionationControl.IgnoreEvents = true;

            // Both lists are emptied before they are refilled, so calling this again after a mode
            // change leaves no entries from the other mode.
            this.fractionationControl.FractionationDestinationItems.Clear();
            this.fractionationControl.PeakFractionationDestinationItems.Clear();
            StringCollection dest;
            if (isOutletFractionation)
            {
                dest = this.ElutionHandler.GetListValuesForParameter(ElutionPropertyControlHandler.InstructionOutletFrac, ElutionPropertyControlHandler.ParameterOutletFracStartPosition);
            }
            else
            {
                dest = this.ElutionHandler.GetListValuesForParameter(ElutionPropertyControlHandler.InstructionFrac, ElutionPropertyControlHandler.ParameterFracTubeType);
            }

            // The same strategy values feed both lists, so after this call they hold identical
            // entries.
            AddItems(this.fractionationControl.FractionationDestinationItems, dest);
            AddItems(this.fractionationControl.PeakFractionationDestinationItems, dest);

            // If the strategy returns an empty list, both selections are left as they were.
            if (this.fractionationControl.FractionationDestinationItems.Count > 0)
            {
                this.fractionationControl.FractionationDestination = this.fractionationControl.FractionationDestinationItems[0].ToString();
            }
            if (this.fractionationControl.PeakFractionationDestinationItems.Count > 0)
            {
                this.fractionationControl.PeakFractionationDestination = this.fractionationControl.PeakFractionationDestinationItems[0].ToString();
            }

            this.fractionationControl.IgnoreEvents = origIgnoreEvents;
        }

        /// <summary>
        /// Updates the fixed-fraction volume range for the chosen tube type, then clamps and rounds
        /// the current value. Primary collection filters the range by tube type and "Volume";
        /// secondary collection uses the frac 2 fraction size.
        /// </summary>
        public void UpdateFracVolumeLimit(string newTubeType)
        {
            // When neither collector is chosen, the range stays as it was, and the clamp below
            // still applies it.
            if (this.fractionationControl.CollectInPrimaryFrac)
            {
                Dictionary<int, string> filter = new Dictionary<int, string>() { { 0, newTubeType }, { 1, ElutionPropertyControlHandler.ParameterValueFracBaseVolume } };
                this.Handler.SetRangeFromPhaseMethod(ElutionPropertyControlHandler.FractionationFileFrac1, ElutionPropertyControlHandler.VariableFracVolume, filter, this.fractionationControl.FixedFractionationVolumeInputBox);
            }
            else if (this.fractionationControl.CollectInSecondaryFrac)
            {
                this.Handler.SetRange(ElutionPropertyControlHandler.InstructionFracSecondary, ElutionPropertyControlHandler.ParameterFracVolume, this.fractionationControl.FixedFractionationVolumeInputBox);
            }
            // This runs in every branch, so a range narrowed by the new tube type never leaves a
            // value outside it.
            LimitToRange(this.fractionationControl.FixedFractionationVolumeInputBox);
        }

        /// <summary>
        /// Same procedure as UpdateFracVolumeLimit, applied to the maximum peak fraction volume
        /// box.
        /// </summary>
        public void UpdatePeakVolumeLimit(string newTubeType)
        {
            if (this.fractionationControl.CollectInPrimaryFrac)
            {
                Dictionary<int, string> filter = new Dictionary<int, string>() { { 0, newTubeType }, { 1, ElutionPropertyControlHandler.ParameterValueFracBaseVolume } };
                this.Handler.SetRangeFromPhaseMethod(ElutionPropertyControlHandler.FractionationFileFrac1, ElutionPropertyControlHandler.VariablePeakFracVolume, filter, this.fractionationControl.MaxPeakFractionationVolumeInputBox);
            }
            else if (this.fractionationControl.CollectInSecondaryFrac)
            {
                this.Handler.SetRange(ElutionPropertyControlHandler.InstructionFracSecondary, ElutionPropertyControlHandler.ParameterPeakFracVolume, this.fractionationControl.MaxPeakFractionationVolumeInputBox);
            }
            LimitToRange(this.fractionationControl.MaxPeakFractionationVolumeInputBox);
        }

        /// <summary>
        /// Both volume boxes get the outlet valve's fraction size range, and each value is clamped
        /// to the limits that were read.
        /// </summary>
        public void SetOutletVolumeLimit()
        {
            // Outlet fractionation reads a separate parameter for each box and applies no tube
            // type filter.
            this.Handler.SetRange(ElutionPropertyControlHandler.InstructionOutletFrac, ElutionPropertyControlHandler.ParameterOutletFracVolume, this.fractionationControl.FixedFractionationVolumeInputBox);
            this.Handler.SetRange(ElutionPropertyControlHandler.InstructionOutletFrac, ElutionPropertyControlHandler.ParameterOutletPeakFracVolume, this.fractionationControl.MaxPeakFractionationVolumeInputBox);
            LimitToRange(this.fractionationControl.FixedFractionationVolumeInputBox);
            LimitToRange(this.fractionationControl.MaxPeakFractionationVolumeInputBox);
        }

        /// <summary>
        /// SetRange can narrow the limits below the current value, so the value is clamped and then
        /// rounded to the box's decimal count.
        /// </summary>
        private static void LimitToRange(FloatInputBox inputBox)
        {
            // For example, with limits 0 to 10, a value of 12.3 gives Max 12.3 and then Min 10,
            // and a value of -1 becomes 0.
            inputBox.FloatValue = Math.Min(Math.Max(inputBox.FloatValue, inputBox.MinValue), inputBox.MaxValue);
            // Math.Round on a decimal rounds half to even, so with 2 decimals 2.345 becomes 2.34
            // and 2.355 becomes 2.36. The cast from float to decimal keeps about seven significant
            // digits.
            inputBox.FloatValue = (float)Math.Round((decimal)inputBox.FloatValue, inputBox.Decimals);
        }

        /// <summary>
        /// Peak-fraction ranges and units depend on the chosen signal. They are read only when
        /// primary fractionation exists, which keeps queries for the frac 1 blocks off strategies
        /// that lack them.
        /// </summary>
        public void UpdatePeakFracParameterLimitsAndUnits(string selectedSignal)
        {
            if (!this.ElutionHandler.hasFracPrimary)
            {
                return;
            }

            // The filter maps key 0 to the signal name, for example the UV1 that
            // InitPropertiesWithStrategyInformation passes.
            Dictionary<int, string> signalFilter = new Dictionary<int, string>() { { 0, selectedSignal } };
            const string file = ElutionPropertyControlHandler.FractionationFileFrac1;

            this.Handler.SetRangeFromPhaseMethod(file, ElutionPropertyControlHandler.VariablePeakFracMinPeakWidth, signalFilter, this.fractionationControl.PeakFractionationMinPeakWidthInputBox);
            // The min peak width range is applied to both the width box and its default box, so
            // the two share limits.
            this.Handler.SetRangeFromPhaseMethod(file, ElutionPropertyControlHandler.VariablePeakFracMinPeakWidth, signalFilter, this.fractionationControl.PeakFractionationMinPeakWidthDefaultInputBox);

            this.Handler.SetRangeFromPhaseMethod(file, ElutionPropertyControlHandler.VariablePeakFracStartLevel, signalFilter, this.fractionationControl.PeakFractionationStartLevelInputBox);
            this.Handler.SetRangeFromPhaseMethod(file, ElutionPropertyControlHandler.VariablePeakFracEndLevel, signalFilter, this.fractionationControl.PeakFractionationEndLevelInputBox);
            this.Handler.SetRangeFromPhaseMethod(file, ElutionPropertyControlHandler.VariablePeakFracStartSlope, signalFilter, this.fractionationControl.PeakFractionationStartSlopeInputBox);
            this.Handler.SetRangeFromPhaseMethod(file, ElutionPropertyControlHandler.VariablePeakFracEndSlope, signalFilter, this.fractionationControl.PeakFractionationEndSlopeInputBox);

            // Units come from the same file and filter as the ranges, so a change of signal
            // updates limits and units together.
            this.fractionationControl.PeakFractionationStartLevelUnit = this.Handler.PhaseAPI.GetMethodParameterUnit(file, this.Handler.PhaseBlockName, ElutionPropertyControlHandler.VariablePeakFracStartLevel, signalFilter);
            this.fractionationControl.PeakFractionationEndLevelUnit = this.Handler.PhaseAPI.GetMethodParameterUnit(file, this.Handler.PhaseBlockName, ElutionPropertyControlHandler.VariablePeakFracEndLevel, signalFilter);
            this.fractionationControl.PeakFractionationStartSlopeUnit = this.Handler.PhaseAPI.GetMethodParameterUnit(file, this.Handler.PhaseBlockName, ElutionPropertyControlHandler.VariablePeakFracStartSlope, signalFilter);
            this.fractionationControl.PeakFractionationEndSlopeUnit = this.Handler.PhaseAPI.GetMethodParameterUnit(file, this.Handler.PhaseBlockName, ElutionPropertyControlHandler.VariablePeakFracEndSlope, signalFilter);
        }
        #endregion

        /// <summary>
        /// Pushes the settings into the controls. Stored lengths above a box's maximum are lowered
        /// to that maximum, and the user is told once in a message box.
        /// </summary>
        protected override void UpdateControlProperties()
        {
            try
            {
                // Every LimitToMaxValue call below sets this flag, including the ones inside
                // UpdateGradientSegmentTable.
                bool needCorrection = false;
                // Range forcing on the fraction volume boxes is turned off while the stored values
                // are loaded, and turned back on at the end.
                this.fractionationControl.FixedFractionationVolumeInputBox.ForceRange = false;
                this.fractionationControl.MaxPeakFractionationVolumeInputBox.ForceRange = false;

                // Setting Checked here also fires the box's CheckedChanged handler unless
                // IgnoreEvents is set.
                this.chkSameFlowRateAsMain.Checked = PropertyData.UseSameFlowRate;
                // The stored flow rate is converted between volumetric and linear flow when its
                // mode differs from the current one. The mode flag is updated only after the
                // conversion, so the value is never converted twice.
                if (!this.PropertyData.PropertyDataUsesLinearFlowRate.Equals(this.UseLinearFlow))
                {
                    // For example, if the data was stored in linear mode while the panel uses
                    // volumetric flow, the stored value is converted from linear to volumetric
                    // flow and the mode flag becomes false.
                    if (this.PropertyData.PropertyDataUsesLinearFlowRate)
                    {
                        this.PropertyData.FlowRate = this.Handler.PhaseAPI.GetFlowFromLinearFlow(this.PropertyData.FlowRate);
                    }
                    else
                    {
                        this.PropertyData.FlowRate = this.Handler.PhaseAPI.GetLinearFlow(this.PropertyData.FlowRate);
                    }
                    this.PropertyData.PropertyDataUsesLinearFlowRate = this.UseLinearFlow;
                }

                if (this.chkSameFlowRateAsMain.Checked)
                {
                    // With follow-main on, the stored flow rate is not shown: the main readable
                    // value replaces it, and the data keeps the stored value until
                    // UpdateDataProperties runs.
                    this.UpdateGUIwithMainFlowRate();
                }
                else
                {
                    this.txtFlowRate.Value = this.PropertyData.FlowRate;
                    // The conversion could have adjusted
                    if (this.txtFlowRate.FloatValue != this.PropertyData.FlowRate)
                    {
                        // The fallback reads the readable value of the phase's own flow variable.
                        // Convert.ToSingle parses it with the current culture, and the result is
                        // formatted with the box's decimals.
                        float correctedFlowRate = Convert.ToSingle(ElutionHandler.GetMethodParameterReadableValue(ElutionPropertyControlHandler.VariableElFlowRate, true));
                        txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue(correctedFlowRate, txtFlowRate.Decimals, true);
                    }
                }
                this.txtFlowRate.ReadOnly = this.chkSameFlowRateAsMain.Checked;

                // An empty stored inlet selects the first item. A stored name is set as text and
                // only takes effect if it matches an item.
                if (this.cboInletA.Items.Count > 0)
                {
                    if (string.IsNullOrEmpty(this.PropertyData.InletA))
                    {
                        this.cboInletA.SelectedIndex = 0;
                    }
                    else
                    {
                        this.cboInletA.Text = this.PropertyData.InletA;
                    }
                }
                if (this.cboInletB.Items.Count > 0)
                {
                    if (string.IsNullOrEmpty(this.PropertyData.InletB))
                    {
                        this.cboInletB.SelectedIndex = 0;
                    }
                    else
                    {
                        this.cboInletB.Text = this.PropertyData.InletB;
                    }
                }

                this.chkSameInletsAsMain.Checked = PropertyData.UseSameInlets;
                // This runs after the check box is set, so the read-only state, the tooltip and
                // the copy from main all match the stored choice.
                this.UpdateInlets();

                this.chkUpFlow.Checked = PropertyData.ReversedFlow;
                this.radIsocratic.Checked = PropertyData.IsIsocratic;
                // Both radio buttons are set from one flag, so exactly one of them is checked.
                this.radGradient.Checked = !PropertyData.IsIsocratic;

                this.txtIsocraticPercB.FloatValue = PropertyData.IsocraticPercB;
                // The isocratic length, the delay and the segment lengths go through
                // LimitToMaxValue. The %B values and the finalize volume are loaded as stored.
                this.txtIsocraticLength.FloatValue = LimitToMaxValue(PropertyData.LengthOfIsocraticElution, this.txtIsocraticLength.MaxValue, ref needCorrection);
                this.chkFillSystem.Checked = PropertyData.Fill;
                this.chkDelayedFractionation.Checked = PropertyData.DelayedFractionation;
                this.txtDelayFractionation.FloatValue = LimitToMaxValue(PropertyData.DelayFractionationWith, this.txtDelayFractionation.MaxValue, ref needCorrection);

                this.chkStartAtPercB.Checked = PropertyData.AddStartAtPercB;
                this.txtStartAtPercB.FloatValue = PropertyData.StartAtPercB;
                this.chkStartAtFill.Checked = PropertyData.StartAtFill;
                // The segment rows are rebuilt here, and a segment length above the column maximum
                // also sets needCorrection.
                this.UpdateGradientSegmentTable(ref needCorrection);

                // Until the user chooses a finalize volume, it follows the system default.
                if (!PropertyData.FinalizeGradientUserDefined)
                {
                    // The stored value is overwritten before the box is set, so data and box
                    // agree.
                    PropertyData.FinalizeGradientVolume = this.ElutionHandler.GetDefaultFinalizeGradientVolume();
                }
                this.chkFinalizeGradient.Checked = PropertyData.FinalizeGradient;
                this.txtFinalizeGradientVolume.FloatValue = PropertyData.FinalizeGradientVolume;

                // The panel visibility and the enabled state of the value boxes are derived from
                // the check boxes just set.
                this.EnableDisableElutionSettings();
                // The fractionation control loads its own part of the data.
                this.fractionationControl.UpdateControlProperties(PropertyData.FractionationData);

                // The message is shown after all fields are loaded, so several corrections produce
                // a single message.
                if (needCorrection)
                {
                    // The message format gets the panel title as its first argument.
                    MessageBox.Show(string.Format(ElutionPropertyControlHandler.StringForAdjustedNumberMessage, this.Title),
                                    ElutionPropertyControlHandler.StringForMessageCaption, MessageBoxButtons.OK, MessageBoxIcon.Information);
                }

                // Update the GUI with Flow Rate adjusted to match the Base unit
                if (this.mNotYetUpdatedWithMethodSettingsUnits)
                {
                    this.UseUnitsFromMethodSettingsPhase();
                    // The flag is cleared only after the call. If a unit change leads to
                    // UpdateGUIWithNewBaseUnit, that method reloads through
                    // UpdateControlProperties and enters this block once more. By then BaseUnit
                    // matches, so the nesting stops there.
                    this.mNotYetUpdatedWithMethodSettingsUnits = false;
                    // The labels use the data's BaseUnit, which the call above has just aligned
                    // with the method.
                    this.SetLengthLabels(this.PropertyData.BaseUnit);
                }

                this.fractionationControl.FixedFractionationVolumeInputBox.ForceRange = true;
                this.fractionationControl.MaxPeakFractionationVolumeInputBox.ForceRange = true;
            }
            catch (Exception exp)
            {
                // Any failure is passed to the handler, and fields after the failing one are not
                // loaded.
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Returns the value, or the maximum with needCorrection set when the value is above it.
        /// Values below the minimum are left to the input box.
        /// </summary>
        private static float LimitToMaxValue(float value, float maxValue, ref bool needCorrection)
        {
            // A NaN value fails this test, so it is replaced by the maximum and flagged. For
            // example, 1200000 with a maximum of 999999 returns 999999 and sets the flag.
            if (value <= maxValue)
            {
                return value;
            }
            needCorrection = true;
            return maxValue;
        }

        /// <summary>
        /// Rebuilds the segment rows from the settings with events ignored, so the cell writes do
        /// not redefine the phase. An empty or unknown type, as in a new step, shows as the first
        /// entry, Linear.
        /// </summary>
        private void UpdateGradientSegmentTable(ref bool needCorrection)
        {
            bool ignoreEvents = this.IgnoreEvents;
            this.IgnoreEvents = true;

            // The rows are cleared first, so the table matches the data exactly. An empty segment
            // list leaves an empty table.
            this.dgvGradientSegments.Rows.Clear();
            for (int i = 0; i < PropertyData.gradientSegments.Count; i++)
            {
                GradientSegment segment = PropertyData.gradientSegments[i];
                int row = this.dgvGradientSegments.Rows.Add();
                // Row numbers are 1-based text, so row 0 shows "1".
                this.dgvGradientSegments[ColumnIndexRowNumber, row].Value = (row + 1).ToString();
                this.dgvGradientSegments[ColumnIndexType, row].Value = this.dgvColumnType.Items.Contains(segment.type) ? segment.type : this.dgvColumnType.Items[0];
                this.dgvGradientSegments[ColumnIndexPercentB, row].Value = segment.percB;
                // The maximum here is dgvColumnLength.MaxValue, which
                // InitPropertiesWithStrategyInformation sets to the end-block maximum.
                this.dgvGradientSegments[ColumnIndexLength, row].Value = LimitToMaxValue(segment.length, this.dgvColumnLength.MaxValue, ref needCorrection);
            }
            this.dgvGradientSegments.ClearSelection();
            // The table width depends on the new row count.
            this.AdjustTableWidth();

            this.IgnoreEvents = ignoreEvents;
        }

        /// <summary>
        /// Updates the Data-Properties with the current values in the GUI
        /// </summary>
        protected override void UpdateDataProperties()
        {
            try
            {
                // The flow mode is stored with the value, so a later UpdateControlProperties can
                // convert the value when the mode differs.
                PropertyData.UseSameFlowRate = this.chkSameFlowRateAsMain.Checked;
                PropertyData.PropertyDataUsesLinearFlowRate = this.UseLinearFlow;

                float tempValue;
                // If the box text does not parse, the stored value stays unchanged. float.TryParse
                // uses the current culture.
                if (float.TryParse(this.txtFlowRate.Text, out tempValue))
                {
                    PropertyData.FlowRate = tempValue;
                }

                // Inlets are stored by display text, which UpdateControlProperties later matches
                // against the items.
                PropertyData.InletA = this.cboInletA.Text;
                PropertyData.InletB = this.cboInletB.Text;
                PropertyData.UseSameInlets = this.chkSameInletsAsMain.Checked;
                PropertyData.ReversedFlow = this.chkUpFlow.Checked;
                PropertyData.IsIsocratic = this.radIsocratic.Checked;

                if (float.TryParse(this.txtIsocraticPercB.Text, out tempValue))
                {
                    PropertyData.IsocraticPercB = tempValue;
                }
                if (float.TryParse(this.txtIsocraticLength.Text, out tempValue))
                {
                    PropertyData.LengthOfIsocraticElution = tempValue;
                }
                PropertyData.Fill = this.chkFillSystem.Checked;
                PropertyData.DelayedFractionation = this.chkDelayedFractionation.Checked;
                if (float.TryParse(this.txtDelayFractionation.Text, out tempValue))
                {
                    PropertyData.DelayFractionationWith = tempValue;
                }

                PropertyData.AddStartAtPercB = this.chkStartAtPercB.Checked;
                if (float.TryParse(this.txtStartAtPercB.Text, out tempValue))
                {
                    PropertyData.StartAtPercB = tempValue;
                }
                PropertyData.StartAtFill = this.chkStartAtFill.Checked;

                // Type cells hold the list entry text; an empty numeric cell converts to 0.
                GradientSegmentList segments = new GradientSegmentList();
                // A new list is built from every row, so removed rows drop out of the data and row
                // order becomes segment order.
                for (int row = 0; row < this.dgvGradientSegments.RowCount; row++)
                {
                    GradientSegment segment = new GradientSegment();
                    segment.type = Convert.ToString(this.dgvGradientSegments[ColumnIndexType, row].Value);
                    segment.percB = Convert.ToSingle(this.dgvGradientSegments[ColumnIndexPercentB, row].Value);
                    segment.length = Convert.ToSingle(this.dgvGradientSegments[ColumnIndexLength, row].Value);
                    segments.Add(segment);
                }
                PropertyData.gradientSegments = segments;

                PropertyData.FinalizeGradient = this.chkFinalizeGradient.Checked;
                if (float.TryParse(this.txtFinalizeGradientVolume.Text, out tempValue))
                {
                    PropertyData.FinalizeGradientVolume = tempValue;
                }

                // The fractionation data is replaced with the fractionation control's current
                // state.
                PropertyData.FractionationData = this.fractionationControl.UpdateAndGetPropertyData();
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Flow rate limits and units come from the "System flow" instruction's "Flow rate"
        /// parameter.
        /// </summary>
        private void SetFlowFieldLimits()
        {
            this.SetFlowFieldLimits(ElutionPropertyControlHandler.InstructionSystemFlow, ElutionPropertyControlHandler.ParameterFlowRate, this.txtFlowRate.InnerTextBox, this.lblFlowRateUnit, this.lblFlowRateRange);
        }

        /// <summary>
        /// Values are added in order, duplicates included. The target list is not cleared here, so
        /// callers clear it first.
        /// </summary>
        private static void AddItems(ComboBox.ObjectCollection items, StringCollection values)
        {
            foreach (string value in values)
            {
                items.Add(value);
            }
        }

        /// <summary>
        /// Will get the startegy information from the phase API and use it to initialize all controls.
        /// </summary>
        private void InitPropertiesWithStrategyInformation()
        {
            try
            {
                //Inlet valves
                this.cboInletA.Items.Clear();
                // Each inlet list is cleared before it is filled, so a repeated call does not
                // duplicate entries.
                AddItems(this.cboInletA.Items, this.ElutionHandler.GetInletAList());
                this.cboInletB.Items.Clear();
                AddItems(this.cboInletB.Items, this.ElutionHandler.GetInletBList());

                if (this.Handler.PhaseAPI.MethodHasVariable(ElutionPropertyControlHandler.VariableFlowRate))
                {
                    // Without a main Flow rate variable UseLinearFlow keeps its current value when
                    // the limits are loaded below.
                    this.UseLinearFlow = this.Handler.PhaseAPI.GetLinearFlowStatus(ElutionPropertyControlHandler.VariableFlowRate);
                }
                this.SetFlowFieldLimits();
                this.lblFlowRateRange.Text = this.txtFlowRate.GetRangeAsString();

                // The isocratic %B box and the start %B box both get the gradient target range, so
                // they share limits.
                this.Handler.SetRange(ElutionPropertyControlHandler.InstructionGradient, ElutionPropertyControlHandler.ParameterGradientTarget, this.txtIsocraticPercB.InnerTextBox);
                this.lblIsocraticPercBRange.Text = this.txtIsocraticPercB.GetRangeAsString();
                this.Handler.SetRange(ElutionPropertyControlHandler.InstructionGradient, ElutionPropertyControlHandler.ParameterGradientTarget, this.txtStartAtPercB.InnerTextBox);
                this.lblStartAtPercBRange.Text = this.txtStartAtPercB.GetRangeAsString();

                // Lengths and volumes share the limits of the gradient segment end block.
                this.txtIsocraticLength.MinValue = ElutionPropertyControlHandler.LimitMinValueForEndBlock;
                this.txtIsocraticLength.MaxValue = ElutionPropertyControlHandler.LimitMaxValueForEndBlock;
                this.lblIsocraticLengthRange.Text = this.txtIsocraticLength.GetRangeAsString();
                this.txtDelayFractionation.MinValue = ElutionPropertyControlHandler.LimitMinValueForEndBlock;
                this.txtDelayFractionation.MaxValue = ElutionPropertyControlHandler.LimitMaxValueForEndBlock;
                this.txtFinalizeGradientVolume.MinValue = ElutionPropertyControlHandler.LimitMinValueForEndBlock;
                // The finalize volume box gets the end-block limits but has no range label.
                this.txtFinalizeGradientVolume.MaxValue = ElutionPropertyControlHandler.LimitMaxValueForEndBlock;

                // Gradient segment table
                this.dgvColumnType.Items.Clear();
                // This order makes Items[0] the linear entry, which UpdateGradientSegmentTable
                // uses as the fallback type.
                this.dgvColumnType.Items.Add(ElutionPropertyControlHandler.ListEntryLinearGradient);
                this.dgvColumnType.Items.Add(ElutionPropertyControlHandler.ListEntryStepGradient);
                this.dgvColumnType.Items.Add(ElutionPropertyControlHandler.ListEntryStepGradientWithFill);
                // These lines must follow the SetRange for txtIsocraticPercB above, or the column
                // would take the box's designer limits of 0 to 100.
                this.dgvColumnPercentB.MinValue = this.txtIsocraticPercB.MinValue;
                this.dgvColumnPercentB.MaxValue = this.txtIsocraticPercB.MaxValue;
                this.dgvColumnPercentB.Decimals = this.txtIsocraticPercB.Decimals;
                // Every space is removed from the range text before it goes on a second header
                // line under "%B".
                this.dgvColumnPercentB.HeaderText = "%B" + Environment.NewLine + this.dgvColumnPercentB.GetRangeAsString(0).Replace(" ", string.Empty);
                this.dgvColumnLength.MinValue = ElutionPropertyControlHandler.LimitMinValueForEndBlock;
                this.dgvColumnLength.MaxValue = ElutionPropertyControlHandler.LimitMaxValueForEndBlock;

                // The list is cleared once here, and each branch below adds three types.
                this.fractionationControl.FractionationTypeItems.Clear();

                // A strategy with the "Fractionation" instruction fills tubes. Without it,
                // fractionation goes through the outlet valve, which offers "Fixed outlet" instead
                // of combined fractionation.
                if (this.Handler.PhaseAPI.StrategyHasInstruction(ElutionPropertyControlHandler.InstructionFrac))
                {
                    this.fractionationControl.FractionationTypeItems.Add("Fixed volume fractionation");
                    this.fractionationControl.FractionationTypeItems.Add("Peak fractionation");
                    this.fractionationControl.FractionationTypeItems.Add("Fixed volume and peak fractionation");

                    // Destinations must be filled before the volume limits, because the limits are
                    // read for the first destination's tube type.
                    this.UpdateFractionationDestinations(false);

                    if (this.fractionationControl.FractionationDestinationItems.Count > 0)
                    {
                        // With no destinations, the volume boxes keep the limits they held before.
                        this.UpdateFracVolumeLimit(fractionationControl.FractionationDestinationItems[0].ToString());
                        this.UpdatePeakVolumeLimit(fractionationControl.FractionationDestinationItems[0].ToString());
                    }

                    this.fractionationControl.StartPositionItems.Clear();
                    AddItems(this.fractionationControl.StartPositionItems, this.ElutionHandler.GetListValuesForParameter(ElutionPropertyControlHandler.InstructionFrac, ElutionPropertyControlHandler.ParameterFracStartPosition));

                    this.fractionationControl.LastTubeItems.Clear();
                    AddItems(this.fractionationControl.LastTubeItems, this.ElutionHandler.GetListValuesForParameter(ElutionPropertyControlHandler.InstructionLastTubeFilled, ElutionPropertyControlHandler.ParameterFracLastTubeFilled));
                }
                else
                {
                    this.fractionationControl.FractionationTypeItems.Add("Fixed volume fractionation");
                    this.fractionationControl.FractionationTypeItems.Add("Peak fractionation");
                    this.fractionationControl.FractionationTypeItems.Add("Fixed outlet");

                    // Outlet start positions become the destination entries in this branch.
                    this.UpdateFractionationDestinations(true);
                    this.SetOutletVolumeLimit();
                }

                this.fractionationControl.PeakFractionationSignal.Clear();
                // The signal and mode lists are read from the "Peak frac parameters with Source"
                // instruction in both branches.
                AddItems(this.fractionationControl.PeakFractionationSignal, this.ElutionHandler.GetListValuesForParameter("Peak frac parameters with Source", "Signal source"));

                this.fractionationControl.PeakFractionationMode.Clear();
                AddItems(this.fractionationControl.PeakFractionationMode, this.ElutionHandler.GetListValuesForParameter("Peak frac parameters with Source", ElutionPropertyControlHandler.ParameterPeakFracParametersUVMode));

                // The first limits and units are read for UV1. Later calls can pass another
                // signal.
                this.UpdatePeakFracParameterLimitsAndUnits("UV1");
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Shows the settings of the chosen elution mode and enables each value box only while its
        /// check box is set.
        /// </summary>
        private void EnableDisableElutionSettings()
        {
            // Both panels sit at the same location, so only the one for the chosen mode shows.
            this.pnlIsocratic.Visible = this.radIsocratic.Checked;
            this.pnlGradient.Visible = this.radGradient.Checked;

            this.txtDelayFractionation.Enabled = this.chkDelayedFractionation.Checked;
            this.lblDelayFractionationUnit.Enabled = this.chkDelayedFractionation.Checked;
            this.txtStartAtPercB.Enabled = this.chkStartAtPercB.Checked;
            this.lblStartAtPercBUnit.Enabled = this.chkStartAtPercB.Checked;
            this.txtFinalizeGradientVolume.Enabled = this.chkFinalizeGradient.Checked;
            this.lblFinalizeGradientVolumeUnit.Enabled = this.chkFinalizeGradient.Checked;
        }

        /// <summary>
        /// When there are more rows than fit in the table, it is made wider by the scroll bar.
        /// </summary>
        private void AdjustTableWidth()
        {
            // For example, when there are more rows than NumberOfRowsVisibleInTable, the panel
            // grows by WidthOfScrollBar. Removing rows back down to that count shrinks it again.
            if (this.dgvGradientSegments.RowCount > ElutionPropertyControlHandler.NumberOfRowsVisibleInTable)
            {
                this.pnlGradientSegments.Width = ElutionPropertyControlHandler.WidthOfGradientTable + ElutionPropertyControlHandler.WidthOfScrollBar;
            }
            else
            {
                this.pnlGradientSegments.Width = ElutionPropertyControlHandler.WidthOfGradientTable;
            }
        }

        /// <summary>
        /// Converts the stored lengths (isocratic length, delay of fractionation and every segment
        /// length) from the old base unit to the new one, and reloads the controls. The finalize
        /// volume is a system volume in ml and is not converted.
        /// </summary>
        private void UpdateGUIWithNewBaseUnit(RetentionTypeName oldUnit, RetentionTypeName newUnit)
        {
            // Data and XML are synced first, so the conversion starts from what the user has
            // entered.
            this.SynchDataPropertiesAndPhaseXml();

            // The isocratic length and the delay are converted even in gradient mode, so switching
            // modes later shows them in the new unit.
            this.PropertyData.LengthOfIsocraticElution = this.ConvertLength(this.PropertyData.LengthOfIsocraticElution, oldUnit, newUnit);
            this.PropertyData.DelayFractionationWith = this.ConvertLength(this.PropertyData.DelayFractionationWith, oldUnit, newUnit);
            for (int i = 0; i < this.PropertyData.gradientSegments.Count; i++)
            {
                // The list returns a copy of the segment, so the changed segment is assigned back.
                GradientSegment segment = this.PropertyData.gradientSegments[i];
                segment.length = this.ConvertLength(segment.length, oldUnit, newUnit);
                this.PropertyData.gradientSegments[i] = segment;
            }

            this.SetLengthLabels(newUnit);

            // BaseUnit is updated before the reload, so UpdateControlProperties, through
            // UseUnitsFromMethodSettingsPhase, finds no mismatch and does not convert again.
            this.PropertyData.BaseUnit = newUnit;

            this.UpdateControlProperties();
            this.IsDirty = true;
        }

        /// <summary>
        /// Converts a length from the old base unit to ml, then from ml to the new unit. Volume in
        /// ml is the pivot, so Volume needs no step on either side. Time-based units need the
        /// volumetric flow, so a linear flow rate is converted before use.
        /// </summary>
        private float ConvertLength(float length, RetentionTypeName oldUnit, RetentionTypeName newUnit)
        {
            // The flow is read from the stored data, which the sync at the start of
            // UpdateGUIWithNewBaseUnit has just refreshed from the box.
            float flow = this.UseLinearFlow ? this.ElutionHandler.PhaseAPI.GetFlowFromLinearFlow(this.PropertyData.FlowRate) : this.PropertyData.FlowRate;
            float volume = this.ElutionHandler.PhaseAPI.ColumnTypeVolume;

            // For example, CV to Volume runs only the first step, so the result stays in ml, and
            // Volume to Flow runs only the second step. Any unit other than CV or Flow is taken as
            // ml on both sides.
            if (oldUnit.Equals(RetentionTypeName.CV))
            {
                length = PhasePropertyControl.ConvertCVToMl(length, volume);
            }
            else if (oldUnit.Equals(RetentionTypeName.Flow))
            {
                length = PhasePropertyControl.ConvertMinToMl(length, flow);
            }

            if (newUnit.Equals(RetentionTypeName.CV))
            {
                length = PhasePropertyControl.ConvertMlToCV(length, volume);
            }
            else if (newUnit.Equals(RetentionTypeName.Flow))
            {
                length = PhasePropertyControl.ConvertMlToMin(length, flow);
            }
            return length;
        }

        /// <summary>
        /// Units Volume, CV and Flow relabel the length boxes and the length column. Flow means
        /// time, so the unit becomes min. Any other unit leaves the labels unchanged.
        /// </summary>
        private void SetLengthLabels(RetentionTypeName retentionType)
        {
            string unit;
            if (retentionType.Equals(RetentionTypeName.CV))
            {
                unit = "CV";
            }
            else if (retentionType.Equals(RetentionTypeName.Volume))
            {
                unit = "ml";
            }
            else if (retentionType.Equals(RetentionTypeName.Flow))
            {
                // For example, Flow turns the column header into "Length (min)".
                unit = "min";
            }
            else
            {
                return;
            }
            this.lblIsocraticLengthUnit.Text = unit;
            this.lblDelayFractionationUnit.Text = unit;
            // The finalize volume label stays ml for every unit.
            this.dgvColumnLength.HeaderText = "Length (" + unit + ")";
        }

        /// <summary>
        /// Will GUI with the settings from method settings
        /// </summary>
        private void UpdateGUIwithMainFlowRate()
        {
            // Without a main Flow rate variable the box keeps its text and limits.
            if (ElutionHandler.HasVariable(ElutionPropertyControlHandler.VariableFlowRate, false))
            {
                this.UseLinearFlow = this.Handler.PhaseAPI.GetLinearFlowStatus(ElutionPropertyControlHandler.VariableFlowRate);
                this.SetFlowFieldLimits();

                // The text is set from the main readable value after the limits are refreshed, so
                // it is checked against the current limits.
                this.txtFlowRate.Text = this.Handler.PhaseAPI.GetMethodParameterReadableValue(ElutionPropertyControlHandler.VariableFlowRate);
            }
        }

        /// <summary>
        /// An inlet is selected only when the main value matches a list item exactly. Otherwise the
        /// selection is kept.
        /// </summary>
        private void UpdateGUIwithMainInlets()
        {
            string sValue;
            int index;
            if (ElutionHandler.HasVariable(ElutionPropertyControlHandler.VariableInletA, false))
            {
                sValue = this.Handler.PhaseAPI.GetMethodParameterReadableValue(ElutionPropertyControlHandler.VariableInletA);
                // FindStringExact ignores case and returns -1 when no item matches.
                index = this.cboInletA.FindStringExact(sValue);
                if (index != -1)
                {
                    this.cboInletA.SelectedIndex = index;
                }
            }

            if (ElutionHandler.HasVariable(ElutionPropertyControlHandler.VariableInletB, false))
            {
                sValue = this.Handler.PhaseAPI.GetMethodParameterReadableValue(ElutionPropertyControlHandler.VariableInletB);
                index = this.cboInletB.FindStringExact(sValue);
                if (index != -1)
                {
                    this.cboInletB.SelectedIndex = index;
                }
            }
        }

        /// <summary>
        /// Follow-main makes the inlet boxes read-only and shows their tooltip. Buffer preparation
        /// overrides this by disabling the boxes, and it also skips copying the main inlets.
        /// </summary>
        private void UpdateInlets()
        {
            // Read-only state and tooltip both follow the check box, so the tooltip shows only
            // while the inlets are locked.
            this.cboInletA.ReadOnly = chkSameInletsAsMain.Checked;
            this.cboInletB.ReadOnly = chkSameInletsAsMain.Checked;
            this.ttInlets.Active = chkSameInletsAsMain.Checked;

            // This uses mIsBufferPrep, the status recorded at Init or at the last detected change,
            // not the live status.
            if (this.mIsBufferPrep)
            {
                cboInletA.ReadOnly = false;
                cboInletB.ReadOnly = false;

                this.chkSameInletsAsMain.Enabled = false;
                this.cboInletA.Enabled = false;
                this.cboInletB.Enabled = false;
            }

            if (this.chkSameInletsAsMain.Checked && (!this.mIsBufferPrep))
            {
                this.UpdateGUIwithMainInlets();
            }
        }

        /// <summary>
        /// The isocratic %B and the start %B before a gradient share one method variable, which
        /// exists only while one of them is in use.
        /// </summary>
        private void UpdatePercentBVariable(float percentB)
        {
            // When the variable is absent, only the dirty flag is set.
            if (this.ElutionHandler.HasVariable(ElutionPropertyControlHandler.VariableIsocraticPercB))
            {
                this.Handler.UpdateVariableDefaultValue(ElutionPropertyControlHandler.VariableIsocraticPercB, percentB);
                this.Handler.UpdateMethodWithQueuedActions();
                // The gradient change is raised with this panel as the sender, after the method
                // has been updated.
                this.Handler.PhaseAPI.RaiseGradientChanged(this);
            }
            this.IsDirty = true;
        }

        /// <summary>
        /// Changes that alter the structure of the phase, or a length that the handler derives
        /// other values from, rebuild the whole phase.
        /// </summary>
        private void RedefineMethodPhase()
        {
            // Visibility and the enabled states are refreshed before the phase is rebuilt.
            this.EnableDisableElutionSettings();
            this.IsDirty = true;
            this.DefineMethodPhase(false);
        }

        #region GUIEvents

        /// <summary>
        /// The phase variable always stores volumetric flow. In linear mode the entered value is
        /// converted first, while the shown text is kept as the readable value.
        /// </summary>
        private void txtFlowRate_Validated(object sender, EventArgs e)
        {
            // While IgnoreEvents is set, this handler and every other GUI handler here return
            // without touching the method.
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                if (this.ElutionHandler.HasVariable(ElutionPropertyControlHandler.VariableElFlowRate))
                {
                    float value = this.txtFlowRate.FloatValue;
                    if (this.UseLinearFlow)
                    {
                        // For example, in linear mode the entered value passes through
                        // GetFlowFromLinearFlow, and in volumetric mode it is stored unchanged.
                        value = this.Handler.PhaseAPI.GetFlowFromLinearFlow(value);
                    }
                    this.Handler.UpdateVariableDefaultValue(ElutionPropertyControlHandler.VariableElFlowRate, value, this.txtFlowRate.Text);
                    this.Handler.UpdateMethodWithQueuedActions();
                    this.Handler.PhaseAPI.RaiseGradientChanged(this);
                    this.IsDirty = true;
                }
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// When checked, the main flow rate is copied into the box and the box is locked. When
        /// unchecked, the last shown value stays editable. In both cases the phase is redefined.
        /// </summary>
        private void chkSameFlowRateAsMain_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                // The wait cursor shows while the phase is redefined and is then put back.
                Cursor orgCursor = System.Windows.Forms.Cursor.Current;
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;

                this.txtFlowRate.ReadOnly = this.chkSameFlowRateAsMain.Checked;

                if (this.chkSameFlowRateAsMain.Checked)
                {
                    this.UpdateGUIwithMainFlowRate();
                }

                this.ttFlowRate.Active = this.chkSameFlowRateAsMain.Checked;

                this.IsDirty = true;
                // The flow check box redefines the phase, while the inlet check box only marks it
                // dirty.
                this.DefineMethodPhase(false);

                System.Windows.Forms.Cursor.Current = orgCursor;
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        private void chkSameInletsAsMain_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                Cursor orgCursor = System.Windows.Forms.Cursor.Current;
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;

                // Checking copies the main inlets into the boxes. Unchecking leaves the current
                // selection editable.
                this.UpdateInlets();

                this.IsDirty = true;
                System.Windows.Forms.Cursor.Current = orgCursor;
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Shared by the inlet combo boxes and the fill check boxes, which only mark the phase
        /// dirty.
        /// </summary>
        private void SetDirty_Changed(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                this.IsDirty = true;
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Shared by the up flow, isocratic/gradient, delayed fractionation, start at %B and
        /// finalize gradient choices and by the isocratic length and delay volume.
        /// This handler also fires when the isocratic radio button is unchecked, so the gradient
        /// radio button needs none of its own.
        /// </summary>
        private void Redefine_Changed(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                this.RedefineMethodPhase();
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        private void txtIsocraticPercB_Validated(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                // This box writes the shared %B variable only in isocratic mode. In gradient mode
                // txtStartAtPercB_Validated writes it.
                if (this.radIsocratic.Checked)
                {
                    this.UpdatePercentBVariable(this.txtIsocraticPercB.FloatValue);
                }
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        private void txtStartAtPercB_Validated(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                // Both conditions are required, because the start value applies only to a gradient
                // that starts at a set %B.
                if (this.radGradient.Checked && this.chkStartAtPercB.Checked)
                {
                    this.UpdatePercentBVariable(this.txtStartAtPercB.FloatValue);
                }
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// A volume other than the system default counts as chosen by the user, so it no longer
        /// follows the default; entering the default again makes it follow once more.
        /// </summary>
        private void txtFinalizeGradientVolume_Validated(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                // For example, with a default of 2 and an entry of 3, the flag becomes true and
                // UpdateGUIWithNewMethodInformation stops overwriting the box. The floats are
                // compared exactly.
                this.PropertyData.FinalizeGradientUserDefined = this.txtFinalizeGradientVolume.FloatValue != this.ElutionHandler.GetDefaultFinalizeGradientVolume();
                if (this.ElutionHandler.HasVariable(ElutionPropertyControlHandler.VariableGradientDelayVolume))
                {
                    this.Handler.UpdateVariableDefaultValue(ElutionPropertyControlHandler.VariableGradientDelayVolume, this.txtFinalizeGradientVolume.FloatValue, this.txtFinalizeGradientVolume.Text);
                    this.Handler.UpdateMethodWithQueuedActions();
                    this.Handler.PhaseAPI.RaiseGradientChanged(this);
                }
                this.IsDirty = true;
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// A new segment is inserted below the current one, or at the end when no cell is current,
        /// and starts as a copy of the segment above it.
        /// </summary>
        private void btnAddSegment_Click(object sender, EventArgs e)
        {
            try
            {
                // For example, with three rows and the current cell in row 1, the new row is
                // inserted at index 2 and copies row 1. With no current cell it is appended and
                // copies the last row.
                int addAt = this.dgvGradientSegments.CurrentCell != null ? this.dgvGradientSegments.CurrentCell.RowIndex + 1 : this.dgvGradientSegments.RowCount;

                bool ignoreEvents = this.IgnoreEvents;
                // Events are ignored while cells are copied, so the CellValueChanged handler does
                // not redefine the phase once per cell. A single redefine follows below.
                this.IgnoreEvents = true;
                this.dgvGradientSegments.Rows.Insert(addAt, 1);
                // The row-number column is skipped here and filled by RenumberSegments.
                for (int column = ColumnIndexType; column <= ColumnIndexLength; column++)
                {
                    this.dgvGradientSegments[column, addAt].Value = this.dgvGradientSegments[column, addAt - 1].Value;
                }
                // Only rows from the insertion point down are renumbered. For example, after an
                // insert at index 2 in a three-row table, rows 2 and 3 become "3" and "4".
                this.RenumberSegments(addAt);
                this.IgnoreEvents = ignoreEvents;

                this.AdjustTableWidth();
                this.RedefineMethodPhase();
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Removes the current segment, or the last one when no cell is current. At least one
        /// segment always remains, because the handler reads the last segment of a gradient.
        /// </summary>
        private void btnRemoveSegment_Click(object sender, EventArgs e)
        {
            try
            {
                if (this.dgvGradientSegments.RowCount < 2)
                {
                    return;
                }

                // For example, with three rows and the current cell in row 0, row 0 is removed and
                // the remaining rows are renumbered "1" and "2".
                int index = this.dgvGradientSegments.CurrentCell != null ? this.dgvGradientSegments.CurrentCell.RowIndex : this.dgvGradientSegments.RowCount - 1;
                this.dgvGradientSegments.Rows.RemoveAt(index);
                this.RenumberSegments(index);

                this.AdjustTableWidth();
                this.RedefineMethodPhase();
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// This writes 1-based numbers as text from fromRow to the last row. Earlier rows keep
        /// their numbers.
        /// </summary>
        private void RenumberSegments(int fromRow)
        {
            for (int i = fromRow; i < this.dgvGradientSegments.RowCount; i++)
            {
                this.dgvGradientSegments[ColumnIndexRowNumber, i].Value = (i + 1).ToString();
            }
        }

        /// <summary>
        /// A type change always rebuilds the phase; a %B or length that is not a number or is out
        /// of range is ignored, and nothing is pushed to the method.
        /// </summary>
        private void dgvGradientSegments_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            // Row index -1 is the header row, and its changes are ignored.
            if (this.IgnoreEvents || (e.RowIndex == -1))
            {
                return;
            }

            try
            {
                float value;
                string text = Convert.ToString(this.dgvGradientSegments[e.ColumnIndex, e.RowIndex].Value);
                // The row-number column has no case, so changes to it do nothing.
                switch (e.ColumnIndex)
                {
                    case ColumnIndexType:
                        this.RedefineMethodPhase();
                        break;

                    case ColumnIndexPercentB:
                        if (float.TryParse(text, out value) && value >= this.dgvColumnPercentB.MinValue && value <= this.dgvColumnPercentB.MaxValue)
                        {
                            this.RedefineMethodPhase();
                        }
                        break;

                    case ColumnIndexLength:
                        if (float.TryParse(text, out value) && value >= this.dgvColumnLength.MinValue && value <= this.dgvColumnLength.MaxValue)
                        {
                            this.RedefineMethodPhase();
                        }
                        break;
                }
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }
        #endregion

        #region Component Designer generated code
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // components holds the two tooltips, which were created with it, so disposing it
            // disposes them.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code
        /// <summary>
        /// Designer code builds and places each control with defaults that Init later replaces,
        /// such as the 0 to 25 flow limits. It wires Redefine_Changed to up flow, the isocratic
        /// radio button, delayed fractionation, start at %B, finalize gradient, and the length and
        /// delay boxes. SetDirty_Changed goes to the inlet boxes and both fill check boxes.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle4 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle5 = new System.Windows.Forms.DataGridViewCellStyle();
            this.lblHeaderFlowRate = new MimeraLabel();
            this.chkSameFlowRateAsMain = new MimeraCheckBox();
            this.txtFlowRate = new MimeraFloatInputBox();
            this.lblFlowRateUnit = new MimeraLabel();
            this.lblFlowRateRange = new MimeraLabel();
            this.chkUpFlow = new MimeraCheckBox();
            this.ttFlowRate = new System.Windows.Forms.ToolTip(this.components);
            this.lblHeaderInlets = new MimeraLabel();
            this.chkSameInletsAsMain = new MimeraCheckBox();
            this.lblInletA = new MimeraLabel();
            this.cboInletA = new MimeraReadOnlyComboBox();
            this.lblInletB = new MimeraLabel();
            this.cboInletB = new MimeraReadOnlyComboBox();
            this.ttInlets = new System.Windows.Forms.ToolTip(this.components);
            this.lblSeparator1 = new MimeraSeparatorLabel();
            this.lblHeaderElution = new MimeraLabel();
            this.radIsocratic = new MimeraRadioButton();
            this.radGradient = new MimeraRadioButton();
            this.pnlIsocratic = new DoubleBufferedPanel();
            this.lblIsocraticPercB = new MimeraLabel();
            this.txtIsocraticPercB = new MimeraFloatInputBox();
            this.lblIsocraticPercBUnit = new MimeraLabel();
            this.lblIsocraticPercBRange = new MimeraLabel();
            this.lblIsocraticLength = new MimeraLabel();
            this.txtIsocraticLength = new MimeraFloatInputBox();
            this.lblIsocraticLengthUnit = new MimeraLabel();
            this.lblIsocraticLengthRange = new MimeraLabel();
            this.chkFillSystem = new MimeraCheckBox();
            this.chkDelayedFractionation = new MimeraCheckBox();
            this.txtDelayFractionation = new MimeraFloatInputBox();
            this.lblDelayFractionationUnit = new MimeraLabel();
            this.pnlGradient = new DoubleBufferedPanel();
            this.chkStartAtPercB = new MimeraCheckBox();
            this.txtStartAtPercB = new MimeraFloatInputBox();
            this.lblStartAtPercBUnit = new MimeraLabel();
            this.lblStartAtPercBRange = new MimeraLabel();
            this.chkStartAtFill = new MimeraCheckBox();
            this.pnlGradientSegments = new MimeraBorderPanel();
            this.dgvGradientSegments = new MimeraDataGridView();
            this.dgvColumnIndex = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvColumnType = new DataGridViewFlatStyleComboBoxColumn();
            this.dgvColumnPercentB = new DataGridViewFloatInputBoxColumn();
            this.dgvColumnLength = new DataGridViewFloatInputBoxColumn();
            this.btnAddSegment = new MimeraButton();
            this.btnRemoveSegment = new MimeraButton();
            this.chkFinalizeGradient = new MimeraCheckBox();
            this.txtFinalizeGradientVolume = new MimeraFloatInputBox();
            this.lblFinalizeGradientVolumeUnit = new MimeraLabel();
            this.lblSeparator2 = new MimeraSeparatorLabel();
            this.fractionationControl = new FractionationControl();
            this.pnlIsocratic.SuspendLayout();
            this.pnlGradient.SuspendLayout();
            this.pnlGradientSegments.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvGradientSegments)).BeginInit();
            this.SuspendLayout();
            // 
            // lblHeaderFlowRate
            // 
            this.lblHeaderFlowRate.AutoSize = true;
            this.lblHeaderFlowRate.FontType = MimeraLabel.LabelFontType.RegularHighlight;
            this.lblHeaderFlowRate.Location = new System.Drawing.Point(6, 46);
            this.lblHeaderFlowRate.Name = "lblHeaderFlowRate";
            this.lblHeaderFlowRate.Size = new System.Drawing.Size(68, 17);
            this.lblHeaderFlowRate.TabIndex = 0;
            this.lblHeaderFlowRate.Text = "Flow Rate";
            // 
            // chkSameFlowRateAsMain
            // 
            this.chkSameFlowRateAsMain.AutoSize = true;
            this.chkSameFlowRateAsMain.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkSameFlowRateAsMain.Location = new System.Drawing.Point(8, 69);
            this.chkSameFlowRateAsMain.Name = "chkSameFlowRateAsMain";
            this.chkSameFlowRateAsMain.Size = new System.Drawing.Size(282, 21);
            this.chkSameFlowRateAsMain.TabIndex = 1;
            this.chkSameFlowRateAsMain.Text = "&Use the same Flow Rate as Method Settings";
            this.chkSameFlowRateAsMain.UseVisualStyleBackColor = true;
            this.chkSameFlowRateAsMain.CheckedChanged += new System.EventHandler(this.chkSameFlowRateAsMain_CheckedChanged);
            // 
            // ttFlowRate
            // 
            this.ttFlowRate.AutoPopDelay = 32000;
            this.ttFlowRate.InitialDelay = 500;
            this.ttFlowRate.ReshowDelay = 100;
            this.ttFlowRate.ToolTipTitle = "Disabled flow rate";
            // 
            // txtFlowRate
            // 
            this.txtFlowRate.AcceptsReturn = true;
            this.txtFlowRate.AllowedCharacters = "0123456789-+.";
            this.txtFlowRate.AllowNull = true;
            this.txtFlowRate.CausesValidation = false;
            this.txtFlowRate.Decimals = 3;
            this.txtFlowRate.DefaultValue = 1F;
            this.txtFlowRate.DisableAcceptButtonOnEdit = false;
            this.txtFlowRate.FloatValue = 0F;
            this.txtFlowRate.ForceRange = false;
            this.txtFlowRate.InvertAllowedCharacters = false;
            this.txtFlowRate.IsDirty = false;
            this.txtFlowRate.Location = new System.Drawing.Point(8, 98);
            this.txtFlowRate.MaxLength = 32767;
            this.txtFlowRate.MaxValue = 25F;
            this.txtFlowRate.MinLength = 1;
            this.txtFlowRate.MinValue = 0F;
            this.txtFlowRate.Name = "txtFlowRate";
            this.txtFlowRate.Padding = new System.Windows.Forms.Padding(1);
            this.txtFlowRate.ParameterName = "Flow rate";
            this.txtFlowRate.ReadOnly = false;
            this.txtFlowRate.Size = new System.Drawing.Size(60, 26);
            this.txtFlowRate.SuppressTooltipDisplay = false;
            this.txtFlowRate.TabIndex = 2;
            this.txtFlowRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtFlowRate.ValidationTooltipText = "Min: 0.0\nMax: 25.0\nDecimals: 3";
            this.txtFlowRate.Value = 0F;
            this.txtFlowRate.Validated += new System.EventHandler(this.txtFlowRate_Validated);
            this.ttFlowRate.SetToolTip(this.txtFlowRate, "The flow rate is currently set to the same value as in method settings. To set a " +
                "different flow rate for this phase, click the check box above.");
            // 
            // lblFlowRateUnit
            // 
            this.lblFlowRateUnit.AutoSize = true;
            this.lblFlowRateUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblFlowRateUnit.Location = new System.Drawing.Point(72, 105);
            this.lblFlowRateUnit.Name = "lblFlowRateUnit";
            this.lblFlowRateUnit.Size = new System.Drawing.Size(42, 13);
            this.lblFlowRateUnit.TabIndex = 3;
            this.lblFlowRateUnit.Text = "ml/min";
            // 
            // lblFlowRateRange
            // 
            this.lblFlowRateRange.AutoSize = true;
            this.lblFlowRateRange.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblFlowRateRange.Location = new System.Drawing.Point(124, 105);
            this.lblFlowRateRange.Name = "lblFlowRateRange";
            this.lblFlowRateRange.Size = new System.Drawing.Size(27, 13);
            this.lblFlowRateRange.TabIndex = 4;
            this.lblFlowRateRange.Text = "(x-x)";
            // 
            // chkUpFlow
            // 
            this.chkUpFlow.AutoSize = true;
            this.chkUpFlow.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkUpFlow.Location = new System.Drawing.Point(8, 134);
            this.chkUpFlow.Name = "chkUpFlow";
            this.chkUpFlow.Size = new System.Drawing.Size(241, 21);
            this.chkUpFlow.TabIndex = 5;
            this.chkUpFlow.Text = "Use &Reversed Flow Direction (Up Flow)";
            this.chkUpFlow.UseVisualStyleBackColor = true;
            this.chkUpFlow.CheckedChanged += new System.EventHandler(this.Redefine_Changed);
            // 
            // lblHeaderInlets
            // 
            this.lblHeaderInlets.AutoSize = true;
            this.lblHeaderInlets.FontType = MimeraLabel.LabelFontType.RegularHighlight;
            this.lblHeaderInlets.Location = new System.Drawing.Point(308, 46);
            this.lblHeaderInlets.Name = "lblHeaderInlets";
            this.lblHeaderInlets.Size = new System.Drawing.Size(42, 17);
            this.lblHeaderInlets.TabIndex = 6;
            this.lblHeaderInlets.Text = "Inlets";
            // 
            // chkSameInletsAsMain
            // 
            this.chkSameInletsAsMain.AutoSize = true;
            this.chkSameInletsAsMain.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkSameInletsAsMain.Location = new System.Drawing.Point(310, 69);
            this.chkSameInletsAsMain.Name = "chkSameInletsAsMain";
            this.chkSameInletsAsMain.Size = new System.Drawing.Size(256, 21);
            this.chkSameInletsAsMain.TabIndex = 7;
            this.chkSameInletsAsMain.Text = "Use the same &Inlets as Method Settings";
            this.chkSameInletsAsMain.UseVisualStyleBackColor = true;
            this.chkSameInletsAsMain.CheckedChanged += new System.EventHandler(this.chkSameInletsAsMain_CheckedChanged);
            // 
            // ttInlets
            // 
            this.ttInlets.AutoPopDelay = 32000;
            this.ttInlets.InitialDelay = 500;
            this.ttInlets.ReshowDelay = 100;
            this.ttInlets.ToolTipTitle = "Disabled inlets";
            // 
            // lblInletA
            // 
            this.lblInletA.AutoSize = true;
            this.lblInletA.Location = new System.Drawing.Point(308, 102);
            this.lblInletA.Name = "lblInletA";
            this.lblInletA.Size = new System.Drawing.Size(44, 17);
            this.lblInletA.TabIndex = 8;
            this.lblInletA.Text = "Inlet A";
            // 
            // cboInletA
            // 
            this.cboInletA.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboInletA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboInletA.FormattingEnabled = true;
            this.cboInletA.Location = new System.Drawing.Point(365, 98);
            this.cboInletA.Name = "cboInletA";
            this.cboInletA.Size = new System.Drawing.Size(113, 26);
            this.cboInletA.TabIndex = 9;
            this.ttInlets.SetToolTip(this.cboInletA, "The inlets are currently set to the same as in method settings. To set different " +
                "inlets for this phase, click the check box above.");
            this.cboInletA.SelectedIndexChanged += new System.EventHandler(this.SetDirty_Changed);
            // 
            // lblInletB
            // 
            this.lblInletB.AutoSize = true;
            this.lblInletB.Location = new System.Drawing.Point(308, 136);
            this.lblInletB.Name = "lblInletB";
            this.lblInletB.Size = new System.Drawing.Size(43, 17);
            this.lblInletB.TabIndex = 10;
            this.lblInletB.Text = "Inlet B";
            // 
            // cboInletB
            // 
            this.cboInletB.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboInletB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboInletB.FormattingEnabled = true;
            this.cboInletB.Location = new System.Drawing.Point(365, 132);
            this.cboInletB.Name = "cboInletB";
            this.cboInletB.Size = new System.Drawing.Size(113, 26);
            this.cboInletB.TabIndex = 11;
            this.ttInlets.SetToolTip(this.cboInletB, "The inlets are currently set to the same as in method settings. To set different " +
                "inlets for this phase, click the check box above.");
            this.cboInletB.SelectedIndexChanged += new System.EventHandler(this.SetDirty_Changed);
            // 
            // lblSeparator1
            // 
            this.lblSeparator1.Location = new System.Drawing.Point(8, 170);
            this.lblSeparator1.Name = "lblSeparator1";
            this.lblSeparator1.Size = new System.Drawing.Size(703, 1);
            this.lblSeparator1.TabIndex = 12;
            // 
            // lblHeaderElution
            // 
            this.lblHeaderElution.AutoSize = true;
            this.lblHeaderElution.FontType = MimeraLabel.LabelFontType.RegularHighlight;
            this.lblHeaderElution.Location = new System.Drawing.Point(6, 180);
            this.lblHeaderElution.Name = "lblHeaderElution";
            this.lblHeaderElution.Size = new System.Drawing.Size(55, 17);
            this.lblHeaderElution.TabIndex = 13;
            this.lblHeaderElution.Text = "Elution";
            // 
            // radIsocratic
            // 
            this.radIsocratic.AutoSize = true;
            this.radIsocratic.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radIsocratic.Location = new System.Drawing.Point(8, 203);
            this.radIsocratic.Name = "radIsocratic";
            this.radIsocratic.Size = new System.Drawing.Size(126, 21);
            this.radIsocratic.TabIndex = 14;
            this.radIsocratic.TabStop = true;
            this.radIsocratic.Text = "I&socratic Elution";
            this.radIsocratic.UseVisualStyleBackColor = true;
            this.radIsocratic.CheckedChanged += new System.EventHandler(this.Redefine_Changed);
            // 
            // radGradient
            // 
            this.radGradient.AutoSize = true;
            this.radGradient.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radGradient.Location = new System.Drawing.Point(200, 203);
            this.radGradient.Name = "radGradient";
            this.radGradient.Size = new System.Drawing.Size(126, 21);
            this.radGradient.TabIndex = 15;
            this.radGradient.TabStop = true;
            this.radGradient.Text = "&Gradient Elution";
            this.radGradient.UseVisualStyleBackColor = true;
            // 
            // pnlIsocratic
            // 
            this.pnlIsocratic.Controls.Add(this.lblIsocraticPercB);
            this.pnlIsocratic.Controls.Add(this.txtIsocraticPercB);
            this.pnlIsocratic.Controls.Add(this.lblIsocraticPercBUnit);
            this.pnlIsocratic.Controls.Add(this.lblIsocraticPercBRange);
            this.pnlIsocratic.Controls.Add(this.lblIsocraticLength);
            this.pnlIsocratic.Controls.Add(this.txtIsocraticLength);
            this.pnlIsocratic.Controls.Add(this.lblIsocraticLengthUnit);
            this.pnlIsocratic.Controls.Add(this.lblIsocraticLengthRange);
            this.pnlIsocratic.Controls.Add(this.chkFillSystem);
            this.pnlIsocratic.Controls.Add(this.chkDelayedFractionation);
            this.pnlIsocratic.Controls.Add(this.txtDelayFractionation);
            this.pnlIsocratic.Controls.Add(this.lblDelayFractionationUnit);
            this.pnlIsocratic.Location = new System.Drawing.Point(8, 232);
            this.pnlIsocratic.Name = "pnlIsocratic";
            this.pnlIsocratic.Size = new System.Drawing.Size(703, 130);
            this.pnlIsocratic.TabIndex = 16;
            // 
            // lblIsocraticPercB
            // 
            this.lblIsocraticPercB.AutoSize = true;
            this.lblIsocraticPercB.Location = new System.Drawing.Point(-2, 5);
            this.lblIsocraticPercB.Name = "lblIsocraticPercB";
            this.lblIsocraticPercB.Size = new System.Drawing.Size(63, 17);
            this.lblIsocraticPercB.TabIndex = 0;
            this.lblIsocraticPercB.Text = "Percent B";
            // 
            // txtIsocraticPercB
            // 
            this.txtIsocraticPercB.AcceptsReturn = true;
            this.txtIsocraticPercB.AllowedCharacters = "0123456789-+.";
            this.txtIsocraticPercB.AllowNull = true;
            this.txtIsocraticPercB.CausesValidation = false;
            this.txtIsocraticPercB.Decimals = 2;
            this.txtIsocraticPercB.DefaultValue = 0F;
            this.txtIsocraticPercB.DisableAcceptButtonOnEdit = false;
            this.txtIsocraticPercB.FloatValue = 0F;
            this.txtIsocraticPercB.ForceRange = false;
            this.txtIsocraticPercB.InvertAllowedCharacters = false;
            this.txtIsocraticPercB.IsDirty = false;
            this.txtIsocraticPercB.Location = new System.Drawing.Point(154, 0);
            this.txtIsocraticPercB.MaxLength = 32767;
            this.txtIsocraticPercB.MaxValue = 100F;
            this.txtIsocraticPercB.MinLength = 1;
            this.txtIsocraticPercB.MinValue = 0F;
            this.txtIsocraticPercB.Name = "txtIsocraticPercB";
            this.txtIsocraticPercB.Padding = new System.Windows.Forms.Padding(1);
            this.txtIsocraticPercB.ParameterName = "%B";
            this.txtIsocraticPercB.ReadOnly = false;
            this.txtIsocraticPercB.Size = new System.Drawing.Size(60, 26);
            this.txtIsocraticPercB.SuppressTooltipDisplay = false;
            this.txtIsocraticPercB.TabIndex = 1;
            this.txtIsocraticPercB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtIsocraticPercB.ValidationTooltipText = "Min: 0.0\nMax: 100.0\nDecimals: 2";
            this.txtIsocraticPercB.Value = 0F;
            this.txtIsocraticPercB.Validated += new System.EventHandler(this.txtIsocraticPercB_Validated);
            // 
            // lblIsocraticPercBUnit
            // 
            this.lblIsocraticPercBUnit.AutoSize = true;
            this.lblIsocraticPercBUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblIsocraticPercBUnit.Location = new System.Drawing.Point(218, 7);
            this.lblIsocraticPercBUnit.Name = "lblIsocraticPercBUnit";
            this.lblIsocraticPercBUnit.Size = new System.Drawing.Size(25, 13);
            this.lblIsocraticPercBUnit.TabIndex = 2;
            this.lblIsocraticPercBUnit.Text = "% B";
            // 
            // lblIsocraticPercBRange
            // 
            this.lblIsocraticPercBRange.AutoSize = true;
            this.lblIsocraticPercBRange.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblIsocraticPercBRange.Location = new System.Drawing.Point(258, 7);
            this.lblIsocraticPercBRange.Name = "lblIsocraticPercBRange";
            this.lblIsocraticPercBRange.Size = new System.Drawing.Size(27, 13);
            this.lblIsocraticPercBRange.TabIndex = 3;
            this.lblIsocraticPercBRange.Text = "(x-x)";
            // 
            // lblIsocraticLength
            // 
            this.lblIsocraticLength.AutoSize = true;
            this.lblIsocraticLength.Location = new System.Drawing.Point(-2, 37);
            this.lblIsocraticLength.Name = "lblIsocraticLength";
            this.lblIsocraticLength.Size = new System.Drawing.Size(112, 17);
            this.lblIsocraticLength.TabIndex = 4;
            this.lblIsocraticLength.Text = "Length of Elution";
            // 
            // txtIsocraticLength
            // 
            this.txtIsocraticLength.AcceptsReturn = true;
            this.txtIsocraticLength.AllowedCharacters = "0123456789-+.";
            this.txtIsocraticLength.AllowNull = true;
            this.txtIsocraticLength.CausesValidation = false;
            this.txtIsocraticLength.Decimals = 2;
            this.txtIsocraticLength.DefaultValue = 1.5F;
            this.txtIsocraticLength.DisableAcceptButtonOnEdit = false;
            this.txtIsocraticLength.FloatValue = 0F;
            this.txtIsocraticLength.ForceRange = false;
            this.txtIsocraticLength.InvertAllowedCharacters = false;
            this.txtIsocraticLength.IsDirty = false;
            this.txtIsocraticLength.Location = new System.Drawing.Point(154, 32);
            this.txtIsocraticLength.MaxLength = 32767;
            this.txtIsocraticLength.MaxValue = 999999F;
            this.txtIsocraticLength.MinLength = 1;
            this.txtIsocraticLength.MinValue = 0F;
            this.txtIsocraticLength.Name = "txtIsocraticLength";
            this.txtIsocraticLength.Padding = new System.Windows.Forms.Padding(1);
            this.txtIsocraticLength.ParameterName = "Isocratic elution length";
            this.txtIsocraticLength.ReadOnly = false;
            this.txtIsocraticLength.Size = new System.Drawing.Size(60, 26);
            this.txtIsocraticLength.SuppressTooltipDisplay = false;
            this.txtIsocraticLength.TabIndex = 5;
            this.txtIsocraticLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtIsocraticLength.ValidationTooltipText = "Min: 0.0\nMax: 999999.0\nDecimals: 2";
            this.txtIsocraticLength.Value = 0F;
            this.txtIsocraticLength.Validated += new System.EventHandler(this.Redefine_Changed);
            // 
            // lblIsocraticLengthUnit
            // 
            this.lblIsocraticLengthUnit.AutoSize = true;
            this.lblIsocraticLengthUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblIsocraticLengthUnit.Location = new System.Drawing.Point(218, 39);
            this.lblIsocraticLengthUnit.Name = "lblIsocraticLengthUnit";
            this.lblIsocraticLengthUnit.Size = new System.Drawing.Size(21, 13);
            this.lblIsocraticLengthUnit.TabIndex = 6;
            this.lblIsocraticLengthUnit.Text = "CV";
            // 
            // lblIsocraticLengthRange
            // 
            this.lblIsocraticLengthRange.AutoSize = true;
            this.lblIsocraticLengthRange.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblIsocraticLengthRange.Location = new System.Drawing.Point(258, 39);
            this.lblIsocraticLengthRange.Name = "lblIsocraticLengthRange";
            this.lblIsocraticLengthRange.Size = new System.Drawing.Size(27, 13);
            this.lblIsocraticLengthRange.TabIndex = 7;
            this.lblIsocraticLengthRange.Text = "(x-x)";
            // 
            // chkFillSystem
            // 
            this.chkFillSystem.AutoSize = true;
            this.chkFillSystem.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkFillSystem.Location = new System.Drawing.Point(0, 66);
            this.chkFillSystem.Name = "chkFillSystem";
            this.chkFillSystem.Size = new System.Drawing.Size(248, 21);
            this.chkFillSystem.TabIndex = 8;
            this.chkFillSystem.Text = "Fill the System with the Selected Buffer";
            this.chkFillSystem.UseVisualStyleBackColor = true;
            this.chkFillSystem.CheckedChanged += new System.EventHandler(this.SetDirty_Changed);
            // 
            // chkDelayedFractionation
            // 
            this.chkDelayedFractionation.AutoSize = true;
            this.chkDelayedFractionation.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkDelayedFractionation.Location = new System.Drawing.Point(0, 98);
            this.chkDelayedFractionation.Name = "chkDelayedFractionation";
            this.chkDelayedFractionation.Size = new System.Drawing.Size(170, 21);
            this.chkDelayedFractionation.TabIndex = 9;
            this.chkDelayedFractionation.Text = "&Delay Fractionation with";
            this.chkDelayedFractionation.UseVisualStyleBackColor = true;
            this.chkDelayedFractionation.CheckedChanged += new System.EventHandler(this.Redefine_Changed);
            // 
            // txtDelayFractionation
            // 
            this.txtDelayFractionation.AcceptsReturn = true;
            this.txtDelayFractionation.AllowedCharacters = "0123456789-+.";
            this.txtDelayFractionation.AllowNull = true;
            this.txtDelayFractionation.CausesValidation = false;
            this.txtDelayFractionation.Decimals = 2;
            this.txtDelayFractionation.DefaultValue = 0.2F;
            this.txtDelayFractionation.DisableAcceptButtonOnEdit = false;
            this.txtDelayFractionation.FloatValue = 0F;
            this.txtDelayFractionation.ForceRange = false;
            this.txtDelayFractionation.InvertAllowedCharacters = false;
            this.txtDelayFractionation.IsDirty = false;
            this.txtDelayFractionation.Location = new System.Drawing.Point(200, 95);
            this.txtDelayFractionation.MaxLength = 32767;
            this.txtDelayFractionation.MaxValue = 999999F;
            this.txtDelayFractionation.MinLength = 1;
            this.txtDelayFractionation.MinValue = 0F;
            this.txtDelayFractionation.Name = "txtDelayFractionation";
            this.txtDelayFractionation.Padding = new System.Windows.Forms.Padding(1);
            this.txtDelayFractionation.ParameterName = "Delay fractionation with";
            this.txtDelayFractionation.ReadOnly = false;
            this.txtDelayFractionation.Size = new System.Drawing.Size(60, 26);
            this.txtDelayFractionation.SuppressTooltipDisplay = false;
            this.txtDelayFractionation.TabIndex = 10;
            this.txtDelayFractionation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtDelayFractionation.ValidationTooltipText = "Min: 0.0\nMax: 999999.0\nDecimals: 2";
            this.txtDelayFractionation.Value = 0F;
            this.txtDelayFractionation.Validated += new System.EventHandler(this.Redefine_Changed);
            // 
            // lblDelayFractionationUnit
            // 
            this.lblDelayFractionationUnit.AutoSize = true;
            this.lblDelayFractionationUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblDelayFractionationUnit.Location = new System.Drawing.Point(264, 102);
            this.lblDelayFractionationUnit.Name = "lblDelayFractionationUnit";
            this.lblDelayFractionationUnit.Size = new System.Drawing.Size(21, 13);
            this.lblDelayFractionationUnit.TabIndex = 11;
            this.lblDelayFractionationUnit.Text = "CV";
            // 
            // pnlGradient
            // 
            this.pnlGradient.Controls.Add(this.chkStartAtPercB);
            this.pnlGradient.Controls.Add(this.txtStartAtPercB);
            this.pnlGradient.Controls.Add(this.lblStartAtPercBUnit);
            this.pnlGradient.Controls.Add(this.lblStartAtPercBRange);
            this.pnlGradient.Controls.Add(this.chkStartAtFill);
            this.pnlGradient.Controls.Add(this.pnlGradientSegments);
            this.pnlGradient.Controls.Add(this.btnAddSegment);
            this.pnlGradient.Controls.Add(this.btnRemoveSegment);
            this.pnlGradient.Controls.Add(this.chkFinalizeGradient);
            this.pnlGradient.Controls.Add(this.txtFinalizeGradientVolume);
            this.pnlGradient.Controls.Add(this.lblFinalizeGradientVolumeUnit);
            this.pnlGradient.Location = new System.Drawing.Point(8, 232);
            this.pnlGradient.Name = "pnlGradient";
            this.pnlGradient.Size = new System.Drawing.Size(703, 230);
            this.pnlGradient.TabIndex = 17;
            // 
            // chkStartAtPercB
            // 
            this.chkStartAtPercB.AutoSize = true;
            this.chkStartAtPercB.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkStartAtPercB.Location = new System.Drawing.Point(0, 3);
            this.chkStartAtPercB.Name = "chkStartAtPercB";
            this.chkStartAtPercB.Size = new System.Drawing.Size(70, 21);
            this.chkStartAtPercB.TabIndex = 0;
            this.chkStartAtPercB.Text = "S&tart at";
            this.chkStartAtPercB.UseVisualStyleBackColor = true;
            this.chkStartAtPercB.CheckedChanged += new System.EventHandler(this.Redefine_Changed);
            // 
            // txtStartAtPercB
            // 
            this.txtStartAtPercB.AcceptsReturn = true;
            this.txtStartAtPercB.AllowedCharacters = "0123456789-+.";
            this.txtStartAtPercB.AllowNull = true;
            this.txtStartAtPercB.CausesValidation = false;
            this.txtStartAtPercB.Decimals = 2;
            this.txtStartAtPercB.DefaultValue = 0F;
            this.txtStartAtPercB.DisableAcceptButtonOnEdit = false;
            this.txtStartAtPercB.FloatValue = 0F;
            this.txtStartAtPercB.ForceRange = false;
            this.txtStartAtPercB.InvertAllowedCharacters = false;
            this.txtStartAtPercB.IsDirty = false;
            this.txtStartAtPercB.Location = new System.Drawing.Point(154, 0);
            this.txtStartAtPercB.MaxLength = 32767;
            this.txtStartAtPercB.MaxValue = 100F;
            this.txtStartAtPercB.MinLength = 1;
            this.txtStartAtPercB.MinValue = 0F;
            this.txtStartAtPercB.Name = "txtStartAtPercB";
            this.txtStartAtPercB.Padding = new System.Windows.Forms.Padding(1);
            this.txtStartAtPercB.ParameterName = "Start at %B";
            this.txtStartAtPercB.ReadOnly = false;
            this.txtStartAtPercB.Size = new System.Drawing.Size(60, 26);
            this.txtStartAtPercB.SuppressTooltipDisplay = false;
            this.txtStartAtPercB.TabIndex = 1;
            this.txtStartAtPercB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtStartAtPercB.ValidationTooltipText = "Min: 0.0\nMax: 100.0\nDecimals: 2";
            this.txtStartAtPercB.Value = 0F;
            this.txtStartAtPercB.Validated += new System.EventHandler(this.txtStartAtPercB_Validated);
            // 
            // lblStartAtPercBUnit
            // 
            this.lblStartAtPercBUnit.AutoSize = true;
            this.lblStartAtPercBUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblStartAtPercBUnit.Location = new System.Drawing.Point(218, 7);
            this.lblStartAtPercBUnit.Name = "lblStartAtPercBUnit";
            this.lblStartAtPercBUnit.Size = new System.Drawing.Size(25, 13);
            this.lblStartAtPercBUnit.TabIndex = 2;
            this.lblStartAtPercBUnit.Text = "% B";
            // 
            // lblStartAtPercBRange
            // 
            this.lblStartAtPercBRange.AutoSize = true;
            this.lblStartAtPercBRange.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblStartAtPercBRange.Location = new System.Drawing.Point(258, 7);
            this.lblStartAtPercBRange.Name = "lblStartAtPercBRange";
            this.lblStartAtPercBRange.Size = new System.Drawing.Size(27, 13);
            this.lblStartAtPercBRange.TabIndex = 3;
            this.lblStartAtPercBRange.Text = "(x-x)";
            // 
            // chkStartAtFill
            // 
            this.chkStartAtFill.AutoSize = true;
            this.chkStartAtFill.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkStartAtFill.Location = new System.Drawing.Point(0, 32);
            this.chkStartAtFill.Name = "chkStartAtFill";
            this.chkStartAtFill.Size = new System.Drawing.Size(233, 21);
            this.chkStartAtFill.TabIndex = 4;
            this.chkStartAtFill.Text = "Fill the System before the Gradient";
            this.chkStartAtFill.UseVisualStyleBackColor = true;
            this.chkStartAtFill.CheckedChanged += new System.EventHandler(this.SetDirty_Changed);
            // 
            // pnlGradientSegments
            // 
            this.pnlGradientSegments.Controls.Add(this.dgvGradientSegments);
            this.pnlGradientSegments.Location = new System.Drawing.Point(0, 60);
            this.pnlGradientSegments.Name = "pnlGradientSegments";
            this.pnlGradientSegments.Size = new System.Drawing.Size(309, 130);
            this.pnlGradientSegments.TabIndex = 5;
            // 
            // dgvGradientSegments
            // 
            this.dgvGradientSegments.AllowUserToAddRows = false;
            this.dgvGradientSegments.AllowUserToDeleteRows = false;
            this.dgvGradientSegments.AllowUserToResizeRows = false;
            dataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(247)))), ((int)(((byte)(247)))), ((int)(((byte)(247)))));
            dataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            this.dgvGradientSegments.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1;
            this.dgvGradientSegments.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dgvGradientSegments.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvGradientSegments.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.None;
            this.dgvGradientSegments.BackgroundColor = System.Drawing.Color.White;
            this.dgvGradientSegments.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.dgvGradientSegments.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal;
            this.dgvGradientSegments.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(232)))), ((int)(((byte)(232)))), ((int)(((byte)(232)))));
            dataGridViewCellStyle2.Font = new System.Drawing.Font("Segoe UI Semibold", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvGradientSegments.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle2;
            this.dgvGradientSegments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvGradientSegments.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.dgvColumnIndex,
            this.dgvColumnType,
            this.dgvColumnPercentB,
            this.dgvColumnLength});
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle3.BackColor = System.Drawing.Color.White;
            dataGridViewCellStyle3.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            dataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(217)))), ((int)(((byte)(235)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            this.dgvGradientSegments.DefaultCellStyle = dataGridViewCellStyle3;
            this.dgvGradientSegments.EnableHeadersVisualStyles = false;
            this.dgvGradientSegments.GridColor = System.Drawing.Color.FromArgb(((int)(((byte)(232)))), ((int)(((byte)(232)))), ((int)(((byte)(232)))));
            this.dgvGradientSegments.Location = new System.Drawing.Point(1, 1);
            this.dgvGradientSegments.Name = "dgvGradientSegments";
            this.dgvGradientSegments.RowHeadersVisible = false;
            this.dgvGradientSegments.RowTemplate.Height = 22;
            this.dgvGradientSegments.Size = new System.Drawing.Size(307, 128);
            this.dgvGradientSegments.TabIndex = 0;
            this.dgvGradientSegments.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvGradientSegments_CellValueChanged);
            // 
            // dgvColumnIndex
            // 
            this.dgvColumnIndex.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvColumnIndex.HeaderText = "";
            this.dgvColumnIndex.MinimumWidth = 22;
            this.dgvColumnIndex.Name = "dgvColumnIndex";
            this.dgvColumnIndex.ReadOnly = true;
            this.dgvColumnIndex.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvColumnIndex.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.dgvColumnIndex.Width = 22;
            // 
            // dgvColumnType
            // 
            this.dgvColumnType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dgvColumnType.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing;
            this.dgvColumnType.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.dgvColumnType.HeaderText = "Type";
            this.dgvColumnType.MinimumWidth = 100;
            this.dgvColumnType.Name = "dgvColumnType";
            this.dgvColumnType.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            // 
            // dgvColumnPercentB
            // 
            this.dgvColumnPercentB.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvColumnPercentB.Decimals = 1;
            dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight;
            dataGridViewCellStyle4.Format = "N1";
            this.dgvColumnPercentB.DefaultCellStyle = dataGridViewCellStyle4;
            this.dgvColumnPercentB.ForceRange = true;
            this.dgvColumnPercentB.HeaderText = "%B";
            this.dgvColumnPercentB.MaxValue = 3.402823E+38F;
            this.dgvColumnPercentB.MinimumWidth = 70;
            this.dgvColumnPercentB.MinValue = -3.402823E+38F;
            this.dgvColumnPercentB.Name = "dgvColumnPercentB";
            this.dgvColumnPercentB.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvColumnPercentB.Width = 70;
            // 
            // dgvColumnLength
            // 
            this.dgvColumnLength.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvColumnLength.Decimals = 2;
            dataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight;
            dataGridViewCellStyle5.Format = "N2";
            this.dgvColumnLength.DefaultCellStyle = dataGridViewCellStyle5;
            this.dgvColumnLength.ForceRange = true;
            this.dgvColumnLength.HeaderText = "Length (CV)";
            this.dgvColumnLength.MaxValue = 3.402823E+38F;
            this.dgvColumnLength.MinimumWidth = 90;
            this.dgvColumnLength.MinValue = -3.402823E+38F;
            this.dgvColumnLength.Name = "dgvColumnLength";
            this.dgvColumnLength.Resizable = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvColumnLength.Width = 90;
            // 
            // btnAddSegment
            // 
            this.btnAddSegment.DisplayFocusCues = false;
            this.btnAddSegment.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(117)))), ((int)(((byte)(95)))));
            this.btnAddSegment.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(207)))), ((int)(((byte)(197)))));
            this.btnAddSegment.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(231)))), ((int)(((byte)(226)))));
            this.btnAddSegment.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnAddSegment.Location = new System.Drawing.Point(320, 60);
            this.btnAddSegment.Name = "btnAddSegment";
            this.btnAddSegment.PrimaryButtonStyle = false;
            this.btnAddSegment.Size = new System.Drawing.Size(150, 30);
            this.btnAddSegment.TabIndex = 6;
            this.btnAddSegment.Text = "&Add Segment";
            this.btnAddSegment.UseVisualStyleBackColor = true;
            this.btnAddSegment.Click += new System.EventHandler(this.btnAddSegment_Click);
            // 
            // btnRemoveSegment
            // 
            this.btnRemoveSegment.DisplayFocusCues = false;
            this.btnRemoveSegment.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(117)))), ((int)(((byte)(95)))));
            this.btnRemoveSegment.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(207)))), ((int)(((byte)(197)))));
            this.btnRemoveSegment.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(231)))), ((int)(((byte)(226)))));
            this.btnRemoveSegment.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnRemoveSegment.Location = new System.Drawing.Point(320, 96);
            this.btnRemoveSegment.Name = "btnRemoveSegment";
            this.btnRemoveSegment.PrimaryButtonStyle = false;
            this.btnRemoveSegment.Size = new System.Drawing.Size(150, 30);
            this.btnRemoveSegment.TabIndex = 7;
            this.btnRemoveSegment.Text = "&Remove Segment";
            this.btnRemoveSegment.UseVisualStyleBackColor = true;
            this.btnRemoveSegment.Click += new System.EventHandler(this.btnRemoveSegment_Click);
            // 
            // chkFinalizeGradient
            // 
            this.chkFinalizeGradient.AutoSize = true;
            this.chkFinalizeGradient.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkFinalizeGradient.Location = new System.Drawing.Point(0, 201);
            this.chkFinalizeGradient.Name = "chkFinalizeGradient";
            this.chkFinalizeGradient.Size = new System.Drawing.Size(160, 21);
            this.chkFinalizeGradient.TabIndex = 8;
            this.chkFinalizeGradient.Text = "&Finalize Gradient with";
            this.chkFinalizeGradient.UseVisualStyleBackColor = true;
            this.chkFinalizeGradient.CheckedChanged += new System.EventHandler(this.Redefine_Changed);
            // 
            // txtFinalizeGradientVolume
            // 
            this.txtFinalizeGradientVolume.AcceptsReturn = true;
            this.txtFinalizeGradientVolume.AllowedCharacters = "0123456789-+.";
            this.txtFinalizeGradientVolume.AllowNull = true;
            this.txtFinalizeGradientVolume.CausesValidation = false;
            this.txtFinalizeGradientVolume.Decimals = 2;
            this.txtFinalizeGradientVolume.DefaultValue = 2F;
            this.txtFinalizeGradientVolume.DisableAcceptButtonOnEdit = false;
            this.txtFinalizeGradientVolume.FloatValue = 0F;
            this.txtFinalizeGradientVolume.ForceRange = false;
            this.txtFinalizeGradientVolume.InvertAllowedCharacters = false;
            this.txtFinalizeGradientVolume.IsDirty = false;
            this.txtFinalizeGradientVolume.Location = new System.Drawing.Point(200, 198);
            this.txtFinalizeGradientVolume.MaxLength = 32767;
            this.txtFinalizeGradientVolume.MaxValue = 999999F;
            this.txtFinalizeGradientVolume.MinLength = 1;
            this.txtFinalizeGradientVolume.MinValue = 0F;
            this.txtFinalizeGradientVolume.Name = "txtFinalizeGradientVolume";
            this.txtFinalizeGradientVolume.Padding = new System.Windows.Forms.Padding(1);
            this.txtFinalizeGradientVolume.ParameterName = "Finalize gradient volume";
            this.txtFinalizeGradientVolume.ReadOnly = false;
            this.txtFinalizeGradientVolume.Size = new System.Drawing.Size(60, 26);
            this.txtFinalizeGradientVolume.SuppressTooltipDisplay = false;
            this.txtFinalizeGradientVolume.TabIndex = 9;
            this.txtFinalizeGradientVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtFinalizeGradientVolume.ValidationTooltipText = "Min: 0.0\nMax: 999999.0\nDecimals: 2";
            this.txtFinalizeGradientVolume.Value = 0F;
            this.txtFinalizeGradientVolume.Validated += new System.EventHandler(this.txtFinalizeGradientVolume_Validated);
            // 
            // lblFinalizeGradientVolumeUnit
            // 
            this.lblFinalizeGradientVolumeUnit.AutoSize = true;
            this.lblFinalizeGradientVolumeUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblFinalizeGradientVolumeUnit.Location = new System.Drawing.Point(264, 205);
            this.lblFinalizeGradientVolumeUnit.Name = "lblFinalizeGradientVolumeUnit";
            this.lblFinalizeGradientVolumeUnit.Size = new System.Drawing.Size(19, 13);
            this.lblFinalizeGradientVolumeUnit.TabIndex = 10;
            this.lblFinalizeGradientVolumeUnit.Text = "ml";
            // 
            // lblSeparator2
            // 
            this.lblSeparator2.Location = new System.Drawing.Point(8, 470);
            this.lblSeparator2.Name = "lblSeparator2";
            this.lblSeparator2.Size = new System.Drawing.Size(703, 1);
            this.lblSeparator2.TabIndex = 18;
            // 
            // fractionationControl
            // 
            this.fractionationControl.BackColor = System.Drawing.Color.White;
            this.fractionationControl.FixedFractionationVolume = 0F;
            this.fractionationControl.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.fractionationControl.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            this.fractionationControl.FractionationDestination = "";
            this.fractionationControl.FractionationType = "";
            this.fractionationControl.IgnoreEvents = true;
            this.fractionationControl.LastTube = "";
            this.fractionationControl.Location = new System.Drawing.Point(8, 480);
            this.fractionationControl.MaxFractions = "0";
            this.fractionationControl.MaxPeakFractionationVolume = 0F;
            this.fractionationControl.Name = "fractionationControl";
            this.fractionationControl.PeakFractionationDestination = "";
            this.fractionationControl.PeakFractionationEndLevel = 0F;
            this.fractionationControl.PeakFractionationEndLevelUnit = "mAu";
            this.fractionationControl.PeakFractionationEndSlope = 0F;
            this.fractionationControl.PeakFractionationEndSlopeUnit = "mAu/min";
            this.fractionationControl.PeakFractionationMinPeakWidth = 0F;
            this.fractionationControl.PeakFractionationMinPeakWidthDefault = 0F;
            this.fractionationControl.PeakFractionationStartLevel = 0F;
            this.fractionationControl.PeakFractionationStartLevelUnit = "mAu";
            this.fractionationControl.PeakFractionationStartSlope = 0F;
            this.fractionationControl.PeakFractionationStartSlopeUnit = "mAu/min";
            this.fractionationControl.Size = new System.Drawing.Size(703, 248);
            this.fractionationControl.StartPosition = "";
            this.fractionationControl.TabIndex = 19;
            // 
            // ElutionPropertyControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.lblHeaderInlets);
            this.Controls.Add(this.chkSameInletsAsMain);
            this.Controls.Add(this.lblInletA);
            this.Controls.Add(this.cboInletA);
            this.Controls.Add(this.lblInletB);
            this.Controls.Add(this.cboInletB);
            this.Controls.Add(this.lblHeaderFlowRate);
            this.Controls.Add(this.chkSameFlowRateAsMain);
            this.Controls.Add(this.txtFlowRate);
            this.Controls.Add(this.lblFlowRateUnit);
            this.Controls.Add(this.lblFlowRateRange);
            this.Controls.Add(this.chkUpFlow);
            this.Controls.Add(this.lblSeparator1);
            this.Controls.Add(this.lblHeaderElution);
            this.Controls.Add(this.radIsocratic);
            this.Controls.Add(this.radGradient);
            this.Controls.Add(this.pnlIsocratic);
            this.Controls.Add(this.pnlGradient);
            this.Controls.Add(this.lblSeparator2);
            this.Controls.Add(this.fractionationControl);
            this.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            this.Name = "ElutionPropertyControl";
            this.Size = new System.Drawing.Size(748, 740);
            this.pnlIsocratic.ResumeLayout(false);
            this.pnlIsocratic.PerformLayout();
            this.pnlGradient.ResumeLayout(false);
            this.pnlGradient.PerformLayout();
            this.pnlGradientSegments.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvGradientSegments)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion
        #endregion

        private MimeraLabel lblHeaderFlowRate;
        private MimeraCheckBox chkSameFlowRateAsMain;
        /// <summary>
        /// The designer limits of 0 to 25 with 3 decimals hold only until SetFlowFieldLimits
        /// replaces them.
        /// </summary>
        private MimeraFloatInputBox txtFlowRate;
        private MimeraLabel lblFlowRateUnit;
        private MimeraLabel lblFlowRateRange;
        private MimeraCheckBox chkUpFlow;
        private System.Windows.Forms.ToolTip ttFlowRate;
        private MimeraLabel lblHeaderInlets;
        private MimeraCheckBox chkSameInletsAsMain;
        private MimeraLabel lblInletA;
        /// <summary>
        /// Both inlet boxes are DropDownList combos, so only list items can be selected.
        /// </summary>
        private MimeraReadOnlyComboBox cboInletA;
        private MimeraLabel lblInletB;
        private MimeraReadOnlyComboBox cboInletB;
        private System.Windows.Forms.ToolTip ttInlets;
        private MimeraSeparatorLabel lblSeparator1;
        private MimeraLabel lblHeaderElution;
        private MimeraRadioButton radIsocratic;
        private MimeraRadioButton radGradient;
        private DoubleBufferedPanel pnlIsocratic;
        private MimeraLabel lblIsocraticPercB;
        private MimeraFloatInputBox txtIsocraticPercB;
        private MimeraLabel lblIsocraticPercBUnit;
        private MimeraLabel lblIsocraticPercBRange;
        private MimeraLabel lblIsocraticLength;
        private MimeraFloatInputBox txtIsocraticLength;
        private MimeraLabel lblIsocraticLengthUnit;
        private MimeraLabel lblIsocraticLengthRange;
        private MimeraCheckBox chkFillSystem;
        private MimeraCheckBox chkDelayedFractionation;
        private MimeraFloatInputBox txtDelayFractionation;
        private MimeraLabel lblDelayFractionationUnit;
        private DoubleBufferedPanel pnlGradient;
        private MimeraCheckBox chkStartAtPercB;
        private MimeraFloatInputBox txtStartAtPercB;
        private MimeraLabel lblStartAtPercBUnit;
        private MimeraLabel lblStartAtPercBRange;
        private MimeraCheckBox chkStartAtFill;
        private MimeraBorderPanel pnlGradientSegments;
        /// <summary>
        /// Users cannot add or delete rows directly. Rows change only through the two segment
        /// buttons and UpdateGradientSegmentTable.
        /// </summary>
        private MimeraDataGridView dgvGradientSegments;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvColumnIndex;
        private DataGridViewFlatStyleComboBoxColumn dgvColumnType;
        /// <summary>
        /// The designer limits span the whole float range until
        /// InitPropertiesWithStrategyInformation copies the %B limits.
        /// </summary>
        private DataGridViewFloatInputBoxColumn dgvColumnPercentB;
        /// <summary>
        /// The designer limits span the whole float range until
        /// InitPropertiesWithStrategyInformation sets the end-block limits.
        /// </summary>
        private DataGridViewFloatInputBoxColumn dgvColumnLength;
        private MimeraButton btnAddSegment;
        private MimeraButton btnRemoveSegment;
        private MimeraCheckBox chkFinalizeGradient;
        private MimeraFloatInputBox txtFinalizeGradientVolume;
        private MimeraLabel lblFinalizeGradientVolumeUnit;
        private MimeraSeparatorLabel lblSeparator2;
        /// <summary>
        /// The designer sets IgnoreEvents to true on this control.
        /// </summary>
        private FractionationControl fractionationControl;
    }
}

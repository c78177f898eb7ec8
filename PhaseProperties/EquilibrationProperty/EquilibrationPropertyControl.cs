/*
 * Edits one equilibration phase in a Windows Forms control: flow rate, inlets A and B, %B, fill
 * and wash options, how the phase ends (a fixed volume, or a condition with its thresholds and a
 * maximum volume), and the UV reset box. Settings are parsed from the phase XML in InitSettings,
 * which also keeps a first-load clone as the baseline that UpdateAfterConversion and
 * AdjustFlowRateAfterConversion compare against. Init fills the inlet and condition lists and the
 * box limits from the strategy. UpdateControlProperties then copies the data into the controls,
 * and UpdateDataProperties copies the controls back before ExportPhaseProperties serializes them.
 * When method settings change, UpdateGUIWithNewMethodInformation re-syncs inlets, flow mode and
 * base unit, and may convert the stored volumes. The event handlers write edited values into
 * method variables through the handler and set IsDirty.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using PELMEVEL.Common.Xml;
using System.Collections.Specialized;
using System.ComponentModel;

using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.API.GUI;
using CydaTra.UNICORN.API.GUI.InputControls;

using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;

namespace CydaTra.UNICORN.HIC.PhaseProperties.EquilibrationProperty
{
    /// <summary>
    /// The GUI for the Equilibration phase
    /// </summary>
    public class EquilibrationPropertyControl : PhasePropertyControl, IEquilibrationPropertyControl
    {
        #region Controls

        MimeraLabel lblInletA;
        MimeraReadOnlyComboBox cboInletA;
        MimeraFloatInputBox txtFlowRate;
        MimeraLabel lblFlowRateUnit;
        MimeraReadOnlyComboBox cboInletB;
        MimeraLabel lblInletB;
        MimeraCheckBox chkSameFlowRateAsMain;
        MimeraCheckBox chkSameInletsAsMain;
        MimeraFloatInputBox txtPercentB;
        MimeraLabel lblPercentBUnit;
        MimeraCheckBox chkFillSystem;
        /// <summary>
        /// Parent of the two end-mode radio buttons, the total volume box and
        /// pnlEquilibrateUntilCondition.
        /// </summary>
        DoubleBufferedPanel pnlEquilibrateUntil;
        MimeraRadioButton radEquilibrateUntilCondition;
        MimeraRadioButton radEquilibrateUntilVolume;
        /// <summary>
        /// Holds the condition combo and the five per-input panels. EnableDisableInEquilibration
        /// switches it as a whole, and the inner panels one by one.
        /// </summary>
        DoubleBufferedPanel pnlEquilibrateUntilCondition;
        MimeraReadOnlyComboBox cboEquilibrateUntilConditions;
        MimeraLabel lblCondGreaterThan;
        MimeraLabel lblStabilityTimeUnit;
        MimeraFloatInputBox txtStabilityTime;
        MimeraLabel lblStabilityTime;
        MimeraLabel lblMaxEquilibrationVolumeUnit;
        MimeraFloatInputBox txtMaxEquilibrationVolume;
        MimeraLabel lblMaxEquilibrationVolume;
        MimeraLabel lblAcceptedCondFluctuationUnit;
        MimeraFloatInputBox txtAcceptedCondFluctuation;
        MimeraLabel lblAcceptedCondFluctuation;
        MimeraLabel lblAcceptedUVFluctuationUnit;
        MimeraFloatInputBox txtAcceptedUVFluctuation;
        MimeraLabel lblAcceptedUVFluctuation;
        MimeraFloatInputBox txtAcceptedpHFluctuation;
        MimeraLabel lblAcceptedpHFluctuation;
        DoubleBufferedPanel pnlConductivityGreaterThan;
        MimeraLabel lblCondGreaterThanUnit;
        MimeraFloatInputBox txtCondGreaterThan;
        DoubleBufferedPanel pnlStabilityTime;
        DoubleBufferedPanel pnlMaxEquilibrationVolume;
        DoubleBufferedPanel pnlAcceptedUVFluctuation;
        DoubleBufferedPanel pnlAcceptedpHFluctuation;
        DoubleBufferedPanel pnlAcceptedCondFluctuation;
        #endregion
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Its text, and that of lblMaxEquilibrationVolumeUnit, is set by SetLengthLabels to CV, ml
        /// or min to match the base unit.
        /// </summary>
        MimeraLabel lblTotalEquilibrationVolumeUnit;
        MimeraFloatInputBox txtTotalEquilibrationVolume;
        /// <summary>
        /// The lblRangeOf labels get their text from GetRangeAsString once the box limits are set
        /// in InitPropertiesWithStrategyInformation.
        /// </summary>
        MimeraLabel lblRangeOfCondGreaterThan;
        MimeraLabel lblRangeOfMaxEquilibrationVolume;
        MimeraLabel lblRangeOfStabilityTime;
        MimeraLabel lblRangeOfAcceptedCondFluctuation;
        MimeraLabel lblRangeOfAcceptedUVFluctuation;
        MimeraLabel lblRangeOfAcceptedpHFluctuation;
        MimeraLabel lblFlowRateRange;
        MimeraLabel lblRangeOfPercentB;
        MimeraLabel lblRangeOfTotalEquilibrationVolume;
        /// <summary>
        /// Active only while chkSameFlowRateAsMain is checked, to explain why the flow box is
        /// read-only.
        /// </summary>
        ToolTip ttFlowRate;
        /// <summary>
        /// Active only while chkSameInletsAsMain is checked. UpdateInlets switches it.
        /// </summary>
        ToolTip ttInlets;
        /// <summary>
        /// Shows the inverse of PropertyData.ReEquilibrate in both directions: checked means
        /// ReEquilibrate is false.
        /// </summary>
        MimeraCheckBox chkAutozero;
        /// <summary>
        /// Last buffer preparation status seen. It is set in Init, changed only when the status
        /// differs in UpdateGUIWithNewMethodInformation, and read by UpdateInlets.
        /// </summary>
        bool mIsBufferPrep;
        /// <summary>
        /// True from Init until the first UpdateControlProperties has applied the method settings
        /// units and set the length labels.
        /// </summary>
        bool mNotYetUpdatedWithMethodSettingsUnits;
        MimeraLabel lblHeaderInlets;
		MimeraLabel lblHeaderFlowRate;
		MimeraLabel lblHeaderEquilibrateUntil;
        MimeraSeparatorLabel lblSeparator1;
        MimeraSeparatorLabel lblSeparator2;
        MimeraLabel lblHeaderAutoZero;
        MimeraSeparatorLabel lblSeparator3;
        MimeraLabel lblHeaderWash;
        /// <summary>
        /// Tag on each wash box holds the inlet text shown in its label, either a plain letter or a
        /// selected inlet name. UpdateGUIwithMainInlets compares against it.
        /// </summary>
        MimeraCheckBox chkWashInletA;
        MimeraCheckBox chkWashInletB;
        /// <summary>
        /// Baseline for the conversion checks. It stays null until InitSettings has loaded non-null
        /// settings once.
        /// </summary>
        private EquilibrationPropertyData originalSettings = null;

        /// <summary>
        /// Returns the settings
        /// </summary>
        private EquilibrationPropertyData PropertyData
        {
            // The cast uses "as", so this is null when Settings holds another type. Callers
            // dereference it directly.
            get
            {
                return Settings as EquilibrationPropertyData;
            }
        }

        /// <summary>
        /// Returns the phase handler
        /// </summary>
        private EquilibrationPropertyControlHandler EquilibrationHandler
        {
            // Same pattern for the handler that the constructor passes to the base class.
            get
            {
                return Handler as EquilibrationPropertyControlHandler;
            }
        }

        /// <summary>
        /// Creates a new instance of the EquilibrationPropertyControl class.
        /// </summary>
        public EquilibrationPropertyControl()
			: base(new EquilibrationPropertyControlHandler())
		{
			//
			// Required for Windows Form Designer support
			//
			this.InitializeComponent();

			// Links the handler created in the base constructor call back to this control, after
			// the child controls exist.
			Handler.PropertyControl = this;

            // assigns method to the Validated event
            this.txtAcceptedCondFluctuation.Validated += new EventHandler(this.WhenInputBoxValidated);
            // Only these five boxes use the shared handler. Flow, %B and both volume boxes have
            // their own Validated handlers wired in InitializeComponent.
            this.txtAcceptedUVFluctuation.Validated += new EventHandler(this.WhenInputBoxValidated);
            this.txtAcceptedpHFluctuation.Validated += new EventHandler(this.WhenInputBoxValidated);
            this.txtCondGreaterThan.Validated += new EventHandler(this.WhenInputBoxValidated);
            this.txtStabilityTime.Validated += new EventHandler(this.WhenInputBoxValidated);

            // to make sure the input boxes don't contain values outside their range
            txtAcceptedCondFluctuation.ForceRange = true;
            // The designer leaves ForceRange false on every box. These nine lines turn it on after
            // InitializeComponent has run.
            txtAcceptedpHFluctuation.ForceRange = true;
            txtAcceptedUVFluctuation.ForceRange = true;
            txtCondGreaterThan.ForceRange = true;
            txtFlowRate.ForceRange = true;
            txtMaxEquilibrationVolume.ForceRange = true;
            txtPercentB.ForceRange = true;
            txtStabilityTime.ForceRange = true;
            txtTotalEquilibrationVolume.ForceRange = true;

            // Runs last in the constructor, so the shared fonts and colours replace both the
            // designer values and anything set above.
            SetUserInterfaceProperties();

        }

        /// <summary>
        /// Overrides the designer fonts and colours with the shared definitions. It runs after
        /// InitializeComponent, otherwise the designer values would win.
        /// </summary>
        private void SetUserInterfaceProperties() 
        {
            // Sets the control's own font and the base class title and subtitle fonts.
            this.Font = MimeraFontDefinitions.NormalFont;
            this.TitleFont = MimeraFontDefinitions.TitleFont;
            this.SubtitleFont = MimeraFontDefinitions.TinyFont;

            this.BackColor = MimeraColorDefinitions.ControlBackColor;
            this.ForeColor = MimeraColorDefinitions.ControlForeColor;

            // Section headers use the highlight font.
            lblHeaderFlowRate.Font = MimeraFontDefinitions.NormalHighlightFont;
            lblHeaderInlets.Font = MimeraFontDefinitions.NormalHighlightFont;
            lblHeaderWash.Font = MimeraFontDefinitions.NormalHighlightFont;
            lblHeaderEquilibrateUntil.Font = MimeraFontDefinitions.NormalHighlightFont;
            lblHeaderAutoZero.Font = MimeraFontDefinitions.NormalHighlightFont;

            // Unit and range labels use the tiny font, matching their designer FontType. The pH
            // row has a range label but no unit label.
            lblFlowRateUnit.Font = MimeraFontDefinitions.TinyFont;
            lblFlowRateRange.Font = MimeraFontDefinitions.TinyFont;
            lblPercentBUnit.Font = MimeraFontDefinitions.TinyFont;
            lblRangeOfPercentB.Font = MimeraFontDefinitions.TinyFont;
            lblTotalEquilibrationVolumeUnit.Font = MimeraFontDefinitions.TinyFont;
            lblRangeOfTotalEquilibrationVolume.Font = MimeraFontDefinitions.TinyFont;
            lblCondGreaterThanUnit.Font = MimeraFontDefinitions.TinyFont;
            lblRangeOfCondGreaterThan.Font = MimeraFontDefinitions.TinyFont;
            lblRangeOfAcceptedpHFluctuation.Font = MimeraFontDefinitions.TinyFont;
            lblAcceptedUVFluctuationUnit.Font = MimeraFontDefinitions.TinyFont;
            lblRangeOfAcceptedUVFluctuation.Font = MimeraFontDefinitions.TinyFont;
            lblAcceptedCondFluctuationUnit.Font = MimeraFontDefinitions.TinyFont;
            lblRangeOfAcceptedCondFluctuation.Font = MimeraFontDefinitions.TinyFont;
            lblStabilityTimeUnit.Font = MimeraFontDefinitions.TinyFont;
            lblRangeOfStabilityTime.Font = MimeraFontDefinitions.TinyFont;
            lblMaxEquilibrationVolumeUnit.Font = MimeraFontDefinitions.TinyFont;
            lblRangeOfMaxEquilibrationVolume.Font = MimeraFontDefinitions.TinyFont;
        }

        /// <summary>
        /// Updates the GUI with information from the method editor using the Phase.ValueChanged event.
        /// </summary>
        public override void UpdateGUIWithNewMethodInformation()
        {
            // The base update runs first. The buffer preparation and inlet handling below builds
            // on it.
            base.UpdateGUIWithNewMethodInformation();

            //The API sends a ValueChanged when SetBufferProStatus() is called from outside API-command. So we check against a variable holding the information for the last status, and set the info NeedToSaveInHeaders to true if a change has occured.
            //in this phase the boolean operator is connected with "same inlets as main" and availability of inlet control in GUI.
            if (Handler.PhaseAPI.BufferProStatus)
            {
                // Buffer preparation forces "same inlets" on, and keeps the combo boxes out of
                // read-only mode, in line with UpdateInlets.
                chkSameInletsAsMain.Checked = true;
                cboInletA.ReadOnly = false;
                cboInletB.ReadOnly = false;
            }
            else
            {
                // Outside buffer preparation, read-only state follows the checkbox, and the main
                // inlets are copied when it is checked.
                UpdateInlets();
            }

            // The inlet controls stay disabled for as long as buffer preparation is active.
            chkSameInletsAsMain.Enabled = !Handler.PhaseAPI.BufferProStatus;
            cboInletA.Enabled = !Handler.PhaseAPI.BufferProStatus;
            cboInletB.Enabled = !Handler.PhaseAPI.BufferProStatus;
            lblInletA.Enabled = !Handler.PhaseAPI.BufferProStatus;
            lblInletB.Enabled = !Handler.PhaseAPI.BufferProStatus;

            // Copies the main flow again, since a method settings change may have changed it.
            if (chkSameFlowRateAsMain.Checked)
            {
                UpdateGUIwithMainFlowRate();
            }

            // May change the flow mode and limits, and may convert the stored volumes to a new
            // base unit, which reloads every control through UpdateControlProperties.
            UseUnitsFromMethodSettingsPhase();

			// mIsBufferPrep keeps the last status seen. The API raises ValueChanged for other
			// reasons too, so the inlet check is sent only when the status has really changed.
			if (Handler.PhaseAPI.BufferProStatus != mIsBufferPrep)
			{
				mIsBufferPrep = Handler.PhaseAPI.BufferProStatus;
				// The stored status is updated before DefineMethodPhase, so a nested ValueChanged
				// from that call finds no difference.
				DefineMethodPhase(EventToSend.CheckInlet, true);
			}
        }

        /// <summary>
        /// Called after Unicorn have coverted the method
        /// </summary>
        public void UpdateAfterConversion()
        {
            // With the main flow in use, units are synchronised before the flow is copied, so the
            // copied value lands in the right unit and range.
            if (PropertyData.UseSameFlowRate)
            {
                UseUnitsFromMethodSettingsPhase();
                chkSameFlowRateAsMain.Checked = true;
                UpdateGUIwithMainFlowRate();
            }
            else
            {
                // The phase has its own flow, so the value from before conversion is restored or
                // clamped to the box limits.
                AdjustFlowRateAfterConversion();
            }
            // Pushes the adjusted UI values back into the settings before the change report is
            // made.
            UpdateDataProperties();
            // The same CheckInlet event is sent from UpdateGUIWithNewMethodInformation when the
            // buffer preparation status changes.
            DefineMethodPhase(EventToSend.CheckInlet, true);

            // Changes are reported only when there are some. The first line is the phase name.
            List<string> changes = ((EquilibrationPropertyData)Settings).GetChangeDescription(originalSettings);
            // Compares the updated settings with the clone kept on first load.
            if (changes.Count > 0)
            {
                changes.Insert(0, Handler.PhaseName);
                // The list passed on starts with the phase name, followed by one entry per change.
                Handler.PhaseAPI.WriteConvertChanges(changes);
            }
        }

        /// <summary>
        /// Restores the flow from before conversion into the box text. Example: with box limits 0
        /// to 25, an original of 10 is shown as 10 formatted to the box's Decimals, and an original
        /// of 30 becomes the MaxValue 25. When the original already equals the box value, nothing
        /// is written.
        /// </summary>
        private void AdjustFlowRateAfterConversion()
        {
            // After a conversion the box limits may be narrower. The old flow is put back when it
            // is within them, and clamped to the nearer limit when it is outside.
            if (originalSettings.FlowRate != txtFlowRate.Value)
            {
                //Adjust flow to be within valid range after conversion
                if (originalSettings.FlowRate <= txtFlowRate.MaxValue && originalSettings.FlowRate >= txtFlowRate.MinValue)
                {
                    // FormatValue formats the number with the box's current Decimals, so the text
                    // matches what the box shows after validation.
                    txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue(originalSettings.FlowRate, txtFlowRate.Decimals, true);
                }
                else
                {
                    // Only one of these two branches can apply, since the value is already known
                    // to be outside the limits.
                    if (originalSettings.FlowRate > txtFlowRate.MaxValue)
                    {
                        txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue(txtFlowRate.MaxValue, txtFlowRate.Decimals, true);
                    }
                    else if (originalSettings.FlowRate < txtFlowRate.MinValue)
                    {
                        txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue(txtFlowRate.MinValue, txtFlowRate.Decimals, true);
                    }
                }
            }
        }

        #region Handler functions to override && API Property Control
        /// <summary>
        /// Initializes the UI with the information from the strategy and callBack will return synchronously.
        /// </summary>
        /// <param name="callBack">Implementing the IUNICORNPhaseAPI interface, this is the UNICORN callback to the Method Editor.</param>
        protected override void Init(IUNICORNPhaseAPI callBack)
        {
            // Makes sure the first UpdateControlProperties applies the method settings units.
            mNotYetUpdatedWithMethodSettingsUnits = true;

            // Starting value for the status-change check in UpdateGUIWithNewMethodInformation.
            mIsBufferPrep = Handler.PhaseAPI.BufferProStatus;

            // Runs before the strategy lists are read and before the hasUVSecond flag on the
            // handler is checked below.
            EquilibrationHandler.IncludedComponents();

            // Fills the inlet and condition lists. UpdateControlProperties selects items only when
            // these lists are non-empty.
            InitPropertiesWithStrategyInformation();

            // If this is a completely new method and there is a UV cell on Channel 2,
            // the phase is marked as changed.
            if (Handler.PhaseAPI.IsANewMethod)
            {
                // Applies only to new methods. A loaded method with a second UV channel is not
                // marked.
                if (EquilibrationHandler.hasUVSecond)
                {
                    try
                    {
                        // Any exception from setting IsDirty goes to the handler instead of ending
                        // Init.
                        IsDirty = true;
                    }
                    catch (Exception exp)
                    {
                        Handler.HandleException(exp);
                    }
                }
            }
        }

        /// <summary>
        /// Get the settings from the xml and check if the settings are OK
        /// </summary>
        protected override void InitSettings(PhasePropertyXmlDocument phaseProperties)
        {

            // A null document leaves Settings and the baseline as they were.
            if (phaseProperties != null)
            {
                // The settings type is resolved from this assembly.
                Settings = SerializationUtilities.LoadSettings(phaseProperties,
                                                               Assembly.GetExecutingAssembly());

                if (Settings == null)
                {
                    // Note:
                    // This will never happen SerializationUtilities.LoadSettings
                    // will check the root node name

                    throw new APIArgumentException();
                }
                else if (originalSettings == null)
                {
                    // Cloned only on the first load. The clone is the baseline
                    // UpdateAfterConversion compares against, so later loads must not replace it.
                    originalSettings = (EquilibrationPropertyData)Settings.Clone();
                }
            }
        }

        /// <summary>
        /// Create default settings when no settings exists
        /// </summary>
        protected override PhasePropertyControlSettings CreateDefaultSettings()
        {
            // A fresh data object, used when there is no stored XML.
            return new EquilibrationPropertyData();
        }

        /// <summary>
        /// Save the settings to an xml
        /// </summary>
        protected override PhasePropertyXmlDocument ExportPhaseProperties()
        {
            // Serializes whatever PropertyData holds. Values still only in the controls are left
            // out unless UpdateDataProperties has run.
            return SerializationUtilities.SaveSettings(PropertyData);
        }
         // <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // components owns the two ToolTips created in InitializeComponent.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Update the UI with data from PropertyData
        /// Here we need to continously try/catch in a different fashion than 
        /// lower level methods since should Update the GUI when a UV cell error appears.
        /// </summary>
        protected override void UpdateControlProperties()
        {
            // Any exception while filling the controls is passed to the handler, and the remaining
            // steps are skipped.
            try
            {
                // Layout stays suspended while all controls are filled, and is resumed before the
                // units step and the message box.
                this.SuspendLayout();
                // Set when either volume had to be clamped, so at most one message is shown for
                // both.
                bool updateGUIForMaxEquilibrationVolume = false;

                // The box shows the opposite of ReEquilibrate.
                chkAutozero.Checked = !PropertyData.ReEquilibrate;

                // The checkbox is set before the flow branch below, which reads it to choose
                // between the main flow and the stored flow.
                if (PropertyData.UseSameFlowRate)
                {
                    chkSameFlowRateAsMain.Checked = true;
                }
                else
                {
                    chkSameFlowRateAsMain.Checked = false;
                }

                // The stored flow may have been saved in the other flow mode, linear or
                // volumetric. It is converted and re-tagged so FlowRate and
                // PropertyDataUsesLinearFlowRate always agree with UseLinearFlow.
                if (PropertyData.PropertyDataUsesLinearFlowRate != UseLinearFlow)
                {
                    // Example: a flow stored as linear while the phase now uses volumetric flow is
                    // passed through GetFlowFromLinearFlow, and the reverse case through
                    // GetLinearFlow.
                    if (PropertyData.PropertyDataUsesLinearFlowRate)
                    {
                        PropertyData.FlowRate = Handler.PhaseAPI.GetFlowFromLinearFlow(PropertyData.FlowRate);
                    }
                    else
                    {
                        PropertyData.FlowRate = Handler.PhaseAPI.GetLinearFlow(PropertyData.FlowRate);
                    }

                    PropertyData.PropertyDataUsesLinearFlowRate = UseLinearFlow;
                }

                if (chkSameFlowRateAsMain.Checked)
                {
                    UpdateGUIwithMainFlowRate();
                }
                else
                {
                    // Writes the stored flow into the box. The check below detects when the box
                    // did not keep it exactly.
                    txtFlowRate.Value = PropertyData.FlowRate;
                    // With ForceRange set, the box can refuse or alter a value outside its current
                    // limits. In that case the text is taken from the method variable's readable
                    // value instead.
                    if (txtFlowRate.FloatValue != PropertyData.FlowRate)
                    {
                        // Convert.ToSingle parses with the current culture and throws on text it
                        // cannot read. The catch below then handles it.
                        float flow = Convert.ToSingle(EquilibrationHandler.GetMethodParameterReadableValue("Flow rate (Equilibration)", true));
                        txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue(flow, txtFlowRate.Decimals, true);
                    }
                }

                // While following the main flow, the box shows the main value and can't be edited.
                txtFlowRate.ReadOnly = chkSameFlowRateAsMain.Checked;

                // An empty stored inlet selects the first list entry. A non-empty one is set by
                // text.
                if (cboInletA.Items.Count > 0)
                {
                    if (String.IsNullOrEmpty(PropertyData.InletA))
                    {
                        cboInletA.SelectedIndex = 0;
                    }
                    else
                    {
                        cboInletA.Text = PropertyData.InletA;
                    }
                }

                // Same rule for inlet B.
                if (cboInletB.Items.Count > 0)
                {
                    if (String.IsNullOrEmpty(PropertyData.InletB))
                    {
                        cboInletB.SelectedIndex = 0;
                    }
                    else
                    {
                        cboInletB.Text = PropertyData.InletB;
                    }
                }

                // The checkbox is set before UpdateInlets, which may replace the selections above
                // with the main inlets when it is checked.
                chkSameInletsAsMain.Checked = PropertyData.UseSameInlets;
                UpdateInlets();

                // Sets the stored %B on the box.
                txtPercentB.FloatValue = PropertyData.PercB;

                chkFillSystem.Checked = PropertyData.Fill;

                chkWashInletA.Checked = PropertyData.WashInletA;
                chkWashInletB.Checked = PropertyData.WashInletB;

                // Both radios are set explicitly, so exactly one is checked whatever their
                // previous state.
                radEquilibrateUntilVolume.Checked = PropertyData.FixedVolumeEquilibration;
                radEquilibrateUntilCondition.Checked = !PropertyData.FixedVolumeEquilibration;

                // A value converted into a smaller unit can exceed the box maximum. It is clamped
                // to the maximum and flagged, so the message is shown once, after layout resumes.
                if (PropertyData.FixedEquilibrationVolume <= txtTotalEquilibrationVolume.MaxValue)
                {
                    // Example: after Init the box maximum is 999999, so a stored 1500000 takes the
                    // else branch, shows 999999 and sets the flag.
                    txtTotalEquilibrationVolume.FloatValue = PropertyData.FixedEquilibrationVolume;
                }
                else
                {
                    txtTotalEquilibrationVolume.FloatValue = txtTotalEquilibrationVolume.MaxValue;
                    updateGUIForMaxEquilibrationVolume = true;
                }

                // An empty stored condition also falls back to index 0, which after sorting is
                // "Conductivity greater than".
                if (cboEquilibrateUntilConditions.Items.Count > 0)
                {
                    if (String.IsNullOrEmpty(PropertyData.ConditionalEquilibration))
                    {
                        cboEquilibrateUntilConditions.SelectedIndex = 0;
                    }
                    else
                    {
                        // A stored condition may be missing from the list, for example a pH
                        // condition when the strategy has no pH sensor. The first sorted entry is
                        // then selected.
                        if (cboEquilibrateUntilConditions.Items.Contains(PropertyData.ConditionalEquilibration))
                        {
                            cboEquilibrateUntilConditions.Text = PropertyData.ConditionalEquilibration;
                        }
                        else
                        {
                            cboEquilibrateUntilConditions.SelectedIndex = 0;
                        }
                    }
                }

                // These five values are written without a clamp. ForceRange on each box decides
                // what the box keeps.
                txtCondGreaterThan.FloatValue = PropertyData.ConductivityTreshold;
                txtStabilityTime.FloatValue = PropertyData.StabilityTime;
                txtAcceptedpHFluctuation.FloatValue = PropertyData.PHFluctuation;
                txtAcceptedUVFluctuation.FloatValue = PropertyData.UVFluctuation;
                txtAcceptedCondFluctuation.FloatValue = PropertyData.ConductivityFluctuation;
                if (PropertyData.MaxEquilibrationVolume <= txtTotalEquilibrationVolume.MaxValue)
                {
                    // The stored maximum volume fits and is shown as it is.
                    txtMaxEquilibrationVolume.FloatValue = PropertyData.MaxEquilibrationVolume;
                }
                else
                {
                    // Clamped to the box's own maximum, and the same message flag is set.
                    txtMaxEquilibrationVolume.FloatValue = txtMaxEquilibrationVolume.MaxValue;
                    updateGUIForMaxEquilibrationVolume = true;
                }

                // Disable/enable input boxes depentent on what's checked etc
                EnableDisableInEquilibration();

                // External operations, allows draw.
                this.ResumeLayout();

                // Runs once per Init, after the first fill. The method settings units are not
                // applied before values exist to convert.
                if (mNotYetUpdatedWithMethodSettingsUnits)
                {
                    // Runs only on the first fill after Init. If units differ, this call converts
                    // and calls UpdateControlProperties again, with the flag still true.
                    UseUnitsFromMethodSettingsPhase();
                    // Cleared after the units call, so the nested reload also applies units but
                    // finds them already equal.
                    mNotYetUpdatedWithMethodSettingsUnits = false;
                    // The length labels follow the stored base unit. UpdateGUIWithNewBaseUnit also
                    // sets them when a conversion happens.
                    SetLengthLabels(PropertyData.BaseUnit);
                }


                // Shown only after ResumeLayout, so the panel is drawn before the modal box blocks
                // the thread.
                if (updateGUIForMaxEquilibrationVolume == true)
                {
                    
                    // Title is the phase title shown in the message, so the user can see which
                    // phase was adjusted.
                    MessageBox.Show(string.Format("The phase {0} had one or more parameter values that were higher than the maximum allowed value in the new base unit. These values have been adjusted to the maximum allowed value", this.Title), "Method Editor", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);  
                }
            }
            catch (Exception exp)
            {
                // Exceptions are reported through the handler, not rethrown.
                Handler.HandleException(exp);
            }

        }


        /// <summary>
        /// Update/validate data from UI into PropertyData
        /// </summary>
        protected override void UpdateDataProperties()
        {
            // Copies every control back into PropertyData. Exceptions are reported through the
            // handler, and fields after the failing one are not copied.
            try
            {
                // The box means "reset the UV monitor", which is the opposite of ReEquilibrate.
                PropertyData.ReEquilibrate = (chkAutozero.Checked == false);
                
                // The main-flow choice is stored as a flag. The flow value below is still taken
                // from the box text.
                PropertyData.UseSameFlowRate = chkSameFlowRateAsMain.Checked;
                // The flow mode is stored with the value, so a later load can convert it if the
                // mode differs.
                PropertyData.PropertyDataUsesLinearFlowRate = UseLinearFlow;

                // Reused by each TryParse below. Its value matters only when TryParse returns
                // true.
                float uiValue;

                // Text that can't be parsed, such as an empty box, leaves the stored value
                // unchanged. The same applies to each numeric field below.
                if (Single.TryParse(txtFlowRate.Text, out uiValue))
                {
                    // Example: text "12.5" stores 12.5 when the current culture uses a dot
                    // decimal, because Single.TryParse uses the current culture's format.
                    PropertyData.FlowRate = uiValue;
                }

                // Inlet names are stored as the combo text, which may be empty when nothing is
                // selected.
                PropertyData.InletA = cboInletA.Text;
                PropertyData.InletB = cboInletB.Text;
                PropertyData.UseSameInlets = chkSameInletsAsMain.Checked;

                // Unparsable text leaves the stored %B as it was.
                if (Single.TryParse(txtPercentB.Text, out uiValue))
                {
                    PropertyData.PercB = uiValue;
                }

                // The fill and wash flags are copied straight from their checkboxes.
                PropertyData.Fill = chkFillSystem.Checked;
                PropertyData.WashInletA = chkWashInletA.Checked;
                PropertyData.WashInletB = chkWashInletB.Checked;
                // Only the volume radio is read. The condition mode is stored as this flag being
                // false.
                PropertyData.FixedVolumeEquilibration = radEquilibrateUntilVolume.Checked;

                // Unparsable text leaves the stored fixed volume as it was.
                if (Single.TryParse(txtTotalEquilibrationVolume.Text, out uiValue))
                {
                    PropertyData.FixedEquilibrationVolume = uiValue;
                }

                // Stored as the visible condition text. UpdateControlProperties later looks it up
                // in the list by that text.
                PropertyData.ConditionalEquilibration = cboEquilibrateUntilConditions.Text;

                // The conductivity threshold is stored from its box under the same parse rule.
                if (Single.TryParse(txtCondGreaterThan.Text, out uiValue))
                {
                    PropertyData.ConductivityTreshold = uiValue;
                }

                // The stability time is stored under the same parse rule.
                if (Single.TryParse(txtStabilityTime.Text, out uiValue))
                {
                    PropertyData.StabilityTime = uiValue;
                }

                // The pH fluctuation is stored even when the strategy offers no pH conditions.
                if (Single.TryParse(txtAcceptedpHFluctuation.Text, out uiValue))
                {
                    PropertyData.PHFluctuation = uiValue;
                }

                // The UV fluctuation is stored under the same parse rule.
                if (Single.TryParse(txtAcceptedUVFluctuation.Text, out uiValue))
                {
                    PropertyData.UVFluctuation = uiValue;
                }

                // The conductivity fluctuation is stored under the same parse rule.
                if (Single.TryParse(txtAcceptedCondFluctuation.Text, out uiValue))
                {
                    PropertyData.ConductivityFluctuation = uiValue;
                }

                // The maximum volume is stored whichever end mode is chosen.
                if (Single.TryParse(txtMaxEquilibrationVolume.Text, out uiValue))
                {
                    PropertyData.MaxEquilibrationVolume = uiValue;
                }

            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }

        }

        #endregion
        #region Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.pnlEquilibrateUntil = new CydaTra.UNICORN.API.GUI.DoubleBufferedPanel();
            this.lblRangeOfTotalEquilibrationVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblHeaderEquilibrateUntil = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblTotalEquilibrationVolumeUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtTotalEquilibrationVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.pnlEquilibrateUntilCondition = new CydaTra.UNICORN.API.GUI.DoubleBufferedPanel();
            this.pnlMaxEquilibrationVolume = new CydaTra.UNICORN.API.GUI.DoubleBufferedPanel();
            this.lblRangeOfMaxEquilibrationVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblMaxEquilibrationVolumeUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtMaxEquilibrationVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.lblMaxEquilibrationVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.pnlStabilityTime = new CydaTra.UNICORN.API.GUI.DoubleBufferedPanel();
            this.lblRangeOfStabilityTime = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtStabilityTime = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.lblStabilityTimeUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblStabilityTime = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.pnlAcceptedCondFluctuation = new CydaTra.UNICORN.API.GUI.DoubleBufferedPanel();
            this.lblRangeOfAcceptedCondFluctuation = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblAcceptedCondFluctuationUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtAcceptedCondFluctuation = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.lblAcceptedCondFluctuation = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.pnlAcceptedUVFluctuation = new CydaTra.UNICORN.API.GUI.DoubleBufferedPanel();
            this.lblRangeOfAcceptedUVFluctuation = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblAcceptedUVFluctuationUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtAcceptedUVFluctuation = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.lblAcceptedUVFluctuation = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.pnlAcceptedpHFluctuation = new CydaTra.UNICORN.API.GUI.DoubleBufferedPanel();
            this.lblRangeOfAcceptedpHFluctuation = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtAcceptedpHFluctuation = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.lblAcceptedpHFluctuation = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.pnlConductivityGreaterThan = new CydaTra.UNICORN.API.GUI.DoubleBufferedPanel();
            this.lblRangeOfCondGreaterThan = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblCondGreaterThanUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtCondGreaterThan = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.lblCondGreaterThan = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.cboEquilibrateUntilConditions = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
            this.radEquilibrateUntilCondition = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton();
            this.radEquilibrateUntilVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton();
            this.ttFlowRate = new System.Windows.Forms.ToolTip(this.components);
            this.txtFlowRate = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.ttInlets = new System.Windows.Forms.ToolTip(this.components);
            this.cboInletB = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
            this.cboInletA = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
            this.lblHeaderAutoZero = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblSeparator2 = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraSeparatorLabel();
            this.lblSeparator1 = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraSeparatorLabel();
            this.lblHeaderInlets = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblHeaderFlowRate = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.chkAutozero = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.lblRangeOfPercentB = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblFlowRateRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.chkFillSystem = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.lblPercentBUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtPercentB = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.chkSameInletsAsMain = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.chkSameFlowRateAsMain = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.lblInletB = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblFlowRateUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblInletA = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblSeparator3 = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraSeparatorLabel();
            this.lblHeaderWash = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.chkWashInletA = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.chkWashInletB = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.pnlEquilibrateUntil.SuspendLayout();
            this.pnlEquilibrateUntilCondition.SuspendLayout();
            this.pnlMaxEquilibrationVolume.SuspendLayout();
            this.pnlStabilityTime.SuspendLayout();
            this.pnlAcceptedCondFluctuation.SuspendLayout();
            this.pnlAcceptedUVFluctuation.SuspendLayout();
            this.pnlAcceptedpHFluctuation.SuspendLayout();
            this.pnlConductivityGreaterThan.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlEquilibrateUntil
            // 
            this.pnlEquilibrateUntil.Controls.Add(this.lblRangeOfTotalEquilibrationVolume);
            this.pnlEquilibrateUntil.Controls.Add(this.lblHeaderEquilibrateUntil);
            this.pnlEquilibrateUntil.Controls.Add(this.lblTotalEquilibrationVolumeUnit);
            this.pnlEquilibrateUntil.Controls.Add(this.txtTotalEquilibrationVolume);
            this.pnlEquilibrateUntil.Controls.Add(this.pnlEquilibrateUntilCondition);
            this.pnlEquilibrateUntil.Controls.Add(this.radEquilibrateUntilCondition);
            this.pnlEquilibrateUntil.Controls.Add(this.radEquilibrateUntilVolume);
            this.pnlEquilibrateUntil.Location = new System.Drawing.Point(8, 312);
            this.pnlEquilibrateUntil.Name = "pnlEquilibrateUntil";
            this.pnlEquilibrateUntil.Size = new System.Drawing.Size(455, 317);
            this.pnlEquilibrateUntil.TabIndex = 20;
            // 
            // lblRangeOfTotalEquilibrationVolume
            // 
            this.lblRangeOfTotalEquilibrationVolume.AutoSize = true;
            this.lblRangeOfTotalEquilibrationVolume.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblRangeOfTotalEquilibrationVolume.Location = new System.Drawing.Point(297, 31);
            this.lblRangeOfTotalEquilibrationVolume.Name = "lblRangeOfTotalEquilibrationVolume";
            this.lblRangeOfTotalEquilibrationVolume.Size = new System.Drawing.Size(27, 13);
            this.lblRangeOfTotalEquilibrationVolume.TabIndex = 5;
            this.lblRangeOfTotalEquilibrationVolume.Text = "(x-x)";
            this.lblRangeOfTotalEquilibrationVolume.Visible = false;
            // 
            // lblHeaderEquilibrateUntil
            // 
            this.lblHeaderEquilibrateUntil.AutoSize = true;
            this.lblHeaderEquilibrateUntil.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.RegularHighlight;
            this.lblHeaderEquilibrateUntil.Location = new System.Drawing.Point(-2, 0);
            this.lblHeaderEquilibrateUntil.Name = "lblHeaderEquilibrateUntil";
            this.lblHeaderEquilibrateUntil.Size = new System.Drawing.Size(109, 17);
            this.lblHeaderEquilibrateUntil.TabIndex = 0;
            this.lblHeaderEquilibrateUntil.Text = "Equilibrate Until";
            // 
            // lblTotalEquilibrationVolumeUnit
            // 
            this.lblTotalEquilibrationVolumeUnit.AutoSize = true;
            this.lblTotalEquilibrationVolumeUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblTotalEquilibrationVolumeUnit.Location = new System.Drawing.Point(270, 31);
            this.lblTotalEquilibrationVolumeUnit.Name = "lblTotalEquilibrationVolumeUnit";
            this.lblTotalEquilibrationVolumeUnit.Size = new System.Drawing.Size(21, 13);
            this.lblTotalEquilibrationVolumeUnit.TabIndex = 4;
            this.lblTotalEquilibrationVolumeUnit.Text = "CV";
            // 
            // txtTotalEquilibrationVolume
            // 
            this.txtTotalEquilibrationVolume.AcceptsReturn = false;
            this.txtTotalEquilibrationVolume.AllowedCharacters = "0123456789-+.";
            this.txtTotalEquilibrationVolume.AllowNull = true;
            this.txtTotalEquilibrationVolume.CausesValidation = false;
            this.txtTotalEquilibrationVolume.Decimals = 2;
            this.txtTotalEquilibrationVolume.DefaultValue = 5F;
            this.txtTotalEquilibrationVolume.DisableAcceptButtonOnEdit = false;
            this.txtTotalEquilibrationVolume.FloatValue = 0F;
            this.txtTotalEquilibrationVolume.ForceRange = false;
            this.txtTotalEquilibrationVolume.InvertAllowedCharacters = false;
            this.txtTotalEquilibrationVolume.IsDirty = false;
            this.txtTotalEquilibrationVolume.Location = new System.Drawing.Point(204, 24);
            this.txtTotalEquilibrationVolume.MaxLength = 32767;
            this.txtTotalEquilibrationVolume.MaxValue = 10000F;
            this.txtTotalEquilibrationVolume.MinLength = 1;
            this.txtTotalEquilibrationVolume.MinValue = 0F;
            this.txtTotalEquilibrationVolume.Name = "txtTotalEquilibrationVolume";
            this.txtTotalEquilibrationVolume.Padding = new System.Windows.Forms.Padding(1);
            this.txtTotalEquilibrationVolume.ParameterName = "Total equilibration volume";
            this.txtTotalEquilibrationVolume.ReadOnly = false;
            this.txtTotalEquilibrationVolume.Size = new System.Drawing.Size(60, 26);
            this.txtTotalEquilibrationVolume.SuppressTooltipDisplay = false;
            this.txtTotalEquilibrationVolume.TabIndex = 3;
            this.txtTotalEquilibrationVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtTotalEquilibrationVolume.ValidationTooltipText = "[0,00 - 10000,00]\nDecimals: 2";
            this.txtTotalEquilibrationVolume.Value = 0F;
            this.txtTotalEquilibrationVolume.Validated += new System.EventHandler(this.txtTotalEquilibrationVolume_Validated);
            // 
            // pnlEquilibrateUntilCondition
            // 
            this.pnlEquilibrateUntilCondition.Controls.Add(this.pnlMaxEquilibrationVolume);
            this.pnlEquilibrateUntilCondition.Controls.Add(this.pnlStabilityTime);
            this.pnlEquilibrateUntilCondition.Controls.Add(this.pnlAcceptedCondFluctuation);
            this.pnlEquilibrateUntilCondition.Controls.Add(this.pnlAcceptedUVFluctuation);
            this.pnlEquilibrateUntilCondition.Controls.Add(this.pnlAcceptedpHFluctuation);
            this.pnlEquilibrateUntilCondition.Controls.Add(this.pnlConductivityGreaterThan);
            this.pnlEquilibrateUntilCondition.Controls.Add(this.cboEquilibrateUntilConditions);
            this.pnlEquilibrateUntilCondition.Location = new System.Drawing.Point(0, 87);
            this.pnlEquilibrateUntilCondition.Name = "pnlEquilibrateUntilCondition";
            this.pnlEquilibrateUntilCondition.Size = new System.Drawing.Size(426, 230);
            this.pnlEquilibrateUntilCondition.TabIndex = 6;
            // 
            // pnlMaxEquilibrationVolume
            // 
            this.pnlMaxEquilibrationVolume.Controls.Add(this.lblRangeOfMaxEquilibrationVolume);
            this.pnlMaxEquilibrationVolume.Controls.Add(this.lblMaxEquilibrationVolumeUnit);
            this.pnlMaxEquilibrationVolume.Controls.Add(this.txtMaxEquilibrationVolume);
            this.pnlMaxEquilibrationVolume.Controls.Add(this.lblMaxEquilibrationVolume);
            this.pnlMaxEquilibrationVolume.Location = new System.Drawing.Point(0, 204);
            this.pnlMaxEquilibrationVolume.Name = "pnlMaxEquilibrationVolume";
            this.pnlMaxEquilibrationVolume.Size = new System.Drawing.Size(423, 26);
            this.pnlMaxEquilibrationVolume.TabIndex = 6;
            // 
            // lblRangeOfMaxEquilibrationVolume
            // 
            this.lblRangeOfMaxEquilibrationVolume.AutoSize = true;
            this.lblRangeOfMaxEquilibrationVolume.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblRangeOfMaxEquilibrationVolume.Location = new System.Drawing.Point(297, 7);
            this.lblRangeOfMaxEquilibrationVolume.Name = "lblRangeOfMaxEquilibrationVolume";
            this.lblRangeOfMaxEquilibrationVolume.Size = new System.Drawing.Size(27, 13);
            this.lblRangeOfMaxEquilibrationVolume.TabIndex = 3;
            this.lblRangeOfMaxEquilibrationVolume.Text = "(x-x)";
            this.lblRangeOfMaxEquilibrationVolume.Visible = false;
            // 
            // lblMaxEquilibrationVolumeUnit
            // 
            this.lblMaxEquilibrationVolumeUnit.AutoSize = true;
            this.lblMaxEquilibrationVolumeUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblMaxEquilibrationVolumeUnit.Location = new System.Drawing.Point(270, 7);
            this.lblMaxEquilibrationVolumeUnit.Name = "lblMaxEquilibrationVolumeUnit";
            this.lblMaxEquilibrationVolumeUnit.Size = new System.Drawing.Size(21, 13);
            this.lblMaxEquilibrationVolumeUnit.TabIndex = 2;
            this.lblMaxEquilibrationVolumeUnit.Text = "CV";
            // 
            // txtMaxEquilibrationVolume
            // 
            this.txtMaxEquilibrationVolume.AcceptsReturn = false;
            this.txtMaxEquilibrationVolume.AllowedCharacters = "0123456789-+.";
            this.txtMaxEquilibrationVolume.AllowNull = true;
            this.txtMaxEquilibrationVolume.CausesValidation = false;
            this.txtMaxEquilibrationVolume.Decimals = 2;
            this.txtMaxEquilibrationVolume.DefaultValue = 0F;
            this.txtMaxEquilibrationVolume.DisableAcceptButtonOnEdit = false;
            this.txtMaxEquilibrationVolume.FloatValue = 0F;
            this.txtMaxEquilibrationVolume.ForceRange = false;
            this.txtMaxEquilibrationVolume.InvertAllowedCharacters = false;
            this.txtMaxEquilibrationVolume.IsDirty = false;
            this.txtMaxEquilibrationVolume.Location = new System.Drawing.Point(204, 0);
            this.txtMaxEquilibrationVolume.MaxLength = 32767;
            this.txtMaxEquilibrationVolume.MaxValue = 1000F;
            this.txtMaxEquilibrationVolume.MinLength = 1;
            this.txtMaxEquilibrationVolume.MinValue = 0F;
            this.txtMaxEquilibrationVolume.Name = "txtMaxEquilibrationVolume";
            this.txtMaxEquilibrationVolume.Padding = new System.Windows.Forms.Padding(1);
            this.txtMaxEquilibrationVolume.ParameterName = "Maximum equilibration volume";
            this.txtMaxEquilibrationVolume.ReadOnly = false;
            this.txtMaxEquilibrationVolume.Size = new System.Drawing.Size(60, 26);
            this.txtMaxEquilibrationVolume.SuppressTooltipDisplay = false;
            this.txtMaxEquilibrationVolume.TabIndex = 1;
            this.txtMaxEquilibrationVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtMaxEquilibrationVolume.ValidationTooltipText = "[0,00 - 1000,00]\nDecimals: 2";
            this.txtMaxEquilibrationVolume.Value = 0F;
            this.txtMaxEquilibrationVolume.Validated += new System.EventHandler(this.txtMaxEquilibrationVolume_Validated);
            this.txtMaxEquilibrationVolume.Validating += new System.ComponentModel.CancelEventHandler(this.txtMaxEquilibrationVolume_Validating);
            // 
            // lblMaxEquilibrationVolume
            // 
            this.lblMaxEquilibrationVolume.AutoSize = true;
            this.lblMaxEquilibrationVolume.Location = new System.Drawing.Point(-2, 4);
            this.lblMaxEquilibrationVolume.Name = "lblMaxEquilibrationVolume";
            this.lblMaxEquilibrationVolume.Size = new System.Drawing.Size(189, 17);
            this.lblMaxEquilibrationVolume.TabIndex = 0;
            this.lblMaxEquilibrationVolume.Text = "Maximum Equilibration Volume";
            // 
            // pnlStabilityTime
            // 
            this.pnlStabilityTime.Controls.Add(this.lblRangeOfStabilityTime);
            this.pnlStabilityTime.Controls.Add(this.txtStabilityTime);
            this.pnlStabilityTime.Controls.Add(this.lblStabilityTimeUnit);
            this.pnlStabilityTime.Controls.Add(this.lblStabilityTime);
            this.pnlStabilityTime.Location = new System.Drawing.Point(0, 170);
            this.pnlStabilityTime.Name = "pnlStabilityTime";
            this.pnlStabilityTime.Size = new System.Drawing.Size(423, 26);
            this.pnlStabilityTime.TabIndex = 5;
            // 
            // lblRangeOfStabilityTime
            // 
            this.lblRangeOfStabilityTime.AutoSize = true;
            this.lblRangeOfStabilityTime.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblRangeOfStabilityTime.Location = new System.Drawing.Point(302, 7);
            this.lblRangeOfStabilityTime.Name = "lblRangeOfStabilityTime";
            this.lblRangeOfStabilityTime.Size = new System.Drawing.Size(27, 13);
            this.lblRangeOfStabilityTime.TabIndex = 3;
            this.lblRangeOfStabilityTime.Text = "(x-x)";
            // 
            // txtStabilityTime
            // 
            this.txtStabilityTime.AcceptsReturn = false;
            this.txtStabilityTime.AllowedCharacters = "0123456789-+.";
            this.txtStabilityTime.AllowNull = true;
            this.txtStabilityTime.CausesValidation = false;
            this.txtStabilityTime.Decimals = 2;
            this.txtStabilityTime.DefaultValue = 0F;
            this.txtStabilityTime.DisableAcceptButtonOnEdit = false;
            this.txtStabilityTime.FloatValue = 0F;
            this.txtStabilityTime.ForceRange = false;
            this.txtStabilityTime.InvertAllowedCharacters = false;
            this.txtStabilityTime.IsDirty = false;
            this.txtStabilityTime.Location = new System.Drawing.Point(204, 0);
            this.txtStabilityTime.MaxLength = 32767;
            this.txtStabilityTime.MaxValue = 100F;
            this.txtStabilityTime.MinLength = 1;
            this.txtStabilityTime.MinValue = 0F;
            this.txtStabilityTime.Name = "txtStabilityTime";
            this.txtStabilityTime.Padding = new System.Windows.Forms.Padding(1);
            this.txtStabilityTime.ParameterName = "Stability time (Signal stable for)";
            this.txtStabilityTime.ReadOnly = false;
            this.txtStabilityTime.Size = new System.Drawing.Size(60, 26);
            this.txtStabilityTime.SuppressTooltipDisplay = false;
            this.txtStabilityTime.TabIndex = 1;
            this.txtStabilityTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtStabilityTime.ValidationTooltipText = "[0,00 - 100,00]\nDecimals: 2";
            this.txtStabilityTime.Value = 0F;
            // 
            // lblStabilityTimeUnit
            // 
            this.lblStabilityTimeUnit.AutoSize = true;
            this.lblStabilityTimeUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblStabilityTimeUnit.Location = new System.Drawing.Point(270, 7);
            this.lblStabilityTimeUnit.Name = "lblStabilityTimeUnit";
            this.lblStabilityTimeUnit.Size = new System.Drawing.Size(26, 13);
            this.lblStabilityTimeUnit.TabIndex = 2;
            this.lblStabilityTimeUnit.Text = "min";
            // 
            // lblStabilityTime
            // 
            this.lblStabilityTime.AutoSize = true;
            this.lblStabilityTime.Location = new System.Drawing.Point(-2, 4);
            this.lblStabilityTime.Name = "lblStabilityTime";
            this.lblStabilityTime.Size = new System.Drawing.Size(104, 17);
            this.lblStabilityTime.TabIndex = 0;
            this.lblStabilityTime.Text = "Signal Stable for";
            // 
            // pnlAcceptedCondFluctuation
            // 
            this.pnlAcceptedCondFluctuation.Controls.Add(this.lblRangeOfAcceptedCondFluctuation);
            this.pnlAcceptedCondFluctuation.Controls.Add(this.lblAcceptedCondFluctuationUnit);
            this.pnlAcceptedCondFluctuation.Controls.Add(this.txtAcceptedCondFluctuation);
            this.pnlAcceptedCondFluctuation.Controls.Add(this.lblAcceptedCondFluctuation);
            this.pnlAcceptedCondFluctuation.Location = new System.Drawing.Point(0, 136);
            this.pnlAcceptedCondFluctuation.Name = "pnlAcceptedCondFluctuation";
            this.pnlAcceptedCondFluctuation.Size = new System.Drawing.Size(423, 26);
            this.pnlAcceptedCondFluctuation.TabIndex = 4;
            // 
            // lblRangeOfAcceptedCondFluctuation
            // 
            this.lblRangeOfAcceptedCondFluctuation.AutoSize = true;
            this.lblRangeOfAcceptedCondFluctuation.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblRangeOfAcceptedCondFluctuation.Location = new System.Drawing.Point(316, 7);
            this.lblRangeOfAcceptedCondFluctuation.Name = "lblRangeOfAcceptedCondFluctuation";
            this.lblRangeOfAcceptedCondFluctuation.Size = new System.Drawing.Size(27, 13);
            this.lblRangeOfAcceptedCondFluctuation.TabIndex = 3;
            this.lblRangeOfAcceptedCondFluctuation.Text = "(x-x)";
            // 
            // lblAcceptedCondFluctuationUnit
            // 
            this.lblAcceptedCondFluctuationUnit.AutoSize = true;
            this.lblAcceptedCondFluctuationUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblAcceptedCondFluctuationUnit.Location = new System.Drawing.Point(270, 7);
            this.lblAcceptedCondFluctuationUnit.Name = "lblAcceptedCondFluctuationUnit";
            this.lblAcceptedCondFluctuationUnit.Size = new System.Drawing.Size(40, 13);
            this.lblAcceptedCondFluctuationUnit.TabIndex = 2;
            this.lblAcceptedCondFluctuationUnit.Text = "mS/cm";
            // 
            // txtAcceptedCondFluctuation
            // 
            this.txtAcceptedCondFluctuation.AcceptsReturn = false;
            this.txtAcceptedCondFluctuation.AllowedCharacters = "0123456789-+.";
            this.txtAcceptedCondFluctuation.AllowNull = true;
            this.txtAcceptedCondFluctuation.CausesValidation = false;
            this.txtAcceptedCondFluctuation.Decimals = 2;
            this.txtAcceptedCondFluctuation.DefaultValue = 0F;
            this.txtAcceptedCondFluctuation.DisableAcceptButtonOnEdit = false;
            this.txtAcceptedCondFluctuation.FloatValue = 0F;
            this.txtAcceptedCondFluctuation.ForceRange = false;
            this.txtAcceptedCondFluctuation.InvertAllowedCharacters = false;
            this.txtAcceptedCondFluctuation.IsDirty = false;
            this.txtAcceptedCondFluctuation.Location = new System.Drawing.Point(204, 0);
            this.txtAcceptedCondFluctuation.MaxLength = 32767;
            this.txtAcceptedCondFluctuation.MaxValue = 100F;
            this.txtAcceptedCondFluctuation.MinLength = 1;
            this.txtAcceptedCondFluctuation.MinValue = 0F;
            this.txtAcceptedCondFluctuation.Name = "txtAcceptedCondFluctuation";
            this.txtAcceptedCondFluctuation.Padding = new System.Windows.Forms.Padding(1);
            this.txtAcceptedCondFluctuation.ParameterName = "Accepted conductivity fluctuation";
            this.txtAcceptedCondFluctuation.ReadOnly = false;
            this.txtAcceptedCondFluctuation.Size = new System.Drawing.Size(60, 26);
            this.txtAcceptedCondFluctuation.SuppressTooltipDisplay = false;
            this.txtAcceptedCondFluctuation.TabIndex = 1;
            this.txtAcceptedCondFluctuation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtAcceptedCondFluctuation.ValidationTooltipText = "[0,00 - 100,00]\nDecimals: 2";
            this.txtAcceptedCondFluctuation.Value = 0F;
            this.txtAcceptedCondFluctuation.Validating += new System.ComponentModel.CancelEventHandler(this.txtAcceptedCondFluctuation_Validating);
            // 
            // lblAcceptedCondFluctuation
            // 
            this.lblAcceptedCondFluctuation.AutoSize = true;
            this.lblAcceptedCondFluctuation.Location = new System.Drawing.Point(-2, 4);
            this.lblAcceptedCondFluctuation.Name = "lblAcceptedCondFluctuation";
            this.lblAcceptedCondFluctuation.Size = new System.Drawing.Size(202, 17);
            this.lblAcceptedCondFluctuation.TabIndex = 0;
            this.lblAcceptedCondFluctuation.Text = "Accepted Conductivity Fluctuation";
            // 
            // pnlAcceptedUVFluctuation
            // 
            this.pnlAcceptedUVFluctuation.Controls.Add(this.lblRangeOfAcceptedUVFluctuation);
            this.pnlAcceptedUVFluctuation.Controls.Add(this.lblAcceptedUVFluctuationUnit);
            this.pnlAcceptedUVFluctuation.Controls.Add(this.txtAcceptedUVFluctuation);
            this.pnlAcceptedUVFluctuation.Controls.Add(this.lblAcceptedUVFluctuation);
            this.pnlAcceptedUVFluctuation.Location = new System.Drawing.Point(0, 102);
            this.pnlAcceptedUVFluctuation.Name = "pnlAcceptedUVFluctuation";
            this.pnlAcceptedUVFluctuation.Size = new System.Drawing.Size(423, 26);
            this.pnlAcceptedUVFluctuation.TabIndex = 3;
            // 
            // lblRangeOfAcceptedUVFluctuation
            // 
            this.lblRangeOfAcceptedUVFluctuation.AutoSize = true;
            this.lblRangeOfAcceptedUVFluctuation.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblRangeOfAcceptedUVFluctuation.Location = new System.Drawing.Point(307, 7);
            this.lblRangeOfAcceptedUVFluctuation.Name = "lblRangeOfAcceptedUVFluctuation";
            this.lblRangeOfAcceptedUVFluctuation.Size = new System.Drawing.Size(27, 13);
            this.lblRangeOfAcceptedUVFluctuation.TabIndex = 3;
            this.lblRangeOfAcceptedUVFluctuation.Text = "(x-x)";
            // 
            // lblAcceptedUVFluctuationUnit
            // 
            this.lblAcceptedUVFluctuationUnit.AutoSize = true;
            this.lblAcceptedUVFluctuationUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblAcceptedUVFluctuationUnit.Location = new System.Drawing.Point(270, 7);
            this.lblAcceptedUVFluctuationUnit.Name = "lblAcceptedUVFluctuationUnit";
            this.lblAcceptedUVFluctuationUnit.Size = new System.Drawing.Size(31, 13);
            this.lblAcceptedUVFluctuationUnit.TabIndex = 2;
            this.lblAcceptedUVFluctuationUnit.Text = "mAU";
            // 
            // txtAcceptedUVFluctuation
            // 
            this.txtAcceptedUVFluctuation.AcceptsReturn = false;
            this.txtAcceptedUVFluctuation.AllowedCharacters = "0123456789-+.";
            this.txtAcceptedUVFluctuation.AllowNull = true;
            this.txtAcceptedUVFluctuation.CausesValidation = false;
            this.txtAcceptedUVFluctuation.Decimals = 2;
            this.txtAcceptedUVFluctuation.DefaultValue = 0F;
            this.txtAcceptedUVFluctuation.DisableAcceptButtonOnEdit = false;
            this.txtAcceptedUVFluctuation.FloatValue = 0F;
            this.txtAcceptedUVFluctuation.ForceRange = false;
            this.txtAcceptedUVFluctuation.InvertAllowedCharacters = false;
            this.txtAcceptedUVFluctuation.IsDirty = false;
            this.txtAcceptedUVFluctuation.Location = new System.Drawing.Point(204, 0);
            this.txtAcceptedUVFluctuation.MaxLength = 32767;
            this.txtAcceptedUVFluctuation.MaxValue = 100F;
            this.txtAcceptedUVFluctuation.MinLength = 1;
            this.txtAcceptedUVFluctuation.MinValue = 0F;
            this.txtAcceptedUVFluctuation.Name = "txtAcceptedUVFluctuation";
            this.txtAcceptedUVFluctuation.Padding = new System.Windows.Forms.Padding(1);
            this.txtAcceptedUVFluctuation.ParameterName = "Accepted UV fluctuation";
            this.txtAcceptedUVFluctuation.ReadOnly = false;
            this.txtAcceptedUVFluctuation.Size = new System.Drawing.Size(60, 26);
            this.txtAcceptedUVFluctuation.SuppressTooltipDisplay = false;
            this.txtAcceptedUVFluctuation.TabIndex = 1;
            this.txtAcceptedUVFluctuation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtAcceptedUVFluctuation.ValidationTooltipText = "[0,00 - 100,00]\nDecimals: 2";
            this.txtAcceptedUVFluctuation.Value = 0F;
            // 
            // lblAcceptedUVFluctuation
            // 
            this.lblAcceptedUVFluctuation.AutoSize = true;
            this.lblAcceptedUVFluctuation.Location = new System.Drawing.Point(-2, 4);
            this.lblAcceptedUVFluctuation.Name = "lblAcceptedUVFluctuation";
            this.lblAcceptedUVFluctuation.Size = new System.Drawing.Size(149, 17);
            this.lblAcceptedUVFluctuation.TabIndex = 0;
            this.lblAcceptedUVFluctuation.Text = "Accepted UV Fluctuation";
            // 
            // pnlAcceptedpHFluctuation
            // 
            this.pnlAcceptedpHFluctuation.Controls.Add(this.lblRangeOfAcceptedpHFluctuation);
            this.pnlAcceptedpHFluctuation.Controls.Add(this.txtAcceptedpHFluctuation);
            this.pnlAcceptedpHFluctuation.Controls.Add(this.lblAcceptedpHFluctuation);
            this.pnlAcceptedpHFluctuation.Location = new System.Drawing.Point(0, 68);
            this.pnlAcceptedpHFluctuation.Name = "pnlAcceptedpHFluctuation";
            this.pnlAcceptedpHFluctuation.Size = new System.Drawing.Size(423, 26);
            this.pnlAcceptedpHFluctuation.TabIndex = 2;
            // 
            // lblRangeOfAcceptedpHFluctuation
            // 
            this.lblRangeOfAcceptedpHFluctuation.AutoSize = true;
            this.lblRangeOfAcceptedpHFluctuation.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblRangeOfAcceptedpHFluctuation.Location = new System.Drawing.Point(270, 7);
            this.lblRangeOfAcceptedpHFluctuation.Name = "lblRangeOfAcceptedpHFluctuation";
            this.lblRangeOfAcceptedpHFluctuation.Size = new System.Drawing.Size(35, 13);
            this.lblRangeOfAcceptedpHFluctuation.TabIndex = 2;
            this.lblRangeOfAcceptedpHFluctuation.Text = "(0-14)";
            // 
            // txtAcceptedpHFluctuation
            // 
            this.txtAcceptedpHFluctuation.AcceptsReturn = false;
            this.txtAcceptedpHFluctuation.AllowedCharacters = "0123456789-+.";
            this.txtAcceptedpHFluctuation.AllowNull = true;
            this.txtAcceptedpHFluctuation.CausesValidation = false;
            this.txtAcceptedpHFluctuation.Decimals = 2;
            this.txtAcceptedpHFluctuation.DefaultValue = 0F;
            this.txtAcceptedpHFluctuation.DisableAcceptButtonOnEdit = false;
            this.txtAcceptedpHFluctuation.FloatValue = 0F;
            this.txtAcceptedpHFluctuation.ForceRange = false;
            this.txtAcceptedpHFluctuation.InvertAllowedCharacters = false;
            this.txtAcceptedpHFluctuation.IsDirty = false;
            this.txtAcceptedpHFluctuation.Location = new System.Drawing.Point(204, 0);
            this.txtAcceptedpHFluctuation.MaxLength = 32767;
            this.txtAcceptedpHFluctuation.MaxValue = 14F;
            this.txtAcceptedpHFluctuation.MinLength = 1;
            this.txtAcceptedpHFluctuation.MinValue = 0F;
            this.txtAcceptedpHFluctuation.Name = "txtAcceptedpHFluctuation";
            this.txtAcceptedpHFluctuation.Padding = new System.Windows.Forms.Padding(1);
            this.txtAcceptedpHFluctuation.ParameterName = "Accepted pH fluctuation";
            this.txtAcceptedpHFluctuation.ReadOnly = false;
            this.txtAcceptedpHFluctuation.Size = new System.Drawing.Size(60, 26);
            this.txtAcceptedpHFluctuation.SuppressTooltipDisplay = false;
            this.txtAcceptedpHFluctuation.TabIndex = 1;
            this.txtAcceptedpHFluctuation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtAcceptedpHFluctuation.ValidationTooltipText = "[0,00 - 14,00]\nDecimals: 2";
            this.txtAcceptedpHFluctuation.Value = 0F;
            this.txtAcceptedpHFluctuation.Validating += new System.ComponentModel.CancelEventHandler(this.txtAcceptedpHFluctuation_Validating);
            // 
            // lblAcceptedpHFluctuation
            // 
            this.lblAcceptedpHFluctuation.AutoSize = true;
            this.lblAcceptedpHFluctuation.Location = new System.Drawing.Point(-2, 4);
            this.lblAcceptedpHFluctuation.Name = "lblAcceptedpHFluctuation";
            this.lblAcceptedpHFluctuation.Size = new System.Drawing.Size(149, 17);
            this.lblAcceptedpHFluctuation.TabIndex = 0;
            this.lblAcceptedpHFluctuation.Text = "Accepted pH Fluctuation";
            // 
            // pnlConductivityGreaterThan
            // 
            this.pnlConductivityGreaterThan.Controls.Add(this.lblRangeOfCondGreaterThan);
            this.pnlConductivityGreaterThan.Controls.Add(this.lblCondGreaterThanUnit);
            this.pnlConductivityGreaterThan.Controls.Add(this.txtCondGreaterThan);
            this.pnlConductivityGreaterThan.Controls.Add(this.lblCondGreaterThan);
            this.pnlConductivityGreaterThan.Location = new System.Drawing.Point(0, 34);
            this.pnlConductivityGreaterThan.Name = "pnlConductivityGreaterThan";
            this.pnlConductivityGreaterThan.Size = new System.Drawing.Size(423, 26);
            this.pnlConductivityGreaterThan.TabIndex = 1;
            // 
            // lblRangeOfCondGreaterThan
            // 
            this.lblRangeOfCondGreaterThan.AutoSize = true;
            this.lblRangeOfCondGreaterThan.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblRangeOfCondGreaterThan.Location = new System.Drawing.Point(316, 7);
            this.lblRangeOfCondGreaterThan.Name = "lblRangeOfCondGreaterThan";
            this.lblRangeOfCondGreaterThan.Size = new System.Drawing.Size(27, 13);
            this.lblRangeOfCondGreaterThan.TabIndex = 3;
            this.lblRangeOfCondGreaterThan.Text = "(x-x)";
            // 
            // lblCondGreaterThanUnit
            // 
            this.lblCondGreaterThanUnit.AutoSize = true;
            this.lblCondGreaterThanUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblCondGreaterThanUnit.Location = new System.Drawing.Point(270, 7);
            this.lblCondGreaterThanUnit.Name = "lblCondGreaterThanUnit";
            this.lblCondGreaterThanUnit.Size = new System.Drawing.Size(40, 13);
            this.lblCondGreaterThanUnit.TabIndex = 2;
            this.lblCondGreaterThanUnit.Text = "mS/cm";
            // 
            // txtCondGreaterThan
            // 
            this.txtCondGreaterThan.AcceptsReturn = false;
            this.txtCondGreaterThan.AllowedCharacters = "0123456789-+.";
            this.txtCondGreaterThan.AllowNull = true;
            this.txtCondGreaterThan.CausesValidation = false;
            this.txtCondGreaterThan.Decimals = 2;
            this.txtCondGreaterThan.DefaultValue = 0F;
            this.txtCondGreaterThan.DisableAcceptButtonOnEdit = false;
            this.txtCondGreaterThan.FloatValue = 0F;
            this.txtCondGreaterThan.ForceRange = false;
            this.txtCondGreaterThan.InvertAllowedCharacters = false;
            this.txtCondGreaterThan.IsDirty = false;
            this.txtCondGreaterThan.Location = new System.Drawing.Point(204, 0);
            this.txtCondGreaterThan.MaxLength = 32767;
            this.txtCondGreaterThan.MaxValue = 100F;
            this.txtCondGreaterThan.MinLength = 1;
            this.txtCondGreaterThan.MinValue = 0F;
            this.txtCondGreaterThan.Name = "txtCondGreaterThan";
            this.txtCondGreaterThan.Padding = new System.Windows.Forms.Padding(1);
            this.txtCondGreaterThan.ParameterName = "Conductivity threshold (conductivity greater/less than)";
            this.txtCondGreaterThan.ReadOnly = false;
            this.txtCondGreaterThan.Size = new System.Drawing.Size(60, 26);
            this.txtCondGreaterThan.SuppressTooltipDisplay = false;
            this.txtCondGreaterThan.TabIndex = 1;
            this.txtCondGreaterThan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtCondGreaterThan.ValidationTooltipText = "[0,00 - 100,00]\nDecimals: 2";
            this.txtCondGreaterThan.Value = 0F;
            // 
            // lblCondGreaterThan
            // 
            this.lblCondGreaterThan.AutoSize = true;
            this.lblCondGreaterThan.Location = new System.Drawing.Point(-2, 4);
            this.lblCondGreaterThan.Name = "lblCondGreaterThan";
            this.lblCondGreaterThan.Size = new System.Drawing.Size(158, 17);
            this.lblCondGreaterThan.TabIndex = 0;
            this.lblCondGreaterThan.Text = "Conductivity Greater Than";
            // 
            // cboEquilibrateUntilConditions
            // 
            this.cboEquilibrateUntilConditions.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboEquilibrateUntilConditions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboEquilibrateUntilConditions.FormattingEnabled = true;
            this.cboEquilibrateUntilConditions.Location = new System.Drawing.Point(0, 0);
            this.cboEquilibrateUntilConditions.Name = "cboEquilibrateUntilConditions";
            this.cboEquilibrateUntilConditions.Size = new System.Drawing.Size(365, 26);
            this.cboEquilibrateUntilConditions.TabIndex = 0;
            this.cboEquilibrateUntilConditions.SelectedIndexChanged += new System.EventHandler(this.cboEquilibrateUntilConditions_SelectedIndexChanged);
            // 
            // radEquilibrateUntilCondition
            // 
            this.radEquilibrateUntilCondition.AutoSize = true;
            this.radEquilibrateUntilCondition.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radEquilibrateUntilCondition.Location = new System.Drawing.Point(0, 58);
            this.radEquilibrateUntilCondition.Name = "radEquilibrateUntilCondition";
            this.radEquilibrateUntilCondition.Size = new System.Drawing.Size(203, 21);
            this.radEquilibrateUntilCondition.TabIndex = 2;
            this.radEquilibrateUntilCondition.TabStop = true;
            this.radEquilibrateUntilCondition.Text = "The following condition is met";
            this.radEquilibrateUntilCondition.UseVisualStyleBackColor = true;
            this.radEquilibrateUntilCondition.CheckedChanged += new System.EventHandler(this.radEquilibrateUntilCondition_CheckedChanged);
            // 
            // radEquilibrateUntilVolume
            // 
            this.radEquilibrateUntilVolume.AutoSize = true;
            this.radEquilibrateUntilVolume.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radEquilibrateUntilVolume.Location = new System.Drawing.Point(0, 26);
            this.radEquilibrateUntilVolume.Name = "radEquilibrateUntilVolume";
            this.radEquilibrateUntilVolume.Size = new System.Drawing.Size(139, 21);
            this.radEquilibrateUntilVolume.TabIndex = 1;
            this.radEquilibrateUntilVolume.TabStop = true;
            this.radEquilibrateUntilVolume.Text = "The total Volume is";
            this.radEquilibrateUntilVolume.UseVisualStyleBackColor = true;
            this.radEquilibrateUntilVolume.CheckedChanged += new System.EventHandler(this.radEquilibrateUntilVolume_CheckedChanged);
            // 
            // ttFlowRate
            // 
            this.ttFlowRate.AutoPopDelay = 13000;
            this.ttFlowRate.InitialDelay = 500;
            this.ttFlowRate.ReshowDelay = 100;
            this.ttFlowRate.ToolTipTitle = "Disabled flow rate";
            // 
            // txtFlowRate
            // 
            this.txtFlowRate.AcceptsReturn = false;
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
            this.ttFlowRate.SetToolTip(this.txtFlowRate, "The flow rate is currently set to the same value as in method settings. To set a " +
                    "different flow rate for this phase, click the check box above.");
            this.txtFlowRate.ValidationTooltipText = "[0,000 - 25,000]\nDecimals: 3";
            this.txtFlowRate.Value = 0F;
            this.txtFlowRate.Validated += new System.EventHandler(this.txtFlowRate_Validated);
            // 
            // ttInlets
            // 
            this.ttInlets.AutoPopDelay = 13000;
            this.ttInlets.InitialDelay = 500;
            this.ttInlets.ReshowDelay = 100;
            this.ttInlets.ShowAlways = true;
            this.ttInlets.ToolTipTitle = "Disabled inlets";
            // 
            // cboInletB
            // 
            this.cboInletB.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboInletB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboInletB.FormattingEnabled = true;
            this.cboInletB.Location = new System.Drawing.Point(365, 132);
            this.cboInletB.Name = "cboInletB";
            this.cboInletB.Size = new System.Drawing.Size(113, 26);
            this.cboInletB.TabIndex = 10;
            this.ttInlets.SetToolTip(this.cboInletB, "The inlets are currently set to the same as in method settings. To set different " +
                    "inlets for this phase, click the check box above.");
            this.cboInletB.SelectedIndexChanged += new System.EventHandler(this.cboInletB_SelectedIndexChanged);
            // 
            // cboInletA
            // 
            this.cboInletA.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboInletA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboInletA.FormattingEnabled = true;
            this.cboInletA.Location = new System.Drawing.Point(365, 98);
            this.cboInletA.Name = "cboInletA";
            this.cboInletA.Size = new System.Drawing.Size(113, 26);
            this.cboInletA.TabIndex = 8;
            this.ttInlets.SetToolTip(this.cboInletA, "The inlets are currently set to the same as in method settings. To set different " +
                    "inlets for this phase, click the check box above.");
            this.cboInletA.SelectedIndexChanged += new System.EventHandler(this.cboInletA_SelectedIndexChanged);
            // 
            // lblHeaderAutoZero
            // 
            this.lblHeaderAutoZero.AutoSize = true;
            this.lblHeaderAutoZero.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.RegularHighlight;
            this.lblHeaderAutoZero.Location = new System.Drawing.Point(6, 654);
            this.lblHeaderAutoZero.Name = "lblHeaderAutoZero";
            this.lblHeaderAutoZero.Size = new System.Drawing.Size(117, 17);
            this.lblHeaderAutoZero.TabIndex = 22;
            this.lblHeaderAutoZero.Text = "Reset UV Monitor";
            // 
            // lblSeparator2
            // 
            this.lblSeparator2.Location = new System.Drawing.Point(8, 645);
            this.lblSeparator2.Name = "lblSeparator2";
            this.lblSeparator2.Size = new System.Drawing.Size(668, 1);
            this.lblSeparator2.TabIndex = 21;
            // 
            // lblSeparator1
            // 
            this.lblSeparator1.Location = new System.Drawing.Point(8, 203);
            this.lblSeparator1.Name = "lblSeparator1";
            this.lblSeparator1.Size = new System.Drawing.Size(668, 1);
            this.lblSeparator1.TabIndex = 15;
            // 
            // lblHeaderInlets
            // 
            this.lblHeaderInlets.AutoSize = true;
            this.lblHeaderInlets.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.RegularHighlight;
            this.lblHeaderInlets.Location = new System.Drawing.Point(308, 46);
            this.lblHeaderInlets.Name = "lblHeaderInlets";
            this.lblHeaderInlets.Size = new System.Drawing.Size(42, 17);
            this.lblHeaderInlets.TabIndex = 5;
            this.lblHeaderInlets.Text = "Inlets";
            // 
            // lblHeaderFlowRate
            // 
            this.lblHeaderFlowRate.AutoSize = true;
            this.lblHeaderFlowRate.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.RegularHighlight;
            this.lblHeaderFlowRate.Location = new System.Drawing.Point(6, 46);
            this.lblHeaderFlowRate.Name = "lblHeaderFlowRate";
            this.lblHeaderFlowRate.Size = new System.Drawing.Size(68, 17);
            this.lblHeaderFlowRate.TabIndex = 0;
            this.lblHeaderFlowRate.Text = "Flow Rate";
            // 
            // chkAutozero
            // 
            this.chkAutozero.AutoSize = true;
            this.chkAutozero.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkAutozero.Location = new System.Drawing.Point(8, 679);
            this.chkAutozero.Name = "chkAutozero";
            this.chkAutozero.Size = new System.Drawing.Size(516, 21);
            this.chkAutozero.TabIndex = 23;
            this.chkAutozero.Text = "Reset UV Monitor (recommended if the equilibration occurs before the purification" +
                ").";
            this.chkAutozero.UseVisualStyleBackColor = true;
            this.chkAutozero.CheckedChanged += new System.EventHandler(this.chkAutozero_CheckedChanged);
            // 
            // lblRangeOfPercentB
            // 
            this.lblRangeOfPercentB.AutoSize = true;
            this.lblRangeOfPercentB.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblRangeOfPercentB.Location = new System.Drawing.Point(571, 138);
            this.lblRangeOfPercentB.Name = "lblRangeOfPercentB";
            this.lblRangeOfPercentB.Size = new System.Drawing.Size(27, 13);
            this.lblRangeOfPercentB.TabIndex = 13;
            this.lblRangeOfPercentB.Text = "(x-x)";
            // 
            // lblFlowRateRange
            // 
            this.lblFlowRateRange.AutoSize = true;
            this.lblFlowRateRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblFlowRateRange.Location = new System.Drawing.Point(124, 105);
            this.lblFlowRateRange.Name = "lblFlowRateRange";
            this.lblFlowRateRange.Size = new System.Drawing.Size(27, 13);
            this.lblFlowRateRange.TabIndex = 4;
            this.lblFlowRateRange.Text = "(x-x)";
            // 
            // chkFillSystem
            // 
            this.chkFillSystem.AutoSize = true;
            this.chkFillSystem.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkFillSystem.Location = new System.Drawing.Point(310, 166);
            this.chkFillSystem.Name = "chkFillSystem";
            this.chkFillSystem.Size = new System.Drawing.Size(248, 21);
            this.chkFillSystem.TabIndex = 14;
            this.chkFillSystem.Text = "Fill the System with the Selected Buffer";
            this.chkFillSystem.UseVisualStyleBackColor = true;
            this.chkFillSystem.CheckedChanged += new System.EventHandler(this.chkFillSystem_CheckedChanged);
            // 
            // lblPercentBUnit
            // 
            this.lblPercentBUnit.AutoSize = true;
            this.lblPercentBUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblPercentBUnit.Location = new System.Drawing.Point(541, 139);
            this.lblPercentBUnit.Name = "lblPercentBUnit";
            this.lblPercentBUnit.Size = new System.Drawing.Size(25, 13);
            this.lblPercentBUnit.TabIndex = 12;
            this.lblPercentBUnit.Text = "% B";
            // 
            // txtPercentB
            // 
            this.txtPercentB.AcceptsReturn = false;
            this.txtPercentB.AllowedCharacters = "0123456789-+.";
            this.txtPercentB.AllowNull = true;
            this.txtPercentB.CausesValidation = false;
            this.txtPercentB.Decimals = 2;
            this.txtPercentB.DefaultValue = 0F;
            this.txtPercentB.DisableAcceptButtonOnEdit = false;
            this.txtPercentB.FloatValue = 0F;
            this.txtPercentB.ForceRange = false;
            this.txtPercentB.InvertAllowedCharacters = false;
            this.txtPercentB.IsDirty = false;
            this.txtPercentB.Location = new System.Drawing.Point(484, 132);
            this.txtPercentB.MaxLength = 32767;
            this.txtPercentB.MaxValue = 100F;
            this.txtPercentB.MinLength = 1;
            this.txtPercentB.MinValue = 0F;
            this.txtPercentB.Name = "txtPercentB";
            this.txtPercentB.Padding = new System.Windows.Forms.Padding(1);
            this.txtPercentB.ParameterName = "%B";
            this.txtPercentB.ReadOnly = false;
            this.txtPercentB.Size = new System.Drawing.Size(48, 26);
            this.txtPercentB.SuppressTooltipDisplay = false;
            this.txtPercentB.TabIndex = 11;
            this.txtPercentB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtPercentB.ValidationTooltipText = "[0,00 - 100,00]\nDecimals: 2";
            this.txtPercentB.Value = 0F;
            this.txtPercentB.Validated += new System.EventHandler(this.txtPercentB_Validated);
            // 
            // chkSameInletsAsMain
            // 
            this.chkSameInletsAsMain.AutoSize = true;
            this.chkSameInletsAsMain.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkSameInletsAsMain.Location = new System.Drawing.Point(310, 69);
            this.chkSameInletsAsMain.Name = "chkSameInletsAsMain";
            this.chkSameInletsAsMain.Size = new System.Drawing.Size(256, 21);
            this.chkSameInletsAsMain.TabIndex = 6;
            this.chkSameInletsAsMain.Text = "Use the same &Inlets as Method Settings";
            this.chkSameInletsAsMain.UseVisualStyleBackColor = true;
            this.chkSameInletsAsMain.CheckedChanged += new System.EventHandler(this.chkSameInletsAsMain_CheckedChanged);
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
            // lblInletB
            // 
            this.lblInletB.AutoSize = true;
            this.lblInletB.Location = new System.Drawing.Point(308, 136);
            this.lblInletB.Name = "lblInletB";
            this.lblInletB.Size = new System.Drawing.Size(43, 17);
            this.lblInletB.TabIndex = 9;
            this.lblInletB.Text = "Inlet B";
            // 
            // lblFlowRateUnit
            // 
            this.lblFlowRateUnit.AutoSize = true;
            this.lblFlowRateUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblFlowRateUnit.Location = new System.Drawing.Point(72, 105);
            this.lblFlowRateUnit.Name = "lblFlowRateUnit";
            this.lblFlowRateUnit.Size = new System.Drawing.Size(42, 13);
            this.lblFlowRateUnit.TabIndex = 3;
            this.lblFlowRateUnit.Text = "ml/min";
            // 
            // lblInletA
            // 
            this.lblInletA.AutoSize = true;
            this.lblInletA.Location = new System.Drawing.Point(308, 102);
            this.lblInletA.Name = "lblInletA";
            this.lblInletA.Size = new System.Drawing.Size(44, 17);
            this.lblInletA.TabIndex = 7;
            this.lblInletA.Text = "Inlet A";
            // 
            // lblSeparator3
            // 
            this.lblSeparator3.Location = new System.Drawing.Point(8, 303);
            this.lblSeparator3.Name = "lblSeparator3";
            this.lblSeparator3.Size = new System.Drawing.Size(668, 1);
            this.lblSeparator3.TabIndex = 19;
            // 
            // lblHeaderWash
            // 
            this.lblHeaderWash.AutoSize = true;
            this.lblHeaderWash.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.RegularHighlight;
            this.lblHeaderWash.Location = new System.Drawing.Point(6, 212);
            this.lblHeaderWash.Name = "lblHeaderWash";
            this.lblHeaderWash.Size = new System.Drawing.Size(41, 17);
            this.lblHeaderWash.TabIndex = 16;
            this.lblHeaderWash.Text = "Wash";
            // 
            // chkWashInletA
            // 
            this.chkWashInletA.AutoSize = true;
            this.chkWashInletA.FlatAppearance.BorderSize = 0;
            this.chkWashInletA.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkWashInletA.Location = new System.Drawing.Point(8, 237);
            this.chkWashInletA.Name = "chkWashInletA";
            this.chkWashInletA.Size = new System.Drawing.Size(62, 21);
            this.chkWashInletA.TabIndex = 17;
            this.chkWashInletA.Text = "Inlet A";
            this.chkWashInletA.UseVisualStyleBackColor = true;
            this.chkWashInletA.CheckedChanged += new System.EventHandler(this.chkWashInletA_CheckedChanged);
            // 
            // chkWashInletB
            // 
            this.chkWashInletB.AutoSize = true;
            this.chkWashInletB.FlatAppearance.BorderSize = 0;
            this.chkWashInletB.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkWashInletB.Location = new System.Drawing.Point(8, 266);
            this.chkWashInletB.Name = "chkWashInletB";
            this.chkWashInletB.Size = new System.Drawing.Size(61, 21);
            this.chkWashInletB.TabIndex = 18;
            this.chkWashInletB.Text = "Inlet B";
            this.chkWashInletB.UseVisualStyleBackColor = true;
            this.chkWashInletB.CheckedChanged += new System.EventHandler(this.chkWashInletB_CheckedChanged);
            // 
            // EquilibrationPropertyControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.lblHeaderWash);
            this.Controls.Add(this.chkWashInletA);
            this.Controls.Add(this.chkWashInletB);
            this.Controls.Add(this.lblSeparator3);
            this.Controls.Add(this.lblHeaderAutoZero);
            this.Controls.Add(this.lblSeparator2);
            this.Controls.Add(this.lblSeparator1);
            this.Controls.Add(this.lblHeaderInlets);
            this.Controls.Add(this.lblHeaderFlowRate);
            this.Controls.Add(this.chkAutozero);
            this.Controls.Add(this.lblRangeOfPercentB);
            this.Controls.Add(this.lblFlowRateRange);
            this.Controls.Add(this.pnlEquilibrateUntil);
            this.Controls.Add(this.chkFillSystem);
            this.Controls.Add(this.lblPercentBUnit);
            this.Controls.Add(this.txtPercentB);
            this.Controls.Add(this.chkSameInletsAsMain);
            this.Controls.Add(this.chkSameFlowRateAsMain);
            this.Controls.Add(this.lblInletB);
            this.Controls.Add(this.cboInletB);
            this.Controls.Add(this.lblFlowRateUnit);
            this.Controls.Add(this.lblInletA);
            this.Controls.Add(this.cboInletA);
            this.Controls.Add(this.txtFlowRate);
            this.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            this.Name = "EquilibrationPropertyControl";
            this.Size = new System.Drawing.Size(748, 702);
            this.Controls.SetChildIndex(this.txtFlowRate, 0);
            this.Controls.SetChildIndex(this.cboInletA, 0);
            this.Controls.SetChildIndex(this.lblInletA, 0);
            this.Controls.SetChildIndex(this.lblFlowRateUnit, 0);
            this.Controls.SetChildIndex(this.cboInletB, 0);
            this.Controls.SetChildIndex(this.lblInletB, 0);
            this.Controls.SetChildIndex(this.chkSameFlowRateAsMain, 0);
            this.Controls.SetChildIndex(this.chkSameInletsAsMain, 0);
            this.Controls.SetChildIndex(this.txtPercentB, 0);
            this.Controls.SetChildIndex(this.lblPercentBUnit, 0);
            this.Controls.SetChildIndex(this.chkFillSystem, 0);
            this.Controls.SetChildIndex(this.pnlEquilibrateUntil, 0);
            this.Controls.SetChildIndex(this.lblFlowRateRange, 0);
            this.Controls.SetChildIndex(this.lblRangeOfPercentB, 0);
            this.Controls.SetChildIndex(this.chkAutozero, 0);
            this.Controls.SetChildIndex(this.lblHeaderFlowRate, 0);
            this.Controls.SetChildIndex(this.lblHeaderInlets, 0);
            this.Controls.SetChildIndex(this.lblSeparator1, 0);
            this.Controls.SetChildIndex(this.lblSeparator2, 0);
            this.Controls.SetChildIndex(this.lblHeaderAutoZero, 0);
            this.Controls.SetChildIndex(this.lblSeparator3, 0);
            this.Controls.SetChildIndex(this.chkWashInletB, 0);
            this.Controls.SetChildIndex(this.chkWashInletA, 0);
            this.Controls.SetChildIndex(this.lblHeaderWash, 0);
            this.pnlEquilibrateUntil.ResumeLayout(false);
            this.pnlEquilibrateUntil.PerformLayout();
            this.pnlEquilibrateUntilCondition.ResumeLayout(false);
            this.pnlMaxEquilibrationVolume.ResumeLayout(false);
            this.pnlMaxEquilibrationVolume.PerformLayout();
            this.pnlStabilityTime.ResumeLayout(false);
            this.pnlStabilityTime.PerformLayout();
            this.pnlAcceptedCondFluctuation.ResumeLayout(false);
            this.pnlAcceptedCondFluctuation.PerformLayout();
            this.pnlAcceptedUVFluctuation.ResumeLayout(false);
            this.pnlAcceptedUVFluctuation.PerformLayout();
            this.pnlAcceptedpHFluctuation.ResumeLayout(false);
            this.pnlAcceptedpHFluctuation.PerformLayout();
            this.pnlConductivityGreaterThan.ResumeLayout(false);
            this.pnlConductivityGreaterThan.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

		}

        #endregion
        #region Phase strategy and phasehandler interface methods

        /// <summary>
        /// Check which inlets are chosen from the strategy
        /// </summary>
        private void InitPropertiesWithStrategyInformation()
        {
            // Fills the selection lists and sets each box's limits and range label from the
            // strategy and method. Any exception goes to the handler, and the remaining lists and
            // limits are skipped.
            try
            {
                // Asked once here. It decides both which pH conditions are offered and whether the
                // pH range is read.
                bool hasPHSensor = Handler.PhaseAPI.StrategyHasInstruction("Watch pH parameters");

                // Cleared first so a repeated Init does not add the A inlets twice.
                cboInletA.Items.Clear();
                // A inlets are added in the order the handler returns them.
                StringCollection aInletList = EquilibrationHandler.GetInletAlist();
                foreach (string s in aInletList)
                {
                    cboInletA.Items.Add(s);
                }

                // B inlets are appended in the order the handler returns them.
                StringCollection bInletList = EquilibrationHandler.GetInletBlist();
                foreach (string s in bInletList)
                {
                    cboInletB.Items.Add(s);
                }

                // Five conditions are always offered. A pH sensor adds three, for eight in all.
                cboEquilibrateUntilConditions.Items.Add("Conductivity greater than");
                cboEquilibrateUntilConditions.Items.Add("Conductivity greater than followed by stable conductivity");
                if (hasPHSensor)
                {
                    cboEquilibrateUntilConditions.Items.Add("Conductivity greater than followed by stable pH");
                }
                cboEquilibrateUntilConditions.Items.Add("Conductivity less than");
                cboEquilibrateUntilConditions.Items.Add("Conductivity less than followed by stable conductivity");
                if (hasPHSensor)
                {
                    cboEquilibrateUntilConditions.Items.Add("Conductivity less than followed by stable pH");
                    cboEquilibrateUntilConditions.Items.Add("Stable pH");
                }
                cboEquilibrateUntilConditions.Items.Add("Stable UV");

                // Sorting reorders the list alphabetically, so index 0, used as the fallback
                // below, is the first condition by name, not the first one added.
                cboEquilibrateUntilConditions.Sorted = true;

                // The phase takes the flow mode from method settings when that variable exists.
                if (Handler.PhaseAPI.MethodHasVariable("Flow rate"))
                {
                    // Without a "Flow rate" variable, the existing UseLinearFlow value is kept.
                    UseLinearFlow = Handler.PhaseAPI.GetLinearFlowStatus("Flow rate");
                }

                // Limits must be set before GetRangeAsString, which reads the limits now on the
                // box.
                SetFlowFieldLimits("System flow", "Flow rate", txtFlowRate.InnerTextBox, lblFlowRateUnit, lblFlowRateRange);

                // Shows the flow limits that SetFlowFieldLimits has just put on the box.
                lblFlowRateRange.Text = txtFlowRate.GetRangeAsString();

                // The %B limits come through the handler from the "Gradient" instruction's
                // "Target" parameter. The label is read after they are set.
                Handler.SetRange("Gradient", "Target", txtPercentB.InnerTextBox);
                lblRangeOfPercentB.Text = txtPercentB.GetRangeAsString();

                // The keys are positions in the block description that SetRangeFromPhaseMethod
                // uses to find the variable.
                System.Collections.Generic.Dictionary<int, string> descriptions = new System.Collections.Generic.Dictionary<int, string>();
                descriptions.Add(0, "Conductivity");
                descriptions.Add(1, "Greater than");
                Handler.SetRangeFromPhaseMethod("EquilibrationBlocks", "Conductivity greater than (Equilibration)", descriptions, txtCondGreaterThan.InnerTextBox);
                lblRangeOfCondGreaterThan.Text = txtCondGreaterThan.GetRangeAsString();

                // The conductivity and UV fluctuation limits come from their watch instructions,
                // whether or not a matching condition is chosen.
                Handler.SetRange("Watch cond parameters", "Accepted fluctuation (+/-)", txtAcceptedCondFluctuation.InnerTextBox);
                lblRangeOfAcceptedCondFluctuation.Text = txtAcceptedCondFluctuation.GetRangeAsString();

                Handler.SetRange("Watch UV parameters", "Accepted fluctuation (+/-)", txtAcceptedUVFluctuation.InnerTextBox);
                lblRangeOfAcceptedUVFluctuation.Text = txtAcceptedUVFluctuation.GetRangeAsString();

                // The pH range is set only when the strategy watches pH. Otherwise the box keeps
                // its own 0 to 14 range and label.
                if (hasPHSensor)
                {
                    // The pH box limits are taken from the strategy, then shown in its label.
                    Handler.SetRange("Watch pH parameters", "Accepted fluctuation (+/-)", txtAcceptedpHFluctuation.InnerTextBox);
                    lblRangeOfAcceptedpHFluctuation.Text = txtAcceptedpHFluctuation.GetRangeAsString();
                }
                
                // Cleared because Dictionary.Add throws on a key that already exists, and keys 0
                // and 1 are used again.
                descriptions.Clear();
                descriptions.Add(0, "Conductivity");
                descriptions.Add(1, "Stable signal");
                Handler.SetRangeFromPhaseMethod("EquilibrationBlocks", "Signal stable time (Equilibration)", descriptions, txtStabilityTime.InnerTextBox);
                lblRangeOfStabilityTime.Text = txtStabilityTime.GetRangeAsString();

                // These values replace the designer limits of 10000 and 1000. Volume limits here
                // do not come from the strategy, because the unit can be CV, ml or min.
                txtTotalEquilibrationVolume.MinValue = 0;
                // The volume range labels then show 0 to 999999 in the box's formatting.
                txtTotalEquilibrationVolume.MaxValue = 999999;
                lblRangeOfTotalEquilibrationVolume.Text = txtTotalEquilibrationVolume.GetRangeAsString();

                // Same limits for the maximum volume box.
                txtMaxEquilibrationVolume.MinValue = 0;
                txtMaxEquilibrationVolume.MaxValue = 999999;
                lblRangeOfMaxEquilibrationVolume.Text = txtMaxEquilibrationVolume.GetRangeAsString();
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Enabled/Disable controls according to equilibrationConditions found in GUI
        /// </summary>
        private void EnableDisableEquilibrationConditionInputs(bool conductivityGreaterThan, bool stabilityTime, bool acceptedCondFluctuation, bool acceptedpHFluctuation, bool acceptedUVFluctuation)
        {
            // Disabling a panel also disables the box and labels inside it. Each flag controls one
            // panel.
            try
            {
                pnlConductivityGreaterThan.Enabled = conductivityGreaterThan;
                pnlStabilityTime.Enabled = stabilityTime;
                pnlAcceptedCondFluctuation.Enabled = acceptedCondFluctuation;
                pnlAcceptedpHFluctuation.Enabled = acceptedpHFluctuation;
                pnlAcceptedUVFluctuation.Enabled = acceptedUVFluctuation;

            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }
        #endregion

        #region Form Events
        /// <summary>
        /// Shows the flow rate of the method settings
        /// </summary>
        private void UpdateGUIwithMainFlowRate()
        {
            // Flow mode and limits are taken from method settings before the text is set, so the
            // main value is read against the matching unit and range.
            if (EquilibrationHandler.HasVariable("Flow rate",false))
            {
                // The flow mode is taken again before the limits, because the unit and range
                // depend on it.
                UseLinearFlow = Handler.PhaseAPI.GetLinearFlowStatus("Flow rate");
                SetFlowFieldLimits("System flow", "Flow rate", txtFlowRate.InnerTextBox,
                                    lblFlowRateUnit, lblFlowRateRange);
                // The main flow's readable text goes straight into the box, which then parses it
                // against the limits just set.
                txtFlowRate.Text = Handler.PhaseAPI.GetMethodParameterReadableValue("Flow rate");
            }
        }

        /// <summary>
        /// Selects the method settings inlets in both combos and resets the wash labels to the
        /// letters A and B. An inlet name with no exact match in a list leaves that combo's
        /// selection unchanged.
        /// </summary>
        private void UpdateGUIwithMainInlets()
        {
            this.SuspendLayout();

            string methodAInlet;
            string methodBInlet;
            // The wash labels always use the letters here, not the inlet names read below.
            string methodAInletWash = "A";
            string methodBInletWash = "B";
            int cboIndex;

            if (Handler.PhaseAPI.MethodHasVariable("Inlet A"))
            {
                methodAInlet = Handler.PhaseAPI.GetMethodParameterReadableValue("Inlet A");
                // FindStringExact returns -1 when no item matches.
                cboIndex = cboInletA.FindStringExact(methodAInlet);
                if (cboIndex != -1)
                {
                    cboInletA.SelectedIndex = cboIndex;
                }
            }

            if (Handler.PhaseAPI.MethodHasVariable("Inlet B"))
            {
                methodBInlet = Handler.PhaseAPI.GetMethodParameterReadableValue("Inlet B");
                cboIndex = cboInletB.FindStringExact(methodBInlet);
                if (cboIndex != -1)
                {
                    cboInletB.SelectedIndex = cboIndex;
                }
            }

            // When the inlets follow method settings, the wash boxes use the plain letters A and
            // B. Tag remembers the label now shown, so IsDirty is raised only when the label
            // really changes.
            if (chkWashInletA.Tag == null || !methodAInletWash.Equals(chkWashInletA.Tag.ToString()))
            {
                // Example: after a user selected inlet "A2" with independent inlets, Tag holds
                // "A2". Copying the main inlets changes it back to "A", and IsDirty is raised.
                chkWashInletA.Text = "Inlet " + methodAInletWash;
                chkWashInletA.Tag = methodAInletWash;
                this.IsDirty = true;
            }

            if (chkWashInletB.Tag == null || !methodBInletWash.Equals(chkWashInletB.Tag.ToString()))
            {
                chkWashInletB.Text = "Inlet " + methodBInletWash;
                chkWashInletB.Tag = methodBInletWash;
                this.IsDirty = true;
            }

            this.ResumeLayout();
        }

        /// <summary>
        /// change the unit as a consequesnce of a switch in units performed in method settings
        /// </summary>
        /// <param name="oldUnit">old unit type e.g time/mins</param>
        /// <param name="newUnit">new unit type</param>
        private void UpdateGUIWithNewBaseUnit(RetentionTypeName oldUnit, RetentionTypeName newUnit)
        {
            // sync data properties with current phase xml before any conversion
            SynchDataPropertiesAndPhaseXml();

            // convert old values to ml
            if (oldUnit.Equals(RetentionTypeName.CV))
            {
                // assume that column volume has already been updated
                float columnVolume = EquilibrationHandler.PhaseAPI.ColumnTypeVolume;
                // A unit switch always converts through ml. The old unit is turned into ml first,
                // then ml into the new unit, so any pair of CV, Time and ml needs only the six
                // helpers. The fixed and the maximum volume go through the same path.
                PropertyData.FixedEquilibrationVolume = PhasePropertyControl.ConvertCVToMl(PropertyData.FixedEquilibrationVolume, columnVolume);
                // Example: switching from ml to CV skips both branches of this first step, because
                // VolumeBasedRetention matches neither, and only ConvertMlToCV runs below.
                PropertyData.MaxEquilibrationVolume = PhasePropertyControl.ConvertCVToMl(PropertyData.MaxEquilibrationVolume, columnVolume);
            }
            else if (oldUnit.Equals(RetentionTypeName.Time))
            {          
                //assume that flow rate has already been updated

                float flow;
                // PropertyData.FlowRate holds a linear flow when UseLinearFlow is set. It is
                // turned into a volumetric flow first, so the minutes-to-ml conversion works in
                // ml/min.
                if (UseLinearFlow)
                {
                    // Converts the stored linear flow to a volumetric flow.
                    flow = EquilibrationHandler.PhaseAPI.GetFlowFromLinearFlow(PropertyData.FlowRate);
                }
                else
                {
                    // The stored flow is already volumetric.
                    flow = PropertyData.FlowRate;
                }
                PropertyData.FixedEquilibrationVolume = PhasePropertyControl.ConvertMinToMl(PropertyData.FixedEquilibrationVolume, flow);
                PropertyData.MaxEquilibrationVolume = PhasePropertyControl.ConvertMinToMl(PropertyData.MaxEquilibrationVolume, flow);
            }

            // Second step: converts from ml into the new unit. A new unit of ml matches neither
            // branch, so the values stay in ml.
            if (newUnit.Equals(RetentionTypeName.CV))
            {
                //assume that column volume has already been updated
                float columnVolume = EquilibrationHandler.PhaseAPI.ColumnTypeVolume;
                PropertyData.FixedEquilibrationVolume = PhasePropertyControl.ConvertMlToCV(PropertyData.FixedEquilibrationVolume, columnVolume);
                PropertyData.MaxEquilibrationVolume = PhasePropertyControl.ConvertMlToCV(PropertyData.MaxEquilibrationVolume, columnVolume);
            }
            else if (newUnit.Equals(RetentionTypeName.Time))
            {
                //assume that flow rate has already been updated
                float flow;
                // Same as above: the time conversion needs a volumetric flow, not a linear one.
                if (UseLinearFlow)
                {
                    flow = EquilibrationHandler.PhaseAPI.GetFlowFromLinearFlow(PropertyData.FlowRate);
                }
                else
                {
                    flow = PropertyData.FlowRate;
                }
                PropertyData.FixedEquilibrationVolume = PhasePropertyControl.ConvertMlToMin(PropertyData.FixedEquilibrationVolume, flow);
                PropertyData.MaxEquilibrationVolume = PhasePropertyControl.ConvertMlToMin(PropertyData.MaxEquilibrationVolume, flow);
            }

            // BaseUnit is set before UpdateControlProperties. If UpdateControlProperties reaches
            // UseUnitsFromMethodSettingsPhase again, that method then finds the units equal and
            // does not start a second conversion.
            SetLengthLabels(newUnit);
            PropertyData.BaseUnit = newUnit;
            // Reloads the converted values into the boxes. Values above a box maximum are clamped
            // there, and the user is told about it.
            UpdateControlProperties();
            // Marked dirty because the stored volumes now differ from what was saved.
            this.IsDirty = true;
        }

        /// <summary>
        /// In Time mode the labels read "Time" and "min", because the values then hold minutes
        /// rather than a volume.
        /// </summary>
        private void SetLengthLabels(RetentionTypeName retentionType)
        {
            // Only the unit labels and texts change. Stored values are converted elsewhere. Any
            // other retention type leaves the labels as they are.
            if (retentionType.Equals(RetentionTypeName.CV))
            {
                lblMaxEquilibrationVolumeUnit.Text = "CV";
                lblTotalEquilibrationVolumeUnit.Text = "CV";
                radEquilibrateUntilVolume.Text = "The total Volume is ";
                lblMaxEquilibrationVolume.Text = "Maximum Equilibration Volume";
            }
            else if (retentionType.Equals(RetentionTypeName.VolumeBasedRetention))
            {
                // Volume-based retention shows ml with the same volume texts as CV.
                lblMaxEquilibrationVolumeUnit.Text = "ml";
                lblTotalEquilibrationVolumeUnit.Text = "ml";
                radEquilibrateUntilVolume.Text = "The total Volume is ";
                lblMaxEquilibrationVolume.Text = "Maximum Equilibration Volume";
            }
            else if (retentionType.Equals(RetentionTypeName.Time))
            {
                // Time mode also renames the radio and the maximum label from Volume to Time.
                lblMaxEquilibrationVolumeUnit.Text = "min";
                lblTotalEquilibrationVolumeUnit.Text = "min";
                radEquilibrateUntilVolume.Text = "The total Time is ";
                lblMaxEquilibrationVolume.Text = "Maximum Equilibration Time";
            }
        }

        /// <summary>
        /// Aligns the phase with method settings: first the flow mode and the flow box limits, then
        /// the base unit of the volumes. Without a "Flow rate" variable in the method, the flow
        /// step is skipped and only the base unit is checked.
        /// </summary>
        private void UseUnitsFromMethodSettingsPhase()
        {
            if (Handler.PhaseAPI.MethodHasVariable("Flow rate"))
            {
                // The method settings mode decides. The phase never keeps a different mode.
                bool methodSettingsLinearFlowRate = Handler.PhaseAPI.GetLinearFlowStatus("Flow rate");
                if (UseLinearFlow != methodSettingsLinearFlowRate)
                {
                    // The property changes first, so SetFlowFieldLimits reads the new mode.
                    this.UseLinearFlow = methodSettingsLinearFlowRate;
                    // Limits are refreshed after every check because the unit label and the range
                    // depend on the flow mode.
                    SetFlowFieldLimits();
                    // The phase's own flow variable is switched to the new mode only when the
                    // phase has its own flow. When it follows the main flow, it is copied again
                    // instead.
                    if (!chkSameFlowRateAsMain.Checked)
                    {
                        if (EquilibrationHandler.HasVariable("Flow rate (Equilibration)"))
                        {
                            // The variable's flow mode is switched, then the queued change is
                            // written to the method.
                            Handler.SetLinearFlowForVariable("Flow rate (Equilibration)", true, methodSettingsLinearFlowRate);
                            Handler.UpdateMethodWithQueuedActions();
                            this.IsDirty = true;
                        }
                    }
                }
                else
                {
                    // The mode is unchanged, but the limits are refreshed anyway.
                    SetFlowFieldLimits();
                }
            }

            // When method settings now use another base unit, the stored volumes are converted to
            // it.
            if (!PropertyData.BaseUnit.Equals(EquilibrationHandler.PhaseAPI.BaseRetentionForMainBlock))
            {
                // Passes the stored unit as the old one, so the conversion starts from what the
                // values are actually in.
                UpdateGUIWithNewBaseUnit(PropertyData.BaseUnit, EquilibrationHandler.PhaseAPI.BaseRetentionForMainBlock);
            }
        }

        /// <summary>
        /// Shorthand for the flow box with its unit and range labels, using the same names as Init.
        /// </summary>
        private void SetFlowFieldLimits()
        {
            SetFlowFieldLimits("System flow", "Flow rate", txtFlowRate.InnerTextBox, lblFlowRateUnit, lblFlowRateRange);
        }

        /// <summary>
        /// Switching between the two radios also raises CheckedChanged on
        /// radEquilibrateUntilVolume, whose handler updates the enabling and the volume.
        /// </summary>
        private void radEquilibrateUntilCondition_CheckedChanged(object sender, EventArgs e)
        {
        }

        private void radEquilibrateUntilVolume_CheckedChanged(object sender, EventArgs e)
        {
            // Events raised while IgnoreEvents is set are dropped. The same guard is used in the
            // other handlers.
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                EnableDisableInEquilibration();
                // The end mode decides which box supplies the volume written to the method.
                UpdateEquilibrationVolume();
                IsDirty = true;
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// A new condition changes which inputs are enabled. Values are not written to the method
        /// here.
        /// </summary>
        private void cboEquilibrateUntilConditions_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {

                // Re-applies the enabled state for the newly selected condition.
                EnableDisableInEquilibration();
                IsDirty = true;
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }

        private void EnableDisableInEquilibration()
        {
            // The condition panel is used only when ending on a condition, and the total-volume
            // box only when ending on volume.
            pnlEquilibrateUntilCondition.Enabled = radEquilibrateUntilCondition.Checked;

            txtTotalEquilibrationVolume.Enabled = !radEquilibrateUntilCondition.Checked;
            lblTotalEquilibrationVolumeUnit.Enabled = !radEquilibrateUntilCondition.Checked;

            // Each condition enables only the inputs it uses. The conductivity label switches
            // between greater than and less than.
            if ("Conductivity greater than".Equals(cboEquilibrateUntilConditions.Text))
            {
                // Example: "Conductivity greater than" enables only the threshold panel and leaves
                // the stability and fluctuation panels disabled.
                EnableDisableEquilibrationConditionInputs(true, false, false, false, false);
                lblCondGreaterThan.Text = "Conductivity Greater Than";
            }
            if ("Conductivity less than".Equals(cboEquilibrateUntilConditions.Text))
            {
                EnableDisableEquilibrationConditionInputs(true, false, false, false, false);
                lblCondGreaterThan.Text = "Conductivity Less Than";

            }
            else if ("Conductivity greater than followed by stable conductivity".Equals(cboEquilibrateUntilConditions.Text))
            {
                // Stable conductivity adds the stability time and the conductivity fluctuation to
                // the threshold.
                EnableDisableEquilibrationConditionInputs(true, true, true, false, false);
                lblCondGreaterThan.Text = "Conductivity Greater Than";
            }
            else if ("Conductivity less than followed by stable conductivity".Equals(cboEquilibrateUntilConditions.Text))
            {
                EnableDisableEquilibrationConditionInputs(true, true, true, false, false);
                lblCondGreaterThan.Text = "Conductivity Less Than";
            }
            else if ("Stable UV".Equals(cboEquilibrateUntilConditions.Text))
            {
                // The stable-only conditions use no conductivity threshold, so its label is left
                // as it was.
                EnableDisableEquilibrationConditionInputs(false, true, false, false, true);
            }
            else if ("Conductivity greater than followed by stable pH".Equals(cboEquilibrateUntilConditions.Text))
            {
                // Stable pH pairs the threshold with the stability time and the pH fluctuation.
                EnableDisableEquilibrationConditionInputs(true, true, false, true, false);
                lblCondGreaterThan.Text = "Conductivity Greater Than";
            }
                        else if ("Conductivity less than followed by stable pH".Equals(cboEquilibrateUntilConditions.Text))
            {
                EnableDisableEquilibrationConditionInputs(true, true, false, true, false);
                lblCondGreaterThan.Text = "Conductivity Less Than";
            }
            else if ("Stable pH".Equals(cboEquilibrateUntilConditions.Text))
            {
                // Stable pH enables only the stability time and the pH fluctuation. Text that
                // matches no branch leaves the panels as they were.
                EnableDisableEquilibrationConditionInputs(false, true, false, true, false);
            }
        }

        private void chkSameInletsAsMain_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                // WaitCursor is shown until we return from this function.
                Cursor cur = Cursor.Current;
                // A wait cursor is shown while the inlets are copied from method settings.
                Cursor.Current = Cursors.WaitCursor;

                // Re-applies read-only state and tooltip, and copies the main inlets when the box
                // is now checked.
                UpdateInlets();

                Cursor.Current = cur;
                // Marked dirty after the cursor is restored.
                this.IsDirty = true;
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Used to update the states of controls belonging to the inlets.
        /// </summary>
        private void UpdateInlets()
        {
            // The inlet boxes are read-only while they follow method settings. The tooltip is
            // active only then, to explain why.
            cboInletA.ReadOnly = chkSameInletsAsMain.Checked;
            // Both combos follow the same checkbox.
            cboInletB.ReadOnly = chkSameInletsAsMain.Checked;
            // The tooltip is switched off when the inlets are independent.
            ttInlets.Active = chkSameInletsAsMain.Checked;

            // The inlets will always track the main inlets in buffer preps, reguardless of checkbox.
            if (mIsBufferPrep)
            {
                cboInletA.ReadOnly = false;
                cboInletB.ReadOnly = false;

                // Program method settings to whatever we have in UI, until
                // buffer prep changes this.
                chkSameInletsAsMain.Enabled = false;
                // With the combos disabled, the user can't change the inlets during buffer
                // preparation.
                cboInletA.Enabled = false;
                cboInletB.Enabled = false;
            }

            // Main inlets are copied only when following method settings outside buffer
            // preparation. Buffer preparation supplies its own inlets.
            if (chkSameInletsAsMain.Checked && !mIsBufferPrep)
            {
                // Both inlets are re-read from method settings, which may change the wash labels
                // and set IsDirty.
                UpdateGUIwithMainInlets();
            }
        }

        /// <summary>
        /// Switches the phase between its own flow and the method settings flow, then re-defines
        /// the method phase from the current UI.
        /// </summary>
        private void chkSameFlowRateAsMain_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                // WaitCursor is shown until we return from this function.
                Cursor cur = Cursor.Current;
                Cursor.Current = Cursors.WaitCursor;

                // The flow box is read-only while it follows the main flow. The tooltip is active
                // only then, to explain why.
                txtFlowRate.ReadOnly = chkSameFlowRateAsMain.Checked;
                if (chkSameFlowRateAsMain.Checked)
                {
                    // Copies the main flow into the box. Unchecking keeps the last shown value as
                    // the starting point.
                    UpdateGUIwithMainFlowRate();
                }
                // The tooltip follows the checkbox, as the inlet tooltip does.
                ttFlowRate.Active = chkSameFlowRateAsMain.Checked;

                this.IsDirty = true;

                // Program method settings to whatever we have in UI, until
                // user changes this again.
                DefineMethodPhase(false);
                // The previous cursor is restored after the method phase is redefined.
                Cursor.Current = cur;
                }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }

        private void chkFillSystem_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                // Only marks the phase dirty. The fill flag is read in UpdateDataProperties.
                this.IsDirty = true;
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }

        private void txtFlowRate_Validated(object sender, EventArgs e)
        {
            try
            {
                // Nothing is written, and IsDirty is not set, when the phase has no flow variable
                // of its own.
                if (EquilibrationHandler.HasVariable("Flow rate (Equilibration)"))
                {
                        // Example: with linear flow on, a typed linear value is converted to a
                        // volumetric flow for the variable, while the typed text is passed
                        // unchanged as the readable form.
                        float uiFlow = txtFlowRate.FloatValue;
                        // The method variable always holds a volumetric flow. A linear entry is
                        // converted first, and the typed text is passed as the readable form.
                        if (UseLinearFlow)
                        {
                            uiFlow = Handler.PhaseAPI.GetFlowFromLinearFlow(uiFlow);
                        }
                        EquilibrationHandler.UpdateVariableDefaultValue("Flow rate (Equilibration)", uiFlow, txtFlowRate.Text);
                        // Writes the queued change to the method before the gradient refresh.
                        Handler.UpdateMethodWithQueuedActions();

                    // The gradient view is refreshed after the variable changes.
                    Handler.PhaseAPI.RaiseGradientChanged(this);
                        // Marked dirty only after the method variable has been written.
                        this.IsDirty = true;
                }
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Updates the A wash label from the selected inlet, when the inlets are independent.
        /// </summary>
        private void cboInletA_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                if (!chkSameInletsAsMain.Checked)
                {
                    // With independent inlets, the wash box shows and tags the selected inlet name
                    // instead of the letter.
                    chkWashInletA.Text = "Inlet " + cboInletA.Text;
                    // Tag matches the label, so a later main-inlet copy can tell that the label
                    // changed.
                    chkWashInletA.Tag = cboInletA.Text;
                }

                // Any selection change, including one from copying the main inlets, marks the
                // phase dirty.
                this.IsDirty = true;
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }

        private void cboInletB_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                if (!chkSameInletsAsMain.Checked)
                {
                    // Same handling for inlet B and its wash box.
                    chkWashInletB.Text = "Inlet " + cboInletB.Text;
                    chkWashInletB.Tag = cboInletB.Text;
                }

                // Marked dirty on any selection change.
                this.IsDirty = true;
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }

        }

        /// <summary>
        /// Both volume boxes write through UpdateEquilibrationVolume, which picks the box by the
        /// end mode.
        /// </summary>
        private void txtTotalEquilibrationVolume_Validated(object sender, EventArgs e)
        {
            try
            {
                UpdateEquilibrationVolume();
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }

        private void txtMaxEquilibrationVolume_Validated(object sender, EventArgs e)
        {
            try
            {
                // Editing the maximum box while ending on volume still writes the total box's
                // value.
                UpdateEquilibrationVolume();
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Writes the volume for the active end mode into both method variables. Example: with the
        /// volume radio checked, total 5 and maximum 20, both variables are set to 5. With the
        /// condition radio checked, both are set to 20.
        /// </summary>
        private void UpdateEquilibrationVolume()
        {
            float newValue;

            // Only one volume applies at a time. A fixed volume is used when ending on volume, and
            // the maximum volume when ending on a condition. Both variables receive the same
            // value.
            if (radEquilibrateUntilVolume.Checked)
            {
                // FloatValue is read, so the box's parsed value is used rather than its raw text.
                newValue = txtTotalEquilibrationVolume.FloatValue;
            }
            else
            {
                newValue = txtMaxEquilibrationVolume.FloatValue;
            }

            if (EquilibrationHandler.HasVariable("Max equilibration volume"))
            {
                EquilibrationHandler.UpdateVariableDefaultValue("Max equilibration volume", newValue);
                // Each variable that exists is written, and its queued change is applied at once.
                Handler.UpdateMethodWithQueuedActions();
            }

            if (EquilibrationHandler.HasVariable("Equilibration volume"))
            {
                EquilibrationHandler.UpdateVariableDefaultValue("Equilibration volume", newValue);
                Handler.UpdateMethodWithQueuedActions();
            }

            // Marked dirty even when neither variable exists.
            this.IsDirty = true;

            // The gradient view is refreshed because the phase length may have changed.
            Handler.PhaseAPI.RaiseGradientChanged(this);

        }

        /// <summary>
        /// Starts with Cancel false, so validation passes unless the value is outside the limits.
        /// </summary>
        private void txtAcceptedCondFluctuation_Validating(object sender, CancelEventArgs e)
        {
            try
            {
                // No change needed
                e.Cancel = false;

                // A value outside the box limits cancels validation, so focus stays in the box.
                if (txtAcceptedCondFluctuation.FloatValue > txtAcceptedCondFluctuation.MaxValue || txtAcceptedCondFluctuation.FloatValue < txtAcceptedCondFluctuation.MinValue)
                    e.Cancel = true;
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }

        private void txtAcceptedpHFluctuation_Validating(object sender, CancelEventArgs e)
        {
            // The limits are the ones set from "Watch pH parameters" when a pH sensor exists,
            // otherwise the designer's 0 to 14.
            try
            {
                // No change needed
                e.Cancel = false;
                // Same check for the pH fluctuation, whose range comes from the strategy.
                if (txtAcceptedpHFluctuation.FloatValue > txtAcceptedpHFluctuation.MaxValue || txtAcceptedpHFluctuation.FloatValue < txtAcceptedpHFluctuation.MinValue)
                    e.Cancel = true;
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }

        private void txtMaxEquilibrationVolume_Validating(object sender, CancelEventArgs e)
        {
            // The limits are the 0 to 999999 set in InitPropertiesWithStrategyInformation.
            try
            {
                // No change needed
                e.Cancel = false;
                // Same check for the maximum volume.
                if (txtMaxEquilibrationVolume.FloatValue > txtMaxEquilibrationVolume.MaxValue || txtMaxEquilibrationVolume.FloatValue < txtMaxEquilibrationVolume.MinValue)
                    e.Cancel = true;
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Writes the %B straight to its method variable, with no HasVariable check first.
        /// </summary>
        private void txtPercentB_Validated(object sender, EventArgs e)
        {
            try
            {
                // Writes the value to the method first, then refreshes the gradient view, so the
                // view shows the new %B.
                Handler.UpdateVariableDefaultValue("Percent B (Equilibration)", txtPercentB.FloatValue);
                Handler.UpdateMethodWithQueuedActions();
                Handler.PhaseAPI.RaiseGradientChanged(this);
                // Marked dirty after the method and the gradient view are updated.
                this.IsDirty = true;
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Only marks the phase dirty. The inverse ReEquilibrate value is stored in
        /// UpdateDataProperties.
        /// </summary>
        private void chkAutozero_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                this.IsDirty = true;
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Keeps the rule that B is never washed without A.
        /// </summary>
        private void chkWashInletA_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                // The A wash can't be cleared while B is washed. The A wash is set again and the
                // user is told why.
                if (chkWashInletA.Checked == false && chkWashInletB.Checked == true)
                {
                    chkWashInletA.Checked = true;// this clashes with if a user would check pump B wash unintentionaly
                    // Setting A back to checked re-enters this handler with A checked, so this
                    // message is shown only once.
                    MessageBox.Show("It is mandatory to wash the A-inlet when the B-inlet is selected otherwise the system will be filled with B-buffer when the equilibration is started.", "Method Editor", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                }

                // Marked dirty whether or not the A box was reset.
                this.IsDirty = true;
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Checking B forces A on. Unchecking B leaves A as it is.
        /// </summary>
        private void chkWashInletB_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                if (chkWashInletB.Checked)
                {
                    // Checking B forces A on. The A handler then runs with B checked, so it never
                    // shows its message here.
                    chkWashInletA.Checked = true;// this clashes with if a user would check pump B wash unintentionaly
                }

                // Marked dirty on every change of the B box.
                this.IsDirty = true;
            }
            catch (Exception exp)
            {
                Handler.HandleException(exp);
            }
        }
        #endregion
    }
}

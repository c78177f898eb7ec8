/*
 * Edits the settings of a column performance test phase in a Windows Forms panel: the flow rate,
 * which can be typed in or mirrored from the method's "Flow rate", the test solution loading
 * technique, the loop and elution volumes, a note and the up-flow option. Settings are read from
 * phase XML into a ColumnPerformanceTestPropertyData object, pushed into the controls by
 * UpdateControlProperties and read back by UpdateDataProperties. Edits that affect the running
 * method are written to phase variables through the handler and applied with
 * UpdateMethodWithQueuedActions. The panel shares three pieces of state: the settings object, the
 * UseLinearFlow mode and a baseline copy used after conversion. Changes to the method's flow mode
 * or base unit are carried into the stored flow and volumes.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.GUI.InputControls;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.API.Utilities;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;

namespace CydaTra.UNICORN.HIC.PhaseProperties.ColumnPerformanceTestProperty
{
    /// <summary>
    /// Property panel for the column performance test phase. PropertyData holds the values in the
    /// phase's base unit, and the controls show them in that unit.
    /// </summary>
    public class ColumnPerformanceTestPropertyControl : PhasePropertyControl, IColumnPerformanceTestPropertyControl
    {

        /// <summary>
        /// Set in Init and cleared after the first UpdateControlProperties. The method settings'
        /// linear flow status and base unit are only pulled once, on that first fill.
        /// </summary>
        private bool mNotYetUpdatedWithMethodSettingsUnits;
        /// <summary>
        /// Snapshot of the first settings loaded. UpdateAfterConversion compares against it to
        /// report changed fields and to restore the user's own flow rate. It is set only once, so
        /// later InitSettings calls do not move the baseline.
        /// </summary>
        private ColumnPerformanceTestPropertyData originalSettings;

        #region components
        /// <summary>
        /// Owns the two tooltips created with it in InitializeComponent, and Dispose releases it
        /// along with them.
        /// </summary>
        private System.ComponentModel.IContainer components;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblEmptyLoopVolume;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton radManualLoop;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton radSamplePumpLoopFilling;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox txtEmptyLoopVolume;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblEmptyLoopVolumeUnit;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblEmptyLoopVolumeRange;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblElutionVolume;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox txtElutionVolume;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblElutionVolumeRange;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblElutionVolumeUnit;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblFlowRateRange;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkSameFlowRateAsMain;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblFlowRateUnit;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox txtFlowRate;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblSampleInlet;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox cboSampleInlet;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkReversedFlow;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblFillLoopWithRange;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblFillLoopWithUnit;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox txtFillLoopWith;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblFillLoopWith;
        /// <summary>
        /// Shown on the flow box, and switched on and off in chkSameFlowRateAsMain_CheckedChanged
        /// so it is active only while the flow rate mirrors method settings.
        /// </summary>
        private ToolTip ttFlowRate;
        private ToolTip ttInlets;
        private MimeraLabel lblTestNote;
        private MimeraTextBox txtTestNote;
        private MimeraFloatInputBox floatInputBox1;
        private MimeraRadioButton radDirectInjection;
        private MimeraLabel lblSampleVolumeRange;
        private MimeraLabel lblSampleVolumeUnit;
        private MimeraFloatInputBox txtSampleVolume;
        private MimeraLabel lblSampleVolume;
        private MimeraLabel lblPumpWashNote;
        private MimeraSeparatorLabel lblSeparator2;
        private MimeraSeparatorLabel lblSeparator1;
        private MimeraLabel lblHeaderTestSettings;
        private MimeraLabel lblHeaderFlowRate;
        private MimeraLabel lblHeaderSampleApplicationTechnique;
        private Panel pnlNotes;
        /// <summary>
        /// Filled from the handler's GetLoopPositions, and its text is stored as LoopPosition in
        /// UpdateDataProperties.
        /// </summary>
        private MimeraReadOnlyComboBox cboLoopPosition;
        private MimeraLabel lblLoopPosition;
        #endregion components

        /// <summary>
        /// The handler is created here and handed to the base class. It then gets a reference back
        /// to this control, so the two objects point at each other from construction on.
        /// </summary>
        public ColumnPerformanceTestPropertyControl()
            : base(new ColumnPerformanceTestPropertyControlHandler())
        {
            this.InitializeComponent();
            // Set right after InitializeComponent so that the handler only ever refers to a
            // control whose child controls exist.
            this.Handler.PropertyControl = this;

            // The four volume boxes share one Validated handler, added here. Elution volume also
            // has its own handler wired in InitializeComponent, so both run for that box.
            this.txtEmptyLoopVolume.Validated += WhenInputBoxValidated;
            this.txtFillLoopWith.Validated += WhenInputBoxValidated;
            this.txtElutionVolume.Validated += WhenInputBoxValidated;
            this.txtSampleVolume.Validated += WhenInputBoxValidated;

            // ForceRange is switched on after InitializeComponent because the designer sets it to
            // false. The ranges themselves are set later, in
            // InitPropertiesWithStrategyInformation.
            txtElutionVolume.ForceRange = true;
            txtFillLoopWith.ForceRange = true;
            txtFlowRate.ForceRange = true;
            txtEmptyLoopVolume.ForceRange = true;
            txtSampleVolume.ForceRange = true;

            // Runs last so that the shared fonts and colors replace the fixed values the designer
            // wrote.
            SetUserInterfaceProperties();
        }

        #region Setup User Interface

        /// <summary>
        /// Applies the shared font and color definitions. For example, the notes panel's designer
        /// gray is replaced by PanelLightBackColor.
        /// </summary>
        private void SetUserInterfaceProperties()
        {
            this.Font = MimeraFontDefinitions.NormalFont;
            this.TitleFont = MimeraFontDefinitions.TitleFont;
            this.SubtitleFont = MimeraFontDefinitions.TinyFont;
            this.BackColor = MimeraColorDefinitions.ControlBackColor;
            this.ForeColor = MimeraColorDefinitions.ControlForeColor;

            // Section headers get the highlight font, while every unit and range label below gets
            // the tiny font.
            lblHeaderFlowRate.Font = MimeraFontDefinitions.NormalHighlightFont;
            lblHeaderSampleApplicationTechnique.Font = MimeraFontDefinitions.NormalHighlightFont;
            lblHeaderTestSettings.Font = MimeraFontDefinitions.NormalHighlightFont;

            lblFlowRateUnit.Font = MimeraFontDefinitions.TinyFont;
            lblFlowRateRange.Font = MimeraFontDefinitions.TinyFont;

            lblSampleVolumeUnit.Font = MimeraFontDefinitions.TinyFont;
            lblSampleVolumeRange.Font = MimeraFontDefinitions.TinyFont;

            lblFillLoopWithUnit.Font = MimeraFontDefinitions.TinyFont;
            lblFillLoopWithRange.Font = MimeraFontDefinitions.TinyFont;

            lblEmptyLoopVolumeUnit.Font = MimeraFontDefinitions.TinyFont;
            lblEmptyLoopVolumeRange.Font = MimeraFontDefinitions.TinyFont;

            lblElutionVolumeUnit.Font = MimeraFontDefinitions.TinyFont;
            lblElutionVolumeRange.Font = MimeraFontDefinitions.TinyFont;

            pnlNotes.BackColor = MimeraColorDefinitions.PanelLightBackColor;
        }
        #endregion Setup User Interface


        #region Internal property handling, Synching and Updating data

        /// <summary>
        /// Typed view of the base Settings. The as-cast yields null rather than throwing if
        /// Settings holds another type.
        /// </summary>
        private ColumnPerformanceTestPropertyData PropertyData
        {
            get
            {
                return this.Settings as ColumnPerformanceTestPropertyData;
            }
        }
        /// <summary>
        /// Typed view of the handler. The constructor always passes a
        /// ColumnPerformanceTestPropertyControlHandler, so the cast matches that object.
        /// </summary>
        private ColumnPerformanceTestPropertyControlHandler ColumnPerformanceHandler
        {
            get
            {
                return this.Handler as ColumnPerformanceTestPropertyControlHandler;
            }
        }

        #endregion Internal property handling, Synching and Updating data


        #region Overrides

        /// <summary>
        /// Clear the combo items and load fresh inlet and loop-position lists before any settings
        /// reach the controls. UpdateControlProperties picks entries from these lists, so they must
        /// be filled first.
        /// </summary>
        protected override void Init(IUNICORNPhaseAPI callBack)
        {
            this.mNotYetUpdatedWithMethodSettingsUnits = true;
            // This handler step runs before InitPropertiesWithStrategyInformation reads loop
            // positions from the same handler.
            ColumnPerformanceHandler.IncludedComponents();
            this.InitPropertiesWithStrategyInformation();
        }

        protected override void InitSettings(PhasePropertyXmlDocument phaseProperties)
        {
            // With a null document, the current Settings (or defaults) are kept.
            if (phaseProperties != null)
            {
                // Deserializes with this assembly passed in, so the XML can be read back as the
                // ColumnPerformanceTestPropertyData type defined here.
                this.Settings = SerializationUtilities.LoadSettings(phaseProperties, System.Reflection.Assembly.GetExecutingAssembly());
                // If the stored XML cannot be loaded as settings, the phase cannot be shown, so it
                // fails hard.
                if (Settings == null)
                {
                    throw new APIArgumentException();
                }

                // The baseline is taken as a clone rather than as the Settings reference itself.
                if (originalSettings == null)
                {
                    originalSettings = (ColumnPerformanceTestPropertyData)Settings.Clone();
                }
            }
        }

        protected override PhasePropertyControlSettings CreateDefaultSettings()
        {
            // A new phase starts from the data class's own defaults. UpdateControlProperties later
            // brings it in line with the method's units on the first fill.
            return new ColumnPerformanceTestPropertyData();
        }

        protected override PhasePropertyXmlDocument ExportPhaseProperties()
        {
            // Serializes PropertyData as it stands. Control edits reach it only through
            // UpdateDataProperties.
            return SerializationUtilities.SaveSettings(this.PropertyData);
        }

        /// <summary>
        /// Called when the method settings phase changes. The mirrored main flow rate is refreshed
        /// first, then the flow units and base unit are brought in line with the method.
        /// </summary>
        public override void UpdateGUIWithNewMethodInformation()
        {
            // Base handling runs first, and this control's flow and unit updates follow.
            base.UpdateGUIWithNewMethodInformation();

            // When the flow is not mirrored, the user's own flow value is left as typed.
            if (chkSameFlowRateAsMain.Checked)
            {
                this.UpdateGUIwithMainFlowRate();
            }

            // Runs after the mirrored flow is loaded, so the limits and the base unit check see
            // the method's current flow mode.
            UseUnitsFromMethodSettingsPhase();
        }

        /// <summary>
        /// Brings linear flow and the base retention unit in line with the method's "Flow rate"
        /// variable and main block. When linear flow differs, UseLinearFlow must be set before the
        /// phase variable is touched. If the phase variable were changed first, the control would
        /// see no difference and would overwrite the stored value.
        /// </summary>
        private void UseUnitsFromMethodSettingsPhase()
        {
            // Without a "Flow rate" variable in the method, the flow mode and limits are left as
            // they are and only the base unit check below runs.
            if (Handler.PhaseAPI.MethodHasVariable("Flow rate"))
            {
                bool methodFlowRateHasLinearFlow = Handler.PhaseAPI.GetLinearFlowStatus("Flow rate");

                // Example: the phase is volumetric (false) and the method switches to linear
                // (true). UseLinearFlow becomes true and the limits are recomputed. If the phase
                // has its own flow variable and is not mirroring, that variable is switched to
                // linear too.
                if (!UseLinearFlow.Equals(methodFlowRateHasLinearFlow))
                {
                    //otherwise control will update and erase data before controlhandler sees the difference
                    UseLinearFlow = methodFlowRateHasLinearFlow;//control is notified and updates

                    SetFlowFieldLimits();

                    // update phase variables
                    if (!chkSameFlowRateAsMain.Checked
                        && ColumnPerformanceHandler.HasVariable("Flow rate (Column Performance Test)"))
                    {
                        // Only queues the change, and the following UpdateMethodWithQueuedActions
                        // applies it to the method.
                        Handler.SetLinearFlowForVariable("Flow rate (Column Performance Test)", true,
                            methodFlowRateHasLinearFlow);
                        Handler.UpdateMethodWithQueuedActions();
                        // Marks the phase changed so that the new flow mode is saved with it.
                        IsDirty = true;
                    }
                }
                else
                {
                    // The flow box limits are refreshed even when the mode is unchanged.
                    SetFlowFieldLimits();
                }
            }

            // Volumes are re-expressed only when the stored unit differs from the main block's
            // unit. Running this twice with the same units would otherwise convert the values
            // twice.
            if (!PropertyData.BaseUnit.Equals(ColumnPerformanceHandler.PhaseAPI.BaseRetentionForMainBlock))
            {
                UpdateGUIWithNewBaseUnit(PropertyData.BaseUnit, ColumnPerformanceHandler.PhaseAPI.BaseRetentionForMainBlock);
            }
        }

        /// <summary>
        /// Runs after a method conversion. With "same flow rate" on, linear flow is evaluated
        /// first, so that setting the check box loads the method's flow in the right mode.
        /// Otherwise the user's original flow rate is put back, clamped to the new limits. Any
        /// changed fields are logged under the phase name, which goes first in the list.
        /// </summary>
        public void UpdateAfterConversion()
        {
            // Reads the stored flag from PropertyData, not the check box, because the controls may
            // not yet reflect the converted settings.
            if (this.PropertyData.UseSameFlowRate)
            {
                UseUnitsFromMethodSettingsPhase(); //evaluate linear flow status first
                // If the box was already checked, no CheckedChanged runs, so the explicit call
                // below still loads the main flow rate.
                chkSameFlowRateAsMain.Checked = true; //will change flow in property data to that from method settings
                this.UpdateGUIwithMainFlowRate();
            }
            else
            {
                this.AdjustFlowRateAfterConversion();
            }

            // Control values are read back into PropertyData before DefineMethodPhase, so the
            // redefinition uses the adjusted flow.
            UpdateDataProperties();
            DefineMethodPhase(EventToSend.None, true);

            // Compares the converted settings against the first-loaded baseline. An empty list
            // means nothing is written to the conversion log.
            var changedFields = ((ColumnPerformanceTestPropertyData)Settings).GetChangeDescription(originalSettings);
            if (changedFields.Count > 0)
            {
                // The log entry then reads as the phase name followed by one line per changed
                // field.
                changedFields.Insert(0, Handler.PhaseName);
                Handler.PhaseAPI.WriteConvertChanges(changedFields);
            }
        }

        /// <summary>
        /// Restores the flow rate from originalSettings if the conversion changed it. A value above
        /// the maximum is replaced by the maximum, and a value below the minimum by the minimum.
        /// For example, with limits 0–25, an original 30 becomes 25.000 with 3 decimals.
        /// </summary>
        private void AdjustFlowRateAfterConversion()
        {
            // Exact float comparison between the baseline and the box. Any difference, even from
            // rounding, takes the restore path.
            if (originalSettings.FlowRate != txtFlowRate.Value)
            {
                // Both ends are inclusive, so an original of exactly 25 with a maximum of 25 is
                // restored unchanged.
                if (originalSettings.FlowRate <= txtFlowRate.MaxValue && originalSettings.FlowRate >= txtFlowRate.MinValue)
                {
                    // Text is set rather than Value, formatted with the box's decimals. With 3
                    // decimals, 1.5 shows as 1.500.
                    this.txtFlowRate.Text = DecimalNumberInputBox<Single>.FormatValue(originalSettings.FlowRate, txtFlowRate.Decimals, true);
                }
                else if (originalSettings.FlowRate > txtFlowRate.MaxValue)
                {
                    this.txtFlowRate.Text = DecimalNumberInputBox<Single>.FormatValue(txtFlowRate.MaxValue, txtFlowRate.Decimals, true);
                }
                else if (originalSettings.FlowRate < txtFlowRate.MinValue)
                {
                    this.txtFlowRate.Text = DecimalNumberInputBox<Single>.FormatValue(txtFlowRate.MinValue, txtFlowRate.Decimals, true);
                }
            }
        }

        /// <summary>
        /// Re-expresses elution and sample volume in the new base unit, going through ml in two
        /// steps. The old unit is converted to ml, then ml to the new unit. For example, 3 CV on a
        /// 2 ml column gives 6 ml, and at 1.5 ml/min that is 4 min. Minute conversions need a
        /// volumetric flow, so a linear flow rate is turned back into flow first. Data and phase
        /// XML are synced before any value is read.
        /// </summary>
        private void UpdateGUIWithNewBaseUnit(RetentionTypeName oldUnit, RetentionTypeName newUnit)
        {
            //Sync
            SynchDataPropertiesAndPhaseXml();

            // Assigned only in the minute branches, where the volumetric flow is needed to turn
            // time into volume and back.
            float flowRate;
            //Convert Phase XML data to display data

            if (oldUnit.Equals(RetentionTypeName.Column))
            {
                float columnVolume = Handler.PhaseAPI.ColumnTypeVolume;
                PropertyData.ElutionVolume = ConvertCVToMl(PropertyData.ElutionVolume, columnVolume);
                PropertyData.SampleVolume = ConvertCVToMl(PropertyData.SampleVolume, columnVolume);
            }
            else if (oldUnit.Equals(RetentionTypeName.MinORCV))
            {
                // Minute conversion needs volumetric flow, so a linear flow stored in PropertyData
                // is turned into ml/min first.
                if (UseLinearFlow)
                {
                    flowRate = ColumnPerformanceHandler.PhaseAPI.GetFlowFromLinearFlow(PropertyData.FlowRate);
                }
                else
                {
                    flowRate = PropertyData.FlowRate;
                }

                // Elution and sample volume share one flow rate, so both are converted with the
                // same factor.
                PropertyData.ElutionVolume = ConvertMinToMl(PropertyData.ElutionVolume, flowRate);
                PropertyData.SampleVolume = ConvertMinToMl(PropertyData.SampleVolume, flowRate);
            }

            //Convert display data to new based unit
            if (newUnit.Equals(RetentionTypeName.Column))
            {
                float columnVolume = ColumnPerformanceHandler.PhaseAPI.ColumnTypeVolume;
                PropertyData.ElutionVolume = ConvertMlToCV(PropertyData.ElutionVolume, columnVolume);
                PropertyData.SampleVolume = ConvertMlToCV(PropertyData.SampleVolume, columnVolume);
            }
            else if (newUnit.Equals(RetentionTypeName.MinORCV))
            {
                // PropertyData.FlowRate is unchanged by stage one, so this yields the same
                // volumetric flow as the first stage.
                if (UseLinearFlow)
                {
                    flowRate = ColumnPerformanceHandler.PhaseAPI.GetFlowFromLinearFlow(PropertyData.FlowRate);
                }
                else
                {
                    flowRate = PropertyData.FlowRate;
                }

                PropertyData.ElutionVolume = ConvertMlToMin(PropertyData.ElutionVolume, flowRate);
                PropertyData.SampleVolume = ConvertMlToMin(PropertyData.SampleVolume, flowRate);
            }

            // Labels are updated before UpdateControlProperties, so the refreshed values appear
            // next to the right unit.
            SetLengthLabels(newUnit);

            // BaseUnit must be set after both conversion steps. UseUnitsFromMethodSettingsPhase
            // compares against it to decide whether to convert again.
            PropertyData.BaseUnit = newUnit;
            // Refilling the controls clamps any value above 999999 and warns the user. A
            // conversion into minutes at a low flow can produce such values.
            UpdateControlProperties();

            // Marks the converted values for saving even though the user did not edit them.
            IsDirty = true;
        }

        /// <summary>
        /// Volume and CV keep the "Volume" captions and only change the unit. Minutes relabel both
        /// fields as times. Any other retention type leaves the labels unchanged.
        /// </summary>
        private void SetLengthLabels(RetentionTypeName retentionType)
        {
            if (retentionType.Equals(RetentionTypeName.Column))
            {
                lblElutionVolumeUnit.Text = "CV";
                lblElutionVolume.Text = "Elution Volume";
                lblSampleVolumeUnit.Text = "CV";
                lblSampleVolume.Text = "Sample Volume";
            }
            else if (retentionType.Equals(RetentionTypeName.Volume))
            {
                lblElutionVolumeUnit.Text = "ml";
                lblElutionVolume.Text = "Elution Volume";
                lblSampleVolumeUnit.Text = "ml";
                lblSampleVolume.Text = "Sample Volume";
            }
            else if (retentionType.Equals(RetentionTypeName.MinORCV))
            {
                lblElutionVolumeUnit.Text = "min";
                lblElutionVolume.Text = "Elution Time";
                lblSampleVolumeUnit.Text = "min";
                lblSampleVolume.Text = "Sample Time";
            }

        }

        /// <summary>
        /// Passes the flow box and its unit and range labels to the base overload for the system
        /// flow parameter.
        /// </summary>
        private void SetFlowFieldLimits()
        {
            SetFlowFieldLimits("System flow", "Flow rate",
                               txtFlowRate.InnerTextBox, lblFlowRateUnit, lblFlowRateRange);
        }

        /// <summary>
        /// Fills the option lists and fixes the input ranges. The four volume boxes are capped at
        /// 0–999999 whatever the unit. UpdateControlProperties clamps larger volumes to that cap
        /// and tells the user.
        /// </summary>
        private void InitPropertiesWithStrategyInformation()
        {
            // Clearing first keeps the list free of duplicates when Init runs again.
            cboSampleInlet.Items.Clear();
            // The entries are the position texts of the "Sample inlet" parameter.
            // UpdateControlProperties selects among them by text.
            this.cboSampleInlet.Items.AddRange(this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Sample inlet", "Position"));

            // Without a "Flow rate" variable, UseLinearFlow keeps its current value and the limits
            // below follow that mode.
            if (Handler.PhaseAPI.MethodHasVariable("Flow rate"))
            {
                UseLinearFlow = Handler.PhaseAPI.GetLinearFlowStatus("Flow rate");
            }

            SetFlowFieldLimits("System flow", "Flow rate",
                               txtFlowRate.InnerTextBox, lblFlowRateUnit, lblFlowRateRange);
            // Read after the limits are set, so that the label shows the range that now applies.
            lblFlowRateRange.Text = txtFlowRate.GetRangeAsString();

            this.txtEmptyLoopVolume.MinValue = 0;
            // The range labels for all four volume boxes are hidden in the designer, so these
            // texts are only seen if the labels are made visible.
            this.txtEmptyLoopVolume.MaxValue = 999999;
            this.lblEmptyLoopVolumeRange.Text = txtEmptyLoopVolume.GetRangeAsString();

            this.txtSampleVolume.MinValue = 0;
            this.txtSampleVolume.MaxValue = 999999;
            this.lblSampleVolumeRange.Text = txtSampleVolume.GetRangeAsString();

            this.txtFillLoopWith.MinValue = 0;
            this.txtFillLoopWith.MaxValue = 999999;
            this.lblFillLoopWithRange.Text = txtFillLoopWith.GetRangeAsString();

            this.txtElutionVolume.MinValue = 0;
            this.txtElutionVolume.MaxValue = 999999;
            this.lblElutionVolumeRange.Text = txtElutionVolume.GetRangeAsString();

            // Cleared before refilling for the same reason as the inlet list.
            cboLoopPosition.Items.Clear();
            var loopPositions = ColumnPerformanceHandler.GetLoopPositions();
            cboLoopPosition.Items.AddRange(loopPositions);
        }

        /// <summary>
        /// Shows the method's flow rate in the flow box. UseLinearFlow is switched to the method's
        /// mode only while limits and text are set, then put back. The sample-pump variable is
        /// rewritten only when the shown value differs from the method's value. Its display text is
        /// converted to linear flow if this phase uses linear flow.
        /// </summary>
        private void UpdateGUIwithMainFlowRate()
        {
            if (Handler.PhaseAPI.MethodHasVariable("Flow rate"))
            {
                // The phase's own mode is saved so that it can be put back after the method's mode
                // is borrowed below.
                bool phaseFlowRateHasLinearFlow = UseLinearFlow;
                // The method's mode is borrowed so that the box limits and the text set below
                // match the method's readable value.
                UseLinearFlow = Handler.PhaseAPI.GetLinearFlowStatus("Flow rate");
                SetFlowFieldLimits("System flow", "Flow rate",
                                    txtFlowRate.InnerTextBox, lblFlowRateUnit, lblFlowRateRange);

                // Both sides are parsed with the method's number format, so "1,5" and "1.5"
                // compare correctly under the method's locale.
                if (Convert.ToSingle(txtFlowRate.Text, Handler.PhaseAPI.LocalNumberFormatInfo) !=
                   Convert.ToSingle(Handler.PhaseAPI.GetMethodParameterReadableValue("Flow rate"), Handler.PhaseAPI.LocalNumberFormatInfo) &&
                   Handler.HasVariable("Flow rate (sample pump) (Column Perf Test)"))
                {
                    // update phase variables

                    float methodFlowRate = (float)Handler.PhaseAPI.GetMethodParameterValue("Flow rate");

                    // The variable always gets the volumetric method flow, and only the text shown
                    // for it follows the phase's own mode.
                    float displayValue = methodFlowRate;
                    if (phaseFlowRateHasLinearFlow)
                    {
                        displayValue = Handler.PhaseAPI.GetLinearFlow(methodFlowRate);
                    }

                    // The variable's value is volumetric, and its display text is in the phase's
                    // saved mode.
                    Handler.UpdateVariableDefaultValue("Flow rate (sample pump) (Column Perf Test)",
                                                       methodFlowRate, displayValue.ToString());
                    Handler.UpdateMethodWithQueuedActions();
                    IsDirty = true;
                }

                // The box text is always replaced with the method's readable value, even when no
                // variable was updated above.
                txtFlowRate.Text = Handler.PhaseAPI.GetMethodParameterReadableValue("Flow rate");
                // Restores the phase's own mode, so that later code sees the mode the phase stored
                // and not the method's.
                UseLinearFlow = phaseFlowRateHasLinearFlow;
            }

        }

        /// <summary>
        /// Pushes PropertyData into the controls. The stored flow rate is first converted if it was
        /// saved in the other flow mode, linear or volumetric, than the one now in use.
        /// </summary>
        protected override void UpdateControlProperties()
        {
            // Collects clamping from both volumes so that the user gets at most one message per
            // fill.
            bool adjustedMaxValuesForElutionAndSampleVolume = false;


            // Sample pump filling is the fallback technique: it is checked when neither manual
            // filling nor direct injection is stored.
            radManualLoop.Checked = PropertyData.ManualFilling;
            radSamplePumpLoopFilling.Checked = !PropertyData.ManualFilling && !PropertyData.DirectInjection;
            radDirectInjection.Checked = PropertyData.DirectInjection;

            chkSameFlowRateAsMain.Checked = PropertyData.UseSameFlowRate;

            // Convert once, then record the new mode, so that later calls do not convert the same
            // value again.
            if (PropertyData.PropertyDataUsesLinearFlowRate != UseLinearFlow)
            {
                // Example: the stored flow is linear and UseLinearFlow is now false. FlowRate is
                // turned into volumetric flow with GetFlowFromLinearFlow, and the flag is set to
                // false.
                if (PropertyData.PropertyDataUsesLinearFlowRate)
                {
                    PropertyData.FlowRate = ColumnPerformanceHandler.PhaseAPI.GetFlowFromLinearFlow(PropertyData.FlowRate);
                }
                else
                {
                    PropertyData.FlowRate = ColumnPerformanceHandler.PhaseAPI.GetLinearFlow(PropertyData.FlowRate);
                }
                PropertyData.PropertyDataUsesLinearFlowRate = UseLinearFlow;
            }

            // An empty stored selection falls back to the first entry. When the list is empty, the
            // selection is left alone.
            if (cboLoopPosition.Items.Count > 0)
            {
                // Same rule as for the sample inlet: a stored name selects the entry with that
                // text, and an empty one selects the first entry.
                if (String.IsNullOrEmpty(PropertyData.LoopPosition))
                {
                    cboLoopPosition.SelectedIndex = 0;
                }
                else
                {
                    cboLoopPosition.Text = PropertyData.LoopPosition;
                }
            }

            if (chkSameFlowRateAsMain.Checked)
            {
                // In mirror mode the stored FlowRate is not shown, and the method's current flow
                // fills the box instead.
                UpdateGUIwithMainFlowRate();
            }
            else
            {
                // Sets the box from the stored flow, which is now in the current flow mode.
                txtFlowRate.Value = PropertyData.FlowRate;

                // Setting Value can round the stored flow to the box's decimals in a way that does
                // not match it. In that case the text is rebuilt from the variable's readable
                // value in column length units, so the value is not erased.
                if (txtFlowRate.FloatValue != PropertyData.FlowRate)
                {
                    // rounding issue in reversed phases will erase values 
                    float valueInColumnLengthUnit = Convert.ToSingle(ColumnPerformanceHandler.GetMethodParameterReadableValue("Flow rate (Column Performance Test)", true));
                    this.txtFlowRate.Text = DecimalNumberInputBox<Single>.FormatValue(valueInColumnLengthUnit, txtFlowRate.Decimals, true);
                }
            }

            // Read-only exactly while the flow mirrors method settings, matching what the check
            // box handler does.
            txtFlowRate.ReadOnly = chkSameFlowRateAsMain.Checked;

            this.chkReversedFlow.Checked = PropertyData.ReversedFlow;
            this.txtTestNote.Text = PropertyData.TestNote;

            // The loop volumes are assigned directly, without the clamping check used for elution
            // and sample volume below.
            this.txtEmptyLoopVolume.FloatValue = PropertyData.EmptyLoopWith;
            this.txtFillLoopWith.FloatValue = PropertyData.FillLoopWith;

            // Volumes above the box maximum, for example after a switch to minutes, are clamped to
            // the maximum. The user is told about this at the end, after the controls are filled.
            if (PropertyData.ElutionVolume <= txtElutionVolume.MaxValue)
            {
                // Example: 1200000 min after a unit switch is above 999999, so the box shows
                // 999999 and the flag triggers the message at the end.
                txtElutionVolume.FloatValue = PropertyData.ElutionVolume;
            }
            else
            {
                txtElutionVolume.FloatValue = txtElutionVolume.MaxValue;
                adjustedMaxValuesForElutionAndSampleVolume = true;
            }

            if (PropertyData.SampleVolume <= txtSampleVolume.MaxValue)
            {
                txtSampleVolume.FloatValue = PropertyData.SampleVolume;
            }
            else
            {
                txtSampleVolume.FloatValue = txtSampleVolume.MaxValue;
                adjustedMaxValuesForElutionAndSampleVolume = true;
            }


            // The selection is only attempted when the list has entries, so an empty inlet list
            // leaves the box unselected.
            if (cboSampleInlet.Items.Count > 0)
            {
                if (String.IsNullOrEmpty(PropertyData.SampleInlet))
                {
                    this.cboSampleInlet.SelectedIndex = 0;
                }
                else
                {
                    this.cboSampleInlet.Text = PropertyData.SampleInlet;
                }
            }

            // Runs after the radio buttons are set, so the enabled states follow the stored
            // technique.
            EnableDisableSampleSettings();

            // Use MethodSettingsPhase first time UpdateControlProperties is called only for a newly create phase
            if (this.mNotYetUpdatedWithMethodSettingsUnits)
            {
                // This can convert volumes through UpdateGUIWithNewBaseUnit, which calls this
                // method again while the flag is still set. The nested call ends because BaseUnit
                // then equals the main block's unit, so no second conversion runs.
                this.UseUnitsFromMethodSettingsPhase();
                // The labels follow BaseUnit whether or not a conversion ran.
                SetLengthLabels(PropertyData.BaseUnit);
                this.mNotYetUpdatedWithMethodSettingsUnits = false;
            }

            if (adjustedMaxValuesForElutionAndSampleVolume)
            {
                // Names the phase by its Title and appears once per fill, whether one or both
                // volumes were clamped.
                MessageBox.Show(String.Format("The phase {0} had one or more parameter values that were higher than " +
                                              "the maximum allowed value in the new base unit. " +
                                              "These values have been adjusted to the maximum allowed value"
                                             , this.Title),
                                "Method Editor", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        /// <summary>
        /// Manual loop enables only the empty-loop volume. Pump loop filling enables the inlet,
        /// fill volume and empty volume. Direct injection enables the inlet and sample volume. The
        /// wash note shows for both pump-based techniques. Loop position needs a loop valve and no
        /// direct injection, unless internal method development is enabled.
        /// </summary>
        private void EnableDisableSampleSettings()
        {
            lblPumpWashNote.Visible = radDirectInjection.Checked || radSamplePumpLoopFilling.Checked;
            pnlNotes.Visible = radDirectInjection.Checked || radSamplePumpLoopFilling.Checked;

            lblSampleInlet.Enabled = radDirectInjection.Checked || radSamplePumpLoopFilling.Checked;
            cboSampleInlet.Enabled = radDirectInjection.Checked || radSamplePumpLoopFilling.Checked;

            lblSampleVolume.Enabled = radDirectInjection.Checked;
            txtSampleVolume.Enabled = radDirectInjection.Checked;
            lblSampleVolumeRange.Enabled = radDirectInjection.Checked;
            lblSampleVolumeUnit.Enabled = radDirectInjection.Checked;


            lblFillLoopWith.Enabled = radSamplePumpLoopFilling.Checked;
            txtFillLoopWith.Enabled = radSamplePumpLoopFilling.Checked;
            lblFillLoopWithRange.Enabled = radSamplePumpLoopFilling.Checked;
            lblFillLoopWithUnit.Enabled = radSamplePumpLoopFilling.Checked;

            lblEmptyLoopVolume.Enabled = radSamplePumpLoopFilling.Checked || radManualLoop.Checked;
            txtEmptyLoopVolume.Enabled = radSamplePumpLoopFilling.Checked || radManualLoop.Checked;
            lblEmptyLoopVolumeRange.Enabled = radSamplePumpLoopFilling.Checked || radManualLoop.Checked;
            lblEmptyLoopVolumeUnit.Enabled = radSamplePumpLoopFilling.Checked || radManualLoop.Checked;
            // Both controls get one value. Example: with a loop valve and pump filling they are
            // enabled, and with no loop valve and internal method development off they are
            // disabled.
            cboLoopPosition.Enabled = lblLoopPosition.Enabled = (ColumnPerformanceHandler.hasLoopValve && !radDirectInjection.Checked) || ColumnPerformanceHandler.PhaseAPI.IsInternalMethodDevelopmentEnabled;
        }

        /// <summary>
        /// Reads controls back into PropertyData. Text that does not parse keeps the previous
        /// number. Sample volume uses FloatValue and is always written.
        /// </summary>
        protected override void UpdateDataProperties()
        {
            // Flags are copied straight from the controls, and the flow box parse below can leave
            // the stored number unchanged.
            PropertyData.UseSameFlowRate = chkSameFlowRateAsMain.Checked;
            // Records which mode FlowRate is in, so that a later UpdateControlProperties converts
            // it when the mode differs.
            PropertyData.PropertyDataUsesLinearFlowRate = UseLinearFlow;
            PropertyData.ReversedFlow = chkReversedFlow.Checked;

            float floatNumber;
            // The flow text is parsed with the method's number format, as elsewhere in this control.
            if (Single.TryParse(txtFlowRate.Text, NumberStyles.Float, Handler.PhaseAPI.LocalNumberFormatInfo, out floatNumber))
            {
                PropertyData.FlowRate = floatNumber;
            }

            PropertyData.TestNote = txtTestNote.Text;

            PropertyData.ManualFilling = radManualLoop.Checked;
            PropertyData.DirectInjection = radDirectInjection.Checked;

            PropertyData.SampleInlet = cboSampleInlet.Text;

            // The loop and elution texts are parsed with the thread's current culture, not with
            // the method's number format used for the flow.
            if (Single.TryParse(txtEmptyLoopVolume.Text, out floatNumber))
            {
                PropertyData.EmptyLoopWith = floatNumber;
            }

            if (Single.TryParse(txtFillLoopWith.Text, out floatNumber))
            {
                PropertyData.FillLoopWith = floatNumber;
            }

            PropertyData.SampleVolume = txtSampleVolume.FloatValue;
            if (Single.TryParse(txtElutionVolume.Text, out floatNumber))
            {
                PropertyData.ElutionVolume = floatNumber;
            }

            // An unselected loop box stores its empty text.
            PropertyData.LoopPosition = cboLoopPosition.Text;

        }
        #endregion Overrides

        #region Event Handler

        /// <summary>
        /// Only marks the phase changed, and the value reaches PropertyData in
        /// UpdateDataProperties.
        /// </summary>
        private void chkReversedFlow_CheckedChanged(object sender, System.EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                this.IsDirty = true;
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// After the elution volume variable is updated, a gradient-changed event is raised so that
        /// method time is recalculated.
        /// </summary>
        private void txtElutionVolume_Validated(object sender, EventArgs e)
        {
            // Nothing is written to the method while IgnoreEvents is set.
            if (IgnoreEvents)
            {
                return;
            }
            try
            {
                //method time is update when gradient is raised
                this.Handler.UpdateVariableDefaultValue("Elution volume (Column Performance Test)", this.txtElutionVolume.FloatValue);
                Handler.UpdateMethodWithQueuedActions();
                this.IsDirty = true;
                // Raised after the queued variable update is applied, so that listeners
                // recalculate method time from the new volume.
                this.Handler.PhaseAPI.RaiseGradientChanged(this);
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Variables hold volumetric flow, so a linear entry is converted first. The box text is
        /// passed on as the display value. Only the variables this phase has are updated.
        /// </summary>
        private void txtFlowRate_Validated(object sender, EventArgs e)
        {
            // This handler has no IgnoreEvents guard, so it updates the variables on every
            // validation of the flow box.
            try
            {
                // In linear mode the typed value is converted to volumetric flow, while the box
                // text is still passed on as the display value.
                float variableValue = txtFlowRate.FloatValue;
                if (UseLinearFlow)
                {
                    variableValue = this.Handler.PhaseAPI.GetFlowFromLinearFlow(variableValue);
                }

                if (ColumnPerformanceHandler.HasVariable("Flow rate (Column Performance Test)"))
                {
                    this.Handler.UpdateVariableDefaultValue("Flow rate (Column Performance Test)", variableValue, txtFlowRate.Text);
                }

                if (ColumnPerformanceHandler.HasVariable("Flow rate (sample pump) (Column Perf Test)"))
                {
                    this.Handler.UpdateVariableDefaultValue("Flow rate (sample pump) (Column Perf Test)", variableValue, txtFlowRate.Text);
                }


                // One call applies both queued variable updates together.
                Handler.UpdateMethodWithQueuedActions();
                this.IsDirty = true;
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void cboSampleInlet_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                // Only marks the phase changed, and the inlet text is read back in
                // UpdateDataProperties.
                IsDirty = true;
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void radManualLoop_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }
            try
            {
                // Recomputes which sample fields are usable before marking the change. The two
                // other technique handlers do the same.
                this.EnableDisableSampleSettings();
                IsDirty = true;
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void radSamplePumpLoopFilling_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                this.EnableDisableSampleSettings();
                IsDirty = true;
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void radDirectInjection_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                this.EnableDisableSampleSettings();
                IsDirty = true;
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Toggling the mirror makes the flow box read-only, loads the main flow, and enables the
        /// explanatory tooltip. The phase is then redefined, because blocks that use column volumes
        /// may need their gradient and the other phases updated.
        /// </summary>
        private void chkSameFlowRateAsMain_CheckedChanged(object sender, EventArgs e)
        {
             if (IgnoreEvents)
            {
                return;
            }

            try
            {
                // The wait cursor stays while the main flow is loaded and the phase is redefined.
                Cursor originalCurser = Cursor.Current;
                Cursor.Current = Cursors.WaitCursor;

                // Read-only follows the check box before the main flow is loaded into the box.
                txtFlowRate.ReadOnly = this.chkSameFlowRateAsMain.Checked;
                if (this.chkSameFlowRateAsMain.Checked)
                {
                    this.UpdateGUIwithMainFlowRate();
                }

                // The tooltip explaining the locked flow box is active only while mirroring.
                ttFlowRate.Active = this.chkSameFlowRateAsMain.Checked;
                IsDirty = true;

                DefineMethodPhase(false); //we need to check gradient change for IV blocks if they use column volumes as retention type, and update other phases if needed

                Cursor.Current = originalCurser;
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }

        }

        /// <summary>
        /// No IgnoreEvents guard here, so any validation of the note marks the phase changed.
        /// </summary>
        private void txtTestNote_Validated(object sender, EventArgs e)
        {
            try
            {
                IsDirty = true;
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Only marks the phase changed, and the loop position text is stored in
        /// UpdateDataProperties.
        /// </summary>
        private void cboLoopPosition_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                IsDirty = true;
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        #endregion Event Handler

        #region Windows Form Designer generated code

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // The container holds the two tooltips, and releasing it disposes them along with it.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            // The base class then disposes the child controls and the control itself.
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout and wires the event handlers. The designer leaves the volume boxes
        /// with float-wide limits and ForceRange off, and the constructor and
        /// InitPropertiesWithStrategyInformation then tighten them to 0–999999. The flow box starts
        /// with limits 0–25 and 3 decimals until SetFlowFieldLimits replaces them. SetChildIndex
        /// moves each control to the front in turn, so the last one listed ends up on top.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.ttFlowRate = new System.Windows.Forms.ToolTip(this.components);
            this.ttInlets = new System.Windows.Forms.ToolTip(this.components);
            this.pnlNotes = new System.Windows.Forms.Panel();
            this.cboLoopPosition = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
            this.lblLoopPosition = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblPumpWashNote = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblSeparator2 = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraSeparatorLabel();
            this.lblSeparator1 = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraSeparatorLabel();
            this.lblHeaderTestSettings = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblHeaderFlowRate = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblHeaderSampleApplicationTechnique = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblSampleVolumeRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblSampleVolumeUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtSampleVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.lblSampleVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.radDirectInjection = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton();
            this.txtTestNote = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraTextBox();
            this.lblTestNote = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.chkReversedFlow = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.lblFlowRateRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.chkSameFlowRateAsMain = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.lblFlowRateUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtFlowRate = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.lblElutionVolumeRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblElutionVolumeUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblFillLoopWithRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.cboSampleInlet = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
            this.lblFillLoopWithUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtFillLoopWith = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.txtElutionVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.lblFillLoopWith = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblSampleInlet = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblElutionVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.radSamplePumpLoopFilling = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton();
            this.radManualLoop = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton();
            this.txtEmptyLoopVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.lblEmptyLoopVolumeUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblEmptyLoopVolumeRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblEmptyLoopVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.floatInputBox1 = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.pnlNotes.SuspendLayout();
            this.SuspendLayout();
            // 
            // ttFlowRate
            // 
            this.ttFlowRate.AutoPopDelay = 8000;
            this.ttFlowRate.InitialDelay = 500;
            this.ttFlowRate.ReshowDelay = 100;
            this.ttFlowRate.ToolTipTitle = "Disabled flow rate";
            // 
            // ttInlets
            // 
            this.ttInlets.AutoPopDelay = 8000;
            this.ttInlets.InitialDelay = 500;
            this.ttInlets.ReshowDelay = 100;
            this.ttInlets.ToolTipTitle = "Disabled inlets";
            // 
            // pnlNotes
            // 
            this.pnlNotes.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(247)))), ((int)(((byte)(247)))), ((int)(((byte)(247)))));
            this.pnlNotes.Controls.Add(this.lblPumpWashNote);
            this.pnlNotes.Location = new System.Drawing.Point(284, 149);
            this.pnlNotes.Name = "pnlNotes";
            this.pnlNotes.Size = new System.Drawing.Size(392, 83);
            this.pnlNotes.TabIndex = 10;
            // 
            // cboLoopPosition
            // 
            this.cboLoopPosition.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboLoopPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboLoopPosition.FormattingEnabled = true;
            this.cboLoopPosition.Location = new System.Drawing.Point(121, 430);
            this.cboLoopPosition.Name = "cboLoopPosition";
            this.cboLoopPosition.Size = new System.Drawing.Size(70, 26);
            this.cboLoopPosition.TabIndex = 23;
            this.cboLoopPosition.SelectedIndexChanged += new System.EventHandler(this.cboLoopPosition_SelectedIndexChanged);
            // 
            // lblLoopPosition
            // 
            this.lblLoopPosition.AutoSize = true;
            this.lblLoopPosition.Location = new System.Drawing.Point(6, 434);
            this.lblLoopPosition.Name = "lblLoopPosition";
            this.lblLoopPosition.Size = new System.Drawing.Size(88, 17);
            this.lblLoopPosition.TabIndex = 22;
            this.lblLoopPosition.Text = "Loop Position";
            // 
            // lblPumpWashNote
            // 
            this.lblPumpWashNote.Location = new System.Drawing.Point(16, 16);
            this.lblPumpWashNote.Name = "lblPumpWashNote";
            this.lblPumpWashNote.Size = new System.Drawing.Size(360, 51);
            this.lblPumpWashNote.TabIndex = 0;
            this.lblPumpWashNote.Text = "Note! \r\nThe sample pump will be washed with sample prior to sample application";
            // 
            // lblSeparator2
            // 
            this.lblSeparator2.Location = new System.Drawing.Point(8, 265);
            this.lblSeparator2.Name = "lblSeparator2";
            this.lblSeparator2.Size = new System.Drawing.Size(668, 1);
            this.lblSeparator2.TabIndex = 11;
            // 
            // lblSeparator1
            // 
            this.lblSeparator1.Location = new System.Drawing.Point(8, 140);
            this.lblSeparator1.Name = "lblSeparator1";
            this.lblSeparator1.Size = new System.Drawing.Size(668, 1);
            this.lblSeparator1.TabIndex = 5;
            // 
            // lblHeaderTestSettings
            // 
            this.lblHeaderTestSettings.AutoSize = true;
            this.lblHeaderTestSettings.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.RegularHighlight;
            this.lblHeaderTestSettings.Location = new System.Drawing.Point(6, 274);
            this.lblHeaderTestSettings.Name = "lblHeaderTestSettings";
            this.lblHeaderTestSettings.Size = new System.Drawing.Size(169, 17);
            this.lblHeaderTestSettings.TabIndex = 12;
            this.lblHeaderTestSettings.Text = "Performance Test Settings";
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
            // lblHeaderSampleApplicationTechnique
            // 
            this.lblHeaderSampleApplicationTechnique.AutoSize = true;
            this.lblHeaderSampleApplicationTechnique.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.RegularHighlight;
            this.lblHeaderSampleApplicationTechnique.Location = new System.Drawing.Point(6, 149);
            this.lblHeaderSampleApplicationTechnique.Name = "lblHeaderSampleApplicationTechnique";
            this.lblHeaderSampleApplicationTechnique.Size = new System.Drawing.Size(210, 17);
            this.lblHeaderSampleApplicationTechnique.TabIndex = 6;
            this.lblHeaderSampleApplicationTechnique.Text = "Test Solution Loading Technique";
            this.lblHeaderSampleApplicationTechnique.UseMnemonic = false;
            // 
            // lblSampleVolumeRange
            // 
            this.lblSampleVolumeRange.AutoSize = true;
            this.lblSampleVolumeRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblSampleVolumeRange.Location = new System.Drawing.Point(224, 403);
            this.lblSampleVolumeRange.Name = "lblSampleVolumeRange";
            this.lblSampleVolumeRange.Size = new System.Drawing.Size(27, 13);
            this.lblSampleVolumeRange.TabIndex = 21;
            this.lblSampleVolumeRange.Text = "(x-x)";
            this.lblSampleVolumeRange.Visible = false;
            // 
            // lblSampleVolumeUnit
            // 
            this.lblSampleVolumeUnit.AutoSize = true;
            this.lblSampleVolumeUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblSampleVolumeUnit.Location = new System.Drawing.Point(197, 403);
            this.lblSampleVolumeUnit.Name = "lblSampleVolumeUnit";
            this.lblSampleVolumeUnit.Size = new System.Drawing.Size(19, 13);
            this.lblSampleVolumeUnit.TabIndex = 20;
            this.lblSampleVolumeUnit.Text = "ml";
            // 
            // txtSampleVolume
            // 
            this.txtSampleVolume.AcceptsReturn = true;
            this.txtSampleVolume.AllowedCharacters = "0123456789-+.";
            this.txtSampleVolume.AllowNull = true;
            this.txtSampleVolume.CausesValidation = false;
            this.txtSampleVolume.Decimals = 2;
            this.txtSampleVolume.DefaultValue = 0F;
            this.txtSampleVolume.DisableAcceptButtonOnEdit = false;
            this.txtSampleVolume.FloatValue = 0F;
            this.txtSampleVolume.ForceRange = false;
            this.txtSampleVolume.InvertAllowedCharacters = false;
            this.txtSampleVolume.IsDirty = false;
            this.txtSampleVolume.Location = new System.Drawing.Point(121, 396);
            this.txtSampleVolume.MaxLength = 32767;
            this.txtSampleVolume.MaxValue = 3.402823E+38F;
            this.txtSampleVolume.MinLength = 1;
            this.txtSampleVolume.MinValue = -3.402823E+38F;
            this.txtSampleVolume.Name = "txtSampleVolume";
            this.txtSampleVolume.Padding = new System.Windows.Forms.Padding(1);
            this.txtSampleVolume.ParameterName = "Superloop sample volume";
            this.txtSampleVolume.ReadOnly = false;
            this.txtSampleVolume.Size = new System.Drawing.Size(70, 26);
            this.txtSampleVolume.SuppressTooltipDisplay = false;
            this.txtSampleVolume.TabIndex = 19;
            this.txtSampleVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtSampleVolume.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000000" +
    "000000000,0\nDecimals: 2";
            this.txtSampleVolume.Value = 0F;
            // 
            // lblSampleVolume
            // 
            this.lblSampleVolume.AutoSize = true;
            this.lblSampleVolume.Location = new System.Drawing.Point(6, 400);
            this.lblSampleVolume.Name = "lblSampleVolume";
            this.lblSampleVolume.Size = new System.Drawing.Size(98, 17);
            this.lblSampleVolume.TabIndex = 18;
            this.lblSampleVolume.Text = "Sample Volume";
            // 
            // radDirectInjection
            // 
            this.radDirectInjection.AutoSize = true;
            this.radDirectInjection.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radDirectInjection.Location = new System.Drawing.Point(8, 228);
            this.radDirectInjection.Name = "radDirectInjection";
            this.radDirectInjection.Size = new System.Drawing.Size(231, 21);
            this.radDirectInjection.TabIndex = 9;
            this.radDirectInjection.TabStop = true;
            this.radDirectInjection.Text = "Inject Sample Directly onto Column";
            this.radDirectInjection.UseVisualStyleBackColor = true;
            this.radDirectInjection.CheckedChanged += new System.EventHandler(this.radDirectInjection_CheckedChanged);
            // 
            // txtTestNote
            // 
            this.txtTestNote.AcceptsReturn = false;
            this.txtTestNote.Location = new System.Drawing.Point(121, 299);
            this.txtTestNote.MaxLength = 500;
            this.txtTestNote.Name = "txtTestNote";
            this.txtTestNote.Padding = new System.Windows.Forms.Padding(1);
            this.txtTestNote.ReadOnly = false;
            this.txtTestNote.Size = new System.Drawing.Size(297, 25);
            this.txtTestNote.TabIndex = 14;
            this.txtTestNote.TextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            this.txtTestNote.Validated += new System.EventHandler(this.txtTestNote_Validated);
            // 
            // lblTestNote
            // 
            this.lblTestNote.AutoSize = true;
            this.lblTestNote.Location = new System.Drawing.Point(6, 303);
            this.lblTestNote.Name = "lblTestNote";
            this.lblTestNote.Size = new System.Drawing.Size(64, 17);
            this.lblTestNote.TabIndex = 13;
            this.lblTestNote.Text = "Test Note";
            // 
            // chkReversedFlow
            // 
            this.chkReversedFlow.AutoSize = true;
            this.chkReversedFlow.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkReversedFlow.Location = new System.Drawing.Point(121, 333);
            this.chkReversedFlow.Name = "chkReversedFlow";
            this.chkReversedFlow.Size = new System.Drawing.Size(73, 21);
            this.chkReversedFlow.TabIndex = 15;
            this.chkReversedFlow.Text = "Up Flow";
            this.chkReversedFlow.UseVisualStyleBackColor = true;
            this.chkReversedFlow.CheckedChanged += new System.EventHandler(this.chkReversedFlow_CheckedChanged);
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
            // txtFlowRate
            // 
            this.txtFlowRate.AcceptsReturn = true;
            this.txtFlowRate.AllowedCharacters = "0123456789-+.";
            this.txtFlowRate.AllowNull = true;
            this.txtFlowRate.CausesValidation = false;
            this.txtFlowRate.Decimals = 3;
            this.txtFlowRate.DefaultValue = 1F;
            this.txtFlowRate.DisableAcceptButtonOnEdit = true;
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
            this.ttFlowRate.SetToolTip(this.txtFlowRate, "The flow rate is currently set to the same value as in method settings. To set a d" +
        "ifferent flow rate for this phase, click the check box above.");
            this.txtFlowRate.ValidationTooltipText = "Min: 0,0\nMax: 25,0\nDecimals: 3";
            this.txtFlowRate.Value = 0F;
            this.txtFlowRate.Validated += new System.EventHandler(this.txtFlowRate_Validated);
            // 
            // lblElutionVolumeRange
            // 
            this.lblElutionVolumeRange.AutoSize = true;
            this.lblElutionVolumeRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblElutionVolumeRange.Location = new System.Drawing.Point(224, 539);
            this.lblElutionVolumeRange.Name = "lblElutionVolumeRange";
            this.lblElutionVolumeRange.Size = new System.Drawing.Size(27, 13);
            this.lblElutionVolumeRange.TabIndex = 35;
            this.lblElutionVolumeRange.Text = "(x-x)";
            this.lblElutionVolumeRange.Visible = false;
            // 
            // lblElutionVolumeUnit
            // 
            this.lblElutionVolumeUnit.AutoSize = true;
            this.lblElutionVolumeUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblElutionVolumeUnit.Location = new System.Drawing.Point(197, 539);
            this.lblElutionVolumeUnit.Name = "lblElutionVolumeUnit";
            this.lblElutionVolumeUnit.Size = new System.Drawing.Size(21, 13);
            this.lblElutionVolumeUnit.TabIndex = 34;
            this.lblElutionVolumeUnit.Text = "CV";
            // 
            // lblFillLoopWithRange
            // 
            this.lblFillLoopWithRange.AutoSize = true;
            this.lblFillLoopWithRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblFillLoopWithRange.Location = new System.Drawing.Point(224, 471);
            this.lblFillLoopWithRange.Name = "lblFillLoopWithRange";
            this.lblFillLoopWithRange.Size = new System.Drawing.Size(27, 13);
            this.lblFillLoopWithRange.TabIndex = 27;
            this.lblFillLoopWithRange.Text = "(x-x)";
            this.lblFillLoopWithRange.Visible = false;
            // 
            // cboSampleInlet
            // 
            this.cboSampleInlet.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboSampleInlet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboSampleInlet.FormattingEnabled = true;
            this.cboSampleInlet.Location = new System.Drawing.Point(121, 362);
            this.cboSampleInlet.Name = "cboSampleInlet";
            this.cboSampleInlet.Size = new System.Drawing.Size(70, 26);
            this.cboSampleInlet.TabIndex = 17;
            this.cboSampleInlet.SelectedIndexChanged += new System.EventHandler(this.cboSampleInlet_SelectedIndexChanged);
            // 
            // lblFillLoopWithUnit
            // 
            this.lblFillLoopWithUnit.AutoSize = true;
            this.lblFillLoopWithUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblFillLoopWithUnit.Location = new System.Drawing.Point(197, 471);
            this.lblFillLoopWithUnit.Name = "lblFillLoopWithUnit";
            this.lblFillLoopWithUnit.Size = new System.Drawing.Size(19, 13);
            this.lblFillLoopWithUnit.TabIndex = 26;
            this.lblFillLoopWithUnit.Text = "ml";
            // 
            // txtFillLoopWith
            // 
            this.txtFillLoopWith.AcceptsReturn = true;
            this.txtFillLoopWith.AllowedCharacters = "0123456789-+.";
            this.txtFillLoopWith.AllowNull = true;
            this.txtFillLoopWith.CausesValidation = false;
            this.txtFillLoopWith.Decimals = 2;
            this.txtFillLoopWith.DefaultValue = 0F;
            this.txtFillLoopWith.DisableAcceptButtonOnEdit = true;
            this.txtFillLoopWith.FloatValue = 0F;
            this.txtFillLoopWith.ForceRange = false;
            this.txtFillLoopWith.InvertAllowedCharacters = false;
            this.txtFillLoopWith.IsDirty = false;
            this.txtFillLoopWith.Location = new System.Drawing.Point(121, 464);
            this.txtFillLoopWith.MaxLength = 32767;
            this.txtFillLoopWith.MaxValue = 3.402823E+38F;
            this.txtFillLoopWith.MinLength = 1;
            this.txtFillLoopWith.MinValue = -3.402823E+38F;
            this.txtFillLoopWith.Name = "txtFillLoopWith";
            this.txtFillLoopWith.Padding = new System.Windows.Forms.Padding(1);
            this.txtFillLoopWith.ParameterName = "Volume for filling the loop";
            this.txtFillLoopWith.ReadOnly = false;
            this.txtFillLoopWith.Size = new System.Drawing.Size(70, 26);
            this.txtFillLoopWith.SuppressTooltipDisplay = false;
            this.txtFillLoopWith.TabIndex = 25;
            this.txtFillLoopWith.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtFillLoopWith.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000" +
    "000000000,0\nDecimals: 2";
            this.txtFillLoopWith.Value = 0F;
            // 
            // txtElutionVolume
            // 
            this.txtElutionVolume.AcceptsReturn = true;
            this.txtElutionVolume.AllowedCharacters = "0123456789-+.";
            this.txtElutionVolume.AllowNull = true;
            this.txtElutionVolume.CausesValidation = false;
            this.txtElutionVolume.Decimals = 2;
            this.txtElutionVolume.DefaultValue = 0F;
            this.txtElutionVolume.DisableAcceptButtonOnEdit = true;
            this.txtElutionVolume.FloatValue = 0F;
            this.txtElutionVolume.ForceRange = false;
            this.txtElutionVolume.InvertAllowedCharacters = false;
            this.txtElutionVolume.IsDirty = false;
            this.txtElutionVolume.Location = new System.Drawing.Point(121, 532);
            this.txtElutionVolume.MaxLength = 32767;
            this.txtElutionVolume.MaxValue = 3.402823E+38F;
            this.txtElutionVolume.MinLength = 1;
            this.txtElutionVolume.MinValue = -3.402823E+38F;
            this.txtElutionVolume.Name = "txtElutionVolume";
            this.txtElutionVolume.Padding = new System.Windows.Forms.Padding(1);
            this.txtElutionVolume.ParameterName = "Elution volume";
            this.txtElutionVolume.ReadOnly = false;
            this.txtElutionVolume.Size = new System.Drawing.Size(70, 26);
            this.txtElutionVolume.SuppressTooltipDisplay = false;
            this.txtElutionVolume.TabIndex = 33;
            this.txtElutionVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtElutionVolume.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000" +
    "000000000,0\nDecimals: 2";
            this.txtElutionVolume.Value = 0F;
            this.txtElutionVolume.Validated += new System.EventHandler(this.txtElutionVolume_Validated);
            // 
            // lblFillLoopWith
            // 
            this.lblFillLoopWith.AutoSize = true;
            this.lblFillLoopWith.Location = new System.Drawing.Point(6, 468);
            this.lblFillLoopWith.Name = "lblFillLoopWith";
            this.lblFillLoopWith.Size = new System.Drawing.Size(84, 17);
            this.lblFillLoopWith.TabIndex = 24;
            this.lblFillLoopWith.Text = "Fill Loop with";
            // 
            // lblSampleInlet
            // 
            this.lblSampleInlet.AutoSize = true;
            this.lblSampleInlet.Location = new System.Drawing.Point(6, 366);
            this.lblSampleInlet.Name = "lblSampleInlet";
            this.lblSampleInlet.Size = new System.Drawing.Size(79, 17);
            this.lblSampleInlet.TabIndex = 16;
            this.lblSampleInlet.Text = "Sample &Inlet";
            // 
            // lblElutionVolume
            // 
            this.lblElutionVolume.AutoSize = true;
            this.lblElutionVolume.Location = new System.Drawing.Point(6, 536);
            this.lblElutionVolume.Name = "lblElutionVolume";
            this.lblElutionVolume.Size = new System.Drawing.Size(94, 17);
            this.lblElutionVolume.TabIndex = 32;
            this.lblElutionVolume.Text = "Elution Volume";
            // 
            // radSamplePumpLoopFilling
            // 
            this.radSamplePumpLoopFilling.AutoSize = true;
            this.radSamplePumpLoopFilling.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radSamplePumpLoopFilling.Location = new System.Drawing.Point(8, 201);
            this.radSamplePumpLoopFilling.Name = "radSamplePumpLoopFilling";
            this.radSamplePumpLoopFilling.Size = new System.Drawing.Size(179, 21);
            this.radSamplePumpLoopFilling.TabIndex = 8;
            this.radSamplePumpLoopFilling.TabStop = true;
            this.radSamplePumpLoopFilling.Text = "Sample Pump Loop Filling";
            this.radSamplePumpLoopFilling.UseVisualStyleBackColor = true;
            this.radSamplePumpLoopFilling.CheckedChanged += new System.EventHandler(this.radSamplePumpLoopFilling_CheckedChanged);
            // 
            // radManualLoop
            // 
            this.radManualLoop.AutoSize = true;
            this.radManualLoop.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radManualLoop.Location = new System.Drawing.Point(8, 174);
            this.radManualLoop.Name = "radManualLoop";
            this.radManualLoop.Size = new System.Drawing.Size(142, 21);
            this.radManualLoop.TabIndex = 7;
            this.radManualLoop.TabStop = true;
            this.radManualLoop.Text = "Manual Loop Filling";
            this.radManualLoop.UseVisualStyleBackColor = true;
            this.radManualLoop.CheckedChanged += new System.EventHandler(this.radManualLoop_CheckedChanged);
            // 
            // txtEmptyLoopVolume
            // 
            this.txtEmptyLoopVolume.AcceptsReturn = true;
            this.txtEmptyLoopVolume.AllowedCharacters = "0123456789-+.";
            this.txtEmptyLoopVolume.AllowNull = true;
            this.txtEmptyLoopVolume.CausesValidation = false;
            this.txtEmptyLoopVolume.Decimals = 2;
            this.txtEmptyLoopVolume.DefaultValue = 0F;
            this.txtEmptyLoopVolume.DisableAcceptButtonOnEdit = true;
            this.txtEmptyLoopVolume.FloatValue = 0F;
            this.txtEmptyLoopVolume.ForceRange = false;
            this.txtEmptyLoopVolume.InvertAllowedCharacters = false;
            this.txtEmptyLoopVolume.IsDirty = false;
            this.txtEmptyLoopVolume.Location = new System.Drawing.Point(121, 498);
            this.txtEmptyLoopVolume.MaxLength = 32767;
            this.txtEmptyLoopVolume.MaxValue = 3.402823E+38F;
            this.txtEmptyLoopVolume.MinLength = 1;
            this.txtEmptyLoopVolume.MinValue = -3.402823E+38F;
            this.txtEmptyLoopVolume.Name = "txtEmptyLoopVolume";
            this.txtEmptyLoopVolume.Padding = new System.Windows.Forms.Padding(1);
            this.txtEmptyLoopVolume.ParameterName = "Volume for emptying the loop";
            this.txtEmptyLoopVolume.ReadOnly = false;
            this.txtEmptyLoopVolume.Size = new System.Drawing.Size(70, 26);
            this.txtEmptyLoopVolume.SuppressTooltipDisplay = false;
            this.txtEmptyLoopVolume.TabIndex = 29;
            this.txtEmptyLoopVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtEmptyLoopVolume.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000" +
    "000000000,0\nDecimals: 2";
            this.txtEmptyLoopVolume.Value = 0F;
            // 
            // lblEmptyLoopVolumeUnit
            // 
            this.lblEmptyLoopVolumeUnit.AutoSize = true;
            this.lblEmptyLoopVolumeUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblEmptyLoopVolumeUnit.Location = new System.Drawing.Point(197, 505);
            this.lblEmptyLoopVolumeUnit.Name = "lblEmptyLoopVolumeUnit";
            this.lblEmptyLoopVolumeUnit.Size = new System.Drawing.Size(19, 13);
            this.lblEmptyLoopVolumeUnit.TabIndex = 30;
            this.lblEmptyLoopVolumeUnit.Text = "ml";
            // 
            // lblEmptyLoopVolumeRange
            // 
            this.lblEmptyLoopVolumeRange.AutoSize = true;
            this.lblEmptyLoopVolumeRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblEmptyLoopVolumeRange.Location = new System.Drawing.Point(224, 505);
            this.lblEmptyLoopVolumeRange.Name = "lblEmptyLoopVolumeRange";
            this.lblEmptyLoopVolumeRange.Size = new System.Drawing.Size(27, 13);
            this.lblEmptyLoopVolumeRange.TabIndex = 31;
            this.lblEmptyLoopVolumeRange.Text = "(x-x)";
            this.lblEmptyLoopVolumeRange.Visible = false;
            // 
            // lblEmptyLoopVolume
            // 
            this.lblEmptyLoopVolume.AutoSize = true;
            this.lblEmptyLoopVolume.Location = new System.Drawing.Point(6, 502);
            this.lblEmptyLoopVolume.Name = "lblEmptyLoopVolume";
            this.lblEmptyLoopVolume.Size = new System.Drawing.Size(105, 17);
            this.lblEmptyLoopVolume.TabIndex = 28;
            this.lblEmptyLoopVolume.Text = "Empty Loop with";
            // 
            // floatInputBox1
            // 
            this.floatInputBox1.AcceptsReturn = true;
            this.floatInputBox1.AllowedCharacters = "0123456789-+.";
            this.floatInputBox1.AllowNull = true;
            this.floatInputBox1.CausesValidation = false;
            this.floatInputBox1.Decimals = 2;
            this.floatInputBox1.DefaultValue = 0F;
            this.floatInputBox1.DisableAcceptButtonOnEdit = true;
            this.floatInputBox1.FloatValue = 0F;
            this.floatInputBox1.ForceRange = false;
            this.floatInputBox1.InvertAllowedCharacters = false;
            this.floatInputBox1.IsDirty = false;
            this.floatInputBox1.Location = new System.Drawing.Point(84, 30);
            this.floatInputBox1.MaxLength = 32767;
            this.floatInputBox1.MaxValue = 3.402823E+38F;
            this.floatInputBox1.MinLength = 1;
            this.floatInputBox1.MinValue = -3.402823E+38F;
            this.floatInputBox1.Name = "floatInputBox1";
            this.floatInputBox1.Padding = new System.Windows.Forms.Padding(1);
            this.floatInputBox1.ParameterName = "Volume for filling the loop";
            this.floatInputBox1.ReadOnly = false;
            this.floatInputBox1.Size = new System.Drawing.Size(89, 20);
            this.floatInputBox1.SuppressTooltipDisplay = false;
            this.floatInputBox1.TabIndex = 3;
            this.floatInputBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.floatInputBox1.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000" +
    "000000000,0\nDecimals: 2";
            this.floatInputBox1.Value = 0F;
            // 
            // ColumnPerformanceTestPropertyControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.cboLoopPosition);
            this.Controls.Add(this.lblLoopPosition);
            this.Controls.Add(this.pnlNotes);
            this.Controls.Add(this.lblSeparator2);
            this.Controls.Add(this.lblSeparator1);
            this.Controls.Add(this.lblHeaderTestSettings);
            this.Controls.Add(this.lblHeaderFlowRate);
            this.Controls.Add(this.lblHeaderSampleApplicationTechnique);
            this.Controls.Add(this.lblSampleVolumeRange);
            this.Controls.Add(this.lblSampleVolumeUnit);
            this.Controls.Add(this.txtSampleVolume);
            this.Controls.Add(this.lblSampleVolume);
            this.Controls.Add(this.radDirectInjection);
            this.Controls.Add(this.txtTestNote);
            this.Controls.Add(this.lblTestNote);
            this.Controls.Add(this.chkReversedFlow);
            this.Controls.Add(this.lblFlowRateRange);
            this.Controls.Add(this.chkSameFlowRateAsMain);
            this.Controls.Add(this.lblFlowRateUnit);
            this.Controls.Add(this.txtFlowRate);
            this.Controls.Add(this.lblElutionVolumeRange);
            this.Controls.Add(this.lblElutionVolumeUnit);
            this.Controls.Add(this.lblFillLoopWithRange);
            this.Controls.Add(this.cboSampleInlet);
            this.Controls.Add(this.lblFillLoopWithUnit);
            this.Controls.Add(this.txtFillLoopWith);
            this.Controls.Add(this.txtElutionVolume);
            this.Controls.Add(this.lblFillLoopWith);
            this.Controls.Add(this.lblSampleInlet);
            this.Controls.Add(this.lblElutionVolume);
            this.Controls.Add(this.radSamplePumpLoopFilling);
            this.Controls.Add(this.radManualLoop);
            this.Controls.Add(this.txtEmptyLoopVolume);
            this.Controls.Add(this.lblEmptyLoopVolumeUnit);
            this.Controls.Add(this.lblEmptyLoopVolumeRange);
            this.Controls.Add(this.lblEmptyLoopVolume);
            this.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            this.Name = "ColumnPerformanceTestPropertyControl";
            this.Controls.SetChildIndex(this.lblEmptyLoopVolume, 0);
            this.Controls.SetChildIndex(this.lblEmptyLoopVolumeRange, 0);
            this.Controls.SetChildIndex(this.lblEmptyLoopVolumeUnit, 0);
            this.Controls.SetChildIndex(this.txtEmptyLoopVolume, 0);
            this.Controls.SetChildIndex(this.radManualLoop, 0);
            this.Controls.SetChildIndex(this.radSamplePumpLoopFilling, 0);
            this.Controls.SetChildIndex(this.lblElutionVolume, 0);
            this.Controls.SetChildIndex(this.lblSampleInlet, 0);
            this.Controls.SetChildIndex(this.lblFillLoopWith, 0);
            this.Controls.SetChildIndex(this.txtElutionVolume, 0);
            this.Controls.SetChildIndex(this.txtFillLoopWith, 0);
            this.Controls.SetChildIndex(this.lblFillLoopWithUnit, 0);
            this.Controls.SetChildIndex(this.cboSampleInlet, 0);
            this.Controls.SetChildIndex(this.lblFillLoopWithRange, 0);
            this.Controls.SetChildIndex(this.lblElutionVolumeUnit, 0);
            this.Controls.SetChildIndex(this.lblElutionVolumeRange, 0);
            this.Controls.SetChildIndex(this.txtFlowRate, 0);
            this.Controls.SetChildIndex(this.lblFlowRateUnit, 0);
            this.Controls.SetChildIndex(this.chkSameFlowRateAsMain, 0);
            this.Controls.SetChildIndex(this.lblFlowRateRange, 0);
            this.Controls.SetChildIndex(this.chkReversedFlow, 0);
            this.Controls.SetChildIndex(this.lblTestNote, 0);
            this.Controls.SetChildIndex(this.txtTestNote, 0);
            this.Controls.SetChildIndex(this.radDirectInjection, 0);
            this.Controls.SetChildIndex(this.lblSampleVolume, 0);
            this.Controls.SetChildIndex(this.txtSampleVolume, 0);
            this.Controls.SetChildIndex(this.lblSampleVolumeUnit, 0);
            this.Controls.SetChildIndex(this.lblSampleVolumeRange, 0);
            this.Controls.SetChildIndex(this.lblHeaderSampleApplicationTechnique, 0);
            this.Controls.SetChildIndex(this.lblHeaderFlowRate, 0);
            this.Controls.SetChildIndex(this.lblHeaderTestSettings, 0);
            this.Controls.SetChildIndex(this.lblSeparator1, 0);
            this.Controls.SetChildIndex(this.lblSeparator2, 0);
            this.Controls.SetChildIndex(this.pnlNotes, 0);
            this.Controls.SetChildIndex(this.lblLoopPosition, 0);
            this.Controls.SetChildIndex(this.cboLoopPosition, 0);
            this.pnlNotes.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}

using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using System;
using System.Collections.Specialized;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;

namespace CydaTra.UNICORN.HIC.PhaseProperties.IntelligentPackingProperty
{
    /// <summary>
    /// This class is used as a content provider of the Intelligent Packing properties.
    /// </summary>
    public partial class IntelligentPackingPropertyControl : PhasePropertyControl, IIntelligentPackingPropertyControl
    {
        /// <summary>
        /// Size classes taken from the hardware name in UpdateColumnHardwareParameters. Unknown
        /// means the name matched no case, and then the diameter and length switches there set
        /// nothing.
        /// </summary>
        private enum ColumnDiameter { Unknown, Diameter50, Diameter70 };
        private enum ColumnLength { Unknown, Length300, Length500 };
        /// <summary>
        /// Groups resins that share verification, default adapter velocity and a bed-height window.
        /// UpdateMediaParameters maps each resin name to one group and then applies that group's
        /// values. None marks an unlisted resin, and the second switch there has no case for it.
        /// </summary>
        private enum MediaGroup { None, SepharoseFF, SepharoseHP, MabSelect, CaptoQ, CaptoMMC, CaptoImpRes };

        /// <summary>
        /// Defaults used under verified packing. They are not constants: UpdateMediaParameters
        /// overwrites them for each resin, and EnableDisablePackingSettings and
        /// UpdateColumnParameters copy them into the boxes and the settings.
        /// </summary>
        float GEApprovedPackingFactor = 1.15f;
        float GEApprovedAdapterVelocity = 60.0f;

        /// <summary>
        /// Set to true when loading a column parameter set for the first time.
        /// The column parameters will then override the property panels column
        /// parameters.
        /// </summary>
        private Boolean mNotYetUpdatedWithMethodSettingsUnits = false;
        /// <summary>
        /// Last buffer-preparation state seen. UpdateGUIWithNewMethodInformation compares it with
        /// the current status and redefines the method phase only when they differ. UpdateInlets
        /// reads it to unlock but disable the inlet boxes.
        /// </summary>
        private Boolean mIsBufferPrep = false;
        IntelligentPackingPropertyData originalSettings = null;

        /// <summary>
        /// Gets the IntelligentPackingPropertyData object containing current settings.
        /// </summary>
        private IntelligentPackingPropertyData PropertyData => Settings as IntelligentPackingPropertyData;

        /// <summary>
        /// Typed view of the base handler, used for the inlet and column-position lists. The
        /// as-cast gives null for any other handler type, so this relies on the constructor passing
        /// an IntelligentPackingPropertyControlHandler.
        /// </summary>
        private IntelligentPackingPropertyControlHandler IntelligentPackingHandler => Handler as IntelligentPackingPropertyControlHandler;

        /// <summary>
        /// Values derived from the current resin and column. IPVerifiedMedia is set by the resin
        /// lookup and cleared when the bed height falls outside the resin window.
        /// IPMaxAdapterVelocity caps the adapter velocity range. IPTheoreticalMediumVolume and
        /// IPPackBuffer feed the slurry recipe. The flow-conditioning fields supply the defaults
        /// forced into the boxes under verified packing.
        /// </summary>
        Boolean IPVerifiedMedia = false;
        float IPMaxAdapterVelocity = 0;
        float IPTheoreticalMediumVolume = 0;
        string IPPackBuffer = "";
        bool IPMediaAndColumnShouldHaveFlowConditioning = false;
        float IPFlowConditioningDefaultDelay = 0.0f;
        float IPFlowConditioningDefaultFlow = 0.0f;

        /// <summary>
        /// UpdateColumnParameters compares with CurrentColumnName to decide whether to redefine the
        /// method phase. CheckIfColumnIsValid compares with ValidatedColumnName to decide whether
        /// to reselect verified or custom packing. Init sets both to the method's column, so the
        /// first update after loading triggers neither.
        /// </summary>
        string CurrentColumnName = "";
        string ValidatedColumnName = "";
        /// <summary>
        /// Set by UpdateColumnHardwareParameters. UpdateMediaParameters also reads the diameter for
        /// the one resin whose default packing factor depends on it, so the hardware lookup must
        /// run first, as it does in UpdateColumnParameters.
        /// </summary>
        ColumnDiameter ColumnDiameterType = ColumnDiameter.Unknown;
        ColumnLength ColumnLengthType = ColumnLength.Unknown;

        /// <summary>
        /// Dialogs created once in the constructor and shown modally on each button click. Their
        /// content is refreshed before showing: the recipe through SetRecipe in
        /// GenerateSlurryRecipe, the connection text in its click handler, and the resin list
        /// through GenerateList.
        /// </summary>
        SlurryCalculator mSlurryCalculator = null;
        ColumnConnection mColumnConnection = null;
        MediaList mMediaList = null;


        /// <summary>
        /// Default constructor.
        /// </summary>
        /// <remarks>
        /// </remarks>
        public IntelligentPackingPropertyControl()
            : base(new IntelligentPackingPropertyControlHandler())
        {
            // The designer controls must exist before anything below touches them.
            // Handler.PropertyControl links the handler back to this panel.
            InitializeComponent();
            Handler.PropertyControl = this;

            // The designer leaves ForceRange false on every numeric box; the constructor switches
            // it on for all six.
            txtAdapterVelocity.ForceRange = true;
            txtPackingFactor.ForceRange = true;
            txtPercentB.ForceRange = true;
            txtFlowConditioningFlowRate.ForceRange = true;
            txtFlowConditioningTime.ForceRange = true;
            txtSlurryConcentration.ForceRange = true;

            PhaseIdentifier = "IntelligentPacking";

            mSlurryCalculator = new SlurryCalculator();
            mColumnConnection = new ColumnConnection();
            mMediaList = new MediaList();


            SetUserInterfaceProperties();
        }


        /// <summary>
        /// Applies the shared font and colour definitions over the designer values. The four value
        /// labels get the highlight font, and every unit and range label gets the tiny font.
        /// </summary>
        private void SetUserInterfaceProperties()
        {
            Font = MimeraFontDefinitions.NormalFont;
            TitleFont = MimeraFontDefinitions.TitleFont;
            SubtitleFont = MimeraFontDefinitions.TinyFont;

            BackColor = MimeraColorDefinitions.ControlBackColor;
            ForeColor = MimeraColorDefinitions.ControlForeColor;

            lblIPPhaseNotAllowed.Font = MimeraFontDefinitions.NormalHighlightFont;
            lblSelectedMedium.Font = MimeraFontDefinitions.NormalHighlightFont;
            lblShowTargetBedHeight.Font = MimeraFontDefinitions.NormalHighlightFont;
            lblShowEstimatedTimeUntilBedContactWarning.Font = MimeraFontDefinitions.NormalHighlightFont;

            lblPackingFactorRange.Font = MimeraFontDefinitions.TinyFont;
            lblAdapterVelocityUnit.Font = MimeraFontDefinitions.TinyFont;
            lblAdapterVelocityRange.Font = MimeraFontDefinitions.TinyFont;
            lblFlowConditioningFlowRateUnit.Font = MimeraFontDefinitions.TinyFont;
            lblFlowConditioningFlowRateRange.Font = MimeraFontDefinitions.TinyFont;
            lblFlowConditioningTimeUnit.Font = MimeraFontDefinitions.TinyFont;
            lblFlowConditioningTimeRange.Font = MimeraFontDefinitions.TinyFont;
            lblSlurryConcentrationUnit.Font = MimeraFontDefinitions.TinyFont;
            lblSlurryConcentrationRange.Font = MimeraFontDefinitions.TinyFont;
            lblPercentBUnit.Font = MimeraFontDefinitions.TinyFont;
            lblRangeOfPercentB.Font = MimeraFontDefinitions.TinyFont;

        }

        /// <summary>
        /// Initializes the content control when the view has been displayed
        /// and the content provider has handed over the 
        /// <see cref="IUNICORNPhaseAPI">UNICORNPhaseAPI</see>.
        /// </summary>
        /// <remarks>
        /// Retrieve necessary objects needed later.
        /// </remarks>
        /// <param name="callBack">
        /// The <see cref="IUNICORNPhaseAPI">UNICORNPhaseAPI</see>.
        /// </param>
        protected override void Init(IUNICORNPhaseAPI callBack)
        {
            // Marks the first UpdateControlProperties pass; that method clears the flag at its
            // end.
            mNotYetUpdatedWithMethodSettingsUnits = true;
            // Records the buffer-preparation state now, so UpdateGUIWithNewMethodInformation can
            // detect a later change and UpdateInlets can lock the inlets.
            mIsBufferPrep = Handler.PhaseAPI.BufferProStatus;

            ColumnTypeData columnTypeData = Handler.PhaseAPI.GetColumnTypeParameters(Handler.PhaseAPI.ColumnTypeName);
            CurrentColumnName = columnTypeData.Name;
            ValidatedColumnName = columnTypeData.Name;
            // Starting cap before any column data is computed. UpdateAdapterVelocityRange, called
            // from InitPropertiesWithStrategyInformation below, sets the range maximum to
            // Math.Min(60, 120) = 60. CalculateColumnSpecificData later replaces the cap with one
            // derived from the system flow limit and the hydraulic area.
            IPMaxAdapterVelocity = 60.0f;

            InitPropertiesWithStrategyInformation();

            // A new method has not been saved with this phase yet, so the panel is flagged dirty
            // at once. An exception from the IsDirty setter goes to the handler instead of leaving
            // Init.
            if (Handler.PhaseAPI.IsANewMethod)
            {
                try
                {
                    this.IsDirty = true;
                }
                catch (Exception ex)
                {
                    Handler.HandleException(ex);
                }
            }

        }


        /// <summary>
        /// Initializes the settings property with <b>IntelligentPackingPropertyData</b> from the method, or if a new method is created
        /// with <b>IntelligentPackingPropertyData</b> containing default values.
        /// </summary>
        /// <param name="phaseProperties">
        /// A xml document containing previous set <b>IntelligentPackingPropertyData</b>
        /// </param>
        protected override void InitSettings(PhasePropertyXmlDocument phaseProperties)
        {
            // With null input the existing Settings stay as they are. Otherwise the XML is
            // deserialised using types from this assembly, and a null result is treated as bad
            // input.
            if (phaseProperties != null)
            {
                Settings = SerializationUtilities.LoadSettings(phaseProperties, Assembly.GetExecutingAssembly());

                if (Settings == null)
                {
                    throw new APIArgumentException();
                }

                // Only the first successful load is cloned, so originalSettings keeps the settings
                // as first loaded even after later reloads.
                if (originalSettings == null)
                {
                    originalSettings = (IntelligentPackingPropertyData)Settings.Clone();
                }

            }
        }


        /// <summary>
        /// Called when the property must create default settings and place them in <see cref="PhasePropertyControl.Settings"/>
        /// </summary>
        /// <remarks>
        /// By this function, settings are created by the class when the property
        /// does not already have settings to initialize with. This happens when
        /// the user goes to the "Add new phase" dialog and selected a new phase and
        /// presses OK.
        /// </remarks>
        protected override PhasePropertyControlSettings CreateDefaultSettings()
        {
            return new IntelligentPackingPropertyData();
        }


        /// <summary>
        /// Retrieve a new xml document to store with the current object.
        /// </summary>
        /// <remarks>
        /// Called whenever we need to check if the settings has been changed.
        /// </remarks>
        protected override PhasePropertyXmlDocument ExportPhaseProperties()
        {
            // What gets serialised is whatever UpdateDataProperties and the column calculations
            // have written into PropertyData. A control value that is not copied there is lost.
            return SerializationUtilities.SaveSettings(PropertyData);
        }


        /// <summary>
        /// Layout the control content.
        /// </summary>
        /// <remarks>
        /// Called when the parent of the content control has decided that it
        /// it's time to layout the stuff the content has.
        /// </remarks>
        public override void UpdateControlLayout()
        {
            base.UpdateControlLayout();
        }


        /// <summary>
        /// Update the control with new settings.
        /// </summary>
        /// <remarks>
        /// Called when the <see cref="IntelligentPackingPropertyControl.Settings">Settings</see>
        /// property is set to inform the content control that it is time to
        /// update what it looks like.
        /// </remarks>
        protected override void UpdateControlProperties()
        {
            try
            {
                // Each combo is restored from its stored text only if
                // InitPropertiesWithStrategyInformation filled its list. An empty stored value
                // falls back to the first item.
                if (cboInletA.Items.Count > 0)
                {
                    if (string.IsNullOrEmpty(PropertyData.InletA))
                    {
                        cboInletA.SelectedIndex = 0;
                    }
                    else
                    {
                        cboInletA.Text = PropertyData.InletA;
                    }
                }

                if (cboInletForHydralicChamberLiquid.Items.Count > 0)
                {
                    if (string.IsNullOrEmpty(PropertyData.InletForHydralicChamberLiquid))
                    {
                        cboInletForHydralicChamberLiquid.SelectedIndex = 0;
                    }
                    else
                    {
                        cboInletForHydralicChamberLiquid.Text = PropertyData.InletForHydralicChamberLiquid;
                    }
                }

                if (cboInletB.Items.Count > 0)
                {
                    if (string.IsNullOrEmpty(PropertyData.InletB))
                    {
                        cboInletB.SelectedIndex = 0;
                    }
                    else
                    {
                        cboInletB.Text = PropertyData.InletB;
                    }
                }

                if (cboHydraulicColumnPosition.Items.Count > 0)
                {
                    if (string.IsNullOrEmpty(PropertyData.ColumnPositionForHydraulicChamber))
                    {
                        cboHydraulicColumnPosition.SelectedIndex = 0;
                    }
                    else
                    {
                        cboHydraulicColumnPosition.Text = PropertyData.ColumnPositionForHydraulicChamber;
                    }
                }


                // The same-inlets flag must be set before UpdateInlets, which reads it to lock the
                // inlet boxes. Outside buffer preparation, UpdateInlets also overwrites A and B
                // with the main method's inlets, replacing what was just restored.
                chkSameInletsAsMain.Checked = PropertyData.UseSameInlets;
                UpdateInlets();

                txtPercentB.FloatValue = PropertyData.PercB;

                chkFillSystemWithSelectedHydralicChamberLiquid.Checked = PropertyData.FillSystemWithSelectedHydralicChamberLiquid;

                // Restores the packing mode. UpdateColumnParameters is called right after with
                // radGEApprovedPacking.Checked. On an accepted column, verified packing therefore
                // rewrites AdapterVelocity, PackingFactor, PackWithPackFactor and, when the resin
                // needs it, the flow-conditioning values in PropertyData before the lines below
                // copy them into the boxes. Custom packing keeps the stored values.
                radGEApprovedPacking.Checked = PropertyData.GEApprovedPacking;
                radCustomPackingSettings.Checked = !PropertyData.GEApprovedPacking;
                radCustomPackingSettings.Checked = PropertyData.CustomPackingSettings;
                chkEnableFlowConditioning.Checked = PropertyData.EnableFlowConditioning;
                // The slurry recipe is computed from this box in UpdateColumnParameters.
                txtSlurryConcentration.Value = PropertyData.SlurryConcentration;
                UpdateColumnParameters(radGEApprovedPacking.Checked);

                txtAdapterVelocity.FloatValue = PropertyData.AdapterVelocity;
                txtPackingFactor.FloatValue = PropertyData.PackingFactor;
                radPackWithPackFactor.Checked = PropertyData.PackWithPackFactor;
                radPackToSpecificBedHeight.Checked = !PropertyData.PackWithPackFactor;
                txtPackingFactor.Value = PropertyData.PackingFactor;
                // Runs after the radio buttons are restored. It reads them to enable fields and,
                // under verified packing, to force the default values into the boxes.
                EnableDisablePackingSettings();


                // These run after EnableDisablePackingSettings, so the stored values override
                // whatever it put into the two flow-conditioning boxes.
                txtFlowConditioningFlowRate.Value = PropertyData.FlowConditioningFlowRate;
                txtFlowConditioningTime.Value = PropertyData.FlowConditioningTime;
                chkEnableFlowConditioning.Checked = PropertyData.EnableFlowConditioning;

                // Decides last whether the packing panel is usable for the method's column. If the
                // column differs from the one last checked, it also reselects verified or custom
                // packing.
                CheckIfColumnIsValid();

                // The first-load flag is cleared only when the pass reaches this point without an
                // exception.
                if (mNotYetUpdatedWithMethodSettingsUnits)
                {
                    mNotYetUpdatedWithMethodSettingsUnits = false;
                }

            }
            catch (Exception ex)
            {
                // A failure while filling the controls is routed to the handler; controls already
                // set before the failing step keep their new values.
                Handler.HandleException(ex);
            }
        }


        /// <summary>
        /// Enables the packing panel only when the method uses a specific column rather than the
        /// any-column entry, and UpdateColumnParameters has accepted it as an intelligent packing
        /// column. Otherwise the panel is disabled, the information panel is hidden, and the
        /// not-allowed message shows whatever text UpdateColumnParameters last set. The column name
        /// is read fresh from the phase API on each call.
        /// </summary>
        private void CheckIfColumnIsValid()
        {
            Boolean columnChanged = false;
            ColumnTypeData columnTypeData = Handler.PhaseAPI.GetColumnTypeParameters(Handler.PhaseAPI.ColumnTypeName);
            string methodColumnName = columnTypeData.Name;
            // A different name means the method's column changed since the last check.
            // ValidatedColumnName is then updated, so only the first call after a change sees
            // columnChanged as true.
            if (!methodColumnName.Equals(ValidatedColumnName))
            {
                columnChanged = true;
            }
            ValidatedColumnName = methodColumnName;

            string methodColumn = Handler.PhaseAPI.ColumnTypeName;
            ColumnTypeData anyColumnTypeData = Handler.PhaseAPI.GetColumnTypeParameters(Handler.PhaseAPI.ColumnTypeName);
            String anyColumn = Handler.PhaseAPI.ColumnNameOfAnyColumn;

            if (methodColumn != anyColumn && PropertyData.IntelligentPackingColumn)
            {
                lblIPPhaseNotAllowed.Visible = false;
                pnlInformation.Visible = true;
                pnlIPPhase.Enabled = true;
                // IgnoreEvents is saved and restored rather than cleared, so a caller that already
                // set it keeps it set. While it is on, the radio changes below do not run their
                // handlers and recompute the column.
                Boolean SavedIgnore = IgnoreEvents;
                IgnoreEvents = true;
                if (columnChanged)
                {
                    // After a column change the mode follows the resin: verified packing for a
                    // verified resin, custom packing otherwise. Without a change the user's mode
                    // stays, but verified packing stays selectable only while the resin is
                    // verified.
                    radGEApprovedPacking.Checked = IPVerifiedMedia;
                    radCustomPackingSettings.Checked = !IPVerifiedMedia;
                }
                radGEApprovedPacking.Enabled = IPVerifiedMedia;
                EnableDisablePackingSettings();

                IgnoreEvents = SavedIgnore;
            }
            else
            {
                lblIPPhaseNotAllowed.Visible = true;
                pnlInformation.Visible = false;
                pnlIPPhase.Enabled = false;
                // The value labels are blanked so that no figures from a previous column stay
                // visible while the panel is disabled.
                lblShowEstimatedTimeUntilBedContactWarning.Text = "";
                lblShowTargetBedHeight.Text = "";
                lblSelectedMedium.Text = "";
            }
        }





        
        /// <summary>
        /// Copies the control values into PropertyData. The column-parameter handlers call it first
        /// so that UpdateColumnParameters computes from what the user just entered. %B is parsed
        /// from the box text and keeps its old value when the text does not parse. The resin's
        /// verified state is stored alongside the user's choices.
        /// </summary>
        protected override void UpdateDataProperties()
        {
            try
            {
                PropertyData.InletA = cboInletA.Text;
                PropertyData.InletB = cboInletB.Text;
                PropertyData.InletForHydralicChamberLiquid = cboInletForHydralicChamberLiquid.Text;
                PropertyData.ColumnPositionForHydraulicChamber = cboHydraulicColumnPosition.Text;
                PropertyData.UseSameInlets = chkSameInletsAsMain.Checked;

                float percentB;
                if (float.TryParse(txtPercentB.Text, out percentB))
                    PropertyData.PercB = percentB;

                PropertyData.FillSystemWithSelectedHydralicChamberLiquid = chkFillSystemWithSelectedHydralicChamberLiquid.Checked;
                PropertyData.PackingFactor = txtPackingFactor.Value;
                PropertyData.AdapterVelocity = txtAdapterVelocity.FloatValue;
                PropertyData.EnableFlowConditioning = chkEnableFlowConditioning.Checked;
                PropertyData.PackWithPackFactor = radPackWithPackFactor.Checked;
                PropertyData.GEApprovedPacking = radGEApprovedPacking.Checked;
                PropertyData.CustomPackingSettings = radCustomPackingSettings.Checked;
                PropertyData.FlowConditioningFlowRate = txtFlowConditioningFlowRate.Value;
                PropertyData.FlowConditioningTime = txtFlowConditioningTime.Value;
                PropertyData.EnableFlowConditioning = chkEnableFlowConditioning.Checked;
                PropertyData.SlurryConcentration = txtSlurryConcentration.Value;
                PropertyData.IntelligentPackingMedia = IPVerifiedMedia;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }


        /// <summary>
        /// Entry point for a change of the method's column. The first CheckIfColumnIsValid works
        /// from data computed for the previous column. UpdateControlProperties repeats the check
        /// after UpdateColumnParameters has evaluated the new one.
        /// </summary>
        public void UpdateWhenMethodColumnChanged()
        {
            CheckIfColumnIsValid();
            // Clearing the remembered names forces UpdateColumnParameters to treat the column as
            // new and redefine the method phase, and the check at the end of
            // UpdateControlProperties to reselect verified or custom from the new resin.
            CurrentColumnName = "";
            ValidatedColumnName = "";
            UpdateControlProperties();
        }


        
        /// <summary>
        /// Copies the main method's Inlet A and Inlet B into the two combos by exact readable text.
        /// If the method lacks the variable, or FindStringExact returns -1 because the value is not
        /// in the list, that combo keeps its selection. Layout is suspended during the two changes.
        /// </summary>
        private void UpdateGUIwithMainInlets()
        {
            SuspendLayout();

            string readableValue;
            int foundIndex;

            if (Handler.PhaseAPI.MethodHasVariable("Inlet A"))
            {
                readableValue = Handler.PhaseAPI.GetMethodParameterReadableValue("Inlet A");
                foundIndex = cboInletA.FindStringExact(readableValue);
                if (foundIndex != -1)
                {
                    cboInletA.SelectedIndex = foundIndex;
                }
            }


            if (Handler.PhaseAPI.MethodHasVariable("Inlet B"))
            {
                readableValue = Handler.PhaseAPI.GetMethodParameterReadableValue("Inlet B");
                foundIndex = cboInletB.FindStringExact(readableValue);
                if (foundIndex != -1)
                {
                    cboInletB.SelectedIndex = foundIndex;
                }
            }


            ResumeLayout();

        }


        /// <summary>
        /// Fills the inlet and column-position lists and sets the numeric ranges from the method's
        /// phase API. Inlet A and the hydraulic chamber inlet are filled from the same list. It
        /// runs from Init, before UpdateControlProperties restores selections from these lists.
        /// </summary>
        private void InitPropertiesWithStrategyInformation()
        {
            try
            {
                cboInletA.Items.Clear();
                cboInletForHydralicChamberLiquid.Items.Clear();
                StringCollection inletAlist = IntelligentPackingHandler.GetInletAlist();
                foreach (string inletName in inletAlist)
                {
                    cboInletA.Items.Add(inletName);
                    cboInletForHydralicChamberLiquid.Items.Add(inletName);
                }


                StringCollection inletBlist = IntelligentPackingHandler.GetInletBlist();
                foreach (string inletName in inletBlist)
                {
                    cboInletB.Items.Add(inletName);
                }


                cboHydraulicColumnPosition.Items.Clear();
                StringCollection colPosList = IntelligentPackingHandler.GetColumnPositionList();
                foreach (string colPos in colPosList)
                {
                    cboHydraulicColumnPosition.Items.Add(colPos);
                }

                //Adapter velocity is hard coded for now because of no implementation
                //of support for changing the unit of the control.
                Handler.SetRange("Compression", "Packing factor", txtPackingFactor.InnerTextBox);
                // The label text is read back from the box after SetRange, so it shows the limits
                // actually applied.
                lblPackingFactorRange.Text = txtPackingFactor.GetRangeAsString();
                UpdateAdapterVelocityRange();

                Handler.SetRange("Gradient", "Target", txtPercentB.InnerTextBox);
                lblRangeOfPercentB.Text = txtPercentB.GetRangeAsString();

                UseLinearFlow = true;
                SetFlowFieldLimits("System flow", "Flow rate", txtFlowConditioningFlowRate.InnerTextBox, lblFlowConditioningFlowRateUnit, lblFlowConditioningFlowRateRange);

                // The time limits come from constants on the handler class, not from a method
                // parameter.
                txtFlowConditioningTime.MinValue = IntelligentPackingPropertyControlHandler.LimitMinValueForEndBlock;
                txtFlowConditioningTime.MaxValue = IntelligentPackingPropertyControlHandler.LimitMaxValueForEndBlock;

            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }

        }

        /// <summary>
        /// SetRange first applies the system flow-rate limits, then the range is overwritten with 0
        /// to Math.Min(IPMaxAdapterVelocity, 120). With the starting cap of 60 the range is 0–60;
        /// with a computed cap of 200 it is 0–120. The label is refreshed afterwards so it shows
        /// the final range.
        /// </summary>
        private void UpdateAdapterVelocityRange()
        {
            Handler.SetRange("System flow", "Flow rate", txtAdapterVelocity.InnerTextBox);
            txtAdapterVelocity.MinValue = 0.0f;
            txtAdapterVelocity.MaxValue = Math.Min(IPMaxAdapterVelocity, 120.0f);
            lblAdapterVelocityRange.Text = txtAdapterVelocity.GetRangeAsString(); ;
        }


        /// <summary>
        /// Update the control based on that a new method has been loaded in Unicorn.
        /// </summary>
        /// <remarks>
        /// Called when the user has chosen to load or create a new method.
        /// </remarks>
        public override void UpdateGUIWithNewMethodInformation()
        {
            base.UpdateGUIWithNewMethodInformation();


            // In buffer preparation the panel always uses the same inlets as the main settings and
            // unlocks the combos. UpdateInlets is skipped there, so the main inlets are not copied
            // in. Outside buffer preparation, UpdateInlets applies the current same-inlets choice.
            if (Handler.PhaseAPI.BufferProStatus)
            {
                chkSameInletsAsMain.Checked = true;
                cboInletA.ReadOnly = false;
                cboInletB.ReadOnly = false;
                cboInletForHydralicChamberLiquid.ReadOnly = false;
            }
            else
            {
                UpdateInlets();
            }
            // Inlet A, Inlet B and the same-inlets checkbox are disabled throughout buffer
            // preparation. The hydraulic chamber inlet is left as it is in both states.
            chkSameInletsAsMain.Enabled = !Handler.PhaseAPI.BufferProStatus;
            cboInletA.Enabled = !Handler.PhaseAPI.BufferProStatus;
            cboInletB.Enabled = !Handler.PhaseAPI.BufferProStatus;
            lblInletA.Enabled = !Handler.PhaseAPI.BufferProStatus;
            lblInletB.Enabled = !Handler.PhaseAPI.BufferProStatus;

            // Only a change of buffer-preparation state since Init or the last call redefines the
            // method phase. The stored state is updated first, so a repeated call does not
            // redefine the phase again.
            if (Handler.PhaseAPI.BufferProStatus != mIsBufferPrep)
            {
                mIsBufferPrep = Handler.PhaseAPI.BufferProStatus;
                DefineMethodPhase(EventToSend.None, true);
            }
        }

        /// <summary>
        /// Derives enabled, read-only and forced values from the packing mode, the resin and the
        /// flow-conditioning checkbox. Custom packing enables the mode choice and the checkbox.
        /// Under verified packing the packing factor, the adapter velocity and the enabled
        /// flow-conditioning boxes are read-only and are overwritten with the defaults.
        /// </summary>
        private void EnableDisablePackingSettings()
        {
            radPackToSpecificBedHeight.Enabled = radCustomPackingSettings.Checked;
            radPackWithPackFactor.Enabled = radCustomPackingSettings.Checked;
            chkEnableFlowConditioning.Enabled = radCustomPackingSettings.Checked;
            // The second term comes from the resin. Under verified packing with a resin that
            // requires flow conditioning, the result is true: the boxes are enabled and show the
            // defaults but are read-only. Under verified packing with any other resin, the result
            // is false.
            Boolean FlowConditioningEnable = (radCustomPackingSettings.Checked && chkEnableFlowConditioning.Checked) || IPMediaAndColumnShouldHaveFlowConditioning;
            txtFlowConditioningFlowRate.Enabled = FlowConditioningEnable;
            txtFlowConditioningTime.Enabled = FlowConditioningEnable;
            lblFlowConditioningFlowRate.Enabled = FlowConditioningEnable;
            lblFlowConditioningFlowRateRange.Enabled = FlowConditioningEnable;
            lblFlowConditioningFlowRateUnit.Enabled = FlowConditioningEnable;
            lblFlowConditioningTime.Enabled = FlowConditioningEnable;
            lblFlowConditioningTimeUnit.Enabled = FlowConditioningEnable;
            lblFlowConditioningTimeRange.Enabled = FlowConditioningEnable;
            txtFlowConditioningFlowRate.ReadOnly = radGEApprovedPacking.Checked && FlowConditioningEnable;
            txtFlowConditioningTime.ReadOnly = radGEApprovedPacking.Checked && FlowConditioningEnable;
            txtPackingFactor.ReadOnly = radGEApprovedPacking.Checked;
            txtAdapterVelocity.ReadOnly = radGEApprovedPacking.Checked;

            if (radGEApprovedPacking.Checked)
            {
                txtAdapterVelocity.FloatValue = GEApprovedAdapterVelocity;
                txtPackingFactor.FloatValue = GEApprovedPackingFactor;
                radPackWithPackFactor.Checked = true;
                chkEnableFlowConditioning.Checked = IPMediaAndColumnShouldHaveFlowConditioning;
                if (IPMediaAndColumnShouldHaveFlowConditioning)
                {
                    txtFlowConditioningFlowRate.FloatValue = IPFlowConditioningDefaultFlow;
                    txtFlowConditioningTime.FloatValue = IPFlowConditioningDefaultDelay;
                }
            }

            // The packing factor box is enabled in pack-by-factor mode, and always under verified
            // packing, which forces pack-by-factor above anyway.
            txtPackingFactor.Enabled = radPackWithPackFactor.Checked || radGEApprovedPacking.Checked;
            lblPackFactor.Enabled = radPackWithPackFactor.Checked || radGEApprovedPacking.Checked;
            lblPackingFactorRange.Enabled = radPackWithPackFactor.Checked || radGEApprovedPacking.Checked;


            // Slurry controls are usable only when a verified resin is packed with verified
            // settings. The recipe they drive is built from the resin's slurry volume factor and
            // pack buffer.
            btnSlurryRecipe.Enabled = IPVerifiedMedia && radGEApprovedPacking.Checked;
            txtSlurryConcentration.Enabled = IPVerifiedMedia && radGEApprovedPacking.Checked;
            lblSlurryConcentration.Enabled = IPVerifiedMedia && radGEApprovedPacking.Checked;
            lblSlurryConcentrationRange.Enabled = IPVerifiedMedia && radGEApprovedPacking.Checked;
            lblSlurryConcentrationUnit.Enabled = IPVerifiedMedia && radGEApprovedPacking.Checked;
        }


        /// <summary>
        /// Builds the connection instructions from the main method's Column position readable value
        /// and the selected hydraulic chamber position, appending A or B to each. For example, main
        /// position "2" and hydraulic position "4" give "inlet to 2A", "outlet to 2B and 4B with a
        /// T-connection", and a second line naming 4A.
        /// </summary>
        private string GenerateConnectionText()
        {
            string mainColumnPosition = Handler.PhaseAPI.GetMethodParameterReadableValue(
"Column position");
            string hydralicChamberConnection = cboHydraulicColumnPosition.Text;
            string text = "Connect the column inlet to " + mainColumnPosition + "A on the column position valve and " +
                "the column outlet to " + mainColumnPosition + "B and " + hydralicChamberConnection + "B with a T-connection." + "\n" +
                "Connect the hydraulic chamber inlet to " + hydralicChamberConnection + "A on the column position valve";
            return text;
        }

        /// <summary>
        /// Sets the slurry concentration range to whole numbers from the rounded minimum to 80, and
        /// clamps the current value into that range. Adding 0.5 before rounding to 0 decimals lifts
        /// a fractional minimum to the next whole number: 44.63 becomes 45.13, which rounds to 45.
        /// A minimum of exactly 20 gives 20.5, which rounds to even and stays 20.
        /// </summary>
        private void UpdateSlurryConcentrationRange(float minValue)
        {
            minValue = minValue + 0.5f;  //To get the measured value to 20 based on control rounding to 0 decimals
            txtSlurryConcentration.MinValue = (float)Math.Round(minValue, 0);
            if (txtSlurryConcentration.Value < txtSlurryConcentration.MinValue)
            {
                txtSlurryConcentration.Value = txtSlurryConcentration.MinValue;
            }
            txtSlurryConcentration.MaxValue = 80;
            if (txtSlurryConcentration.Value > txtSlurryConcentration.MaxValue)
            {
                txtSlurryConcentration.Value = txtSlurryConcentration.MaxValue;
            }
            txtSlurryConcentration.Decimals = 0;
            lblSlurryConcentrationRange.Text = txtSlurryConcentration.GetRangeAsString();

        }

        /// <summary>
        /// Builds the two-line slurry recipe, stores each line in PropertyData and hands the
        /// combined text to the slurry calculator dialog. Row 1 gives the slurry volume, which is
        /// the theoretical medium volume × 100 / concentration. It is printed with fewer decimals
        /// as the volume grows, and it stays empty when the concentration is 0 or less. Row 2
        /// depends on whether the pack buffer is 20 % ethanol.
        /// </summary>
        private string GenerateSlurryRecipe()
        {
            string recipe = string.Empty;
            if (IPPackBuffer == null)
            {
                return string.Empty;
            }
            float slurryVolume = 0;
            if (txtSlurryConcentration.Value > 0)
            {
                // At 45 %, 0.4742 of medium gives 1.0537, which falls in the below-10 band and
                // prints as "Prepare 1.1 l slurry with 45% resin." At 60 %, 0.05 gives 0.0833,
                // which prints with three decimals.
                slurryVolume = IPTheoreticalMediumVolume * 100.0f / txtSlurryConcentration.Value;
                if (slurryVolume < 0.1)
                {
                    recipe = string.Format("Prepare {0:F3} l slurry with {1}% resin.", slurryVolume, txtSlurryConcentration.Value);
                    slurryVolume = (float)Math.Round(slurryVolume, 3);
                }
                else if (slurryVolume < 1.0)
                {
                    recipe = string.Format("Prepare {0:F2} l slurry with {1}% resin.", slurryVolume, txtSlurryConcentration.Value);
                    slurryVolume = (float)Math.Round(slurryVolume, 2);
                }
                else if (slurryVolume < 10.0)
                {
                    recipe = string.Format("Prepare {0:F1} l slurry with {1}% resin.", slurryVolume, txtSlurryConcentration.Value);
                    slurryVolume = (float)Math.Round(slurryVolume, 1);
                }
                else
                {
                    recipe = string.Format("Prepare {0:F0} l slurry with {1}% resin.", slurryVolume, txtSlurryConcentration.Value);
                    slurryVolume = (float)Math.Round(slurryVolume, 0);
                }
            }
            // Row 1 is stored before the line break is appended, so the stored row has no newline.
            PropertyData.SlurryRecipeRow1 = recipe;
            recipe += "\n";
            // The buffer text is compared exactly, so only resins set to "20 % ethanol" by
            // UpdateMediaParameters take this branch. Every other buffer gets the exchange
            // sentence with its name inserted.
            if (IPPackBuffer.Equals("20 % ethanol"))
            {
                recipe = recipe + "Make sure that the liquid in the slurry is 20% ethanol.";
                PropertyData.SlurryRecipeRow2 = "Make sure that the liquid in the slurry is 20% ethanol.";
            }
            else
            {
                recipe = recipe + string.Format("Exchange liquid in slurry to {0} and fill into the column.", IPPackBuffer);
                PropertyData.SlurryRecipeRow2 = string.Format("Exchange liquid in slurry to {0} and fill into the column.", IPPackBuffer);
            }

            mSlurryCalculator.SetRecipe(recipe);
            return recipe;
        }

        //Return true if we changed the column.
        public Boolean UpdateColumnParameters(Boolean useDefaultPackingParameters)
        {
            // Recomputes everything that depends on the method's column. The hardware lookup gives
            // the geometry and a bed-height window, and the resin lookup narrows that window and
            // sets the defaults. For an accepted column, CalculateColumnSpecificData then derives
            // the areas, the estimated time and the slurry data. A bed height outside the hardware
            // window rejects the column; one outside the narrowed resin window only removes
            // verified status.
            ColumnTypeData ColumnParameters = Handler.PhaseAPI.GetColumnTypeParameters(Handler.PhaseAPI.ColumnTypeName);

            //Set min and max values based on column type if we change column type.

            float IPHighestBedHeight = 0.0f;
            float IPLowestBedHeight = 0.0f;
            float IPColumnDiameter = 0.0f;
            float IPAdaptorDiameter = 0.0f;
            float IPBedImpactWarningOffset = 0.0f;
            float IPSlurryVolumeFactor = 0.0f;

            // The column counts as accepted until a lookup or range check below says otherwise.
            // The hardware lookup sets it false for an unlisted hardware name.
            PropertyData.IntelligentPackingColumn = true;
            UpdateColumnHardwareParameters(ColumnParameters, ref IPHighestBedHeight, ref IPLowestBedHeight, ref IPColumnDiameter, ref IPAdaptorDiameter, ref IPBedImpactWarningOffset);

            // A Length300 column gives a 10–30 window, so a 35 bed rejects the column. For an
            // unlisted hardware name both bounds stay 0, so any positive bed height lands here.
            // The guard then keeps the hardware lookup's message instead of this one.
            if (ColumnParameters.BedHeight > IPHighestBedHeight || ColumnParameters.BedHeight < IPLowestBedHeight)
            {
                if (PropertyData.IntelligentPackingColumn)
                {
                    lblIPPhaseNotAllowed.Text = "The bed height of the selected column is out of range";
                }
                PropertyData.IntelligentPackingColumn = false;
            }

            this.UpdateMediaParameters(ColumnParameters, ref IPHighestBedHeight, ref IPLowestBedHeight, ref IPSlurryVolumeFactor);

            // The resin window is the intersection of both windows. Length300 (10–30) with a 10–35
            // group stays 10–30. Length500 (30–50) with a 15–30 group becomes 30–30, so only a bed
            // height of exactly 30 keeps verified status.
            if (ColumnParameters.BedHeight > IPHighestBedHeight || ColumnParameters.BedHeight < IPLowestBedHeight)
            {
                IPVerifiedMedia = false;
            }

            if (PropertyData.IntelligentPackingColumn)
            {
                // The resin defaults are written into the settings before the calculation, so the
                // estimated time and minimum slurry concentration below use the default packing
                // factor and adapter velocity rather than the user's values.
                if (useDefaultPackingParameters)
                {
                    PropertyData.AdapterVelocity = GEApprovedAdapterVelocity;
                    PropertyData.PackingFactor = GEApprovedPackingFactor;
                    PropertyData.PackWithPackFactor = true;
                    PropertyData.EnableFlowConditioning = IPMediaAndColumnShouldHaveFlowConditioning;
                    if (IPMediaAndColumnShouldHaveFlowConditioning)
                    {
                        PropertyData.FlowConditioningFlowRate = IPFlowConditioningDefaultFlow;
                        PropertyData.FlowConditioningTime = IPFlowConditioningDefaultDelay;
                    }
                }
                CalculateColumnSpecificData(ColumnParameters, IPColumnDiameter, IPAdaptorDiameter, IPBedImpactWarningOffset, IPSlurryVolumeFactor);
            }

            // The flow-conditioning limits are reapplied on every call, whether or not the column
            // was accepted.
            SetFlowFieldLimits("System flow", "Flow rate", txtFlowConditioningFlowRate.InnerTextBox, lblFlowConditioningFlowRateUnit, lblFlowConditioningFlowRateRange);

            //Update when chnging column.
            if (ColumnParameters.Name.Equals(CurrentColumnName))
            {
                return false;
            }

            // Only a new column name redefines the method phase. CurrentColumnName is updated
            // afterwards, so repeated calls for the same column return false without redefining
            // it.
            DefineMethodPhase(EventToSend.None, true);

            CurrentColumnName = ColumnParameters.Name;
            return true;
        }

        /// <summary>
        /// Derives the column geometry. The hydraulic area is the ring between the column and
        /// adaptor diameters: for the 5.0 column with its 1.58 adaptor, 19.635 − 1.961 ≈ 17.67. The
        /// remaining length is the effective column length minus the bed distance minus the warning
        /// offset. Multiplied by the hydraulic area, it gives the first consolidation volume.
        /// </summary>
        private void CalculateColumnSpecificData(ColumnTypeData ColumnParameters,
            float IPColumnDiameter, float IPAdaptorDiameter, float IPBedImpactWarningOffset, float IPSlurryVolumeFactor)
        {
            float IPColumnArea = 0.0f;
            float IPAdaptorArea = 0.0f;

            IPColumnArea = IPColumnDiameter * IPColumnDiameter * 3.14159265359f * 0.25f;
            IPAdaptorArea = IPAdaptorDiameter * IPAdaptorDiameter * 3.14159265359f * 0.25f;
            PropertyData.IPHydralicArea = IPColumnArea - IPAdaptorArea;
            // Packing factor 1.15 and a bed height of 20 give 23. For a Diameter50, Length300
            // column with a 0.39 correction, the effective length is 54.11; after the offset of 5,
            // 26.11 remains.
            float ColumnBedDistanceInMethodStart = PropertyData.PackingFactor * ColumnParameters.BedHeight;
            float IPColumnAvailableLengthWhenPacking = PropertyData.IPColumnLength - ColumnBedDistanceInMethodStart - IPBedImpactWarningOffset;
            PropertyData.IPVolumeForConsolidationPart1 = PropertyData.IPHydralicArea * IPColumnAvailableLengthWhenPacking;

            float flowRateMax, flowRateMin;
            int decimals;

            Handler.PhaseAPI.GetParameterRange("System flow", "Flow rate", out flowRateMin, out flowRateMax, out decimals);

            // Inverse of the flow conversion in txtAdapterVelocity_Validated: 60 × the system's
            // maximum flow rate / the hydraulic area. With an area of 17.67 the cap is about 3.4 ×
            // the maximum flow, and UpdateAdapterVelocityRange still limits it to 120.
            IPMaxAdapterVelocity = 60.0f * flowRateMax / PropertyData.IPHydralicArea;

            // The remaining length divided by the adapter velocity gives hours, which are
            // converted to minutes and rounded to one decimal. For example, 26.11 at 60 gives
            // 0.435 h, shown as 26.1 min.
            PropertyData.EstimatedTime = IPColumnAvailableLengthWhenPacking / PropertyData.AdapterVelocity;
            PropertyData.EstimatedTime = PropertyData.EstimatedTime * 60; //From hours into minutes.
            PropertyData.EstimatedTime = (float)Math.Round(PropertyData.EstimatedTime, 1);


            // The minimum concentration, in percent, is the bed distance × the slurry volume
            // factor as a share of the effective column length, and it never goes below 20. For
            // example, 100 × 23 × 1.05 / 54.11 ≈ 44.63.
            float IPMinSlurryConcentration = 100.0f * ColumnBedDistanceInMethodStart * IPSlurryVolumeFactor / PropertyData.IPColumnLength;
            IPMinSlurryConcentration = Math.Max(IPMinSlurryConcentration, 20.0f); //Sets the min value of conc to 20 %.
            // The full column cross-section × the bed distance × the slurry factor, divided by
            // 1000. For example, 19.635 × 23 × 1.05 / 1000 ≈ 0.474, the volume used in the recipe.
            IPTheoreticalMediumVolume = (float)(Math.Pow(IPColumnDiameter, 2) * Math.PI * 0.25f * ColumnBedDistanceInMethodStart * IPSlurryVolumeFactor) / 1000;
            // The range must be set before the recipe is built, because the recipe reads the
            // concentration after it has been clamped.
            UpdateSlurryConcentrationRange(IPMinSlurryConcentration);
            GenerateSlurryRecipe();

            // Runs after IPMaxAdapterVelocity is recomputed above, so the box range reflects this
            // column.
            this.UpdateAdapterVelocityRange();

            lblShowTargetBedHeight.Text = String.Format("{0} cm", ColumnParameters.BedHeight.ToString());
            lblSelectedMedium.Text = ColumnParameters.MediaName;
            lblShowEstimatedTimeUntilBedContactWarning.Text = String.Format("{0} min", PropertyData.EstimatedTime);
        }


        /// <summary>
        /// Looks up the resin name in two steps. The first switch gives each listed resin its group
        /// and pack buffer, plus, where it differs, a default packing factor, a slurry volume
        /// factor and flow-conditioning parameters. The second switch applies per-group values:
        /// verified status, the default adapter velocity and a bed-height window narrowed with
        /// Math.Max and Math.Min. For all groups but one it also sets the slurry factor, which
        /// replaces any per-resin value.
        /// </summary>
        void UpdateMediaParameters(ColumnTypeData ColumnParameters, ref float IPHighestBedHeight,
            ref float IPLowestBedHeight, ref float IPSlurryVolumeFactor)
        {
            MediaGroup group = MediaGroup.None;
            // The buffer and the flow-conditioning flag are reset before the lookup, so an
            // unlisted resin carries no values over from the previous resin.
            IPPackBuffer = string.Empty;
            IPMediaAndColumnShouldHaveFlowConditioning = false;

            float IPFlowConditioningDefaultFlowParameterA = 0.0f;
            float IPFlowConditioningDefaultFlowParameterB = 0.0f;
            float IPFlowConditioningDefaultFlowParameterC = 0.0f;
            float IPFlowConditioningDefaultFlowParameterD = 0.0f;

            switch (ColumnParameters.MediaName)
            {
                case "MabSelect":
                    group = MediaGroup.MabSelect;
                    GEApprovedPackingFactor = 1.15f;
                    IPSlurryVolumeFactor = 1.0f;
                    IPPackBuffer = "0.4 M NaCl";
                    break;
                case "MabSelect SuRe LX":
                    group = MediaGroup.MabSelect;
                    GEApprovedPackingFactor = 1.21f;
                    IPSlurryVolumeFactor = 0.91f;
                    IPPackBuffer = "0.4 M NaCl";
                    IPMediaAndColumnShouldHaveFlowConditioning = true;
                    // These four parameters define the default flow as a function of bed height;
                    // see CalculateFlowConditioningFlowRate. The delay stays in the field and is
                    // used only while flow conditioning is required.
                    IPFlowConditioningDefaultFlowParameterA = 500.0f;
                    IPFlowConditioningDefaultFlowParameterB = 20.0f;
                    IPFlowConditioningDefaultFlowParameterC = 750.0f;
                    IPFlowConditioningDefaultFlowParameterD = 12.5f;
                    IPFlowConditioningDefaultDelay = 30;
                    break;
                case "MabSelect SuRe":
                    group = MediaGroup.MabSelect;
                    GEApprovedPackingFactor = 1.15f;
                    IPSlurryVolumeFactor = 1.0f;
                    IPPackBuffer = "0.4 M NaCl";
                    break;
                case "MabSelect Xtra":
                    group = MediaGroup.MabSelect;
                    GEApprovedPackingFactor = 1.19f;
                    IPSlurryVolumeFactor = 1.0f;
                    IPPackBuffer = "0.4 M NaCl";
                    break;
                case "Blue Sepharose 6 Fast Flow":
                    group = MediaGroup.SepharoseFF;
                    IPPackBuffer = "distilled water";
                    break;
                case "Butyl Sepharose High Performance":
                    group = MediaGroup.SepharoseHP;
                    IPPackBuffer = "20 % ethanol";
                    break;
                case "Butyl-S Sepharose 6 Fast Flow":
                    group = MediaGroup.SepharoseFF;
                    IPPackBuffer = "20 % ethanol";
                    break;
                case "Capto adhere":
                    group = MediaGroup.CaptoMMC;
                    GEApprovedPackingFactor = 1.17f;
                    IPPackBuffer = "10 mM NaCl";
                    break;
                case "Capto MMC":
                    group = MediaGroup.CaptoMMC;
                    GEApprovedPackingFactor = 1.15f;
                    IPPackBuffer = "10 mM NaCl";
                    break;
                case "Capto Q":
                    group = MediaGroup.CaptoQ;
                    GEApprovedPackingFactor = 1.15f;
                    IPPackBuffer = "0.4 M NaCl";
                    break;
                case "Capto S":
                    group = MediaGroup.CaptoQ;
                    // For this resin the default factor depends on the diameter class found by the
                    // hardware lookup. With an unknown diameter neither branch runs, and the
                    // factor keeps its previous value.
                    if (ColumnDiameterType == ColumnDiameter.Diameter50)
                    {
                        GEApprovedPackingFactor = 1.19f;
                    }
                    if (ColumnDiameterType == ColumnDiameter.Diameter70)
                    {
                        GEApprovedPackingFactor = 1.15f;
                    }
                    IPPackBuffer = "10 mM NaCl";
                    break;
                case "Chelating Sepharose Fast Flow":
                    group = MediaGroup.SepharoseFF;
                    IPPackBuffer = "distilled water";
                    break;
                case "CM Sepharose Fast Flow":
                    group = MediaGroup.SepharoseFF;
                    IPPackBuffer = "distilled water";
                    break;
                case "DEAE Sepharose Fast Flow":
                    group = MediaGroup.SepharoseFF;
                    IPPackBuffer = "distilled water";
                    break;
                case "Heparin Sepharose 6 Fast Flow":
                    group = MediaGroup.SepharoseFF;
                    IPPackBuffer = "distilled water";
                    break;
                case "Ni Sepharose 6 Fast Flow":
                    group = MediaGroup.SepharoseFF;
                    IPPackBuffer = "distilled water";
                    break;
                case "Phenyl Sepharose 6 Fast Flow (high sub)":
                    group = MediaGroup.SepharoseFF;
                    IPPackBuffer = "20 % ethanol";
                    break;
                case "Phenyl Sepharose 6 Fast Flow (low sub)":
                    group = MediaGroup.SepharoseFF;
                    IPPackBuffer = "20 % ethanol";
                    break;
                case "Phenyl Sepharose High Performance":
                    group = MediaGroup.SepharoseHP;
                    IPPackBuffer = "20 % ethanol";
                    break;
                case "Q Sepharose Fast Flow":
                    group = MediaGroup.SepharoseFF;
                    IPPackBuffer = "0.4 M NaCl";
                    break;
                case "Q Sepharose High Performance":
                    group = MediaGroup.SepharoseHP;
                    IPPackBuffer = "0.4 M NaCl";
                    break;
                case "Sepharose 6 Fast Flow":
                    group = MediaGroup.SepharoseFF;
                    IPPackBuffer = "distilled water";
                    break;
                case "SP Sepharose Fast Flow":
                    group = MediaGroup.SepharoseFF;
                    IPPackBuffer = "distilled water";
                    break;
                case "SP Sepharose High Performance":
                    group = MediaGroup.SepharoseHP;
                    IPPackBuffer = "distilled water";
                    break;
                // An unlisted resin clears verified status and restores the base defaults. The
                // bed-height window stays as the hardware lookup set it, and the slurry factor
                // stays at the caller's value.
                default:
                    IPVerifiedMedia = false;
                    GEApprovedPackingFactor = 1.15f;
                    GEApprovedAdapterVelocity = 60.0f;
                    group = MediaGroup.None;
                    break;
            }

            switch (group)
            {
                case MediaGroup.CaptoMMC:
                    IPVerifiedMedia = true;
                    GEApprovedAdapterVelocity = 60;
                    IPLowestBedHeight = Math.Max(IPLowestBedHeight, 20);
                    IPHighestBedHeight = Math.Min(IPHighestBedHeight, 40);
                    IPSlurryVolumeFactor = 0.925f;
                    break;
                case MediaGroup.CaptoQ:
                    IPVerifiedMedia = true;
                    GEApprovedAdapterVelocity = 60;
                    IPLowestBedHeight = Math.Max(IPLowestBedHeight, 20);
                    IPHighestBedHeight = Math.Min(IPHighestBedHeight, 40);
                    IPSlurryVolumeFactor = 0.925f;
                    break;
                case MediaGroup.MabSelect:
                    IPVerifiedMedia = true;
                    GEApprovedAdapterVelocity = 60;
                    IPLowestBedHeight = Math.Max(IPLowestBedHeight, 15);
                    IPHighestBedHeight = Math.Min(IPHighestBedHeight, 30);
                    break;
                case MediaGroup.SepharoseFF:
                    IPVerifiedMedia = true;
                    GEApprovedPackingFactor = 1.15f;
                    GEApprovedAdapterVelocity = 60;
                    IPLowestBedHeight = Math.Max(IPLowestBedHeight, 10);
                    IPHighestBedHeight = Math.Min(IPHighestBedHeight, 35);
                    IPSlurryVolumeFactor = 1.05f;
                    break;
                case MediaGroup.SepharoseHP:
                    IPVerifiedMedia = true;
                    GEApprovedPackingFactor = 1.15f;
                    GEApprovedAdapterVelocity = 30;
                    IPLowestBedHeight = Math.Max(IPLowestBedHeight, 10);
                    IPHighestBedHeight = Math.Min(IPHighestBedHeight, 35);
                    IPSlurryVolumeFactor = 1.05f;
                    break;
            }


            // Only a resin that sets the flag computes a default flow. The flow is then clamped to
            // the flow box's limits, so forcing it into the box under verified packing stays in
            // range.
            if (IPMediaAndColumnShouldHaveFlowConditioning)
            {
                CalculateFlowConditioningFlowRate(ColumnParameters.BedHeight, IPFlowConditioningDefaultFlowParameterA,
                    IPFlowConditioningDefaultFlowParameterB, IPFlowConditioningDefaultFlowParameterC, IPFlowConditioningDefaultFlowParameterD);
                ClampFlowConditioningDefaultFlowToLimits();
            }
        }

        /// <summary>
        /// Clamps the default flow to the box limits, rounded inward at the box's number of
        /// decimals. With 2 decimals the scale is 100: a maximum of 123.456 gives floor(12345.6) /
        /// 100 = 123.45, and a minimum of 0.001 gives ceil(0.1) / 100 = 0.01.
        /// </summary>
        void ClampFlowConditioningDefaultFlowToLimits()
        {
            int decimals = txtFlowConditioningFlowRate.Decimals;  //Get range close to limits
            float decimalScale = Convert.ToSingle(Math.Pow(10.0f, decimals));
            float roundedMax = Convert.ToSingle(Math.Floor(txtFlowConditioningFlowRate.MaxValue * decimalScale) / decimalScale);
            float roundedMin = Convert.ToSingle(Math.Ceiling(txtFlowConditioningFlowRate.MinValue * decimalScale) / decimalScale);

            if (IPFlowConditioningDefaultFlow > roundedMax)
            {
                IPFlowConditioningDefaultFlow = roundedMax;
            }
            else if (IPFlowConditioningDefaultFlow < roundedMin)
            {
                IPFlowConditioningDefaultFlow = roundedMin;
            }
        }

        /// <summary>
        /// The default flow has two pieces: above bed height B it is C − D × bed height, otherwise
        /// it is A. With A 500, B 20, C 750 and D 12.5, a bed height of 25 gives 750 − 312.5 =
        /// 437.5 and a bed height of 15 gives 500. At 20 both pieces give 500, so there is no step.
        /// </summary>
        void CalculateFlowConditioningFlowRate(float BedHeight, float IPFlowConditioningDefaultFlowParameterA,
            float IPFlowConditioningDefaultFlowParameterB, float IPFlowConditioningDefaultFlowParameterC, float IPFlowConditioningDefaultFlowParameterD)
        {
            if (BedHeight > IPFlowConditioningDefaultFlowParameterB)
            {
                IPFlowConditioningDefaultFlow = IPFlowConditioningDefaultFlowParameterC - IPFlowConditioningDefaultFlowParameterD * BedHeight;
            }
            else
            {
                IPFlowConditioningDefaultFlow = IPFlowConditioningDefaultFlowParameterA;
            }
        }

        /// <summary>
        /// Maps the hardware name to diameter and length classes and a per-hardware correction that
        /// is subtracted from the column length. From the classes it sets the column and adaptor
        /// diameters, the pressure limit, the bed-height window, the warning offset and the raw
        /// column length. An unlisted name rejects the column with its own message and leaves the
        /// ref outputs at the caller's zeros.
        /// </summary>
        void UpdateColumnHardwareParameters(ColumnTypeData ColumnParameters, ref float IPHighestBedHeight, ref float IPLowestBedHeight, ref float IPColumnDiameter, ref float IPAdaptorDiameter, ref float IPBedImpactWarningOffset)
        {
            ColumnDiameterType = ColumnDiameter.Unknown;
            ColumnLengthType = ColumnLength.Unknown;
            float IPColumnBedDiffAddition = 0.0f;
            switch (ColumnParameters.HardwareName)
            {
                case "AxiChrom 50/300 glass, 10 um steel":
                    ColumnDiameterType = ColumnDiameter.Diameter50;
                    ColumnLengthType = ColumnLength.Length300;
                    IPColumnBedDiffAddition = 0.39f;
                    break;
                case "AxiChrom 50/500 glass, 10 um steel":
                    ColumnDiameterType = ColumnDiameter.Diameter50;
                    ColumnLengthType = ColumnLength.Length500;
                    IPColumnBedDiffAddition = 0.39f;
                    break;
                case "AxiChrom 70/300 glass, 10 um steel":
                    ColumnDiameterType = ColumnDiameter.Diameter70;
                    ColumnLengthType = ColumnLength.Length300;
                    IPColumnBedDiffAddition = 0.41f;
                    break;
                case "AxiChrom 70/500 glass, 10 um steel":
                    ColumnDiameterType = ColumnDiameter.Diameter70;
                    ColumnLengthType = ColumnLength.Length500;
                    IPColumnBedDiffAddition = 0.41f;
                    break;
                case "AxiChrom 50/300 glass, 20 um steel":
                    ColumnDiameterType = ColumnDiameter.Diameter50;
                    ColumnLengthType = ColumnLength.Length300;
                    IPColumnBedDiffAddition = 0.00f;
                    break;
                case "AxiChrom 50/500 glass, 20 um steel":
                    ColumnDiameterType = ColumnDiameter.Diameter50;
                    ColumnLengthType = ColumnLength.Length500;
                    IPColumnBedDiffAddition = 0.00f;
                    break;
                case "AxiChrom 70/300 glass, 20 um steel":
                    ColumnDiameterType = ColumnDiameter.Diameter70;
                    ColumnLengthType = ColumnLength.Length300;
                    IPColumnBedDiffAddition = 0.00f;
                    break;
                case "AxiChrom 70/500 glass, 20 um steel":
                    ColumnDiameterType = ColumnDiameter.Diameter70;
                    ColumnLengthType = ColumnLength.Length500;
                    IPColumnBedDiffAddition = 0.00f;
                    break;
                case "AxiChrom 50/300 glass, 10 um plastic":
                    ColumnDiameterType = ColumnDiameter.Diameter50;
                    ColumnLengthType = ColumnLength.Length300;
                    IPColumnBedDiffAddition = 0.82f;
                    break;
                case "AxiChrom 50/500 glass, 10 um plastic":
                    ColumnDiameterType = ColumnDiameter.Diameter50;
                    ColumnLengthType = ColumnLength.Length500;
                    IPColumnBedDiffAddition = 0.82f;
                    break;
                case "AxiChrom 70/300 glass, 10 um plastic":
                    ColumnDiameterType = ColumnDiameter.Diameter70;
                    ColumnLengthType = ColumnLength.Length300;
                    IPColumnBedDiffAddition = 0.84f;
                    break;
                case "AxiChrom 70/500 glass, 10 um plastic":
                    ColumnDiameterType = ColumnDiameter.Diameter70;
                    ColumnLengthType = ColumnLength.Length500;
                    IPColumnBedDiffAddition = 0.84f;
                    break;
                case "AxiChrom 50/300 glass, 20 um plastic":
                    ColumnDiameterType = ColumnDiameter.Diameter50;
                    ColumnLengthType = ColumnLength.Length300;
                    IPColumnBedDiffAddition = 0.82f;
                    break;
                case "AxiChrom 50/500 glass, 20 um plastic":
                    ColumnDiameterType = ColumnDiameter.Diameter50;
                    ColumnLengthType = ColumnLength.Length500;
                    IPColumnBedDiffAddition = 0.82f;
                    break;
                case "AxiChrom 70/300 glass, 20 um plastic":
                    ColumnDiameterType = ColumnDiameter.Diameter70;
                    ColumnLengthType = ColumnLength.Length300;
                    IPColumnBedDiffAddition = 0.84f;
                    break;
                case "AxiChrom 70/500 glass, 20 um plastic":
                    ColumnDiameterType = ColumnDiameter.Diameter70;
                    ColumnLengthType = ColumnLength.Length500;
                    IPColumnBedDiffAddition = 0.84f;
                    break;
                default:
                    IPVerifiedMedia = false;
                    PropertyData.IntelligentPackingColumn = false;
                    lblIPPhaseNotAllowed.Text = "Please select an AxiChrom column to enable intelligent packing";
                    break;
            }

            switch (ColumnDiameterType)
            {
                case ColumnDiameter.Diameter50:
                    IPColumnDiameter = 5.0f;
                    IPAdaptorDiameter = 1.58f;
                    PropertyData.IPPressureLimit = 2.0f;
                    break;
                case ColumnDiameter.Diameter70:
                    IPColumnDiameter = 7.0f;
                    IPAdaptorDiameter = 1.98f;
                    PropertyData.IPPressureLimit = 1.5f;
                    break;
            }

            switch (ColumnLengthType)
            {
                case ColumnLength.Length300:
                    IPBedImpactWarningOffset = 5f;
                    // A listed hardware name always reaches one of these two cases, so an accepted
                    // hardware name sets the column as accepted here.
                    PropertyData.IntelligentPackingColumn = true;
                    IPLowestBedHeight = 10f;
                    IPHighestBedHeight = 30f;
                    if (ColumnDiameterType == ColumnDiameter.Diameter50)
                    {
                        PropertyData.IPColumnLength = 54.5f;
                    }
                    else
                    {
                        PropertyData.IPColumnLength = 54.45f;
                    }
                    break;
                case ColumnLength.Length500:
                    IPBedImpactWarningOffset = 7.0f;
                    PropertyData.IntelligentPackingColumn = true;
                    IPLowestBedHeight = 30f;
                    IPHighestBedHeight = 50f;
                    if (ColumnDiameterType == ColumnDiameter.Diameter50)
                    {
                        PropertyData.IPColumnLength = 84.5f;
                    }
                    else
                    {
                        PropertyData.IPColumnLength = 84.45f;
                    }
                    break;
            }

            // The correction is applied to the length just set. For a Diameter50, Length300 column
            // with a 0.39 correction, the result is 54.5 − 0.39 = 54.11.
            PropertyData.IPColumnLength = PropertyData.IPColumnLength - IPColumnBedDiffAddition;
        }

        /// <summary>
        /// CheckedChanged fires on both the radio that gains the check and the one that loses it,
        /// so this runs when switching either way. Switching to bed-height mode sets the factor to
        /// 1.0, which makes the bed distance equal to the bed height in
        /// CalculateColumnSpecificData. After that the settings are captured, the column data
        /// recomputed and the enabled state refreshed.
        /// </summary>
        private void radPackWithPackFactor_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                if (radPackToSpecificBedHeight.Checked)
                {
                    txtPackingFactor.Value = 1.0f;
                }
                UpdateDataProperties();
                UpdateColumnParameters(radGEApprovedPacking.Checked);
                EnableDisablePackingSettings();
                IsDirty = true;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Runs when verified packing is selected and when it is deselected; the tooltip's
        /// ShowAlways flips on each change. The enabled state is refreshed first. Only when
        /// verified packing becomes selected are the current values captured, the resin defaults
        /// written through UpdateColumnParameters(true), and the controls reloaded from them.
        /// </summary>
        private void radGEApprovedPacking_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                ttCustomSettings.ShowAlways = !ttCustomSettings.ShowAlways;

                ColumnTypeData ColumnParameters = Handler.PhaseAPI.GetColumnTypeParameters(Handler.PhaseAPI.ColumnTypeName);

                EnableDisablePackingSettings();
                if (radGEApprovedPacking.Checked)
                {
                    UpdateDataProperties();
                    UpdateColumnParameters(true);
                    UpdateControlProperties();
                }

                IsDirty = true;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Unlike the other checkboxes, this one also redefines the method phase after refreshing
        /// which flow-conditioning fields are enabled.
        /// </summary>
        private void chkEnableFlowConditioning_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                EnableDisablePackingSettings();
                IsDirty = true;
                DefineMethodPhase(false);
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Applies the new same-inlets choice through UpdateInlets and shows a wait cursor while it
        /// may read the main method's inlets.
        /// </summary>
        private void chkSameInletsAsMain_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                Cursor prevCursor = Cursor.Current;
                Cursor.Current = Cursors.WaitCursor;
                UpdateInlets();
                Cursor.Current = prevCursor;
                IsDirty = true;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Writes %B to the method variable, applies the queued method changes and raises a
        /// gradient change.
        /// </summary>
        private void txtPercentB_Validated(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {

                Handler.UpdateVariableDefaultValue("Percent B (Intelligent Packing)", txtPercentB.FloatValue);
                Handler.UpdateMethodWithQueuedActions();
                Handler.PhaseAPI.RaiseGradientChanged(this);
                IsDirty = true;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// When same-inlets is on, A and B are read-only. In buffer preparation the boxes are
        /// unlocked but disabled, the checkbox is disabled, and the main inlets are not copied.
        /// Otherwise, with same-inlets ticked, A and B are overwritten with the main method's
        /// selections.
        /// </summary>
        private void UpdateInlets()
        {
            cboInletA.ReadOnly = chkSameInletsAsMain.Checked;
            cboInletB.ReadOnly = chkSameInletsAsMain.Checked;
            if (mIsBufferPrep)
            {
                cboInletA.ReadOnly = false;
                cboInletB.ReadOnly = false;
                chkSameInletsAsMain.Enabled = false;  //Ui gets confused shrinking and enlarging frame yet they are locked in buffer prep
                cboInletA.Enabled = false;
                cboInletB.Enabled = false;
            }
            if (chkSameInletsAsMain.Checked && !mIsBufferPrep)  //Disregard main method: We decide inlets when doing buffer preparation
            {
                UpdateGUIwithMainInlets();
            }
        }

        /// <summary>
        /// Selection changes in the combos and the fill checkbox only mark the panel dirty. Their
        /// values reach PropertyData the next time UpdateDataProperties runs.
        /// </summary>
        private void cboInletForHydralicChamberLiquid_SelectedIndexChanged(object sender, EventArgs e)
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
                Handler.HandleException(ex);
            }
        }

        private void cboInletA_SelectedIndexChanged(object sender, EventArgs e)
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
                Handler.HandleException(ex);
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
                IsDirty = true;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        private void chkFillSystemWithSelectedHydralicChamberLiquid_CheckedChanged(object sender, EventArgs e)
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
                Handler.HandleException(ex);
            }

        }

        /// <summary>
        /// Captures the new velocity and recomputes the column. If the method has the intelligent
        /// packing flow variable, the velocity is converted to a flow as velocity × hydraulic area
        /// / 60. For example, 60 with an area of 17.67 gives 17.67, stored rounded to two decimals.
        /// </summary>
        private void txtAdapterVelocity_Validated(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                UpdateDataProperties();
                UpdateColumnParameters(radGEApprovedPacking.Checked);

                if (Handler.HasVariable("Flow rate (Intelligent Packing)"))
                {
                    float flowRate = txtAdapterVelocity.FloatValue * PropertyData.IPHydralicArea / 60.0f;

                    Handler.UpdateVariableDefaultValue("Flow rate (Intelligent Packing)", Math.Round(flowRate, 2), Math.Round(flowRate, 2).ToString());
                    Handler.UpdateMethodWithQueuedActions();
                    Handler.PhaseAPI.RaiseGradientChanged(this);
                }
                IsDirty = true;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Recomputes the bed distance, remaining length, estimated time and slurry range from the
        /// new packing factor.
        /// </summary>
        private void txtPackingFactor_Validated(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                UpdateDataProperties();
                UpdateColumnParameters(radGEApprovedPacking.Checked);
                IsDirty = true;

            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// The variable's value is the flow from GetFlowFromLinearFlow, while the text argument
        /// carries the linear value as entered.
        /// </summary>
        private void txtFlowConditioningFlowRate_Validated(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                if (Handler.HasVariable("Flow rate (Flow Conditioning)"))
                {
                    Handler.UpdateVariableDefaultValue("Flow rate (Flow Conditioning)",
                        Handler.PhaseAPI.GetFlowFromLinearFlow(txtFlowConditioningFlowRate.Value), txtFlowConditioningFlowRate.Value.ToString());
                    Handler.UpdateMethodWithQueuedActions();
                    Handler.PhaseAPI.RaiseGradientChanged(this);
                }
                IsDirty = true;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// The time is passed unchanged as both the value and the text. Without the variable, the
        /// only effect is marking the panel dirty.
        /// </summary>
        private void txtFlowConditioningTime_Validated(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                if (Handler.HasVariable("Flow conditioning time"))
                {
                    Handler.UpdateVariableDefaultValue("Flow conditioning time",
                        txtFlowConditioningTime.Value, txtFlowConditioningTime.Value.ToString());
                    Handler.UpdateMethodWithQueuedActions();
                    Handler.PhaseAPI.RaiseGradientChanged(this);
                }
                IsDirty = true;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// The dialog shows the recipe from the last GenerateSlurryRecipe call; clicking does not
        /// regenerate it.
        /// </summary>
        private void btnSlurryRecipe_Click(object sender, EventArgs e)
        {
            try
            {
                mSlurryCalculator.StartPosition = FormStartPosition.CenterParent;
                mSlurryCalculator.ShowDialog(this);
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// The connection text is rebuilt on each click, so it reflects the current column position
        /// selections.
        /// </summary>
        private void btnConnectionDescription_Click(object sender, EventArgs e)
        {
            try
            {
                mColumnConnection.SetDescription(GenerateConnectionText());
                mColumnConnection.StartPosition = FormStartPosition.CenterParent;
                mColumnConnection.ShowDialog(this);
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// The resin list is regenerated before each display.
        /// </summary>
        private void btnAcceptedCombinations_Click(object sender, EventArgs e)
        {
            try
            {
                mMediaList.GenerateList();
                mMediaList.StartPosition = FormStartPosition.CenterParent;
                mMediaList.ShowDialog(this);
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        private void cboHydraulicColumnPosition_SelectedIndexChanged(object sender, EventArgs e)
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
                Handler.HandleException(ex);
            }
        }
        /// <summary>
        /// Only the recipe depends on the concentration, so this regenerates the recipe without
        /// recomputing the column. The value itself reaches PropertyData when UpdateDataProperties
        /// next runs.
        /// </summary>
        private void txtSlurryConcentration_Validated(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                GenerateSlurryRecipe();
                IsDirty = true;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }
    }
}

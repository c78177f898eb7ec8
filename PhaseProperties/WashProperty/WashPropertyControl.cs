/*
 * Edits the wash phase of a method. A WashPropertyData settings object is loaded from phase XML,
 * pushed into the panel by UpdateControlProperties, read back by UpdateDataProperties and
 * serialized again by ExportPhaseProperties. Separately, single edits are written straight into
 * method variables through the handler, each followed by UpdateMethodWithQueuedActions and setting
 * IsDirty. Init runs its setup once to read the buffer-prep status, fill the combo lists and set
 * the numeric ranges; UpdateGUIWithNewMethodInformation later re-syncs flow mode, inlets, base
 * unit and peak width when the surrounding method changes. Wash volumes are kept in the method's
 * base unit and are converted through ml when that unit changes, while the embedded fractionation
 * control calls back through the explicit IFractionationControlCallback members.
 */
using System;
using System.Windows.Forms;
using System.Collections.Generic;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.GUI;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using CydaTra.UNICORN.API.GUI.InputControls;
using CydaTra.UNICORN.HIC.PhaseProperties.Fractionation;

namespace CydaTra.UNICORN.HIC.PhaseProperties.WashProperty
{
/// <summary>
/// Editor panel for the wash phase. It keeps the settings object, the on-screen controls and the
/// method variables in step, and it acts as the callback for the embedded fractionation control.
/// </summary>
public class WashPropertyControl : PhasePropertyControl, IWashPropertyControl, IFractionationControlCallback
{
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
        private bool mNotYetUpdatedWithMethodSettingsUnits = false ;
        /// <summary>
        /// Snapshot of the settings as first loaded. Conversion clamping and the change
        /// descriptions written after conversion are measured against it.
        /// </summary>
        private WashPropertyData originalSettings ;

        /// <summary>
        /// The handler is created before the controls exist. It gets its back reference right after
        /// InitializeComponent, so handler calls made later during setup can reach this control.
        /// </summary>
        public WashPropertyControl()
            : base(new WashPropertyControlHandler())
        {
            // InitializeComponent must run first, because it creates every control the following
            // lines touch. It also wires every handler in the GUIEvents region to its control.
            InitializeComponent();
            this.Handler.PropertyControl = this;
            //By using this instead of the ValueChanged-event on the ValidatedInput boxes, we can do validation before
            //data is set   
            this.txtAcceptedUVFluctuation.Validated += new EventHandler(WhenInputBoxValidated);
            // The designer gives txtStabilityTime, txtUVLessThan and txtAcceptedUVFluctuation no
            // Validated handler of their own, so WhenInputBoxValidated is the only one they get.
            // Flow rate, percent B and both wash volume boxes use the designer-wired handlers
            // instead.
            this.txtStabilityTime.Validated += new EventHandler(WhenInputBoxValidated);
            this.txtUVLessThan.Validated += new EventHandler(WhenInputBoxValidated);

            // With ForceRange set, the input boxes hold values inside their limits. The limits
            // themselves are replaced later from the strategy.
            txtAcceptedUVFluctuation.ForceRange = true;
            // The designer sets ForceRange to false on each of these boxes, so these lines are
            // what turn range forcing on for the panel's own fields.
            txtMaxWashVolume.ForceRange = true;
            txtFlowRate.ForceRange = true;
            txtPercentB.ForceRange = true;
            txtStabilityTime.ForceRange = true;
            txtTotalWashVolume.ForceRange = true;
            // The two fraction volume boxes inside fractionationControl are not covered here.
            // UpdateControlProperties switches their ForceRange off and back on around each load.
            txtUVLessThan.ForceRange = true;
            // Styling is applied after InitializeComponent, so it overrides the fonts and colors
            // the designer assigned.
            SetUserInterfaceProperties();
        }

        /// <summary>
        /// Applies the shared font and color definitions: first the panel-wide Font, BackColor and
        /// ForeColor, then specific fonts for the section headers and for each unit and range
        /// label. The method is private and is called only from the constructor.
        /// </summary>
        private void SetUserInterfaceProperties()
        {
            // Main Font for all of the control elements
            Font = MimeraFontDefinitions.NormalFont;
            
            // Font for the Title and Subtitle
            this.TitleFont = MimeraFontDefinitions.TitleFont;
            this.SubtitleFont = MimeraFontDefinitions.TinyFont;

            // Main Backcolor and forecolor for all of the control elements
            BackColor = MimeraColorDefinitions.ControlBackColor;
            // Child controls that set no Font or colors of their own take these panel values,
            // following Windows Forms ambient properties. fractionationControl keeps the explicit
            // font and colors the designer gave it.
            ForeColor = MimeraColorDefinitions.ControlForeColor;
            
            //Font for Method Phase labels
            this.lblHeaderFlowRate.Font = MimeraFontDefinitions.NormalHighlightFont ;
            // The designer already marks the three headers with FontType RegularHighlight. This
            // explicit Font assignment is applied on top of that.
            this.lblHeaderInlets.Font = MimeraFontDefinitions.NormalHighlightFont;
            this.lblHeaderWashUntil.Font = MimeraFontDefinitions.NormalHighlightFont;

            // Each input box has a unit label and a range label, and every one of them is set to
            // the tiny font, matching the designer's FontType Tiny.
            this.lblFlowRateUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblFlowRateRange.Font = MimeraFontDefinitions.TinyFont;

            this.lblPercentBUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblPercentBRange.Font = MimeraFontDefinitions.TinyFont;

            this.lblTotalWashVolumeUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblTotalWashVolumeRange.Font = MimeraFontDefinitions.TinyFont;

            this.lblUVLessThanUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblUVLessThanRange.Font = MimeraFontDefinitions.TinyFont;

            this.lblStabilityTimeUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblStabilityTimeRange.Font = MimeraFontDefinitions.TinyFont;

            this.lblAcceptedUVFluctuationUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblAcceptedUVFluctuationRange.Font = MimeraFontDefinitions.TinyFont;

            this.lblMaxWashVolumeUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblMaxWashVolumeRange.Font = MimeraFontDefinitions.TinyFont;
        }

        /// <summary>
        /// Typed view of the base Settings. The as-cast yields null when Settings is null or of
        /// another type. Init checks for that, but most other members dereference it directly and
        /// therefore need settings to be loaded first.
        /// </summary>
        private WashPropertyData PropertyData
        {
            get
            {
                return Settings as WashPropertyData;
            }
        }

        /// <summary>
        /// The constructor hands a WashPropertyControlHandler to the base class. This property
        /// casts Handler back to that type to reach the wash-specific members: HasVariable,
        /// IncludedComponents, GetMethodParameterReadableValue and the hasFrac flags.
        /// </summary>
        private WashPropertyControlHandler WashHandler
        {
            get
            {
                return Handler as WashPropertyControlHandler;
            }
        }

        /// <summary>
        /// Runs the one-time setup on the first call only. The buffer-prep status and the included
        /// components must be read before the fractionation control and the strategy lists are
        /// built, because both depend on them.
        /// </summary>
        protected override void Init(IUNICORNPhaseAPI callBack)
        {
            // Repeated Init calls do nothing beyond re-assigning mInitialized, so lists, ranges
            // and fractionation setup are built once per panel instance.
            if (!this.mInitialized)
            {
                // The first UpdateControlProperties after this point will pull the units from the
                // method settings phase.
                mNotYetUpdatedWithMethodSettingsUnits = true;
                // The status read here becomes the baseline that UpdateGUIWithNewMethodInformation
                // compares against. A status that is already true at Init therefore does not
                // trigger DefineMethodPhase there.
                mIsBufferPrep = this.Handler.PhaseAPI.BufferProStatus;

                this.WashHandler.IncludedComponents();

                // When no settings exist yet, the fractionation control starts from its own
                // defaults instead of saved fractionation data.
                if (this.PropertyData != null)
                {
                    // With saved settings, the control is seeded from their FractionationData.
                    // Both overloads receive this panel as the IFractionationControlCallback,
                    // which is how the control reaches the members in the callback region.
                    this.fractionationControl.Init(this, this.PropertyData.FractionationData, this.WashHandler.hasFracPrimary, this.WashHandler.hasFracSecondary);
                }
                else
                {
                    this.fractionationControl.Init(this, this.WashHandler.hasFracPrimary, this.WashHandler.hasFracSecondary);
                }
                // Runs after fractionationControl.Init because it fills that control's item lists
                // and ranges. Its exceptions are caught inside and passed to the handler, so Init
                // still finishes and sets mInitialized.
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
                    //use SerializationUtilities to convert from the XML format to the settings object (all at once!)
                if (this.Settings == null)
                {
                    // A null result from LoadSettings stops the load here, before any snapshot is
                    // taken.
                    throw new APIArgumentException();
                }
                // The snapshot is taken only on the first load. Conversion runs InitSettings
                // again, and retaking the snapshot then would lose the pre-conversion values.
                if (originalSettings == null)
                {
                    // Only if still not set. This since InitSettings is called in convert so then it should not be set again
                    originalSettings = (WashPropertyData)this.Settings.Clone() ;
                }
            }
        }

        /// <summary>
        /// Supplies a WashPropertyData instance, the type PropertyData casts Settings to. Any other
        /// type here would make PropertyData return null.
        /// </summary>
        protected override PhasePropertyControlSettings CreateDefaultSettings()
        {
            return (new WashPropertyData());
        }

        /// <summary>
        /// Serializes PropertyData as it stands, without reading the controls first.
        /// </summary>
        protected override PhasePropertyXmlDocument ExportPhaseProperties()
        {
            return SerializationUtilities.SaveSettings(this.PropertyData); //use SerializationUtilities to convert from the settings object to the XML format (all at once!)
        }

        /// <summary>
        /// Re-syncs the panel after the method changes. It refreshes inlet locking for buffer
        /// preparation, the main flow rate, the flow units and base unit, and the fractionation
        /// peak width.
        /// </summary>
        public override void UpdateGUIWithNewMethodInformation()
        {
            base.UpdateGUIWithNewMethodInformation();

            // During buffer preparation the inlets are forced to follow the main settings. The
            // boxes are not made read-only here; instead they are disabled a few lines below.
            if (this.Handler.PhaseAPI.BufferProStatus)
            {
                // In Buffer preparation then use fixed value
                this.chkSameInletsAsMain.Checked = true;
                this.cboInletA.ReadOnly = false;
                this.cboInletB.ReadOnly = false;
            }
            else
            {
                // If the status has just switched off, mIsBufferPrep is still true at this point,
                // so UpdateInlets takes its buffer-prep branch and skips copying the main inlets.
                // The Enabled assignments below then re-enable the inlet controls.
                this.UpdateInlets();
            }
            // BufferPrep = true
            // Locked                      Locked for modification
            this.chkSameInletsAsMain.Enabled = !this.Handler.PhaseAPI.BufferProStatus;                
            // These five assignments run on every update, so whenever BufferProStatus is false
            // they reverse any disabling done by UpdateInlets.
            this.lblInletA.Enabled = !this.Handler.PhaseAPI.BufferProStatus;
            this.lblInletB.Enabled = !this.Handler.PhaseAPI.BufferProStatus;
            this.cboInletA.Enabled = !this.Handler.PhaseAPI.BufferProStatus;
            this.cboInletB.Enabled = !this.Handler.PhaseAPI.BufferProStatus;

            // While the phase follows the main flow rate, the box is refreshed from the method's
            // current main value. Otherwise the phase's own value is left untouched.
            if (this.chkSameFlowRateAsMain.Checked)
            {
                this.UpdateGUIwithMainFlowRate();
            }
            
            // When the base unit has changed, this converts the wash volumes and reloads every
            // control through UpdateControlProperties before the buffer-prep check below.
            this.UseUnitsFromMethodSettingsPhase();

            // Redefines the phase only when buffer-prep status actually flips, which avoids
            // rebuilding the phase on every method update.
            if (this.Handler.PhaseAPI.BufferProStatus != this.mIsBufferPrep)
            {
                // The new status is stored before DefineMethodPhase runs and becomes the baseline
                // for the next comparison.
                mIsBufferPrep = this.Handler.PhaseAPI.BufferProStatus;
                DefineMethodPhase();
            }

            // This runs on every method update because the column-dependent default min peak width
            // can change after initialization.
            if (!this.Handler.PhaseAPI.ColumnTypeIsAny)
            {
                // Update fractionation control width once again, in case SetLinearFlow has been called after initialization, that would change the default value
                this.fractionationControl.UpdateDefaultMinPeakWidth(this.Handler.PhaseAPI.ColumnTypeMinPeakWidth);
            }
        }

        /// <summary>
        /// Aligns the linear-flow mode with the main "Flow rate" variable. It refreshes the flow
        /// limits and converts the wash volumes when the method's base unit differs from the stored
        /// one.
        /// </summary>
        private void UseUnitsFromMethodSettingsPhase()
        {
            // Without a main "Flow rate" variable, nothing in the flow-mode block runs, but the
            // base-unit check below still does.
            if (this.WashHandler.HasVariable("Flow rate", false))
            {
                // The status is read once and reused for the comparison, for the panel's mode and
                // for the alternate variable, so all three follow the same value.
                bool linearFlowFromMethod = this.Handler.PhaseAPI.GetLinearFlowStatus("Flow rate");
                // Limits are refreshed in both branches. When the linear-flow mode has changed,
                // the phase's own flow variable is switched to match, but only if this phase uses
                // its own flow rate.
                if (!this.UseLinearFlow.Equals(linearFlowFromMethod))
                {
                    // The panel's mode is switched first, and the limits are then refreshed for
                    // it.
                    this.UseLinearFlow = linearFlowFromMethod ;
                    this.SetFlowFieldLimits();
                    // Try to match the setting for linear flow also for the "alternate" flow in the method editor (the one with no check box)
                    if ((!this.chkSameFlowRateAsMain.Checked) && this.WashHandler.HasVariable("Flow rate (Column Wash)"))
                    {
                        this.Handler.SetLinearFlowForVariable("Flow rate (Column Wash)", true, linearFlowFromMethod);
                        // Flushes the queued linear-flow change, so the method reflects the switch
                        // before the panel is marked dirty.
                        this.Handler.UpdateMethodWithQueuedActions();
                        this.IsDirty = true;
                    }
                }
                else
                {
                    // The limits are refreshed with the mode unchanged, and the phase's flow
                    // variable is left as it is.
                    this.SetFlowFieldLimits();
                }
            }

            // A base unit mismatch means the stored volumes are in the old unit.
            // UpdateGUIWithNewBaseUnit converts them and records the new unit.
            if (!PropertyData.BaseUnit.Equals(WashHandler.PhaseAPI.BaseRetentionForMainBlock))
            {
                // The old unit is passed first, then the new one. Inside, PropertyData.BaseUnit
                // becomes the method's unit, so the next call finds both equal and skips the
                // conversion.
                this.UpdateGUIWithNewBaseUnit(PropertyData.BaseUnit, WashHandler.PhaseAPI.BaseRetentionForMainBlock);
            }
        }

        /// <summary>
        /// Called after a method conversion. It re-fits the flow rate, writes the GUI back into the
        /// data, rebuilds the phase, and logs any differences from the pre-conversion snapshot.
        /// </summary>
        public void UpdateAfterConversion()
        {
            // The branch follows the stored UseSameFlowRate value rather than the checkbox,
            // because the checkbox is only set from it inside this branch.
            if (PropertyData.UseSameFlowRate)
            {
                // Called for its effects on flow mode, limits and base-unit conversion, before the
                // main flow rate is copied into the box.
                this.UseUnitsFromMethodSettingsPhase();
                this.chkSameFlowRateAsMain.Checked = true;
                this.UpdateGUIwithMainFlowRate(); // this will force to the flow from method
            }
            else
            {
                // A phase with its own flow rate gets the snapshot value back, limited to the
                // box's current range.
                this.AdjustFlowRateAfterConversion();
            }
            // The GUI is written back into PropertyData before the change list is built.
            // GetChangeDescription therefore compares the post-conversion values with
            // originalSettings.
            this.UpdateDataProperties();
            // The phase is rebuilt after the data sync and before the changes are reported.
            this.DefineMethodPhase();

            // The change list is written only when there is at least one change. The phase name is
            // inserted as its first entry.
            List<string> changeDescriptions = ((WashPropertyData)Settings).GetChangeDescription(originalSettings);
            if (changeDescriptions.Count > 0)
            {
                changeDescriptions.Insert(0, this.Handler.PhaseName);
                this.Handler.PhaseAPI.WriteConvertChanges(changeDescriptions);
            }
        }

        /// <summary>
        /// Restores the pre-conversion flow rate when it still fits the box's new limits. Otherwise
        /// it clamps to the nearer limit. For example, with limits 0 to 25, an original 30 becomes
        /// 25.
        /// </summary>
        private void AdjustFlowRateAfterConversion()
        {
            // Nothing is written when the box's Value already equals the snapshot's FlowRate.
            if (this.originalSettings.FlowRate != this.txtFlowRate.Value)
            {
                if (this.originalSettings.FlowRate <= this.txtFlowRate.MaxValue && this.originalSettings.FlowRate >= this.txtFlowRate.MinValue)
                {
                    // Values are written through Text and formatted with the box's Decimals, which
                    // the designer sets to 3 for this box.
                    this.txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue(this.originalSettings.FlowRate, this.txtFlowRate.Decimals, true);
                }
                else
                {
                    if (this.originalSettings.FlowRate > this.txtFlowRate.MaxValue)
                    {
                        this.txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue(this.txtFlowRate.MaxValue, this.txtFlowRate.Decimals, true);
                    }
                    else
                    {
                        // Reached only when the value is outside the range and not above it, which
                        // for a finite value means below the minimum. A NaN snapshot value fails
                        // every comparison and leaves the text unchanged.
                        if (this.originalSettings.FlowRate < this.txtFlowRate.MinValue)
                        {
                            this.txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue(this.txtFlowRate.MinValue, this.txtFlowRate.Decimals, true);
                        }
                    }
                }
            }
        }

        #region IFractionationControlCallback Members
        /// <summary>
        /// Explicit implementations keep these callback members off the panel's public surface.
        /// fractionationControl reaches them through the interface reference passed to its Init.
        /// </summary>
        PhasePropertyControlHandler IFractionationControlCallback.Handler
        {
            get 
            {
                return this.Handler;
            }
        }

        /// <summary>
        /// Lets fractionationControl mark the whole phase as changed.
        /// </summary>
        void IFractionationControlCallback.SetDirtyFlag()
        {
            this.IsDirty = true;
        }

        /// <summary>
        /// Passed straight through from the phase API.
        /// </summary>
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
        /// marking the panel dirty. Without the flush, the method would not reflect the edit.
        /// </summary>
        void IFractionationControlCallback.UpdateVariableValue(string variableName, object value, string readableValue)
        {
            this.Handler.UpdateVariableDefaultValue(variableName, value, readableValue);
            this.Handler.UpdateMethodWithQueuedActions();
            this.IsDirty = true;
        }

        /// <summary>
        /// Same flush-and-mark sequence as UpdateVariableValue, but the handler receives only the
        /// value text.
        /// </summary>
        void IFractionationControlCallback.UpdateVariableValueFromValueText(string variableName, string newValue)
        {
            this.Handler.UpdateVariableDefaultValueFromValueText(variableName, newValue);
            this.Handler.UpdateMethodWithQueuedActions();
            this.IsDirty = true;
        }

        /// <summary>
        /// Exceptions from fractionationControl go to the same handler this panel uses in its own
        /// catch blocks.
        /// </summary>
        void IFractionationControlCallback.HandleException(Exception error)
        {
            this.Handler.HandleException(error);
        }

        /// <summary>
        /// Refills both destination lists from the strategy: outlet start positions for outlet
        /// fractionation, otherwise tube types. Each list then selects its first entry if it has
        /// one.
        /// </summary>
        public void UpdateFractionationDestinations(bool isOutletFractionation)
        {
            bool origIgnoreEvents = this.fractionationControl.IgnoreEvents;
            // Events are muted while the lists are cleared and refilled, so the intermediate empty
            // state does not fire change handlers. The previous mute state is restored afterwards,
            // not simply forced off.
            this.fractionationControl.IgnoreEvents = true;

            this.fractionationControl.FractionationDestinationItems.Clear();
            this.fractionationControl.PeakFractionationDestinationItems.Clear();
            string[] dest;
            if (isOutletFractionation)
            {
                // Outlet fractionation offers the outlet valve's start positions as destinations.
                dest = this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Fractionation in outlet valve", "Start position");
            }
            else
            {
                // Tube fractionation offers tube types. UpdateFracVolumeLimit and
                // UpdatePeakVolumeLimit later take one of these names as their filter value.
                dest = this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Fractionation", "Tube type");
            }

            // Both lists are cleared above and filled from the same array, so afterwards they hold
            // identical items.
            this.fractionationControl.FractionationDestinationItems.AddRange(dest);
            this.fractionationControl.PeakFractionationDestinationItems.AddRange(dest);

            // An empty result leaves the current destination properties as they were instead of
            // clearing them.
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
            // Primary collection is checked before secondary. If neither is set, the range stays
            // unchanged, but the clamping and rounding below still run.
            if (this.fractionationControl.CollectInPrimaryFrac)
            {
                Dictionary<int, string> filter = new Dictionary<int, string>();
                // The filter pairs index 0 with the tube type and index 1 with "Volume", and the
                // range lookup receives both entries.
                filter.Add(0, newTubeType);
                filter.Add(1, "Volume");

                this.Handler.SetRangeFromPhaseMethod("FractionationBlocksForWashFrac1", "Frac volume (Column Wash)", filter, this.fractionationControl.FixedFractionationVolumeInputBox);
            }
            else
            {
                if (this.fractionationControl.CollectInSecondaryFrac)
                {
                    // Secondary collection ignores newTubeType and takes the range from the frac 2
                    // instruction's "Fraction size".
                    this.Handler.SetRange("Fractionation frac 2", "Fraction size", this.fractionationControl.FixedFractionationVolumeInputBox);
                }
            }

            // SetRange can narrow the limits below the current value, so the value is clamped
            // afterwards.
            if (this.fractionationControl.FixedFractionationVolumeInputBox.FloatValue > this.fractionationControl.FixedFractionationVolumeInputBox.MaxValue)
            {
                this.fractionationControl.FixedFractionationVolumeInputBox.FloatValue = this.fractionationControl.FixedFractionationVolumeInputBox.MaxValue;
            }

            // This test runs after the maximum test. With limits 1 to 10, a value of 12 becomes 10
            // and a value of 0.5 becomes 1.
            if (this.fractionationControl.FixedFractionationVolumeInputBox.FloatValue < this.fractionationControl.FixedFractionationVolumeInputBox.MinValue)
            {
                this.fractionationControl.FixedFractionationVolumeInputBox.FloatValue = this.fractionationControl.FixedFractionationVolumeInputBox.MinValue;
            }
            // Rounding is done in decimal to the box's decimal count. For example, 1.23456 with 2
            // decimals becomes 1.23.
            this.fractionationControl.FixedFractionationVolumeInputBox.FloatValue = (float)Math.Round((decimal)this.fractionationControl.FixedFractionationVolumeInputBox.FloatValue, this.fractionationControl.FixedFractionationVolumeInputBox.Decimals);
        }

        /// <summary>
        /// Same procedure as UpdateFracVolumeLimit, applied to the maximum peak fraction volume
        /// box.
        /// </summary>
        public void UpdatePeakVolumeLimit(string newTubeType)
        {
            // Mirrors UpdateFracVolumeLimit step for step, using the peak box and the peak frac
            // volume parameter. Secondary collection gives both boxes the same frac 2 range.
            if (this.fractionationControl.CollectInPrimaryFrac)
            {
                Dictionary<int, string> filter = new Dictionary<int, string>();
                filter.Add(0, newTubeType);
                filter.Add(1, "Volume");

                this.Handler.SetRangeFromPhaseMethod("FractionationBlocksForWashFrac1", "Peak frac volume (Column Wash)", filter, this.fractionationControl.MaxPeakFractionationVolumeInputBox);
            }
            else
            {
                if (this.fractionationControl.CollectInSecondaryFrac)
                {
                    this.Handler.SetRange("Fractionation frac 2", "Fraction size", this.fractionationControl.MaxPeakFractionationVolumeInputBox);
                }
            }

            // The peak box is clamped the same way, because its new range may no longer contain
            // the current value.
            if (this.fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue > this.fractionationControl.MaxPeakFractionationVolumeInputBox.MaxValue)
            {
                this.fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue = this.fractionationControl.MaxPeakFractionationVolumeInputBox.MaxValue;
            }

            if (this.fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue < this.fractionationControl.MaxPeakFractionationVolumeInputBox.MinValue)
            {
                this.fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue = this.fractionationControl.MaxPeakFractionationVolumeInputBox.MinValue;
            }
            // Math.Round on decimal uses banker's rounding by default, so 0.125 with 2 decimals
            // becomes 0.12, not 0.13.
            this.fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue = (float)Math.Round((decimal)this.fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue, this.fractionationControl.MaxPeakFractionationVolumeInputBox.Decimals);
        }

        /// <summary>
        /// Both volume boxes get the outlet valve's fraction size range, and each value is clamped
        /// to the limits that were read.
        /// </summary>
        public void SetOutletVolumeLimit()
        {
            // Both boxes share one range source here. Tube fractionation instead gives the peak
            // box its own parameter.
            this.Handler.SetRange("Fractionation in outlet valve", "Fraction size / outlet", this.fractionationControl.FixedFractionationVolumeInputBox);
            this.Handler.SetRange("Fractionation in outlet valve", "Fraction size / outlet", this.fractionationControl.MaxPeakFractionationVolumeInputBox);

            if (this.fractionationControl.FixedFractionationVolumeInputBox.FloatValue > this.fractionationControl.FixedFractionationVolumeInputBox.MaxValue)
            {
                this.fractionationControl.FixedFractionationVolumeInputBox.FloatValue = this.fractionationControl.FixedFractionationVolumeInputBox.MaxValue;
            }

            if (this.fractionationControl.FixedFractionationVolumeInputBox.FloatValue < this.fractionationControl.FixedFractionationVolumeInputBox.MinValue)
            {
                this.fractionationControl.FixedFractionationVolumeInputBox.FloatValue = this.fractionationControl.FixedFractionationVolumeInputBox.MinValue;
            }

            // The peak box is clamped to the fixed box's limits. Both boxes were just given the
            // same range, so these limits are equal.
            if (this.fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue > this.fractionationControl.MaxPeakFractionationVolumeInputBox.MaxValue)
            {
                this.fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue = this.fractionationControl.FixedFractionationVolumeInputBox.MaxValue;
            }

            if (this.fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue < this.fractionationControl.MaxPeakFractionationVolumeInputBox.MinValue)
            {
                this.fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue = this.fractionationControl.FixedFractionationVolumeInputBox.MinValue;
            }
        }

        /// <summary>
        /// Lets fractionationControl read the panel's dirty state.
        /// </summary>
        bool IFractionationControlCallback.GetDirtyFlag()
        {
            return (this.IsDirty);
        }

        /// <summary>
        /// The box's range comes from the outlet valve's "Max no of fractions" parameter.
        /// </summary>
        void IFractionationControlCallback.UpdateMaxNoOfFractions(bool isOutletFractionation)
        {
            this.Handler.SetRange("Fractionation in outlet valve", "Max no of fractions", this.fractionationControl.MaxFractionsInputBox);
        }

        /// <summary>
        /// Peak-fraction ranges and units depend on the chosen signal. They are read only when
        /// primary fractionation exists, which keeps queries for the frac 1 blocks off strategies
        /// that lack them.
        /// </summary>
        public void UpdatePeakFracParameterLimitsAndUnits(string selectedSignal)
        {
            if (!this.WashHandler.hasFracPrimary)
            {
                return;
            }

            // A single-entry filter keyed 0 selects the signal; during Init this is {0: "UV1"}.
            Dictionary<int, string> signalFilter = new Dictionary<int, string>() { { 0, selectedSignal } };

            // The min peak width box and its default box receive the same range.
            this.Handler.SetRangeFromPhaseMethod("FractionationBlocksForWashFrac1", "Peak frac min peak width (Column Wash)", signalFilter, this.fractionationControl.PeakFractionationMinPeakWidthInputBox);
            this.Handler.SetRangeFromPhaseMethod("FractionationBlocksForWashFrac1", "Peak frac min peak width (Column Wash)", signalFilter, this.fractionationControl.PeakFractionationMinPeakWidthDefaultInputBox);

            // The level and slope boxes are ranged with the same signal filter, so the limits
            // change when the signal does.
            this.Handler.SetRangeFromPhaseMethod("FractionationBlocksForWashFrac1", "Peak frac start level (Column Wash)", signalFilter, this.fractionationControl.PeakFractionationStartLevelInputBox);
            this.Handler.SetRangeFromPhaseMethod("FractionationBlocksForWashFrac1", "Peak frac end level (Column Wash)", signalFilter, this.fractionationControl.PeakFractionationEndLevelInputBox);
            this.Handler.SetRangeFromPhaseMethod("FractionationBlocksForWashFrac1", "Peak frac start slope (Column Wash)", signalFilter, this.fractionationControl.PeakFractionationStartSlopeInputBox);
            this.Handler.SetRangeFromPhaseMethod("FractionationBlocksForWashFrac1", "Peak frac end slope (Column Wash)", signalFilter, this.fractionationControl.PeakFractionationEndSlopeInputBox);

            // The units are read per signal as well, replacing the designer's starting units of
            // mAu and mAu/min.
            this.fractionationControl.PeakFractionationStartLevelUnit = this.Handler.PhaseAPI.GetMethodParameterUnit("FractionationBlocksForWashFrac1", this.Handler.PhaseBlockName, "Peak frac start level (Column Wash)", signalFilter);
            this.fractionationControl.PeakFractionationEndLevelUnit = this.Handler.PhaseAPI.GetMethodParameterUnit("FractionationBlocksForWashFrac1", this.Handler.PhaseBlockName, "Peak frac end level (Column Wash)", signalFilter);
            this.fractionationControl.PeakFractionationStartSlopeUnit = this.Handler.PhaseAPI.GetMethodParameterUnit("FractionationBlocksForWashFrac1", this.Handler.PhaseBlockName, "Peak frac start slope (Column Wash)", signalFilter);
            this.fractionationControl.PeakFractionationEndSlopeUnit = this.Handler.PhaseAPI.GetMethodParameterUnit("FractionationBlocksForWashFrac1", this.Handler.PhaseBlockName, "Peak frac end slope (Column Wash)", signalFilter);
        }

        /// <summary>
        /// An empty item name means a full refresh. Otherwise only "FractionationThroughPhase"
        /// triggers an update.
        /// </summary>
        public void UpdateFromPhaseDataExchangeItems(string phaseDataItem = "")
        {
            // Null is treated like the empty default, and any other item name is ignored.
            if (string.IsNullOrEmpty(phaseDataItem) || phaseDataItem.Equals("FractionationThroughPhase"))
            {
                this.fractionationControl.UpdateFractionationSettingFromPhaseExchangeData(false);
            }     
        }
        #endregion

        /// <summary>
        /// Pushes the settings into the controls. Stored values above a box's maximum are lowered
        /// to that maximum, and the user is told once in a message box.
        /// </summary>
        protected override void UpdateControlProperties()
        {
            // Exceptions anywhere in the load go to the handler, and fields set before the failure
            // keep their new values.
            try
            {
                // Records whether either wash volume box had to be lowered.
                bool needCorrection = false;                
                // Range forcing on the fraction volume boxes is turned off while the stored values
                // are loaded, and turned back on at the end. An exception before that point leaves
                // it off.
                this.fractionationControl.FixedFractionationVolumeInputBox.ForceRange = false;
                this.fractionationControl.MaxPeakFractionationVolumeInputBox.ForceRange = false;

                // The checkbox is set first because the flow-rate branch below depends on it.
                this.chkSameFlowRateAsMain.Checked = PropertyData.UseSameFlowRate;
                // The stored flow rate is converted between volumetric and linear flow when its
                // mode differs from the current one. The mode flag is updated only after the
                // conversion, so the value is never converted twice.
                if (!this.PropertyData.PropertyDataUsesLinearFlowRate.Equals(this.UseLinearFlow))
                {
                    // Conversion between flow and linear flow needed
                    if (this.PropertyData.PropertyDataUsesLinearFlowRate)
                    {
                        // Stored linear flow is turned into volumetric flow when the panel is in
                        // volumetric mode.
                        this.PropertyData.FlowRate = this.Handler.PhaseAPI.GetFlowFromLinearFlow(this.PropertyData.FlowRate);
                    }
                    else
                    {
                        // Stored volumetric flow is turned into linear flow when the panel is in
                        // linear mode.
                        this.PropertyData.FlowRate = this.Handler.PhaseAPI.GetLinearFlow(this.PropertyData.FlowRate);
                    }
                    this.PropertyData.PropertyDataUsesLinearFlowRate = this.UseLinearFlow;
                }

                if (this.chkSameFlowRateAsMain.Checked)
                {
                    this.UpdateGUIwithMainFlowRate();
                }
                else
                {
                    // Value is assigned and FloatValue is read back. A difference means the box
                    // did not keep the stored number as given.
                    this.txtFlowRate.Value = this.PropertyData.FlowRate;
                    // The conversion could have adjusted
                    if (this.txtFlowRate.FloatValue != this.PropertyData.FlowRate)
                    {
                        // In that case the box shows the method's own readable value of "Flow rate
                        // (Column Wash)" instead, formatted to the box's decimals.
                        float correctedFlowRate = Convert.ToSingle(WashHandler.GetMethodParameterReadableValue("Flow rate (Column Wash)", true));
                        txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue(correctedFlowRate, txtFlowRate.Decimals, true);
                    }
                }
                // The box is read-only exactly while it mirrors the main flow rate.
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

                // Set after the inlet texts, so UpdateInlets can overwrite the stored names with
                // the main inlets when the box is checked outside buffer preparation.
                this.chkSameInletsAsMain.Checked = PropertyData.UseSameInlets;
                this.UpdateInlets();

                this.txtPercentB.FloatValue = PropertyData.PercB;
                this.chkFillSystem.Checked = PropertyData.Fill;
                // Both radio buttons are set explicitly. The enabled state of the volume box is
                // settled afterwards by EnableDisableSelectionsForWashUntil.
                this.radWashUntilVolume.Checked = PropertyData.FixedVolumeWash;
                this.radWashUntilCondition.Checked = !PropertyData.FixedVolumeWash;

                // Only values above the maximum are corrected here. Values below the minimum are
                // left to the input box.
                if (this.PropertyData.FixedWashVolume <= this.txtTotalWashVolume.MaxValue)
                {
                    this.txtTotalWashVolume.FloatValue = this.PropertyData.FixedWashVolume;
                }
                else
                {
                   // For example, with a maximum of 1000 a stored 1200 is shown as 1000 and
                   // needCorrection is set.
                   this.txtTotalWashVolume.FloatValue = this.txtTotalWashVolume.MaxValue;
                   needCorrection = true;
                }

                // Same rule as for the inlets: an empty value selects the first condition, and a
                // stored text only takes effect if it matches an item.
                if (this.cboWashUntilConditions.Items.Count > 0)
                {
                    if (string.IsNullOrEmpty(this.PropertyData.ConditionalWashType))
                    {
                        this.cboWashUntilConditions.SelectedIndex = 0;
                    }
                    else
                    {
                        this.cboWashUntilConditions.Text = this.PropertyData.ConditionalWashType;
                    }
                }

                // The threshold, stability time and fluctuation are set without the maximum check
                // used for the two wash volumes.
                this.txtUVLessThan.FloatValue = this.PropertyData.UVTreshold;
                this.txtStabilityTime.FloatValue = this.PropertyData.StabilityTime;
                this.txtAcceptedUVFluctuation.FloatValue = PropertyData.UVFluctuation;

                if (this.PropertyData.MaxWashVolume <= this.txtMaxWashVolume.MaxValue)
                {
                    this.txtMaxWashVolume.FloatValue = this.PropertyData.MaxWashVolume;
                }
                else
                {
                    this.txtMaxWashVolume.FloatValue = this.txtMaxWashVolume.MaxValue;
                    needCorrection = true;
                }
                
                // Runs after the radio buttons and the condition are loaded, since it enables the
                // panels from those values.
                this.EnableDisableSelectionsForWashUntil();
                // The fractionation fields are loaded by the embedded control from the stored
                // FractionationData.
                this.fractionationControl.UpdateControlProperties(PropertyData.FractionationData);

                // The message is shown after all fields are loaded, so several corrections produce
                // a single message.
                if (needCorrection)
                {
                    MessageBox.Show(string.Format("The phase {0} had one or more parameter values that were higher than the maximum " +
                                    "allowed value in the new base unit. These values have been adjusted to the maximum allowed value", this.Title), 
                                    "Method Editor", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }

                // Update the GUI with Flow Rate adjusted to match the Base unit
                if (this.mNotYetUpdatedWithMethodSettingsUnits)
                {
                    // This can call UpdateGUIWithNewBaseUnit, which calls UpdateControlProperties
                    // again while the flag is still true. The nested call reaches this block,
                    // finds BaseUnit already matching and converts nothing further. Both calls
                    // then clear the flag and set the labels.
                    this.UseUnitsFromMethodSettingsPhase();
                    this.mNotYetUpdatedWithMethodSettingsUnits = false;
                    // The labels follow the stored BaseUnit, which equals the method's unit if a
                    // conversion has just run.
                    this.SetLengthLabels(this.PropertyData.BaseUnit);
                }

                this.fractionationControl.FixedFractionationVolumeInputBox.ForceRange = true;
                this.fractionationControl.MaxPeakFractionationVolumeInputBox.ForceRange = true;
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Updates the Data-Properties with the current values in the GUI
        /// </summary>
        protected override void UpdateDataProperties()
        {
            try
            {
                // The mode is stored with the flow rate, so UpdateControlProperties can later tell
                // which mode FlowRate is in and convert it if needed.
                PropertyData.UseSameFlowRate = this.chkSameFlowRateAsMain.Checked;
                PropertyData.PropertyDataUsesLinearFlowRate = this.UseLinearFlow ;

                float tempValue;
                // Each numeric field is parsed from the box's Text with float.TryParse under the
                // current culture. Text that does not parse keeps the previously stored value.
                if (float.TryParse(this.txtFlowRate.Text, out tempValue))
                {
                    PropertyData.FlowRate = tempValue;
                }
                
                // Combo texts are copied as shown. An empty text later makes
                // UpdateControlProperties select the first item.
                PropertyData.InletA = this.cboInletA.Text;
                PropertyData.InletB = this.cboInletB.Text;
                PropertyData.UseSameInlets = this.chkSameInletsAsMain.Checked;

                if (float.TryParse(this.txtPercentB.Text,out tempValue))
                {
                    PropertyData.PercB = tempValue;
                }

                PropertyData.Fill = this.chkFillSystem.Checked;
                // Only the volume radio button is stored. Condition mode is loaded as its
                // negation.
                PropertyData.FixedVolumeWash = this.radWashUntilVolume.Checked;

                if (float.TryParse(this.txtTotalWashVolume.Text,out tempValue))
                {
                    PropertyData.FixedWashVolume = tempValue;
                }
               
                PropertyData.ConditionalWashType = this.cboWashUntilConditions.Text;

                if (float.TryParse(this.txtUVLessThan.Text, out tempValue))
                {
                    PropertyData.UVTreshold = tempValue;
                }

                if (float.TryParse(this.txtStabilityTime.Text, out tempValue))
                {
                    PropertyData.StabilityTime = tempValue;
                }

                if (float.TryParse(this.txtAcceptedUVFluctuation.Text, out tempValue))
                {
                    PropertyData.UVFluctuation = tempValue;
                }

                if (float.TryParse(this.txtMaxWashVolume.Text, out tempValue))
                {
                    PropertyData.MaxWashVolume = tempValue;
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
            this.SetFlowFieldLimits("System flow", "Flow rate", this.txtFlowRate.InnerTextBox, this.lblFlowRateUnit, this.lblFlowRateRange);
        }

        /// <summary>
        /// Will get the startegy information from the phase API and use it to initialize all controls. 
        /// </summary>
        private void InitPropertiesWithStrategyInformation()
        {
            // An error in any step skips the remaining steps and goes to the handler, and Init
            // still completes.
            try
            {
                //Inlet valves
                this.cboInletA.Items.Clear();
                // Only inlet A's list is cleared before filling. Inlet B's list is appended to.
                this.cboInletA.Items.AddRange(this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Inlet A", "Position"));
                // This method is private and is called only inside Init's one-time block, so each
                // list is filled once per instance.
                this.cboInletB.Items.AddRange(this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Inlet B", "Position"));

                //Wash until
                this.cboWashUntilConditions.Items.Add("Stable UV");
                // These two texts must match the literals that EnableDisableSelectionsForWashUntil
                // compares against. Otherwise neither condition sub-panel is switched.
                this.cboWashUntilConditions.Items.Add("UV less than");

                if (this.Handler.PhaseAPI.MethodHasVariable("Flow rate"))
                {
                    // Without a main "Flow rate" variable, UseLinearFlow keeps its current value.
                    this.UseLinearFlow = this.Handler.PhaseAPI.GetLinearFlowStatus("Flow rate");
                }
                this.SetFlowFieldLimits();

                // Each range text is read back from its box after the limits are set, so it shows
                // the limits that were actually applied.
                this.lblFlowRateRange.Text = this.txtFlowRate.GetRangeAsString();

                // Percent B takes the range of the "Gradient" instruction's "Target" parameter.
                this.Handler.SetRange("Gradient", "Target", this.txtPercentB.InnerTextBox);
                this.lblPercentBRange.Text = this.txtPercentB.GetRangeAsString();

                this.Handler.SetRange("Watch UV parameters", "Accepted fluctuation (+/-)", this.txtAcceptedUVFluctuation.InnerTextBox);
                this.lblAcceptedUVFluctuationRange.Text = this.txtAcceptedUVFluctuation.GetRangeAsString();

                Dictionary<int, string> uv1LessThanFilter = new Dictionary<int, string>();
                uv1LessThanFilter.Add(0, "UV 1");
                uv1LessThanFilter.Add(1, "Less than");
                // The filtered lookup takes the range for the "UV 1" and "Less than" entries of
                // the wash blocks' parameter.
                this.Handler.SetRangeFromPhaseMethod("WashBlocks", "UV less than (Column Wash)", uv1LessThanFilter, this.txtUVLessThan.InnerTextBox);    
                this.lblUVLessThanRange.Text = this.txtUVLessThan.GetRangeAsString();

                Dictionary<int, string> uv1SignalStable = new Dictionary<int, string>();
                uv1SignalStable.Add(0, "UV 1");
                uv1SignalStable.Add(1, "Stable signal");
                this.Handler.SetRangeFromPhaseMethod("WashBlocks", "Signal stable time (Column Wash)", uv1SignalStable, this.txtStabilityTime.InnerTextBox);
                this.lblStabilityTimeRange.Text = this.txtStabilityTime.GetRangeAsString();

                // The wash volume limits are fixed at 0 to 999999. They replace the designer's
                // limits of 10000 and 1000.
                txtTotalWashVolume.MinValue = WashPropertyControlHandler.LimitMinValueForEndBlock;
                txtTotalWashVolume.MaxValue = WashPropertyControlHandler.LimitMaxValueForEndBlock;
                this.lblTotalWashVolumeRange.Text = this.txtTotalWashVolume.GetRangeAsString();

                txtMaxWashVolume.MinValue = WashPropertyControlHandler.LimitMinValueForEndBlock;
                txtMaxWashVolume.MaxValue = WashPropertyControlHandler.LimitMaxValueForEndBlock;
                this.lblMaxWashVolumeRange.Text = this.txtMaxWashVolume.GetRangeAsString();

                // The list is cleared before refilling, because the three type names added below
                // depend on the strategy.
                this.fractionationControl.FractionationTypeItems.Clear();

                // A strategy with the "Fractionation" instruction fills tubes. Without it,
                // fractionation goes through the outlet valve, which offers "Fixed outlet" instead
                // of combined fractionation.
                if (this.Handler.PhaseAPI.StrategyHasInstruction("Fractionation"))
                {
                    this.fractionationControl.FractionationTypeItems.Add("Fixed volume fractionation");
                    this.fractionationControl.FractionationTypeItems.Add("Peak fractionation");
                    this.fractionationControl.FractionationTypeItems.Add("Fixed volume and peak fractionation");

                    // Passing false selects tube types as destinations.
                    this.UpdateFractionationDestinations(false);

                    // The first tube type sets the initial fraction volume ranges. With no tube
                    // types, the ranges keep their previous limits.
                    if (this.fractionationControl.FractionationDestinationItems.Count > 0)
                    {
                        this.UpdateFracVolumeLimit(fractionationControl.FractionationDestinationItems[0].ToString());
                        this.UpdatePeakVolumeLimit(fractionationControl.FractionationDestinationItems[0].ToString());
                    }

                    this.fractionationControl.StartPositionItems.Clear();
                    this.fractionationControl.StartPositionItems.AddRange(this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Fractionation", "Start position"));

                    this.fractionationControl.LastTubeItems.Clear();
                    this.fractionationControl.LastTubeItems.AddRange(this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Last tube filled", "Action"));
                }
                else
                {
                    this.fractionationControl.FractionationTypeItems.Add("Fixed volume fractionation");
                    this.fractionationControl.FractionationTypeItems.Add("Peak fractionation");
                    this.fractionationControl.FractionationTypeItems.Add("Fixed outlet");

                    // Passing true selects outlet start positions, and the volume boxes then take
                    // the outlet fraction-size range instead of per-tube ranges.
                    this.UpdateFractionationDestinations(true);
                    this.SetOutletVolumeLimit();                 
                }

                this.fractionationControl.PeakFractionationSignal.Clear();
                this.fractionationControl.PeakFractionationSignal.AddRange(this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Peak frac parameters with Source", "Signal source"));

                this.fractionationControl.PeakFractionationMode.Clear();
                this.fractionationControl.PeakFractionationMode.AddRange(this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Peak frac parameters with Source", "Mode"));

                // Peak limits are first loaded for "UV1". This differs from the "UV 1" used in the
                // wash filters above.
                this.UpdatePeakFracParameterLimitsAndUnits("UV1");
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Volume mode enables only the total volume box. Condition mode enables the panel whose
        /// fields match the selected condition. Any other condition text leaves the sub-panels as
        /// they are.
        /// </summary>
        private void EnableDisableSelectionsForWashUntil()
        {
            // The condition panel follows its radio button as a whole, and the sub-panel switches
            // below apply inside it.
            this.pnlWashUntilCondition.Enabled = this.radWashUntilCondition.Checked;
            // The volume box and its unit label follow the volume radio button. Its range label is
            // not touched here.
            this.txtTotalWashVolume.Enabled = this.radWashUntilVolume.Checked;
            this.lblTotalWashVolumeUnit.Enabled = this.radWashUntilVolume.Checked;

            // The comparison is by exact text, matching the items added during Init.
            if ("UV less than".Equals(this.cboWashUntilConditions.Text))
            {
                this.pnlAcceptedUVFluctuation.Enabled = false;
                this.pnlUVLessThan.Enabled = true;
                this.pnlStabilityTime.Enabled = false;
            }
            else if ("Stable UV".Equals(this.cboWashUntilConditions.Text))
            {
                this.pnlAcceptedUVFluctuation.Enabled = true;
                this.pnlUVLessThan.Enabled = false;
                this.pnlStabilityTime.Enabled = true;
            }
        }

        /// <summary>
        /// Converts the stored wash volumes from the old base unit to ml, then from ml to the new
        /// unit, and reloads the controls. Volume in ml is the pivot, so Volume needs no step on
        /// either side.
        /// </summary>
        private void UpdateGUIWithNewBaseUnit(RetentionTypeName oldUnit, RetentionTypeName newUnit)
        {
            // Data and XML are synced first, so the conversion starts from what the user has
            // entered.
            this.SynchDataPropertiesAndPhaseXml();

            // Convert internal data
            if (oldUnit.Equals(RetentionTypeName.CV))
            {
                // ColumnTypeVolume is read at each conversion, so the column currently in the
                // method is used.
                float volume = this.WashHandler.PhaseAPI.ColumnTypeVolume;
                this.PropertyData.FixedWashVolume = PhasePropertyControl.ConvertCVToMl(this.PropertyData.FixedWashVolume, volume);
                this.PropertyData.MaxWashVolume = PhasePropertyControl.ConvertCVToMl(this.PropertyData.MaxWashVolume, volume);
            }
            else if (oldUnit.Equals(RetentionTypeName.Flow))
            {
                // Time-based units need the volumetric flow. A linear flow rate is converted
                // before use. For example, 10 min at 2 ml/min is 20 ml.
                float flow;
                if (UseLinearFlow)
                {
                    flow = this.WashHandler.PhaseAPI.GetFlowFromLinearFlow(this.PropertyData.FlowRate);
                }
                else
                {
                    flow = this.PropertyData.FlowRate;
                }
                this.PropertyData.FixedWashVolume = PhasePropertyControl.ConvertMinToMl(this.PropertyData.FixedWashVolume, flow);
                this.PropertyData.MaxWashVolume = PhasePropertyControl.ConvertMinToMl(this.PropertyData.MaxWashVolume, flow);
            }

            if (newUnit.Equals(RetentionTypeName.CV))
            {
                float volume = this.WashHandler.PhaseAPI.ColumnTypeVolume;
                this.PropertyData.FixedWashVolume = PhasePropertyControl.ConvertMlToCV(this.PropertyData.FixedWashVolume, volume);
                this.PropertyData.MaxWashVolume = PhasePropertyControl.ConvertMlToCV(this.PropertyData.MaxWashVolume, volume);

            }
            else if (newUnit.Equals(RetentionTypeName.Flow))
            {
                float flow;
                if (UseLinearFlow)
                {
                    flow = this.WashHandler.PhaseAPI.GetFlowFromLinearFlow(this.PropertyData.FlowRate);
                }
                else
                {
                    flow = this.PropertyData.FlowRate;
                }
                this.PropertyData.FixedWashVolume = PhasePropertyControl.ConvertMlToMin(this.PropertyData.FixedWashVolume, flow);
                this.PropertyData.MaxWashVolume = PhasePropertyControl.ConvertMlToMin(this.PropertyData.MaxWashVolume, flow);
            }

            // The unit labels are updated before BaseUnit is stored and the controls are reloaded.
            this.SetLengthLabels(newUnit);

            // The new unit is stored before the reload, so the controls are filled with the unit
            // already in place.
            this.PropertyData.BaseUnit = newUnit;

            // Reloads every control from the converted data. This re-applies the maximum checks
            // and may show the correction message.
            this.UpdateControlProperties();
            this.IsDirty = true;
        }

        /// <summary>
        /// Units Volume, CV and Flow relabel both wash boxes. Flow means time, so the units become
        /// min and the text says Time. Any other unit leaves the labels unchanged.
        /// </summary>
        private void SetLengthLabels(RetentionTypeName retentionType)
        {
            if (retentionType.Equals(RetentionTypeName.CV))
            {
                this.lblMaxWashVolumeUnit.Text = "CV";
                this.lblTotalWashVolumeUnit.Text = "CV";
                this.radWashUntilVolume.Text = "The total Volume is ";
                this.lblMaxWashVolume.Text = "Maximum Wash Volume";
            }
            else if (retentionType.Equals(RetentionTypeName.Volume))
            {
                this.lblMaxWashVolumeUnit.Text = "ml";
                this.lblTotalWashVolumeUnit.Text = "ml";
                this.radWashUntilVolume.Text = "The total Volume is ";
                this.lblMaxWashVolume.Text = "Maximum Wash Volume";
            }
            else if (retentionType.Equals(RetentionTypeName.Flow))
            {
                this.lblMaxWashVolumeUnit.Text = "min";
                this.lblTotalWashVolumeUnit.Text = "min";
                this.radWashUntilVolume.Text = "The total Time is ";
                this.lblMaxWashVolume.Text = "Maximum Wash Time";
            }
        }

        /// <summary>
        /// Will GUI with the settings from method settings
        /// </summary>
        private void UpdateGUIwithMainFlowRate()
        {
            // Without a main "Flow rate" variable, nothing changes, not even the box's text.
            if (WashHandler.HasVariable("Flow rate", false))
            {
                this.UseLinearFlow = this.Handler.PhaseAPI.GetLinearFlowStatus("Flow rate");
                this.SetFlowFieldLimits();

                // The text is set from the main readable value after the limits are refreshed, so
                // it is checked against the current limits.
                this.txtFlowRate.Text = this.Handler.PhaseAPI.GetMethodParameterReadableValue("Flow rate");
            }
        }

        /// <summary>
        /// An inlet is selected only when the main value matches a list item exactly. Otherwise the
        /// selection is kept.
        /// </summary>
        private void UpdateGUIwithMainInlets()
        {
            // Inlet A
            string sValue;
            int index;
            if (WashHandler.HasVariable("Inlet A", false))
            {
                sValue = this.Handler.PhaseAPI.GetMethodParameterReadableValue("Inlet A");
                // ComboBox.FindStringExact does not compare case, so a main value that differs
                // only in letter case still selects the item.
                index = this.cboInletA.FindStringExact(sValue);
                if (index != -1)
                {
                    this.cboInletA.SelectedIndex = index;
                }
            }

            // Inlet B
            if (WashHandler.HasVariable("Inlet B", false))
            {
                sValue = this.Handler.PhaseAPI.GetMethodParameterReadableValue("Inlet B");
                index = this.cboInletB.FindStringExact(sValue);
                if (index != -1)
                {
                    this.cboInletB.SelectedIndex = index;
                }
            }
        }

        /// <summary>
        /// Will update the max wash volume variables and the GUI according to the radio buttons
        /// </summary>
        private void UpdateWashVolume()
        {
            float volume;

            // The volume for the active mode is used: the total in volume mode, the maximum in
            // condition mode. For example, with total 5, maximum 20 and condition mode checked, 20
            // is pushed.
            if (this.radWashUntilVolume.Checked)
            {
                volume = this.txtTotalWashVolume.FloatValue;
            }
            else
            {
                volume = this.txtMaxWashVolume.FloatValue;
            }

            // Set the phase parameter of "Max column wash volume" directly since the backup variables
            // should not be updated (otherwise the hidden phase paramter "Column wash volume" would be set directly) 
            if (WashHandler.HasVariable("Max column wash volume"))
            {
                WashHandler.UpdateVariableDefaultValue("Max column wash volume", volume);
            }
            // Set the hidden phase parameter "Column wash volume" in the same way
            if (WashHandler.HasVariable("Column wash volume"))
            {
                WashHandler.UpdateVariableDefaultValue("Column wash volume", volume);
            }           
            // One flush covers both variable updates above.
            this.Handler.UpdateMethodWithQueuedActions();
            this.IsDirty = true;
            // Raised last, with this panel as the sender.
            this.Handler.PhaseAPI.RaiseGradientChanged(this);
        }

        #region GUIEvents

        /// <summary>
        /// The phase variable always stores volumetric flow. In linear mode the entered value is
        /// converted first, while the shown text is kept as the readable value.
        /// </summary>
        private void txtFlowRate_Validated(object sender, EventArgs e)
        {
            // While IgnoreEvents is set, loading the box in code does not write back to the
            // method.
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                // A phase without its own flow variable leaves the method untouched and the panel
                // clean.
                if (this.WashHandler.HasVariable("Flow rate (Column Wash)"))
                {
                    float value = this.txtFlowRate.FloatValue;
                    if (this.UseLinearFlow)
                    {
                        value = this.Handler.PhaseAPI.GetFlowFromLinearFlow(value);
                    }
                    this.Handler.UpdateVariableDefaultValue("Flow rate (Column Wash)", value, this.txtFlowRate.Text);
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
        /// Toggling follow-main re-applies the inlet lock and, when checked outside buffer
        /// preparation, copies the main inlets. The wait cursor is shown during that work.
        /// </summary>
        private void chkSameInletsAsMain_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                // The original cursor is restored on the success path only. If an exception is
                // thrown, the wait cursor stays.
                Cursor orgCursor = System.Windows.Forms.Cursor.Current;
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;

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
        /// Follow-main makes the inlet boxes read-only and shows their tooltip. Buffer preparation
        /// overrides this by disabling the boxes, and it also skips copying the main inlets.
        /// </summary>
        private void UpdateInlets()
        {
            this.cboInletA.ReadOnly = chkSameInletsAsMain.Checked;
            this.cboInletB.ReadOnly = chkSameInletsAsMain.Checked;
            this.ttInlets.Active = chkSameInletsAsMain.Checked;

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
        /// An inlet change only marks the panel dirty. The inlet text reaches PropertyData in
        /// UpdateDataProperties.
        /// </summary>
        private void cboInletA_SelectedIndexChanged(object sender, EventArgs e)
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
        /// Same as the inlet A handler.
        /// </summary>
        private void cboInletB_SelectedIndexChanged(object sender, EventArgs e)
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
        /// Percent B is written to the method as soon as it is validated, and the value is passed
        /// without the conversion the flow rate gets.
        /// </summary>
        private void txtPercentB_Validated(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                this.Handler.UpdateVariableDefaultValue("Percent B (Column Wash)", this.txtPercentB.FloatValue);
                this.Handler.UpdateMethodWithQueuedActions();
                this.Handler.PhaseAPI.RaiseGradientChanged(this);

                this.IsDirty = true;
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// The fill option only marks the panel dirty, and its value is stored by
        /// UpdateDataProperties.
        /// </summary>
        private void chkFillSystem_CheckedChanged(object sender, EventArgs e)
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
        /// This handler fires for both the checking and the unchecking of this radio button.
        /// UpdateWashVolume therefore also runs when switching to condition mode and pushes the
        /// maximum volume.
        /// </summary>
        private void radWashUntilVolume_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                this.EnableDisableSelectionsForWashUntil();
                this.UpdateWashVolume();

                this.IsDirty = true;
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Only changes panel enabling and the dirty flag. The method volume is pushed by the
        /// volume radio button's handler, which runs when that button is unchecked by this switch.
        /// </summary>
        private void radWashUntilCondition_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                this.EnableDisableSelectionsForWashUntil();
                this.IsDirty = true;
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Switching the condition changes only which sub-panel is enabled and the dirty flag. The
        /// threshold and stability values stay in their boxes.
        /// </summary>
        private void cboWashUntilConditions_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                this.EnableDisableSelectionsForWashUntil();
                this.IsDirty = true;
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Both wash volume boxes go through UpdateWashVolume, which pushes whichever value the
        /// active mode uses, so editing the inactive box pushes the active value again.
        /// </summary>
        private void txtMaxWashVolume_Validated(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                this.UpdateWashVolume();
            }
            catch (Exception exp)
            {
                this.Handler.HandleException(exp);
            }
        }

        /// <summary>
        /// Same path as the maximum wash volume box.
        /// </summary>
        private void txtTotalWashVolume_Validated(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                this.UpdateWashVolume();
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
                Cursor orgCursor = System.Windows.Forms.Cursor.Current;
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;

                this.txtFlowRate.ReadOnly = this.chkSameFlowRateAsMain.Checked;

                if (this.chkSameFlowRateAsMain.Checked)
                {
                    this.UpdateGUIwithMainFlowRate();
                }

                // The tooltip that explains the locked box is active only while the box is locked.
                this.ttFlowRate.Active = this.chkSameFlowRateAsMain.Checked;

                this.IsDirty = true;
                this.DefineMethodPhase(false);

                System.Windows.Forms.Cursor.Current = orgCursor;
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
            // components holds the two tooltips that InitializeComponent creates with it.
            // Disposing the container disposes them as well.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        
        #region Windows Form Designer generated code
        /// <summary>
        /// Designer-generated layout. Besides positions and texts, it sets each input box's
        /// starting range, decimals and default value, attaches the two tooltips, and wires every
        /// handler in the GUIEvents region. Several of these values are replaced at runtime by the
        /// constructor and by Init.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.pnlWashUntil = new DoubleBufferedPanel();
            this.lblTotalWashVolumeRange = new MimeraLabel();
            this.lblTotalWashVolumeUnit = new MimeraLabel();
            this.txtTotalWashVolume = new MimeraFloatInputBox();
            this.pnlWashUntilCondition = new DoubleBufferedPanel();
            this.pnlMaxWashVolume = new DoubleBufferedPanel();
            this.lblMaxWashVolumeRange = new MimeraLabel();
            this.lblMaxWashVolumeUnit = new MimeraLabel();
            this.txtMaxWashVolume = new MimeraFloatInputBox();
            this.lblMaxWashVolume = new MimeraLabel();
            this.pnlAcceptedUVFluctuation = new DoubleBufferedPanel();
            this.lblAcceptedUVFluctuationRange = new MimeraLabel();
            this.lblAcceptedUVFluctuationUnit = new MimeraLabel();
            this.txtAcceptedUVFluctuation = new MimeraFloatInputBox();
            this.lblAcceptedUVFluctuation = new MimeraLabel();
            this.pnlStabilityTime = new DoubleBufferedPanel();
            this.lblStabilityTimeRange = new MimeraLabel();
            this.lblStabilityTimeUnit = new MimeraLabel();
            this.txtStabilityTime = new MimeraFloatInputBox();
            this.lblStabilityTime = new MimeraLabel();
            this.pnlUVLessThan = new DoubleBufferedPanel();
            this.lblUVLessThanRange = new MimeraLabel();
            this.lblUVLessThanUnit = new MimeraLabel();
            this.txtUVLessThan = new MimeraFloatInputBox();
            this.lblUVLessThan = new MimeraLabel();
            this.cboWashUntilConditions = new MimeraReadOnlyComboBox();
            this.radWashUntilCondition = new MimeraRadioButton();
            this.radWashUntilVolume = new MimeraRadioButton();
            this.lblHeaderWashUntil = new MimeraLabel();
            this.ttFlowRate = new System.Windows.Forms.ToolTip(this.components);
            this.txtFlowRate = new MimeraFloatInputBox();
            this.ttInlets = new System.Windows.Forms.ToolTip(this.components);
            this.cboInletB = new MimeraReadOnlyComboBox();
            this.cboInletA = new MimeraReadOnlyComboBox();
            this.lblSeparator2 = new MimeraSeparatorLabel();
            this.lblSeparator1 = new MimeraSeparatorLabel();
            this.lblHeaderInlets = new MimeraLabel();
            this.lblHeaderFlowRate = new MimeraLabel();
            this.lblPercentBRange = new MimeraLabel();
            this.lblFlowRateRange = new MimeraLabel();
            this.fractionationControl = new CydaTra.UNICORN.HIC.PhaseProperties.Fractionation.FractionationControl();
            this.chkFillSystem = new MimeraCheckBox();
            this.lblPercentBUnit = new MimeraLabel();
            this.txtPercentB = new MimeraFloatInputBox();
            this.chkSameInletsAsMain = new MimeraCheckBox();
            this.chkSameFlowRateAsMain = new MimeraCheckBox();
            this.lblInletB = new MimeraLabel();
            this.lblFlowRateUnit = new MimeraLabel();
            this.lblInletA = new MimeraLabel();
            this.pnlWashUntil.SuspendLayout();
            this.pnlWashUntilCondition.SuspendLayout();
            this.pnlMaxWashVolume.SuspendLayout();
            this.pnlAcceptedUVFluctuation.SuspendLayout();
            this.pnlStabilityTime.SuspendLayout();
            this.pnlUVLessThan.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlWashUntil
            // 
            this.pnlWashUntil.AutoSize = true;
            this.pnlWashUntil.Controls.Add(this.lblTotalWashVolumeRange);
            this.pnlWashUntil.Controls.Add(this.lblTotalWashVolumeUnit);
            this.pnlWashUntil.Controls.Add(this.txtTotalWashVolume);
            this.pnlWashUntil.Controls.Add(this.pnlWashUntilCondition);
            this.pnlWashUntil.Controls.Add(this.radWashUntilCondition);
            this.pnlWashUntil.Controls.Add(this.radWashUntilVolume);
            this.pnlWashUntil.Controls.Add(this.lblHeaderWashUntil);
            this.pnlWashUntil.Location = new System.Drawing.Point(8, 212);
            this.pnlWashUntil.Name = "pnlWashUntil";
            this.pnlWashUntil.Size = new System.Drawing.Size(413, 236);
            this.pnlWashUntil.TabIndex = 16;
            // 
            // lblTotalWashVolumeRange
            // 
            this.lblTotalWashVolumeRange.AutoSize = true;
            this.lblTotalWashVolumeRange.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblTotalWashVolumeRange.Location = new System.Drawing.Point(245, 26);
            this.lblTotalWashVolumeRange.Name = "lblTotalWashVolumeRange";
            this.lblTotalWashVolumeRange.Size = new System.Drawing.Size(27, 13);
            this.lblTotalWashVolumeRange.TabIndex = 5;
            this.lblTotalWashVolumeRange.Text = "(x-x)";
            this.lblTotalWashVolumeRange.Visible = false;
            // 
            // lblTotalWashVolumeUnit
            // 
            this.lblTotalWashVolumeUnit.AutoSize = true;
            this.lblTotalWashVolumeUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblTotalWashVolumeUnit.Location = new System.Drawing.Point(218, 26);
            this.lblTotalWashVolumeUnit.Name = "lblTotalWashVolumeUnit";
            this.lblTotalWashVolumeUnit.Size = new System.Drawing.Size(21, 13);
            this.lblTotalWashVolumeUnit.TabIndex = 4;
            this.lblTotalWashVolumeUnit.Text = "CV";
            // 
            // txtTotalWashVolume
            // 
            this.txtTotalWashVolume.AcceptsReturn = true;
            this.txtTotalWashVolume.AllowedCharacters = "0123456789-+.";
            this.txtTotalWashVolume.AllowNull = true;
            this.txtTotalWashVolume.CausesValidation = false;
            this.txtTotalWashVolume.Decimals = 2;
            this.txtTotalWashVolume.DefaultValue = 5F;
            this.txtTotalWashVolume.DisableAcceptButtonOnEdit = false;
            this.txtTotalWashVolume.FloatValue = 0F;
            this.txtTotalWashVolume.ForceRange = false;
            this.txtTotalWashVolume.InvertAllowedCharacters = false;
            this.txtTotalWashVolume.IsDirty = false;
            this.txtTotalWashVolume.Location = new System.Drawing.Point(154, 19);
            this.txtTotalWashVolume.MaxLength = 32767;
            this.txtTotalWashVolume.MaxValue = 10000F;
            this.txtTotalWashVolume.MinLength = 1;
            this.txtTotalWashVolume.MinValue = 0F;
            this.txtTotalWashVolume.Name = "txtTotalWashVolume";
            this.txtTotalWashVolume.Padding = new System.Windows.Forms.Padding(1);
            this.txtTotalWashVolume.ParameterName = "Total wash volume";
            this.txtTotalWashVolume.ReadOnly = false;
            this.txtTotalWashVolume.Size = new System.Drawing.Size(60, 26);
            this.txtTotalWashVolume.SuppressTooltipDisplay = false;
            this.txtTotalWashVolume.TabIndex = 3;
            this.txtTotalWashVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtTotalWashVolume.ValidationTooltipText = "Min: 0.0\nMax: 10000.0\nDecimals: 2";
            this.txtTotalWashVolume.Value = 0F;
            this.txtTotalWashVolume.Validated += new System.EventHandler(this.txtTotalWashVolume_Validated);
            // 
            // pnlWashUntilCondition
            // 
            this.pnlWashUntilCondition.Controls.Add(this.pnlMaxWashVolume);
            this.pnlWashUntilCondition.Controls.Add(this.pnlAcceptedUVFluctuation);
            this.pnlWashUntilCondition.Controls.Add(this.pnlStabilityTime);
            this.pnlWashUntilCondition.Controls.Add(this.pnlUVLessThan);
            this.pnlWashUntilCondition.Controls.Add(this.cboWashUntilConditions);
            this.pnlWashUntilCondition.Location = new System.Drawing.Point(0, 79);
            this.pnlWashUntilCondition.Name = "pnlWashUntilCondition";
            this.pnlWashUntilCondition.Size = new System.Drawing.Size(385, 154);
            this.pnlWashUntilCondition.TabIndex = 6;
            // 
            // pnlMaxWashVolume
            // 
            this.pnlMaxWashVolume.Controls.Add(this.lblMaxWashVolumeRange);
            this.pnlMaxWashVolume.Controls.Add(this.lblMaxWashVolumeUnit);
            this.pnlMaxWashVolume.Controls.Add(this.txtMaxWashVolume);
            this.pnlMaxWashVolume.Controls.Add(this.lblMaxWashVolume);
            this.pnlMaxWashVolume.Location = new System.Drawing.Point(0, 128);
            this.pnlMaxWashVolume.Name = "pnlMaxWashVolume";
            this.pnlMaxWashVolume.Size = new System.Drawing.Size(380, 26);
            this.pnlMaxWashVolume.TabIndex = 4;
            // 
            // lblMaxWashVolumeRange
            // 
            this.lblMaxWashVolumeRange.AutoSize = true;
            this.lblMaxWashVolumeRange.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblMaxWashVolumeRange.Location = new System.Drawing.Point(258, 7);
            this.lblMaxWashVolumeRange.Name = "lblMaxWashVolumeRange";
            this.lblMaxWashVolumeRange.Size = new System.Drawing.Size(27, 13);
            this.lblMaxWashVolumeRange.TabIndex = 3;
            this.lblMaxWashVolumeRange.Text = "(x-x)";
            this.lblMaxWashVolumeRange.Visible = false;
            // 
            // lblMaxWashVolumeUnit
            // 
            this.lblMaxWashVolumeUnit.AutoSize = true;
            this.lblMaxWashVolumeUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblMaxWashVolumeUnit.Location = new System.Drawing.Point(218, 7);
            this.lblMaxWashVolumeUnit.Name = "lblMaxWashVolumeUnit";
            this.lblMaxWashVolumeUnit.Size = new System.Drawing.Size(21, 13);
            this.lblMaxWashVolumeUnit.TabIndex = 2;
            this.lblMaxWashVolumeUnit.Text = "CV";
            // 
            // txtMaxWashVolume
            // 
            this.txtMaxWashVolume.AcceptsReturn = true;
            this.txtMaxWashVolume.AllowedCharacters = "0123456789-+.";
            this.txtMaxWashVolume.AllowNull = true;
            this.txtMaxWashVolume.CausesValidation = false;
            this.txtMaxWashVolume.Decimals = 2;
            this.txtMaxWashVolume.DefaultValue = 0F;
            this.txtMaxWashVolume.DisableAcceptButtonOnEdit = false;
            this.txtMaxWashVolume.FloatValue = 0F;
            this.txtMaxWashVolume.ForceRange = false;
            this.txtMaxWashVolume.InvertAllowedCharacters = false;
            this.txtMaxWashVolume.IsDirty = false;
            this.txtMaxWashVolume.Location = new System.Drawing.Point(154, 0);
            this.txtMaxWashVolume.MaxLength = 32767;
            this.txtMaxWashVolume.MaxValue = 1000F;
            this.txtMaxWashVolume.MinLength = 1;
            this.txtMaxWashVolume.MinValue = 0F;
            this.txtMaxWashVolume.Name = "txtMaxWashVolume";
            this.txtMaxWashVolume.Padding = new System.Windows.Forms.Padding(1);
            this.txtMaxWashVolume.ParameterName = "Maximum wash volume";
            this.txtMaxWashVolume.ReadOnly = false;
            this.txtMaxWashVolume.Size = new System.Drawing.Size(60, 26);
            this.txtMaxWashVolume.SuppressTooltipDisplay = false;
            this.txtMaxWashVolume.TabIndex = 1;
            this.txtMaxWashVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtMaxWashVolume.ValidationTooltipText = "Min: 0.0\nMax: 1000.0\nDecimals: 2";
            this.txtMaxWashVolume.Value = 0F;
            this.txtMaxWashVolume.Validated += new System.EventHandler(this.txtMaxWashVolume_Validated);
            // 
            // lblMaxWashVolume
            // 
            this.lblMaxWashVolume.AutoSize = true;
            this.lblMaxWashVolume.Location = new System.Drawing.Point(-2, 5);
            this.lblMaxWashVolume.Name = "lblMaxWashVolume";
            this.lblMaxWashVolume.Size = new System.Drawing.Size(147, 17);
            this.lblMaxWashVolume.TabIndex = 0;
            this.lblMaxWashVolume.Text = "Maximum Wash Volume";
            // 
            // pnlAcceptedUVFluctuation
            // 
            this.pnlAcceptedUVFluctuation.Controls.Add(this.lblAcceptedUVFluctuationRange);
            this.pnlAcceptedUVFluctuation.Controls.Add(this.lblAcceptedUVFluctuationUnit);
            this.pnlAcceptedUVFluctuation.Controls.Add(this.txtAcceptedUVFluctuation);
            this.pnlAcceptedUVFluctuation.Controls.Add(this.lblAcceptedUVFluctuation);
            this.pnlAcceptedUVFluctuation.Location = new System.Drawing.Point(0, 96);
            this.pnlAcceptedUVFluctuation.Name = "pnlAcceptedUVFluctuation";
            this.pnlAcceptedUVFluctuation.Size = new System.Drawing.Size(380, 26);
            this.pnlAcceptedUVFluctuation.TabIndex = 3;
            // 
            // lblAcceptedUVFluctuationRange
            // 
            this.lblAcceptedUVFluctuationRange.AutoSize = true;
            this.lblAcceptedUVFluctuationRange.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblAcceptedUVFluctuationRange.Location = new System.Drawing.Point(258, 7);
            this.lblAcceptedUVFluctuationRange.Name = "lblAcceptedUVFluctuationRange";
            this.lblAcceptedUVFluctuationRange.Size = new System.Drawing.Size(27, 13);
            this.lblAcceptedUVFluctuationRange.TabIndex = 3;
            this.lblAcceptedUVFluctuationRange.Text = "(x-x)";
            // 
            // lblAcceptedUVFluctuationUnit
            // 
            this.lblAcceptedUVFluctuationUnit.AutoSize = true;
            this.lblAcceptedUVFluctuationUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblAcceptedUVFluctuationUnit.Location = new System.Drawing.Point(218, 7);
            this.lblAcceptedUVFluctuationUnit.Name = "lblAcceptedUVFluctuationUnit";
            this.lblAcceptedUVFluctuationUnit.Size = new System.Drawing.Size(31, 13);
            this.lblAcceptedUVFluctuationUnit.TabIndex = 2;
            this.lblAcceptedUVFluctuationUnit.Text = "mAU";
            // 
            // txtAcceptedUVFluctuation
            // 
            this.txtAcceptedUVFluctuation.AcceptsReturn = true;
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
            this.txtAcceptedUVFluctuation.Location = new System.Drawing.Point(154, 0);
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
            this.txtAcceptedUVFluctuation.ValidationTooltipText = "Min: 0.0\nMax: 100.0\nDecimals: 2";
            this.txtAcceptedUVFluctuation.Value = 0F;
            // 
            // lblAcceptedUVFluctuation
            // 
            this.lblAcceptedUVFluctuation.AutoSize = true;
            this.lblAcceptedUVFluctuation.Location = new System.Drawing.Point(-2, 5);
            this.lblAcceptedUVFluctuation.Name = "lblAcceptedUVFluctuation";
            this.lblAcceptedUVFluctuation.Size = new System.Drawing.Size(149, 17);
            this.lblAcceptedUVFluctuation.TabIndex = 0;
            this.lblAcceptedUVFluctuation.Text = "Accepted UV Fluctuation";
            // 
            // pnlStabilityTime
            // 
            this.pnlStabilityTime.Controls.Add(this.lblStabilityTimeRange);
            this.pnlStabilityTime.Controls.Add(this.lblStabilityTimeUnit);
            this.pnlStabilityTime.Controls.Add(this.txtStabilityTime);
            this.pnlStabilityTime.Controls.Add(this.lblStabilityTime);
            this.pnlStabilityTime.Location = new System.Drawing.Point(0, 64);
            this.pnlStabilityTime.Name = "pnlStabilityTime";
            this.pnlStabilityTime.Size = new System.Drawing.Size(380, 26);
            this.pnlStabilityTime.TabIndex = 2;
            // 
            // lblStabilityTimeRange
            // 
            this.lblStabilityTimeRange.AutoSize = true;
            this.lblStabilityTimeRange.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblStabilityTimeRange.Location = new System.Drawing.Point(258, 7);
            this.lblStabilityTimeRange.Name = "lblStabilityTimeRange";
            this.lblStabilityTimeRange.Size = new System.Drawing.Size(27, 13);
            this.lblStabilityTimeRange.TabIndex = 3;
            this.lblStabilityTimeRange.Text = "(x-x)";
            // 
            // lblStabilityTimeUnit
            // 
            this.lblStabilityTimeUnit.AutoSize = true;
            this.lblStabilityTimeUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblStabilityTimeUnit.Location = new System.Drawing.Point(218, 7);
            this.lblStabilityTimeUnit.Name = "lblStabilityTimeUnit";
            this.lblStabilityTimeUnit.Size = new System.Drawing.Size(26, 13);
            this.lblStabilityTimeUnit.TabIndex = 2;
            this.lblStabilityTimeUnit.Text = "min";
            // 
            // txtStabilityTime
            // 
            this.txtStabilityTime.AcceptsReturn = true;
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
            this.txtStabilityTime.Location = new System.Drawing.Point(154, 0);
            this.txtStabilityTime.MaxLength = 32767;
            this.txtStabilityTime.MaxValue = 100F;
            this.txtStabilityTime.MinLength = 1;
            this.txtStabilityTime.MinValue = 0F;
            this.txtStabilityTime.Name = "txtStabilityTime";
            this.txtStabilityTime.Padding = new System.Windows.Forms.Padding(1);
            this.txtStabilityTime.ParameterName = "Stability time";
            this.txtStabilityTime.ReadOnly = false;
            this.txtStabilityTime.Size = new System.Drawing.Size(60, 26);
            this.txtStabilityTime.SuppressTooltipDisplay = false;
            this.txtStabilityTime.TabIndex = 1;
            this.txtStabilityTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtStabilityTime.ValidationTooltipText = "Min: 0.0\nMax: 100.0\nDecimals: 2";
            this.txtStabilityTime.Value = 0F;
            // 
            // lblStabilityTime
            // 
            this.lblStabilityTime.AutoSize = true;
            this.lblStabilityTime.Location = new System.Drawing.Point(-2, 5);
            this.lblStabilityTime.Name = "lblStabilityTime";
            this.lblStabilityTime.Size = new System.Drawing.Size(85, 17);
            this.lblStabilityTime.TabIndex = 0;
            this.lblStabilityTime.Text = "Stability Time";
            // 
            // pnlUVLessThan
            // 
            this.pnlUVLessThan.Controls.Add(this.lblUVLessThanRange);
            this.pnlUVLessThan.Controls.Add(this.lblUVLessThanUnit);
            this.pnlUVLessThan.Controls.Add(this.txtUVLessThan);
            this.pnlUVLessThan.Controls.Add(this.lblUVLessThan);
            this.pnlUVLessThan.Location = new System.Drawing.Point(0, 32);
            this.pnlUVLessThan.Name = "pnlUVLessThan";
            this.pnlUVLessThan.Size = new System.Drawing.Size(380, 26);
            this.pnlUVLessThan.TabIndex = 1;
            // 
            // lblUVLessThanRange
            // 
            this.lblUVLessThanRange.AutoSize = true;
            this.lblUVLessThanRange.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblUVLessThanRange.Location = new System.Drawing.Point(258, 7);
            this.lblUVLessThanRange.Name = "lblUVLessThanRange";
            this.lblUVLessThanRange.Size = new System.Drawing.Size(27, 13);
            this.lblUVLessThanRange.TabIndex = 3;
            this.lblUVLessThanRange.Text = "(x-x)";
            // 
            // lblUVLessThanUnit
            // 
            this.lblUVLessThanUnit.AutoSize = true;
            this.lblUVLessThanUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblUVLessThanUnit.Location = new System.Drawing.Point(218, 7);
            this.lblUVLessThanUnit.Name = "lblUVLessThanUnit";
            this.lblUVLessThanUnit.Size = new System.Drawing.Size(31, 13);
            this.lblUVLessThanUnit.TabIndex = 2;
            this.lblUVLessThanUnit.Text = "mAU";
            // 
            // txtUVLessThan
            // 
            this.txtUVLessThan.AcceptsReturn = true;
            this.txtUVLessThan.AllowedCharacters = "0123456789-+.";
            this.txtUVLessThan.AllowNull = true;
            this.txtUVLessThan.CausesValidation = false;
            this.txtUVLessThan.Decimals = 2;
            this.txtUVLessThan.DefaultValue = 0F;
            this.txtUVLessThan.DisableAcceptButtonOnEdit = false;
            this.txtUVLessThan.FloatValue = 0F;
            this.txtUVLessThan.ForceRange = false;
            this.txtUVLessThan.InvertAllowedCharacters = false;
            this.txtUVLessThan.IsDirty = false;
            this.txtUVLessThan.Location = new System.Drawing.Point(154, 0);
            this.txtUVLessThan.MaxLength = 32767;
            this.txtUVLessThan.MaxValue = 100F;
            this.txtUVLessThan.MinLength = 1;
            this.txtUVLessThan.MinValue = 0F;
            this.txtUVLessThan.Name = "txtUVLessThan";
            this.txtUVLessThan.Padding = new System.Windows.Forms.Padding(1);
            this.txtUVLessThan.ParameterName = "Threshold for \"UV less than\"";
            this.txtUVLessThan.ReadOnly = false;
            this.txtUVLessThan.Size = new System.Drawing.Size(60, 26);
            this.txtUVLessThan.SuppressTooltipDisplay = false;
            this.txtUVLessThan.TabIndex = 1;
            this.txtUVLessThan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtUVLessThan.ValidationTooltipText = "Min: 0.0\nMax: 100.0\nDecimals: 2";
            this.txtUVLessThan.Value = 0F;
            // 
            // lblUVLessThan
            // 
            this.lblUVLessThan.AutoSize = true;
            this.lblUVLessThan.Location = new System.Drawing.Point(-2, 5);
            this.lblUVLessThan.Name = "lblUVLessThan";
            this.lblUVLessThan.Size = new System.Drawing.Size(86, 17);
            this.lblUVLessThan.TabIndex = 0;
            this.lblUVLessThan.Text = "UV Less Than";
            // 
            // cboWashUntilConditions
            // 
            this.cboWashUntilConditions.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboWashUntilConditions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboWashUntilConditions.FormattingEnabled = true;
            this.cboWashUntilConditions.Location = new System.Drawing.Point(0, 0);
            this.cboWashUntilConditions.Name = "cboWashUntilConditions";
            this.cboWashUntilConditions.Size = new System.Drawing.Size(214, 26);
            this.cboWashUntilConditions.TabIndex = 0;
            this.cboWashUntilConditions.SelectedIndexChanged += new System.EventHandler(this.cboWashUntilConditions_SelectedIndexChanged);
            // 
            // radWashUntilCondition
            // 
            this.radWashUntilCondition.AutoSize = true;
            this.radWashUntilCondition.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radWashUntilCondition.Location = new System.Drawing.Point(0, 50);
            this.radWashUntilCondition.Name = "radWashUntilCondition";
            this.radWashUntilCondition.Size = new System.Drawing.Size(203, 21);
            this.radWashUntilCondition.TabIndex = 2;
            this.radWashUntilCondition.TabStop = true;
            this.radWashUntilCondition.Text = "The following condition is met";
            this.radWashUntilCondition.UseVisualStyleBackColor = true;
            this.radWashUntilCondition.CheckedChanged += new System.EventHandler(this.radWashUntilCondition_CheckedChanged);
            // 
            // radWashUntilVolume
            // 
            this.radWashUntilVolume.AutoSize = true;
            this.radWashUntilVolume.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radWashUntilVolume.Location = new System.Drawing.Point(0, 23);
            this.radWashUntilVolume.Name = "radWashUntilVolume";
            this.radWashUntilVolume.Size = new System.Drawing.Size(139, 21);
            this.radWashUntilVolume.TabIndex = 1;
            this.radWashUntilVolume.TabStop = true;
            this.radWashUntilVolume.Text = "The total Volume is";
            this.radWashUntilVolume.UseVisualStyleBackColor = true;
            this.radWashUntilVolume.CheckedChanged += new System.EventHandler(this.radWashUntilVolume_CheckedChanged);
            // 
            // lblHeaderWashUntil
            // 
            this.lblHeaderWashUntil.AutoSize = true;
            this.lblHeaderWashUntil.FontType = MimeraLabel.LabelFontType.RegularHighlight;
            this.lblHeaderWashUntil.Location = new System.Drawing.Point(-2, 0);
            this.lblHeaderWashUntil.Name = "lblHeaderWashUntil";
            this.lblHeaderWashUntil.Size = new System.Drawing.Size(75, 17);
            this.lblHeaderWashUntil.TabIndex = 0;
            this.lblHeaderWashUntil.Text = "Wash Until";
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
            this.ttFlowRate.SetToolTip(this.txtFlowRate, "The flow rate is currently set to the same value as in method settings. To set a " +
        "different flow rate for this phase, click the check box above.");
            this.txtFlowRate.ValidationTooltipText = "Min: 0.0\nMax: 25.0\nDecimals: 3";
            this.txtFlowRate.Value = 0F;
            this.txtFlowRate.Validated += new System.EventHandler(this.txtFlowRate_Validated);
            // 
            // ttInlets
            // 
            this.ttInlets.AutoPopDelay = 32000;
            this.ttInlets.InitialDelay = 500;
            this.ttInlets.ReshowDelay = 100;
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
            // lblSeparator2
            // 
            this.lblSeparator2.Location = new System.Drawing.Point(8, 461);
            this.lblSeparator2.Name = "lblSeparator2";
            this.lblSeparator2.Size = new System.Drawing.Size(703, 1);
            this.lblSeparator2.TabIndex = 17;
            // 
            // lblSeparator1
            // 
            this.lblSeparator1.Location = new System.Drawing.Point(8, 203);
            this.lblSeparator1.Name = "lblSeparator1";
            this.lblSeparator1.Size = new System.Drawing.Size(703, 1);
            this.lblSeparator1.TabIndex = 15;
            // 
            // lblHeaderInlets
            // 
            this.lblHeaderInlets.AutoSize = true;
            this.lblHeaderInlets.FontType = MimeraLabel.LabelFontType.RegularHighlight;
            this.lblHeaderInlets.Location = new System.Drawing.Point(308, 46);
            this.lblHeaderInlets.Name = "lblHeaderInlets";
            this.lblHeaderInlets.Size = new System.Drawing.Size(42, 17);
            this.lblHeaderInlets.TabIndex = 5;
            this.lblHeaderInlets.Text = "Inlets";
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
            // lblPercentBRange
            // 
            this.lblPercentBRange.AutoSize = true;
            this.lblPercentBRange.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblPercentBRange.Location = new System.Drawing.Point(571, 139);
            this.lblPercentBRange.Name = "lblPercentBRange";
            this.lblPercentBRange.Size = new System.Drawing.Size(27, 13);
            this.lblPercentBRange.TabIndex = 13;
            this.lblPercentBRange.Text = "(x-x)";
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
            this.fractionationControl.Location = new System.Drawing.Point(8, 470);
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
            this.fractionationControl.TabIndex = 18;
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
            this.lblPercentBUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblPercentBUnit.Location = new System.Drawing.Point(541, 139);
            this.lblPercentBUnit.Name = "lblPercentBUnit";
            this.lblPercentBUnit.Size = new System.Drawing.Size(25, 13);
            this.lblPercentBUnit.TabIndex = 12;
            this.lblPercentBUnit.Text = "% B";
            // 
            // txtPercentB
            // 
            this.txtPercentB.AcceptsReturn = true;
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
            this.txtPercentB.Location = new System.Drawing.Point(489, 132);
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
            this.txtPercentB.ValidationTooltipText = "Min: 0.0\nMax: 100.0\nDecimals: 2";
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
            this.lblFlowRateUnit.FontType = MimeraLabel.LabelFontType.Tiny;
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
            // WashPropertyControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.lblSeparator2);
            this.Controls.Add(this.lblSeparator1);
            this.Controls.Add(this.lblHeaderInlets);
            this.Controls.Add(this.lblHeaderFlowRate);
            this.Controls.Add(this.lblPercentBRange);
            this.Controls.Add(this.lblFlowRateRange);
            this.Controls.Add(this.fractionationControl);
            this.Controls.Add(this.chkFillSystem);
            this.Controls.Add(this.pnlWashUntil);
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
            this.Name = "WashPropertyControl";
            this.Size = new System.Drawing.Size(748, 720);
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
            this.Controls.SetChildIndex(this.pnlWashUntil, 0);
            this.Controls.SetChildIndex(this.chkFillSystem, 0);
            this.Controls.SetChildIndex(this.fractionationControl, 0);
            this.Controls.SetChildIndex(this.lblFlowRateRange, 0);
            this.Controls.SetChildIndex(this.lblPercentBRange, 0);
            this.Controls.SetChildIndex(this.lblHeaderFlowRate, 0);
            this.Controls.SetChildIndex(this.lblHeaderInlets, 0);
            this.Controls.SetChildIndex(this.lblSeparator1, 0);
            this.Controls.SetChildIndex(this.lblSeparator2, 0);
            this.pnlWashUntil.ResumeLayout(false);
            this.pnlWashUntil.PerformLayout();
            this.pnlWashUntilCondition.ResumeLayout(false);
            this.pnlMaxWashVolume.ResumeLayout(false);
            this.pnlMaxWashVolume.PerformLayout();
            this.pnlAcceptedUVFluctuation.ResumeLayout(false);
            this.pnlAcceptedUVFluctuation.PerformLayout();
            this.pnlStabilityTime.ResumeLayout(false);
            this.pnlStabilityTime.PerformLayout();
            this.pnlUVLessThan.ResumeLayout(false);
            this.pnlUVLessThan.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion
        #endregion

        private MimeraCheckBox chkFillSystem;
        private MimeraLabel lblPercentBUnit;
        private MimeraFloatInputBox txtPercentB;
        private MimeraCheckBox chkSameInletsAsMain;
        private MimeraCheckBox chkSameFlowRateAsMain;
        private MimeraLabel lblInletB;
        /// <summary>
        /// Filled during Init from the strategy's "Inlet B" position texts.
        /// </summary>
        private MimeraReadOnlyComboBox cboInletB;
        private MimeraLabel lblFlowRateUnit;
        private MimeraLabel lblInletA;
        /// <summary>
        /// Cleared and filled during Init from the strategy's "Inlet A" position texts.
        /// </summary>
        private MimeraReadOnlyComboBox cboInletA;
        /// <summary>
        /// Holds volumetric or linear flow depending on UseLinearFlow. txtFlowRate_Validated
        /// converts the value to volumetric before writing the method variable.
        /// </summary>
        private MimeraFloatInputBox txtFlowRate;
        private DoubleBufferedPanel pnlWashUntil;
        private MimeraLabel lblTotalWashVolumeUnit;
        /// <summary>
        /// Enabled only in volume mode. UpdateWashVolume pushes its value to both wash volume
        /// variables.
        /// </summary>
        private MimeraFloatInputBox txtTotalWashVolume;
        private DoubleBufferedPanel pnlWashUntilCondition;
        private DoubleBufferedPanel pnlMaxWashVolume;
        private MimeraLabel lblMaxWashVolumeUnit;
        /// <summary>
        /// UpdateWashVolume pushes this value when condition mode is active.
        /// </summary>
        private MimeraFloatInputBox txtMaxWashVolume;
        private MimeraLabel lblMaxWashVolume;
        private DoubleBufferedPanel pnlAcceptedUVFluctuation;
        private MimeraLabel lblAcceptedUVFluctuationUnit;
        private MimeraFloatInputBox txtAcceptedUVFluctuation;
        private MimeraLabel lblAcceptedUVFluctuation;
        private DoubleBufferedPanel pnlStabilityTime;
        private MimeraLabel lblStabilityTimeUnit;
        private MimeraFloatInputBox txtStabilityTime;
        private MimeraLabel lblStabilityTime;
        private DoubleBufferedPanel pnlUVLessThan;
        private MimeraLabel lblUVLessThanUnit;
        private MimeraFloatInputBox txtUVLessThan;
        private MimeraLabel lblUVLessThan;
        /// <summary>
        /// Holds the two condition texts added during Init.
        /// </summary>
        private MimeraReadOnlyComboBox cboWashUntilConditions;
        private MimeraRadioButton radWashUntilCondition;
        /// <summary>
        /// Its checked state is stored as FixedVolumeWash.
        /// </summary>
        private MimeraRadioButton radWashUntilVolume;
        private MimeraLabel lblHeaderWashUntil;
        /// <summary>
        /// Receives this panel as its callback in Init. Its own settings are stored in
        /// PropertyData.FractionationData.
        /// </summary>
        private FractionationControl fractionationControl;
        private MimeraLabel lblFlowRateRange;
        /// <summary>
        /// The designer hides this label, but its text is still set from the box's range during
        /// Init.
        /// </summary>
        private MimeraLabel lblTotalWashVolumeRange;
        private MimeraLabel lblAcceptedUVFluctuationRange;
        private MimeraLabel lblStabilityTimeRange;
        private MimeraLabel lblUVLessThanRange;
        /// <summary>
        /// Hidden by the designer like the total volume range label, and its text is set during
        /// Init in the same way.
        /// </summary>
        private MimeraLabel lblMaxWashVolumeRange;
        /// <summary>
        /// Active only while the flow rate follows the main value.
        /// </summary>
        private ToolTip ttFlowRate;
        /// <summary>
        /// Active only while the inlets follow the main settings.
        /// </summary>
        private ToolTip ttInlets;
        private MimeraLabel lblPercentBRange;
        private MimeraLabel lblHeaderInlets;
        private MimeraLabel lblHeaderFlowRate;
        private MimeraSeparatorLabel lblSeparator1;
        private MimeraSeparatorLabel lblSeparator2;
        }
}

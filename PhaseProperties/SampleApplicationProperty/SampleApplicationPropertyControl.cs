/*
 * Shows and edits the sample application settings of one method phase: flow rate, pump or loop
 * injection, buffer inlets and %B, sample pump priming and washing, an optional UV interrupt, and
 * fractionation through an embedded FractionationControl. Init runs its setup once, reading
 * available components and filling every list from the strategy, and InitSettings then
 * deserialises the stored SampleApplicationPropertyData. UpdateControlProperties copies that data
 * into the controls, UpdateDataProperties copies it back, and ExportPhaseProperties serialises it.
 * Event handlers keep enabled and visible states consistent, set IsDirty, and for several fields
 * queue a method variable default through the handler and apply it with
 * UpdateMethodWithQueuedActions. The class also serves as the fractionation control's callback, so
 * that control reaches the handler, the dirty flag and method updates through it.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.GUI;
using CydaTra.UNICORN.API.GUI.InputControls;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.API.Utilities;
using CydaTra.UNICORN.HIC.PhaseProperties.Fractionation;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using System.Linq;


namespace CydaTra.UNICORN.HIC.PhaseProperties.SampleApplicationProperty {
	/// <summary>
	/// The base class is given a new SampleApplicationPropertyControlHandler, and
	/// SampleApplicationHandler casts Handler back to that type. The IFractionationControlCallback
	/// members are implemented explicitly, so they can only be reached through that interface and
	/// not as public members of the control.
	/// </summary>
	public class SampleApplicationPropertyControl : PhasePropertyControl, ISampleApplicationPropertyControl, IFractionationControlCallback 
	{
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// False until the first Init call finishes. Init sets it after its guarded block, so the
        /// strategy lists are built only once even if Init is called again.
        /// </summary>
        private bool               mInitialized;

        /// <summary>
        /// Base retention unit of the main block as seen at Init. UseUnitsFromMethodSettingsPhase
        /// compares the current one against it, and UpdateGUIWithNewBaseUnit stores the new value,
        /// so a switch is seen once.
        /// </summary>
        private RetentionTypeName  mBaseUnit;
		private bool               mNotYetUpdatedWithMethodSettingsUnits;
		/// <summary>
		/// Buffer preparation status from the last Init or method refresh. UpdateInlets reads it to
		/// lock the inlet boxes, and UpdateGUIWithNewMethodInformation compares it with the live
		/// status to detect a change.
		/// </summary>
		private bool			   mIsBufferPrep;
        /// <summary>
        /// Baseline for UpdateAfterConversion: the flow rate is restored from it, and the change
        /// list is built against it.
        /// </summary>
        private SampleApplicationPropertyData originalSettings;

        private MimeraCheckBox chkSameFlowRateAsMain;
        private MimeraLabel lblFlowRateUnit;
        private MimeraFloatInputBox txtFlowRate;
        private MimeraRadioButton radDirectLoading;
        private MimeraRadioButton radLoopFilling;
        private DoubleBufferedPanel pnlDirectLoading;
        private MimeraRadioButton radInjectAllSample;
        private MimeraReadOnlyComboBox cboSampleInletDirectLoading;
        private MimeraLabel lblSampleInlet;
        private DoubleBufferedPanel pnlLoopFilling;
        private MimeraFloatInputBox txtMaximumVolumeForInjectAll;
        private MimeraCheckBox chkMaximumVolumeForInjectAll;
        private MimeraFloatInputBox txtFixedSampleVolume;
        private MimeraRadioButton radInjectFixedVolume;
        private MimeraLabel lblLoopType;
        private MimeraReadOnlyComboBox cboLoopType;
        private MimeraLabel lblFillLoopUsing;
        private MimeraReadOnlyComboBox cboSampleInletLoopFilling;
        private MimeraLabel lblSampleInletLoopFilling;
        private MimeraReadOnlyComboBox cboFillLoopUsing;
        private MimeraFloatInputBox txtFillLoopWith;
        private MimeraLabel lblFillLoopWith;
        private MimeraLabel lblEmptyLoopWith;
        private MimeraFloatInputBox txtEmptyLoopWith;
        private MimeraFloatInputBox txtSampleVolumeForSuperloop;
        private MimeraLabel lblSampleVolumeForSuperloop;
        private MimeraCheckBox chkFillSystem;
        private MimeraLabel lblInletB;
        private MimeraReadOnlyComboBox cboInletB;
        private MimeraCheckBox chkSameInletsAsMain;
        private MimeraLabel lblInletA;
        private MimeraReadOnlyComboBox cboInletA;
        private FractionationControl fractionationControl;
        private MimeraCheckBox chkInterruptSampleApplicationAtUVlevel;
        private MimeraFloatInputBox txtInterruptSampleApplicationAtUVlevel;
        private MimeraLabel lblInterruptSampleApplicationAtUVlevelUnit;
        private MimeraFloatInputBox txtPercentB;
        private MimeraLabel lblPercentBUnit;
        private MimeraLabel lblFixedSampleVolumeRange;
        private MimeraLabel lblFixedSampleVolumeUnit;
        private MimeraLabel lblMaximumVolumeForInjectAllRange;
        private MimeraLabel lblMaximumVolumeForInjectAllUnit;
        private MimeraLabel lblSampleVolumeForSuperloopRange;
        private MimeraLabel lblSampleVolumeForSuperloopUnit;
        private MimeraLabel lblEmptyLoopWithRange;
        private MimeraLabel lblEmptyLoopWithUnit;
        private MimeraLabel lblFillLoopWithRange;
        private MimeraLabel lblFillLoopWithUnit;
        private MimeraLabel lblFlowRateRange;
        private MimeraLabel lblInterruptSampleApplicationAtUVRange;
        private MimeraLabel lblPercentBRange;       
        private System.Windows.Forms.Panel pnlPrepareSamplePump;
        private MimeraCheckBox chkPrimeSampleInlet;
        private MimeraCheckBox chkWashSamplePump;
        private MimeraLabel lblPrimeSampleInletUnit;
        private MimeraFloatInputBox txtPrimeSampleInlet;
        private MimeraCheckBox chkWashSamplePumpAfter;
        private ToolTip ttFlowRate;
        private ToolTip ttInlets;
        private MimeraReadOnlyComboBox cboLoopPosition;
        private MimeraLabel lblLoopPosition;
        private System.Windows.Forms.Panel pnlFinalizeSampleInjection;
        private MimeraCheckBox chkFinalizeSampleInjection;
        private MimeraFloatInputBox txtFinalizeVolume;
        private MimeraLabel lblFinalizeVolumeUnit;
        private MimeraLabel lblNoteForChaseSample;
        private MimeraLabel lblNoteForWashBuffer;
        private MimeraLabel lblChkWashSamplePumpAfter;
        private MimeraLabel lblHeaderFlowRate;
        private MimeraLabel lblHeaderInjection;
        private MimeraSeparatorLabel lblSeparator1;
        private MimeraSeparatorLabel lblSparator2;
        private System.Windows.Forms.Panel pnlApplicationTechniqueProperties;
        private System.Windows.Forms.Panel pnlInletsForLoopFilling;

 


        /// <summary>
        /// InitializeComponent has to run first, because every control field used below is created
        /// there. Only after that can the handler be linked back, the Validated events be wired,
        /// and the range clamping be switched on.
        /// </summary>
        public SampleApplicationPropertyControl() :
            base( new SampleApplicationPropertyControlHandler() )
        {
            InitializeComponent();
            // The handler keeps a reference to this control, so calls that go through the handler
            // can reach the control once the constructor has run.
            Handler.PropertyControl = this;

			// These boxes have no handler of their own for their values; the shared handler reacts
			// after validation.
			this.txtInterruptSampleApplicationAtUVlevel.Validated += new EventHandler(this.WhenInputBoxValidated);
			this.txtPrimeSampleInlet.Validated += new System.EventHandler(this.WhenInputBoxValidated);
			this.txtEmptyLoopWith.Validated += new System.EventHandler(this.WhenInputBoxValidated);
			this.txtSampleVolumeForSuperloop.Validated += new System.EventHandler(this.WhenInputBoxValidated);

			// Clamping is on for every input box, so a value outside the range cannot be
			// committed. The designer leaves it off.
			this.txtEmptyLoopWith.ForceRange = true;
			this.txtFillLoopWith.ForceRange = true;
			this.txtFlowRate.ForceRange = true;
			this.txtInterruptSampleApplicationAtUVlevel.ForceRange = true;
			this.txtMaximumVolumeForInjectAll.ForceRange = true;
			this.txtFixedSampleVolume.ForceRange = true;
			this.txtPercentB.ForceRange = true;
			this.txtPrimeSampleInlet.ForceRange = true;
			this.txtSampleVolumeForSuperloop.ForceRange = true;
			this.txtFinalizeVolume.ForceRange = true;

            // Runs last, so the shared font and colour definitions replace the fixed fonts and
            // colours that InitializeComponent has just set.
            SetUserInterfaceProperties();
        }

        /// <summary>
        /// Applies the shared fonts and colours. Section headers get the highlight font, and every
        /// unit and range label gets the tiny font, so these labels look the same whatever the
        /// designer set for each one.
        /// </summary>
        private void SetUserInterfaceProperties()
        {
            this.Font = MimeraFontDefinitions.NormalFont;
            this.TitleFont = MimeraFontDefinitions.TitleFont;
            this.SubtitleFont = MimeraFontDefinitions.TinyFont;
            this.BackColor = MimeraColorDefinitions.ControlBackColor;
            this.ForeColor = MimeraColorDefinitions.ControlForeColor;

            // Flow rate
            this.lblHeaderFlowRate.Font = MimeraFontDefinitions.NormalHighlightFont;
            this.lblHeaderInjection.Font = MimeraFontDefinitions.NormalHighlightFont;
            this.lblFlowRateUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblFlowRateRange.Font = MimeraFontDefinitions.TinyFont;

            // Sample injection
            this.lblFixedSampleVolumeUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblFixedSampleVolumeRange.Font = MimeraFontDefinitions.TinyFont;

            this.lblMaximumVolumeForInjectAllUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblMaximumVolumeForInjectAllRange.Font = MimeraFontDefinitions.TinyFont;

            this.lblFinalizeVolumeUnit.Font = MimeraFontDefinitions.TinyFont;

            // Loop filling
            this.lblFillLoopWithUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblFillLoopWithRange.Font = MimeraFontDefinitions.TinyFont;

            this.lblEmptyLoopWithUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblEmptyLoopWithRange.Font = MimeraFontDefinitions.TinyFont;

            this.lblSampleVolumeForSuperloopUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblSampleVolumeForSuperloopRange.Font = MimeraFontDefinitions.TinyFont;

            // Buffer

            this.lblPercentBUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblPercentBRange.Font = MimeraFontDefinitions.TinyFont;

            this.lblPrimeSampleInletUnit.Font = MimeraFontDefinitions.TinyFont;

            // Interrupt sample application at UV
            this.lblInterruptSampleApplicationAtUVlevelUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblInterruptSampleApplicationAtUVRange.Font = MimeraFontDefinitions.TinyFont;

            // The technique panel takes the shared light panel colour in place of the fixed colour
            // from InitializeComponent, so it stands apart from the white control behind it.
            this.pnlApplicationTechniqueProperties.BackColor = MimeraColorDefinitions.PanelLightBackColor;

        }

        /// <summary>
        /// Null until settings are loaded or created, and every use below assumes they are.
        /// </summary>
        private SampleApplicationPropertyData PropertyData => this.Settings as SampleApplicationPropertyData;

        /// <summary>
        /// The constructor always passes a SampleApplicationPropertyControlHandler, so the cast
        /// succeeds. Every handler member specific to this phase, such as IsLowFlowSystem,
        /// hasLoopValve and HasVariable, is reached through this property.
        /// </summary>
        private SampleApplicationPropertyControlHandler SampleApplicationHandler => this.Handler as SampleApplicationPropertyControlHandler;

        /// <summary>
        /// An empty item name, or the fractionation item, refreshes the fractionation settings; any
        /// other name is ignored.
        /// </summary>
        public void UpdateFromPhaseDataExchangeItems( string phaseDataItem = "" )
        {
            // string.Equals(string) compares ordinally and is case sensitive, so an item name that
            // differs only in case does not trigger the refresh.
            if ( string.IsNullOrEmpty( phaseDataItem ) || phaseDataItem.Equals( "FractionationThroughPhase" ) )
			{
                this.fractionationControl.UpdateFractionationSettingFromPhaseExchangeData( false );
            }            
		}

        /// <summary>
        /// This method is called automatically from the base class when the GUI should
        /// be updated with new information, for example from when a strategy file has
        /// been made available.
        /// <para>
        /// Call this method instead if you have a need to update the fields manually.
        /// This might be necessary in some cases. Note the <c>IgnoreEvents</c> property
        /// that can be used to temporarily disable events that can occur when changing
        /// the value of a GUI element programatically.
        /// </para>
        /// </summary>
        protected override void UpdateControlProperties()
        {
            // Both fractionation volume boxes stop clamping to their range while saved values are
            // loaded, so a stored volume is not overwritten by a range set for another tube type;
            // clamping is switched back on at the end of the try block. If an exception is thrown
            // before that point, the catch does not restore it and the boxes stay unclamped.
            try
			{
				 this.fractionationControl.FixedFractionationVolumeInputBox.ForceRange = false;
				 this.fractionationControl.MaxPeakFractionationVolumeInputBox.ForceRange = false;

               // Setting Checked raises chkSameFlowRateAsMain_CheckedChanged when the value
               // changes, and that handler returns at once while IgnoreEvents is set.
               this.chkSameFlowRateAsMain.Checked = this.PropertyData.UseSameFlowRate;

				// Convert flow rate if required (control flow rate unit has changed since the setting was made)
				if ( this.PropertyData.PropertyDataUsesLinearFlowRate != this.UseLinearFlow )
				{
					// Example: the data was saved with a linear flow while the control now shows
					// volumetric flow. GetFlowFromLinearFlow converts the stored number before it
					// is shown, and the opposite branch converts the other way with GetLinearFlow.
					if ( this.PropertyData.PropertyDataUsesLinearFlowRate )
					{
						this.PropertyData.FlowRate = this.Handler.PhaseAPI.GetFlowFromLinearFlow( this.PropertyData.FlowRate );
					}
					else
					{
						this.PropertyData.FlowRate = this.Handler.PhaseAPI.GetLinearFlow( this.PropertyData.FlowRate );
					}
					// Records the unit the number is now in, so the next refresh finds the two
					// flags equal and does not convert the same value a second time.
					this.PropertyData.PropertyDataUsesLinearFlowRate = this.UseLinearFlow;
				}

                // Limits have to be set before the value is written into the box, because
                // ForceRange is on for the flow rate and a value outside stale limits would be
                // clamped.
                this.SetFlowFieldLimits( this.PropertyData.DirectLoading );

                // The stored value is written before the main flow rate is copied over it. When
                // the box follows the method, the text from UpdateGUIwithMainFlowRate is what the
                // user finally sees.
                this.txtFlowRate.Value = this.PropertyData.FlowRate;
                if ( this.chkSameFlowRateAsMain.Checked  )
                {
                    this.UpdateGUIwithMainFlowRate();
                }

				// A box that follows the method settings cannot be edited;
				// chkSameFlowRateAsMain_CheckedChanged keeps the same rule when the user toggles
				// the check box.
				this.txtFlowRate.ReadOnly = this.chkSameFlowRateAsMain.Checked;

                // A difference here means the box clamped or rewrote the stored value, for example
                // after the limits changed or the main flow rate was copied in. The text is then
                // taken again from the method variable, and the sample pump variable wins when
                // both exist because it is read last.
                if ( this.txtFlowRate.FloatValue != this.PropertyData.FlowRate )
                {
					// The text is rewritten from the readable method value with the box's
					// decimals, so the box shows what the method holds rather than the clamped
					// number.
					if ( this.Handler.HasVariable( "Flow rate (Sample Appl)", true ) )
					{
						var flowRateValue = Convert.ToSingle( this.SampleApplicationHandler.GetMethodParameterReadableValue( "Flow rate (Sample Appl)", true ) );
						this.txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue( flowRateValue, this.txtFlowRate.Decimals, true );
					}

					if ( this.Handler.HasVariable( "Flow rate (sample pump)", true ) )
					{
						var flowRateValue = Convert.ToSingle( this.SampleApplicationHandler.GetMethodParameterReadableValue( "Flow rate (sample pump)", true ) );
						this.txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue( flowRateValue, this.txtFlowRate.Decimals, true );
					}
            }

				// The combo boxes are set only when they have items; a setter on an empty list
				// would throw or do nothing.
				if (this.cboLoopPosition.Items.Count > 0)
                this.cboLoopPosition.SelectedIndex = this.PropertyData.LoopPositionIndex;

				if (this.cboInletA.Items.Count > 0)
                {
                    // An empty stored inlet falls back to the first item. A stored name that is
                    // not in the list leaves the selection unchanged.
                    if (string.IsNullOrEmpty(this.PropertyData.InletA))
                        this.cboInletA.SelectedIndex = 0;
                    else
                        this.cboInletA.Text = this.PropertyData.InletA;
                }

				// Same fallback as for inlet A: an empty stored name selects the first position
				// returned by the strategy.
				if (this.cboInletB.Items.Count > 0)
                {
                    if (string.IsNullOrEmpty(this.PropertyData.InletB))
                        this.cboInletB.SelectedIndex = 0;
                    else
                        this.cboInletB.Text = this.PropertyData.InletB;
                }

                // Setting this check box before UpdateInlets matters. When it is checked and
                // buffer preparation is off, UpdateInlets copies the main inlets over the A and B
                // names that were just restored from the data.
                this.chkSameInletsAsMain.Checked = this.PropertyData.UseSameInlets;
                this.UpdateInlets();

                // %B is clamped to the Gradient Target range that
                // InitPropertiesWithStrategyInformation set, because ForceRange was switched on in
                // the constructor.
                this.txtPercentB.FloatValue = this.PropertyData.PercB;
                this.chkFillSystem.Checked = this.PropertyData.Fill;

                // The stored data holds two flags for one pair of radio buttons, so both are
                // written. The panels are then set directly, because
                // radDirectLoading_CheckedChanged does nothing while IgnoreEvents is set.
                this.radDirectLoading.Checked = this.PropertyData.DirectLoading;
                this.radLoopFilling.Checked = this.PropertyData.LoopLoading;
                // A change of visibility here raises pnlDirectLoading_VisibleChanged, which has no
                // IgnoreEvents check and so refreshes the injection controls even while settings
                // are loaded.
                this.pnlDirectLoading.Visible = this.radDirectLoading.Checked;
                this.pnlLoopFilling.Visible = this.radLoopFilling.Checked;
                // The inlet and %B panel belongs to loop filling only; with pump injection it is
                // hidden together with the loop panel.
                this.pnlInletsForLoopFilling.Visible = this.radLoopFilling.Checked;

                if (this.cboSampleInletDirectLoading.Items.Count > 0)
                {
                    if (string.IsNullOrEmpty(this.PropertyData.DirectSampleInlet))
                    {
                        // Index 0 may be the loop, so with more than one item the second one is
                        // chosen as the default.
                        this.cboSampleInletDirectLoading.SelectedIndex = 0;
                        // If sample inlet index 0 is loop then set this to index 1
                        if (this.cboSampleInletDirectLoading.Items.Count > 1)
                            this.cboSampleInletDirectLoading.SelectedIndex = 1;
                    }
                    else
                        this.cboSampleInletDirectLoading.Text = this.PropertyData.DirectSampleInlet;
                }


                // Both buttons are set from one stored flag, so exactly one of them ends up
                // checked whatever their previous state was.
                this.radInjectAllSample.Checked = this.PropertyData.InjectAllSample;
                this.radInjectFixedVolume.Checked = !this.PropertyData.InjectAllSample;

                // The check box is restored before the enable pass below, which enables the volume
                // box only when this box and inject all are both checked.
                this.chkMaximumVolumeForInjectAll.Checked = this.PropertyData.SetMaxVolume;
                this.txtMaximumVolumeForInjectAll.FloatValue = this.PropertyData.MaxVolume;

               this.txtFixedSampleVolume.FloatValue = this.PropertyData.FixedVolume;


				// Older saved settings do not map directly onto the finalize check box and volume.
				// The handler works out the values to show from the property data, and the check
				// box is the inverse of the skip flag.
				float finalizeVolume;
				bool  skipFinalization;

				this.SampleApplicationHandler.GetLegacyAdjustedFinalizationSettings( this.PropertyData, out finalizeVolume, out skipFinalization );

				
				// The check box holds the inverse of the skip flag, so a skipFinalization of false
				// shows the box checked.
				this.chkFinalizeSampleInjection.Checked = !skipFinalization;
				this.txtFinalizeVolume.FloatValue       = finalizeVolume;


				// Same fallback as for the inlets. Index 0 is the capillary loop in the list built
				// by InitPropertiesWithStrategyInformation, so empty data selects the capillary
				// loop.
				if (this.cboLoopType.Items.Count > 0)
				{
					if (string.IsNullOrEmpty(this.PropertyData.LoopType))
						this.cboLoopType.SelectedIndex = 0;
					else
						this.cboLoopType.Text = this.PropertyData.LoopType;
				}

				// Empty data falls back to index 0, manual load, which disables the sample inlet
				// and the fill volume in EnableDisableInLoopInjection.
				if (this.cboFillLoopUsing.Items.Count > 0)
                {
                    if (string.IsNullOrEmpty(this.PropertyData.FillingTechnique))
                        this.cboFillLoopUsing.SelectedIndex = 0;
                    else
                        this.cboFillLoopUsing.Text = this.PropertyData.FillingTechnique;
                }

                if (this.cboSampleInletLoopFilling.Items.Count > 0)
                {
                    if (string.IsNullOrEmpty(this.PropertyData.DirectSampleInlet))
                    {
                        this.cboSampleInletLoopFilling.SelectedIndex = 0;
                        // If sample inlet index 0 is loop then set this to index 1
                        if (this.cboSampleInletLoopFilling.Items.Count > 1)
                            this.cboSampleInletLoopFilling.SelectedIndex = 1;
                    }
                    else
                        this.cboSampleInletLoopFilling.Text = this.PropertyData.LoopSampleInlet;
                }

                // These three volumes are clamped to the fixed range that
                // InitPropertiesWithStrategyInformation set, because ForceRange is on for each
                // box.
                this.txtFillLoopWith.FloatValue = this.PropertyData.FillLoopWith;
                this.txtEmptyLoopWith.FloatValue = this.PropertyData.EmptyLoopWith;
                this.txtSampleVolumeForSuperloop.FloatValue = this.PropertyData.SampleVolumeForSuperloop;

                // Interrupt sample application at UV
                this.chkInterruptSampleApplicationAtUVlevel.Checked = this.PropertyData.InterruptAtUV;
                this.txtInterruptSampleApplicationAtUVlevel.FloatValue = this.PropertyData.InterruptAtUVLevel;

				// Buffer prepare
				this.chkPrimeSampleInlet.Checked = this.PropertyData.PrimeSampleInlet;
				// The prime and wash flags are restored before the enable pass below, which reads
				// them to work out the finalize controls and the wash note.
				this.chkWashSamplePump.Checked = this.PropertyData.WashSamplePump;
				this.txtPrimeSampleInlet.FloatValue = this.PropertyData.PrimeSampleInletVolume;
				this.chkWashSamplePumpAfter.Checked = this.PropertyData.WashSamplePumpAfter;

                // Update grayed out/disabled GUI elements
                this.EnableDisableInLoopInjection();
                // Runs after EnableDisableInLoopInjection, which sets
                // pnlPrepareSamplePump.Enabled. The wash rules that run inside this call read that
                // flag, so swapping the two calls would base them on the previous panel state.
                this.EnableDisableDirectLoadingVolumeRads();
				this.EnableDisablePrimeVolume();
				this.EnableDisableInterruptAtUV();

                // Update the fractionation control
                this.fractionationControl.UpdateControlProperties( this.PropertyData.FractionationData );

                // The units from the method settings phase are applied only on the first load.
                // Later refreshes come through UpdateGUIWithNewMethodInformation, which applies
                // them itself.
                if ( this.mNotYetUpdatedWithMethodSettingsUnits )
                {
                    this.UseUnitsFromMethodSettingsPhase();
                    this.mNotYetUpdatedWithMethodSettingsUnits = false;
                }

				// Clamping is switched back on only after the fractionation control has received
				// its stored data, so the loaded volumes are not altered by limits meant for
				// another tube type.
				this.fractionationControl.FixedFractionationVolumeInputBox.ForceRange = true;
				this.fractionationControl.MaxPeakFractionationVolumeInputBox.ForceRange = true;
			}
            catch (Exception ex)
            {
                // Any failure while the GUI is refreshed is passed to the handler instead of being
                // thrown to the caller; the fields set before the failure keep their new values.
                Handler.HandleException( ex ); 
            }
        }

        /// <summary>
        /// This method is called when the GUI needs to update the phase data instance with current
        /// values.
        /// </summary>
        protected override void UpdateDataProperties()
        {
            // Mirror of UpdateControlProperties: each control is copied into PropertyData. Most
            // values are taken as they stand; the flow rate and %B are parsed from their text, so
            // text that does not parse keeps the previous stored value.
            try
			{
                this.PropertyData.UseSameFlowRate = this.chkSameFlowRateAsMain.Checked;
                // The unit flag is stored next to the number, so UpdateControlProperties can
                // convert the value if the unit has changed by the time the data is shown again.
                this.PropertyData.PropertyDataUsesLinearFlowRate = this.UseLinearFlow;
                float flowRate;
                // Text that does not parse keeps the previous flow rate rather than storing zero.
                if ( float.TryParse( this.txtFlowRate.Text, out flowRate ) )
	                this.PropertyData.FlowRate = flowRate;

                // The combo text is stored, not the index. It is empty when nothing is selected,
                // and UpdateControlProperties maps an empty name back to the first item.
                this.PropertyData.InletA = this.cboInletA.Text;
                this.PropertyData.InletB = this.cboInletB.Text;

                this.PropertyData.UseSameInlets = this.chkSameInletsAsMain.Checked;

                float percB;
                // float.TryParse with no format argument uses the current culture, the same as the
                // flow rate above.
                if ( float.TryParse( this.txtPercentB.Text, out percB ) )
	                this.PropertyData.PercB = percB;

                this.PropertyData.Fill = this.chkFillSystem.Checked;

                // Both radio flags are stored, so UpdateControlProperties and
                // txtFlowRate_Validated can read the injection mode without looking at the
                // controls.
                this.PropertyData.DirectLoading = this.radDirectLoading.Checked;
                this.PropertyData.LoopLoading = this.radLoopFilling.Checked;

                // The index is stored rather than the text; GetLoopPositionAsString turns it back
                // into the position name.
                this.PropertyData.LoopPositionIndex = this.cboLoopPosition.SelectedIndex;

                this.PropertyData.DirectSampleInlet = this.cboSampleInletDirectLoading.Text;
                this.PropertyData.InjectAllSample = this.radInjectAllSample.Checked;
                this.PropertyData.SetMaxVolume = this.chkMaximumVolumeForInjectAll.Checked;

                // These volumes are taken from FloatValue, not parsed from the text, so they hold
                // whatever value the input box last committed.
                this.PropertyData.MaxVolume = this.txtMaximumVolumeForInjectAll.FloatValue;
                this.PropertyData.FixedVolume = this.txtFixedSampleVolume.FloatValue;

                // The data keeps the inverse of the check box, which is why
                // UpdateControlProperties shows the box as !skipFinalization.
                this.PropertyData.ExcludeSampleFinalization = !this.chkFinalizeSampleInjection.Checked;
                this.PropertyData.FinalizationVolume        = this.txtFinalizeVolume.FloatValue;

                // Loop type, fill technique and loop sample inlet are stored as display texts, so
                // the names used by InitPropertiesWithStrategyInformation must match the names in
                // saved data for the selection to be restored.
                this.PropertyData.LoopType = this.cboLoopType.Text;
                this.PropertyData.FillingTechnique = this.cboFillLoopUsing.Text;
                this.PropertyData.LoopSampleInlet = this.cboSampleInletLoopFilling.Text;
                this.PropertyData.FillLoopWith = this.txtFillLoopWith.FloatValue;
                this.PropertyData.EmptyLoopWith = this.txtEmptyLoopWith.FloatValue;
                this.PropertyData.SampleVolumeForSuperloop = this.txtSampleVolumeForSuperloop.FloatValue;

                // Interrupt sample application at UV
                this.PropertyData.InterruptAtUV = this.chkInterruptSampleApplicationAtUVlevel.Checked;
                this.PropertyData.InterruptAtUVLevel = this.txtInterruptSampleApplicationAtUVlevel.FloatValue;

				// Buffer prepare
				this.PropertyData.PrimeSampleInlet = this.chkPrimeSampleInlet.Checked;
				this.PropertyData.PrimeSampleInletVolume = this.txtPrimeSampleInlet.FloatValue;
				this.PropertyData.WashSamplePump = this.chkWashSamplePump.Checked;
				this.PropertyData.WashSamplePumpAfter = this.chkWashSamplePumpAfter.Checked;

                // Get the properties from the fractionation control
                this.PropertyData.FractionationData = this.fractionationControl.UpdateAndGetPropertyData();
            }
            catch ( Exception e ) 
            {
                Handler.HandleException( e ); 
            }
        }

		/// <summary>
		/// Only the stored unit is updated. After this, UseUnitsFromMethodSettingsPhase finds the
		/// units equal and does not call it again until the base unit changes once more.
		/// </summary>
		private void UpdateGUIWithNewBaseUnit(RetentionTypeName oldUnit, RetentionTypeName newUnit)
		{
			this.mBaseUnit = newUnit;
		}


   
		/// <summary>
		/// Copies the main flow rate into the box. UseLinearFlow is switched to the unit of the
		/// main variable so the limits and the text match it, and the control's own unit is
		/// restored at the end. Nothing happens when the method has no Flow rate variable.
		/// </summary>
		private void UpdateGUIwithMainFlowRate()
		{
			// Update the flow rate fields with the flow rate found in the method settings.
            if ( this.Handler.PhaseAPI.MethodHasVariable( "Flow rate" ) )
			{

				// Store unit type
				bool methodIsUsingLinearFlow = this.UseLinearFlow;

				// Sync with the method settings unit type 
				this.UseLinearFlow = this.Handler.PhaseAPI.GetLinearFlowStatus("Flow rate");
                // The limits are set for the unit just taken over and for the current injection
                // mode, before any text is written, because the flow box clamps to its range.
                this.SetFlowFieldLimits( this.radDirectLoading.Checked );
                
                // The method variable is rewritten only when the shown text differs from the main
                // flow rate and a sample pump variable exists. Comparing both sides with the same
                // number format keeps a decimal separator difference from counting as a change.
                if ( Convert.ToSingle(this.txtFlowRate.Text, this.Handler.PhaseAPI.LocalNumberFormatInfo) != 
                    Convert.ToSingle(this.Handler.PhaseAPI.GetMethodParameterReadableValue("Flow rate"), this.Handler.PhaseAPI.LocalNumberFormatInfo) &&
                    this.SampleApplicationHandler.HasVariable( "Flow rate (sample pump)" ) )
                {
					// The raw parameter value is what is stored for the sample pump variable, in
					// the same form the main flow rate uses.
					var newValue = (float) this.Handler.PhaseAPI.GetMethodParameterValue( "Flow rate" );

					var oldValue = newValue;

					//The Sample Application block has parameterized unit-type. For a new method stragey, the new value is stored in the
					//old computed value-field for the instruction argument. The variable unit-type is only handled for existing methods.
					if (methodIsUsingLinearFlow)
					{
						// When the control itself shows linear flow, the readable text passed with
						// the update is the linear equivalent of the volumetric value; otherwise
						// both are the same number.
						oldValue = this.Handler.PhaseAPI.GetLinearFlow( newValue );
					}

                    // The default is queued first and then applied by
                    // UpdateMethodWithQueuedActions. Without that second call the method would not
                    // change, but the control would still be marked dirty.
                    this.Handler.UpdateVariableDefaultValue("Flow rate (sample pump)", newValue, oldValue.ToString());
                    this.Handler.UpdateMethodWithQueuedActions();
                    this.IsDirty = true;
				}

				// Written after a possible update of the method, so the box shows the readable
				// main flow rate in the main variable's unit.
				this.txtFlowRate.Text = this.Handler.PhaseAPI.GetMethodParameterReadableValue("Flow rate");

				// Restores the unit saved at the start of the method, so only this copy step used
				// the main flow unit.
				this.UseLinearFlow = methodIsUsingLinearFlow;
			}
		}

        /// <summary>
        /// Copies the main method's inlet positions into the A and B boxes. FindStringExact returns
        /// -1 when the text is not one of the listed positions, and the selection is then left
        /// unchanged.
        /// </summary>
        private void UpdateGUIwithMainInlets()
        {
            // Update the inlet fields with the inlets found in the method settings.
			if ( this.Handler.PhaseAPI.MethodHasVariable( "Inlet A" ) )
			{
				var text = this.Handler.PhaseAPI.GetMethodParameterReadableValue("Inlet A");
                var index = cboInletA.FindStringExact( text );
				if ( index != -1 )
					cboInletA.SelectedIndex = index;
            }

			// Inlet B is handled separately, so a method with only an Inlet A variable still
			// updates A.
			if ( this.Handler.PhaseAPI.MethodHasVariable( "Inlet B" ) )
			{
				var text = this.Handler.PhaseAPI.GetMethodParameterReadableValue("Inlet B");
                var index = cboInletB.FindStringExact(text);
				if ( index != -1 )
					cboInletB.SelectedIndex = index;
            }
        }

        /// <summary>
        /// Sets the inject all and fixed volume controls from the two radio buttons, then leaves
        /// the finalize and wash rules to the two methods called at the end. Example: inject all
        /// with the maximum box unchecked enables the check box but disables the volume box, its
        /// unit and its range.
        /// </summary>
        private void EnableDisableDirectLoadingVolumeRads()
        {
            try
            {
                // This visibility is provisional; AdjustAvailabilitySampleFinalizationControls,
                // called below, sets the note again from the finalize volume box.
                this.lblNoteForChaseSample.Visible = this.radInjectAllSample.Checked;

                this.chkMaximumVolumeForInjectAll.Enabled           = this.radInjectAllSample.Checked;
                this.txtMaximumVolumeForInjectAll.Enabled           = (this.radInjectAllSample.Checked && this.chkMaximumVolumeForInjectAll.Checked);
                this.lblMaximumVolumeForInjectAllUnit.Enabled       = (this.radInjectAllSample.Checked && this.chkMaximumVolumeForInjectAll.Checked);
                this.lblMaximumVolumeForInjectAllRange.Enabled      = (this.radInjectAllSample.Checked && this.chkMaximumVolumeForInjectAll.Checked);

                // Only one of the two volume entries is editable at a time, following whichever
                // radio button is checked.
                this.txtFixedSampleVolume.Enabled                   = radInjectFixedVolume.Checked;
                this.lblFixedSampleVolumeUnit.Enabled               = radInjectFixedVolume.Checked;
                this.lblFixedSampleVolumeRange.Enabled              = radInjectFixedVolume.Checked;

			// Inject all sample with pump injection forces wash after application on.
			// AdjustAvailabilityWashAndWashAfter then disables the check box and shows its label
			// instead, so the user cannot clear it in that mode.
			if ( this.radInjectAllSample.Checked && this.radDirectLoading.Checked && !this.chkWashSamplePumpAfter.Checked)
			{
				// Setting Checked raises chkWashSamplePumpAfter_CheckedChanged, which updates the
				// wash note and marks the control dirty unless IgnoreEvents is set.
				this.chkWashSamplePumpAfter.Checked = true;
			}


				this.AdjustAvailabilitySampleFinalizationControls();
				// Runs after the forced check above, so the wash after check box is already
				// checked when it is disabled.
				this.AdjustAvailabilityWashAndWashAfter();
				
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

		/// <summary>
		/// The rules apply only while both the direct loading panel and the finalize panel are
		/// visible; otherwise enabled states are left as they were. Finalization is offered unless
		/// a fixed volume is injected with inlet priming on. The chase note follows the enabled
		/// state of the volume box, which overrides the visibility that
		/// EnableDisableDirectLoadingVolumeRads set just before.
		/// </summary>
		private void AdjustAvailabilitySampleFinalizationControls()
		{
			if (this.pnlDirectLoading.Visible && this.pnlFinalizeSampleInjection.Visible)
			{
				// Enable flush sample injection checkbox and volume when ...
				this.chkFinalizeSampleInjection.Enabled	= (!this.radInjectFixedVolume.Checked || !this.chkPrimeSampleInlet.Checked);
				// Example: with a fixed volume and inlet priming both on, the check box is
				// disabled; with inject all it stays enabled whether priming is on or not.
				this.txtFinalizeVolume.Enabled			= (this.chkFinalizeSampleInjection.Enabled && this.chkFinalizeSampleInjection.Checked);
				// The unit label follows the volume box, so both gray out together.
				this.lblFinalizeVolumeUnit.Enabled		= this.txtFinalizeVolume.Enabled;

				// Update the note about buffer inlet if required ...
				var flushInletVisible = this.txtFinalizeVolume.Enabled;

				// The property is assigned only when it differs, so no VisibleChanged event is
				// raised when nothing changes.
				if ( this.lblNoteForChaseSample.Visible != flushInletVisible )
					this.lblNoteForChaseSample.Visible = flushInletVisible;
			}
		}

		/// <summary>
		/// Default finalize volumes: a fixed volume injection uses 15 on a low flow system and 20
		/// otherwise; inject all uses 1 on a low flow system and 2 otherwise. Any value the user
		/// entered is replaced whenever the injection mode changes.
		/// </summary>
		private void AdjustFinalizationVolume()
		{
			// Example: a fixed volume on a system that is not low flow gives 20, and inject all on
			// a low flow system gives 1.
			var finalizationRequiredVolume = this.radInjectFixedVolume.Checked 
											 ? this.SampleApplicationHandler.IsLowFlowSystem ? 15.0f : 20.0f 
											 : this.SampleApplicationHandler.IsLowFlowSystem ? 1.0f : 2.0f;

			// Only the box is changed here. The new value reaches PropertyData in the next
			// UpdateDataProperties call; txtFinalizeVolume_Validated is not raised by this
			// assignment.
			if (this.txtFinalizeVolume.FloatValue != finalizationRequiredVolume)
			{
				this.txtFinalizeVolume.FloatValue = finalizationRequiredVolume;
			}
		}


        /// <summary>
        /// Wash after application is disabled exactly when it is forced on, which is inject all
        /// with pump injection. In that case the plain label is shown in place of the disabled
        /// check box text.
        /// </summary>
        private void AdjustAvailabilityWashAndWashAfter()
		{
			// We only need to be concerned with enabling/disabling of controls when panel for these are intended to be visible.

			if ( this.pnlPrepareSamplePump.Enabled )
			{

				// Wash Sample Pump with Buffer after Sample Application 
				// - always enabled, when WASH is not possible to be performed simultanously.
				var washAfterForced = this.radInjectAllSample.Checked && this.radDirectLoading.Checked;
				// Example: inject all with pump injection gives washAfterForced true and
				// washAfterSelectable false, so the check box is disabled and the plain label is
				// shown in place of its text.
				var washAfterSelectable = !washAfterForced;

				// The rules are applied only while the prepare panel is enabled. When it is
				// disabled, the check box and label keep their earlier states, but the note below
				// is still updated.
				if ( this.chkWashSamplePumpAfter.Enabled != washAfterSelectable )
					this.chkWashSamplePumpAfter.Enabled = washAfterSelectable;

				if ( this.lblChkWashSamplePumpAfter.Visible != washAfterForced )
					this.lblChkWashSamplePumpAfter.Visible = washAfterForced;
			}

			// Runs whether or not the panel is enabled. With the panel disabled, both terms in
			// AdjustAvailabilityWashNote are false, so the note is hidden.
			this.AdjustAvailabilityWashNote();
		}

		/// <summary>
		/// The wash note is shown when either wash option is active and the prepare panel is
		/// enabled. A forced wash after counts as active through the visible label even though its
		/// check box is disabled.
		/// </summary>
		private void AdjustAvailabilityWashNote()
		{
			// A wash before application counts only when its check box is enabled and checked.
			var washEnabled       = this.pnlPrepareSamplePump.Enabled && this.chkWashSamplePump.Enabled && this.chkWashSamplePump.Checked;
			// Example: with inject all and pump injection, wash after is checked and disabled, but
			// its label is visible, so washAfterEnabled is true and the note is shown.
			var washAfterEnabled  = this.pnlPrepareSamplePump.Enabled && this.chkWashSamplePumpAfter.Checked && (this.chkWashSamplePumpAfter.Enabled || this.lblChkWashSamplePumpAfter.Visible );

			bool visibleLblWashBuffer = washEnabled || washAfterEnabled;


			if ( this.lblNoteForWashBuffer.Visible != visibleLblWashBuffer )
				this.lblNoteForWashBuffer.Visible = visibleLblWashBuffer;
		}

		/// <summary>
		/// The prime volume and its unit follow the prime check box. The volume keeps its value
		/// while disabled and is still stored by UpdateDataProperties.
		/// </summary>
		private void EnableDisablePrimeVolume()
		{
			this.txtPrimeSampleInlet.Enabled = this.chkPrimeSampleInlet.Checked;
			this.lblPrimeSampleInletUnit.Enabled = this.chkPrimeSampleInlet.Checked;
		}

        /// <summary>
        /// Every item list is cleared before it is filled, so calling this again does not create
        /// duplicates. The inlet and loop position items added by the designer are always replaced
        /// here.
        /// </summary>
        private void InitPropertiesWithStrategyInformation()
        {
            try
            {
                // Runs first, so the loop position box already follows the loop valve and the wash
                // controls are consistent before any list is filled.
                this.EnableDisableControls();

                this.cboInletA.Items.Clear();
                // Inlet names come from the strategy's Position parameter, so the box offers only
                // positions that the instruction accepts.
                this.cboInletA.Items.AddRange( this.Handler.PhaseAPI.GetParameterValueTextsForParameter( "Inlet A", "Position" ) );            

                this.cboInletB.Items.Clear();
                this.cboInletB.Items.AddRange( this.Handler.PhaseAPI.GetParameterValueTextsForParameter( "Inlet B", "Position" ) );            

                this.cboLoopType.Items.Clear();
                // The order of these items matters: index 0 is treated as the capillary loop by
                // EnableDisableInLoopInjection, and the other entries are superloops.
                this.cboLoopType.Items.Add("Capillary loop");
                this.cboLoopType.Items.Add("Superloop, 10 ml");
                this.cboLoopType.Items.Add("Superloop, 50 ml");
                this.cboLoopType.Items.Add("Superloop, 150 ml");

                this.cboFillLoopUsing.Items.Clear();
                // Index 0 is manual load and index 1 the sample pump;
                // radDirectLoading_CheckedChanged and EnableDisableInLoopInjection test for these
                // indexes.
                this.cboFillLoopUsing.Items.Add("Manual load");
                this.cboFillLoopUsing.Items.Add("Sample pump");

                this.cboLoopPosition.Items.Clear();
                // Index 0 is by-pass, so the stored LoopPositionIndex matches the position number
                // for 1 to 5. GetLoopPositionAsString depends on this order.
                string[] strItems = { "By-pass", "1", "2", "3", "4", "5" };
                this.cboLoopPosition.Items.AddRange(strItems);
               
                this.cboSampleInletDirectLoading.Items.Clear();
                this.cboSampleInletLoopFilling.Items.Clear();               

                // One array of sample inlet texts fills both boxes, so pump injection and loop
                // filling offer the same inlets.
                object[] objItems = this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Sample inlet", "Position");

                this.cboSampleInletDirectLoading.Items.AddRange(objItems);
                this.cboSampleInletLoopFilling.Items.AddRange(objItems);
                
                // Init unit and range for the flow rate (flow unit is initially set to ml/min and may later be changed in UpdateProperties())
                if ( this.Handler.PhaseAPI.MethodHasVariable( "Flow rate" ) )
					this.UseLinearFlow = this.Handler.PhaseAPI.GetLinearFlowStatus("Flow rate");

				// At first the flow box gets the system flow range, as for loop filling;
				// SetFlowFieldLimits(bool) switches to the sample flow range when pump injection
				// is active.
				SetFlowFieldLimits("System flow", "Flow rate", txtFlowRate.InnerTextBox, lblFlowRateUnit, lblFlowRateRange);
                this.lblFlowRateRange.Text = this.txtFlowRate.GetRangeAsString();


                // Init unit and ranges for other fields
				var alternativeParameterValues = new Dictionary <int, string> { { 0, "UV 1" }, { 1, "Less than" } };

				// The dictionary fixes the first two parameter values of the instruction, a UV 1
				// signal and a less than test, so the range is read for that specific combination.
				this.Handler.SetRangeFromPhaseMethod( PhaseBlocks.SampleApplicationBlocks.ToString(), "Sample injection interruption value",alternativeParameterValues, this.txtInterruptSampleApplicationAtUVlevel.InnerTextBox);
			    // Cleared after use; the dictionary is not read again in this method.
			    alternativeParameterValues.Clear();
				this.lblInterruptSampleApplicationAtUVRange.Text = this.txtInterruptSampleApplicationAtUVlevel.GetRangeAsString();


                // %B takes its range from the Target parameter of the Gradient instruction.
                this.Handler.SetRange("Gradient", "Target", this.txtPercentB.InnerTextBox);
                this.lblPercentBRange.Text = this.txtPercentB.GetRangeAsString();



				// These volumes have no method variable to take a range from, so a fixed range of
				// 0 to 999999 is used. ForceRange, set in the constructor, clamps entries to it.
				this.txtEmptyLoopWith.MinValue = SampleApplicationPropertyControlHandler.LimitMinValueForEndBlock;
				this.txtEmptyLoopWith.MaxValue = SampleApplicationPropertyControlHandler.LimitMaxValueForEndBlock;
				this.lblEmptyLoopWithRange.Text = this.txtEmptyLoopWith.GetRangeAsString();

				this.txtFillLoopWith.MinValue = SampleApplicationPropertyControlHandler.LimitMinValueForEndBlock;
				this.txtFillLoopWith.MaxValue = SampleApplicationPropertyControlHandler.LimitMaxValueForEndBlock;
				this.lblFillLoopWithRange.Text = this.txtFillLoopWith.GetRangeAsString();

				this.txtFixedSampleVolume.MinValue = SampleApplicationPropertyControlHandler.LimitMinValueForEndBlock;
				this.txtFixedSampleVolume.MaxValue = SampleApplicationPropertyControlHandler.LimitMaxValueForEndBlock;
                this.lblFixedSampleVolumeRange.Text = this.txtFixedSampleVolume.GetRangeAsString();

				// The finalize volume has no range label, so only its limits are set.
				this.txtFinalizeVolume.MinValue = SampleApplicationPropertyControlHandler.LimitMinValueForEndBlock;
				this.txtFinalizeVolume.MaxValue = SampleApplicationPropertyControlHandler.LimitMaxValueForEndBlock;
				
                // The maximum volume for inject all takes its range from the Timeout parameter of
                // the Hold until instruction.
                this.Handler.SetRange("Hold until", "Timeout", this.txtMaximumVolumeForInjectAll.InnerTextBox);
                this.lblMaximumVolumeForInjectAllRange.Text = this.txtMaximumVolumeForInjectAll.GetRangeAsString();

				// The prime volume also has no range label; only the clamping limits are set.
				this.txtPrimeSampleInlet.MinValue = SampleApplicationPropertyControlHandler.LimitMinValueForEndBlock;
				this.txtPrimeSampleInlet.MaxValue = SampleApplicationPropertyControlHandler.LimitMaxValueForEndBlock;

				this.txtSampleVolumeForSuperloop.MinValue = SampleApplicationPropertyControlHandler.LimitMinValueForEndBlock;
				this.txtSampleVolumeForSuperloop.MaxValue = SampleApplicationPropertyControlHandler.LimitMaxValueForEndBlock;
				this.lblSampleVolumeForSuperloopRange.Text = this.txtSampleVolumeForSuperloop.GetRangeAsString();



				// The type list is rebuilt on each run, so a strategy with or without a fraction
				// collector instruction gets only its own three types.
				this.fractionationControl.FractionationTypeItems.Clear();

				// Strategies with a fraction collector instruction offer tube based destinations.
				// Other strategies fractionate through the outlet valve and offer a fixed outlet
				// in place of the combined type.
				if ( this.Handler.PhaseAPI.StrategyHasInstruction( "Fractionation" ) )
				{
					this.fractionationControl.FractionationTypeItems.Add( "Fixed volume fractionation" );
					this.fractionationControl.FractionationTypeItems.Add( "Peak fractionation" );
					this.fractionationControl.FractionationTypeItems.Add( "Fixed volume and peak fractionation" );
					// False selects tube types from the fraction collector instruction as
					// destinations; UpdateFractionationDestinations also selects the first one in
					// both destination lists.
					this.UpdateFractionationDestinations(false);

					// The volume limits depend on the tube type, so they are taken from the first
					// destination, which UpdateFractionationDestinations has just selected.
					if (this.fractionationControl.FractionationDestinationItems.Count > 0)
                    {
                        this.UpdateFracVolumeLimit(this.fractionationControl.FractionationDestinationItems[0].ToString());
                        this.UpdatePeakVolumeLimit(this.fractionationControl.FractionationDestinationItems[0].ToString());
                    }
                    
					// Start positions and the last tube action are offered only when the strategy
					// has a fraction collector instruction.
					this.fractionationControl.StartPositionItems.Clear();
					this.fractionationControl.StartPositionItems.AddRange( this.Handler.PhaseAPI.GetParameterValueTextsForParameter( "Fractionation", "Start position" ) );

					this.fractionationControl.LastTubeItems.Clear();
					this.fractionationControl.LastTubeItems.AddRange( this.Handler.PhaseAPI.GetParameterValueTextsForParameter( "Last tube filled", "Action" ) );

				}
				else
				{
					this.fractionationControl.FractionationTypeItems.Add( "Fixed volume fractionation" );
					this.fractionationControl.FractionationTypeItems.Add( "Peak fractionation" );
					this.fractionationControl.FractionationTypeItems.Add( "Fixed outlet" );
					// True lists the outlet valve start positions as destinations in place of tube
					// types.
					this.UpdateFractionationDestinations(true);
           
					// Without a fraction collector, both volume boxes take the fraction size range
					// of the outlet valve instruction.
					this.SetOutletVolumeLimit();
				}

				// Signal sources and modes for peak fractionation are filled in both branches,
				// from the same parameter.
				this.fractionationControl.PeakFractionationSignal.Clear();
                this.fractionationControl.PeakFractionationSignal.AddRange(this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Peak frac parameters with Source", "Signal source"));

                this.fractionationControl.PeakFractionationMode.Clear();
                this.fractionationControl.PeakFractionationMode.AddRange(this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Peak frac parameters with Source", "Mode"));

                // Range and units are depending on signal type (detector type)
                this.UpdatePeakFracParameterLimitsAndUnits( "UV1" );
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// True gives the sample flow range and false the system flow range. The callers pass the
        /// injection mode, so pump injection uses the sample flow limits.
        /// </summary>
        private void SetFlowFieldLimits( bool useSampleFlow )
        {
            if ( useSampleFlow )
            {
                this.SetFlowFieldLimits("Sample flow", "Flow rate", this.txtFlowRate.InnerTextBox, this.lblFlowRateUnit, this.lblFlowRateRange);
            }
            else
            {
	                this.SetFlowFieldLimits( "System flow", "Flow rate", this.txtFlowRate.InnerTextBox, this.lblFlowRateUnit, this.lblFlowRateRange );
            }
        }

        /// <summary>
        /// Init can be called more than once, but the setup runs only the first time. The base unit
        /// is stored here so UseUnitsFromMethodSettingsPhase can detect a later switch of the base
        /// unit.
        /// </summary>
        protected override void Init( IUNICORNPhaseAPI callBack )
        {
            if ( !this.mInitialized )
            {
                // We have to store the base unit in order to detect a unit switch
                this.mBaseUnit = this.SampleApplicationHandler.PhaseAPI.BaseRetentionForMainBlock;


                if ( this.Handler.PhaseAPI.MethodHasVariable( "Flow rate" ) )
					this.UseLinearFlow = this.Handler.PhaseAPI.GetLinearFlowStatus("Flow rate");


                this.mIsBufferPrep = this.Handler.PhaseAPI.BufferProStatus;

				// Determine if loopValve and/or superloop is available and if primarey- and secondary fraction valves
			    SampleApplicationHandler.IncludedComponents();


				// InitSettings runs after Init, so on the first call Settings can still be null;
				// the overload without fractionation data is then used.
				if ( this.PropertyData != null )
					this.fractionationControl.Init( this, this.PropertyData.FractionationData, this.SampleApplicationHandler.hasFracPrimary, this.SampleApplicationHandler.hasFracSecondary);
				else
					this.fractionationControl.Init( this, this.SampleApplicationHandler.hasFracPrimary, this.SampleApplicationHandler.hasFracSecondary);


                // Runs after IncludedComponents, because EnableDisableControls reads hasLoopValve
                // and the fractionation limits read hasFracPrimary.
                this.InitPropertiesWithStrategyInformation();

                // Set left and top to 16 for loop and direct loading panel
                this.pnlLoopFilling.Left = 16;
                this.pnlLoopFilling.Top = 16;

				this.pnlDirectLoading.Left = 16;
				this.pnlDirectLoading.Top = 16;

				// if it is a new method and it has loop valve, need to mark it as dirty.
				if (this.Handler.PhaseAPI.IsANewMethod && SampleApplicationHandler.hasLoopValve)
				{
				    try
				    {
				        // A new method on a system with a loop valve is marked dirty at once, so
				        // it is saved even if the user changes nothing.
				        IsDirty = true;
				    }
				    catch (Exception ex)
				    {
				        Handler.HandleException( ex );
				    }
				}
            }
            // Set outside the guard, so it is true after any call; only the first call runs the
            // setup.
            this.mInitialized = true;
        }
        /// <summary>
        /// originalSettings is captured only once, from the first settings loaded.
        /// UpdateAfterConversion compares against it to list what a conversion changed.
        /// </summary>
        protected override void InitSettings( PhasePropertyXmlDocument phaseProperties )
        {
            // Called right after the Init() above
            if ( phaseProperties != null )
            {
	            // Settings are loaded from the XML document; when phaseProperties is null nothing
	            // is loaded and the current Settings are kept.
	            this.Settings = SerializationUtilities.LoadSettings( phaseProperties, Assembly.GetExecutingAssembly() );

                // A document that cannot be deserialised is treated as invalid input rather than
                // being replaced with defaults.
                if ( this.Settings == null )
                    throw new APIArgumentException();

				// Later calls keep the first baseline, so UpdateAfterConversion reports changes
				// relative to the settings as they were first loaded.
				if ( this.originalSettings == null )
				{
					this.originalSettings = (SampleApplicationPropertyData) this.Settings.Clone();
				}
            }
        }
        protected override PhasePropertyControlSettings CreateDefaultSettings()
        {
			// The two constructor arguments differ on a low flow system: 6 and 15 there, 10 and 20
			// otherwise. The finalize defaults are then adjusted for older settings.
			var defaultSettings = new SampleApplicationPropertyData( SampleApplicationHandler.IsLowFlowSystem ? 6 : 10, SampleApplicationHandler.IsLowFlowSystem ? 15 : 20 );

			// Setup basic (pre-Cobalt) default settings from Cobalt defaults
			this.SampleApplicationHandler.SetLegacyFinalizationDefaultProperties( defaultSettings );

			// These defaults are also what UpdateControlProperties shows for a phase that has no
			// stored settings.
			return defaultSettings;
        }

        /// <summary>
        /// Collect the GUI information into an XML-document.
        /// </summary>
        /// <returns>GUI information in XML-format.</returns>
        protected override PhasePropertyXmlDocument ExportPhaseProperties()
        {
	        // The current PropertyData is serialised as it is; this method does not call
	        // UpdateDataProperties, so the control values must already have been copied in.
	        return SerializationUtilities.SaveSettings( this.PropertyData );
        }
		/// <summary>
		/// This method is intended to be overridden by implementing classes to do
		/// something whenever the UCCommsLib has displayed new information about
		/// the system state.
		/// <para>
		/// It is called when the end-user selects the target for this phase properties
		/// control in the navigation panel, and when the method or strategy is updated from
		/// PlanRun.
		/// </para>
		/// <para>
		/// This method will not be called a first time until after InitSettings has
		/// been called.
		/// </para>
		/// </summary>
		public override void UpdateGUIWithNewMethodInformation()
		{
			base.UpdateGUIWithNewMethodInformation(); // Note!  Call the base class implementation first!

            // When buffer preparation is on, the control uses the same inlets as the method and
            // the inlet boxes stay writable but are disabled, so the user cannot edit them.
            if (this.Handler.PhaseAPI.BufferProStatus)
            {
                // Setting Checked raises chkSameInletsAsMain_CheckedChanged when the value
                // changes, which calls UpdateInlets unless IgnoreEvents is set.
                this.chkSameInletsAsMain.Checked = true;
                cboInletA.ReadOnly = false;
                cboInletB.ReadOnly = false;
            }
            else
                UpdateInlets();

            // With buffer preparation on, the check box, both inlet labels and both boxes are
            // disabled; with it off, all five are enabled.
            chkSameInletsAsMain.Enabled = !Handler.PhaseAPI.BufferProStatus;
            lblInletA.Enabled = !Handler.PhaseAPI.BufferProStatus;
            lblInletB.Enabled = !Handler.PhaseAPI.BufferProStatus;
            cboInletA.Enabled = !Handler.PhaseAPI.BufferProStatus;
            cboInletB.Enabled = !Handler.PhaseAPI.BufferProStatus;

            // The main flow rate is copied on every method refresh while the box follows the
            // method, so a changed main flow rate appears here.
            if (this.chkSameFlowRateAsMain.Checked)
				this.UpdateGUIwithMainFlowRate();

            // Called on every refresh, so a flow unit change in the method settings is applied to
            // this phase's variables.
            this.UseUnitsFromMethodSettingsPhase();

			//If a column large enough to control fractionation is present, update the peak fraction default, otherwise it's already correctly set
			if (!Handler.PhaseAPI.ColumnTypeIsAny)
				fractionationControl.UpdateDefaultMinPeakWidth(Handler.PhaseAPI.ColumnTypeMinPeakWidth);

			// A change of buffer preparation status since the last refresh redefines the method
			// phase at once, so the method stays consistent with the new inlet rules.
			if (Handler.PhaseAPI.BufferProStatus != mIsBufferPrep)
			{
				// State of Buffer Pro has changed, if fields are already filled, updates will occur on next defining of method
				this.mIsBufferPrep = Handler.PhaseAPI.BufferProStatus;
				this.DefineMethodPhase(EventToSend.None, true);
			}


		}

		/// <summary>
		/// When the strategy's flow unit differs from the control's, the sample pump variable and,
		/// unless the main flow rate is used, the sample application variable are switched to that
		/// unit. Limits are refreshed in both branches, so the range label always matches the
		/// current unit.
		/// </summary>
		private void UseUnitsFromMethodSettingsPhase()
		{
			var changesMade = false;

			// Setup flow rate for current unit
			if(this.Handler.PhaseAPI.MethodHasVariable("Flow rate"))
			{
				// Read on every call and compared with the control's unit, so the variables are
				// switched only when the two differ.
				bool currentStrategyUnitIsLinearFlow = this.Handler.PhaseAPI.GetLinearFlowStatus("Flow rate");

				if (!this.UseLinearFlow.Equals(currentStrategyUnitIsLinearFlow))
				{
					this.UseLinearFlow = currentStrategyUnitIsLinearFlow;
					// The limits are set for the new unit before the variables are switched.
					this.SetFlowFieldLimits(this.radDirectLoading.Checked);

					if ( this.SampleApplicationHandler.HasVariable( "Flow rate (sample pump)" ) )
					{
						// Both sample flow variables are switched to the strategy unit. Each is
						// applied at once with UpdateMethodWithQueuedActions, and each marks a
						// change.
						this.Handler.SetLinearFlowForVariable("Flow rate (sample pump)", true, currentStrategyUnitIsLinearFlow);
						this.Handler.UpdateMethodWithQueuedActions();
						changesMade = true;
					}

					if ( !this.chkSameFlowRateAsMain.Checked && this.SampleApplicationHandler.HasVariable("Flow rate (Sample Appl)"))
					{
						this.Handler.SetLinearFlowForVariable( "Flow rate (Sample Appl)", true, currentStrategyUnitIsLinearFlow);
						this.Handler.UpdateMethodWithQueuedActions();
						changesMade = true;
					}
					
					// The control is marked dirty only when a variable was actually switched, not
					// when only the unit flag changed.
					if (changesMade)
					{
						this.IsDirty = true;
					}
				}
				else
				{
					// With no unit change, the limits are still refreshed for the current
					// injection mode.
					this.SetFlowFieldLimits(this.radDirectLoading.Checked);
				}
			}

			// A change of base unit is only recorded here; nothing else on the panel is updated.
			if (!this.mBaseUnit.Equals( this.SampleApplicationHandler.PhaseAPI.BaseRetentionForMainBlock ) )
			{
				this.UpdateGUIWithNewBaseUnit( this.mBaseUnit, this.SampleApplicationHandler.PhaseAPI.BaseRetentionForMainBlock );
			}
		}

		/// <summary>
		/// Maps a stored LoopPositionIndex back to its text. Example: 0 gives By-pass, 3 gives 3,
		/// and 6 or -1 give an empty string.
		/// </summary>
		public string GetLoopPositionAsString(int index)
        {
            // An index outside the list gives an empty string, not an exception, so a stored index
            // that is out of range is safe to look up.
            if (index < 0 || index >= this.cboLoopPosition.Items.Count)
                return "";
            return this.cboLoopPosition.Items[index].ToString();
        }

		/// <summary>
		/// Order matters here. The flow rate is settled first, then the controls are copied into
		/// the property data, then the phase is redefined. The change list is built last, against
		/// the settings captured before the conversion, and the phase name is put in front of it.
		/// </summary>
		public void UpdateAfterConversion()
		{


			// Adjust flow rate
			if ( this.PropertyData.UseSameFlowRate)
			{
				// Units are brought in line with the method first, so the main flow rate copied
				// after it is in the current unit.
				this.UseUnitsFromMethodSettingsPhase();

				// The box is checked in code; when this changes the value,
				// chkSameFlowRateAsMain_CheckedChanged runs unless IgnoreEvents is set.
				this.chkSameFlowRateAsMain.Checked = true;
				this.UpdateGUIwithMainFlowRate();
			}
			else
			{
				this.AdjustFlowRateAfterConversion( );
			}

            // The controls are copied into PropertyData before the phase is redefined, so the new
            // definition uses the adjusted flow rate.
            this.UpdateDataProperties();
			this.DefineMethodPhase(EventToSend.None, true);

			// The change list compares the settings as they are now with the first settings that
			// were loaded.
			var conversionChanges = ((SampleApplicationPropertyData) this.Settings).GetChangeDescription( this.originalSettings );

			if ( conversionChanges.Count > 0 )
			{
				// The phase name is put first, so each written block of changes names the phase it
				// belongs to.
				conversionChanges.Insert( 0, this.Handler.PhaseName );
				this.Handler.PhaseAPI.WriteConvertChanges( conversionChanges );
			}
		}


		/// <summary>
		/// The original flow rate is restored when it lies within the current limits and is
		/// clamped otherwise.
		/// </summary>
		private void AdjustFlowRateAfterConversion( )
		{
			// Nothing is rewritten when the box already holds the original value.
			if ( originalSettings.FlowRate != this.txtFlowRate.Value)
			{
				// Example: with limits of 0.5 to 25, an original of 10 is restored, an original of
				// 30 writes 25, and an original of 0.1 writes 0.5.
				if  ( originalSettings.FlowRate <= this.txtFlowRate.MaxValue &&
					  originalSettings.FlowRate >= this.txtFlowRate.MinValue )
				{
					this.txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue( originalSettings.FlowRate, this.txtFlowRate.Decimals, true );
				}
				else if ( originalSettings.FlowRate  > this.txtFlowRate.MaxValue )
				{
					this.txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue( this.txtFlowRate.MaxValue, this.txtFlowRate.Decimals, true );
				}
				else if ( originalSettings.FlowRate  < this.txtFlowRate.MinValue)
				{
					this.txtFlowRate.Text = DecimalNumberInputBox<float>.FormatValue( this.txtFlowRate.MinValue, this.txtFlowRate.Decimals, true );
				}
			}
		}

        private void EnableDisableControls()
        {
            // The loop position box and its label are enabled only when the system has a loop
            // valve.
            if (this.SampleApplicationHandler.hasLoopValve)
            {
                this.cboLoopPosition.Enabled = true;
                this.lblLoopPosition.Enabled = true;
            }
            else
            {
                this.cboLoopPosition.Enabled = false;
                this.lblLoopPosition.Enabled = false;
            }

			// Called while the strategy is being set up, before the saved settings are shown, so
			// the wash controls start out in a consistent state.
			this.AdjustAvailabilityWashAndWashAfter();
            
        }

        /// <summary>
        /// Called by the fractionation control, which does not own the dirty flag.
        /// </summary>
        void IFractionationControlCallback.SetDirtyFlag()
        {
            // Only the flag is set here; the method is not updated by this call.
            this.IsDirty = true;
        }

        /// <summary>
        /// Passes through the phase API's flag, so the fractionation control can tell a new method
        /// from an existing one.
        /// </summary>
        bool IFractionationControlCallback.IsANewMethod
        {
            get { return Handler.PhaseAPI.IsANewMethod; }
        }

        /// <summary>
        /// Does nothing here; this control updates the method phase itself.
        /// </summary>
        void IFractionationControlCallback.UpdateMethodPhase()
        {
        }

        /// <summary>
        /// Queued changes are applied at once, so the fractionation control sees the method updated
        /// before the flag is set.
        /// </summary>
        void IFractionationControlCallback.UpdateVariableValue(string variableName, object value, string readableValue)
        {
            // Queued and applied at once, in the same way as the input box handlers in this class.
            Handler.UpdateVariableDefaultValue(variableName, value, readableValue);
            Handler.UpdateMethodWithQueuedActions();
            IsDirty = true;
        }

        /// <summary>
        /// Same as UpdateVariableValue, but the handler is given the value as text.
        /// </summary>
        void IFractionationControlCallback.UpdateVariableValueFromValueText(string variableName, string newValue)
        {
            Handler.UpdateVariableDefaultValueFromValueText(variableName, newValue);
            Handler.UpdateMethodWithQueuedActions();
            IsDirty = true;
        }

       /// <summary>
       /// Exceptions from the fractionation control are reported through the same handler as this
       /// control's own.
       /// </summary>
       void IFractionationControlCallback.HandleException(Exception error)
        {
            Handler.HandleException( error );
        }

        /// <summary>
        /// Events from the fractionation control are muted while its lists are rebuilt, and the
        /// caller's setting is restored afterwards. The first destination is selected in both
        /// lists; if the parameter gives no texts, both lists stay empty and nothing is selected.
        /// </summary>
        public void UpdateFractionationDestinations(bool isOutletFractionation)
        {
            // The caller's IgnoreEvents value is saved, so a caller that already mutes events is
            // not unmuted at the end.
            var ignoreEvents = fractionationControl.IgnoreEvents;
            fractionationControl.IgnoreEvents = true;

            fractionationControl.FractionationDestinationItems.Clear();
            fractionationControl.PeakFractionationDestinationItems.Clear();

            string[] destinationItems;

            // The outlet valve case lists outlet valve start positions; otherwise tube types from
            // the fraction collector instruction are listed.
            if (isOutletFractionation)
                destinationItems = Handler.PhaseAPI.GetParameterValueTextsForParameter("Fractionation in outlet valve", "Start position");
            else
                destinationItems = Handler.PhaseAPI.GetParameterValueTextsForParameter("Fractionation", "Tube type");            

            // One array fills both lists, so fixed volume and peak fractionation offer the same
            // destinations.
            fractionationControl.PeakFractionationDestinationItems.AddRange(destinationItems);
            fractionationControl.FractionationDestinationItems.AddRange(destinationItems);
            if (fractionationControl.FractionationDestinationItems.Count > 0)
                fractionationControl.FractionationDestination = fractionationControl.FractionationDestinationItems[0].ToString();

            if (fractionationControl.PeakFractionationDestinationItems.Count > 0)
                fractionationControl.PeakFractionationDestination = fractionationControl.PeakFractionationDestinationItems[0].ToString();

            fractionationControl.IgnoreEvents = ignoreEvents;
        }


        /// <summary>
        /// The range comes from the primary collector for the given tube type, or from the
        /// secondary collector's fraction size; if neither is in use, the last range stays. The
        /// value is then clamped into the range and rounded to the box's decimals, so with 2
        /// decimals 1.006 becomes 1.01.
        /// </summary>
        public void UpdateFracVolumeLimit(string newTubeType)
        {
            // The primary collector range depends on the tube type, so it is read again whenever
            // the tube type changes.
            if (fractionationControl.CollectInPrimaryFrac)
            {
                // Key 0 fixes the tube type and key 1 the Volume option, which picks the range for
                // that combination.
                var parameterValues = new Dictionary<int, string>
                                      {
                                          {0, newTubeType},
                                          {1, "Volume"}
                                      };
                Handler.SetRangeFromPhaseMethod(PhaseBlocks.FractionationBlocksForSampleApplicationFrac1.ToString(), "Frac volume (Sample Appl)", parameterValues, fractionationControl.FixedFractionationVolumeInputBox);
            }
            else if (fractionationControl.CollectInSecondaryFrac)
            {
                Handler.SetRange("Fractionation frac 2", "Fraction size", fractionationControl.FixedFractionationVolumeInputBox);
            }

	        // Example: with a range of 1 to 10, a volume of 12 becomes 10 and a volume of 0.5
	        // becomes 1.
	        if (fractionationControl.FixedFractionationVolumeInputBox.FloatValue > fractionationControl.FixedFractionationVolumeInputBox.MaxValue)
	            fractionationControl.FixedFractionationVolumeInputBox.FloatValue = fractionationControl.FixedFractionationVolumeInputBox.MaxValue;
	        if (fractionationControl.FixedFractionationVolumeInputBox.FloatValue < fractionationControl.FixedFractionationVolumeInputBox.MinValue)
	            fractionationControl.FixedFractionationVolumeInputBox.FloatValue = fractionationControl.FixedFractionationVolumeInputBox.MinValue;

	        // Math.Round on a decimal rounds midpoints to even, so with 2 decimals 1.005 becomes
	        // 1.00 and 1.015 becomes 1.02.
	        fractionationControl.FixedFractionationVolumeInputBox.FloatValue = (float)Math.Round((decimal)fractionationControl.FixedFractionationVolumeInputBox.FloatValue, fractionationControl.FixedFractionationVolumeInputBox.Decimals);
        }

        /// <summary>
        /// Same steps as UpdateFracVolumeLimit, applied to the peak fractionation volume box and
        /// its own method variable.
        /// </summary>
        public void UpdatePeakVolumeLimit(string newTubeType)
        {
            if (fractionationControl.CollectInPrimaryFrac)
            {
                var parameterValues = new Dictionary<int, string>
                {
                    { 0, newTubeType },
					{ 1, "Volume" }
                };
				Handler.SetRangeFromPhaseMethod( PhaseBlocks.FractionationBlocksForSampleApplicationFrac1.ToString(), "Peak frac volume (Sample Appl)", parameterValues, fractionationControl.MaxPeakFractionationVolumeInputBox);
            }
            else if (fractionationControl.CollectInSecondaryFrac)
            {
                Handler.SetRange("Fractionation frac 2", "Fraction size", fractionationControl.MaxPeakFractionationVolumeInputBox);
            }

            // The peak volume is clamped into the range just set, then rounded to the box's
            // decimals.
            if (fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue > fractionationControl.MaxPeakFractionationVolumeInputBox.MaxValue)
                fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue = fractionationControl.MaxPeakFractionationVolumeInputBox.MaxValue;
            if (fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue < fractionationControl.MaxPeakFractionationVolumeInputBox.MinValue)
                fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue = fractionationControl.MaxPeakFractionationVolumeInputBox.MinValue;

            fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue = (float)Math.Round((decimal)fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue, fractionationControl.MaxPeakFractionationVolumeInputBox.Decimals);
        }

        /// <summary>
        /// Both volume boxes use the outlet valve's fraction size range and are clamped into it.
        /// </summary>
        public void SetOutletVolumeLimit()
        {
            // Both boxes get the same range, taken from the fraction size per outlet of the outlet
            // valve instruction.
            Handler.SetRange("Fractionation in outlet valve", "Fraction size / outlet", fractionationControl.FixedFractionationVolumeInputBox);
            Handler.SetRange("Fractionation in outlet valve", "Fraction size / outlet", fractionationControl.MaxPeakFractionationVolumeInputBox);

            if (fractionationControl.FixedFractionationVolumeInputBox.FloatValue > fractionationControl.FixedFractionationVolumeInputBox.MaxValue)
                fractionationControl.FixedFractionationVolumeInputBox.FloatValue = fractionationControl.FixedFractionationVolumeInputBox.MaxValue;
            if (fractionationControl.FixedFractionationVolumeInputBox.FloatValue < fractionationControl.FixedFractionationVolumeInputBox.MinValue)
                fractionationControl.FixedFractionationVolumeInputBox.FloatValue = fractionationControl.FixedFractionationVolumeInputBox.MinValue;

            if (fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue > fractionationControl.MaxPeakFractionationVolumeInputBox.MaxValue)
                fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue = fractionationControl.FixedFractionationVolumeInputBox.MaxValue;
            if (fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue < fractionationControl.MaxPeakFractionationVolumeInputBox.MinValue)
                fractionationControl.MaxPeakFractionationVolumeInputBox.FloatValue = fractionationControl.FixedFractionationVolumeInputBox.MinValue;
        }

        /// <summary>
        /// Lets the fractionation control read the dirty flag that it cannot set directly.
        /// </summary>
        bool IFractionationControlCallback.GetDirtyFlag()
        {
            return IsDirty;
        }

        /// <summary>
        /// The same outlet valve range is used whatever the fractionation mode.
        /// </summary>
        void IFractionationControlCallback.UpdateMaxNoOfFractions(bool isOutletFractionation)
        {
            Handler.SetRange("Fractionation in outlet valve", "Max no of fractions", fractionationControl.MaxFractionsInputBox);
        }

        /// <summary>
        /// Exposes the handler to the fractionation control for range and variable calls.
        /// </summary>
        PhasePropertyControlHandler IFractionationControlCallback.Handler
        {
            get { return Handler; }
        }

        #region To set limit for Eluted>Volume section on value change of PeakFractionationSignal dropdown.

        /// <summary>
        /// Set stepsize and Min and Max values on change of selection of DECTECTORTYPE in Peak fractionation SOURCE parameter
        /// </summary>
        /// <param name="selectedSignal">Selected DECTECTORTYPE</param>
        public void UpdatePeakFracParameterLimitsAndUnits(string selectedSignal)
        {
			// Without a primary fraction collector there are no peak parameters to limit, and the
			// signal is ignored.
			if ( !this.SampleApplicationHandler.hasFracPrimary)
				return;

			// Key 0 fixes the signal source, so each limit below is read for that detector.
			var parameterValues = new Dictionary<int, string> { {0, selectedSignal } };	

            // The minimum peak width range is set on both the value box and the default box, so
            // the two cannot disagree.
            Handler.SetRangeFromPhaseMethod(PhaseBlocks.FractionationBlocksForSampleApplicationFrac1.ToString(), "Peak frac min peak width (Sample Appl)", parameterValues, fractionationControl.PeakFractionationMinPeakWidthInputBox);
            Handler.SetRangeFromPhaseMethod(PhaseBlocks.FractionationBlocksForSampleApplicationFrac1.ToString(), "Peak frac min peak width (Sample Appl)", parameterValues, fractionationControl.PeakFractionationMinPeakWidthDefaultInputBox);

            Handler.SetRangeFromPhaseMethod(PhaseBlocks.FractionationBlocksForSampleApplicationFrac1.ToString(), "Peak frac start level (Sample Appl)", parameterValues, fractionationControl.PeakFractionationStartLevelInputBox);
            Handler.SetRangeFromPhaseMethod(PhaseBlocks.FractionationBlocksForSampleApplicationFrac1.ToString(), "Peak frac end level (Sample Appl)", parameterValues, fractionationControl.PeakFractionationEndLevelInputBox);

            Handler.SetRangeFromPhaseMethod(PhaseBlocks.FractionationBlocksForSampleApplicationFrac1.ToString(), "Peak frac start slope (Sample Appl)", parameterValues, fractionationControl.PeakFractionationStartSlopeInputBox);
            Handler.SetRangeFromPhaseMethod(PhaseBlocks.FractionationBlocksForSampleApplicationFrac1.ToString(), "Peak frac end slope (Sample Appl)", parameterValues, fractionationControl.PeakFractionationEndSlopeInputBox);

            // The units come from the method for the selected signal and replace the unit texts
            // set in InitializeComponent.
            fractionationControl.PeakFractionationStartLevelUnit = Handler.PhaseAPI.GetMethodParameterUnit(PhaseBlocks.FractionationBlocksForSampleApplicationFrac1.ToString(), Handler.PhaseBlockName, "Peak frac start level (Sample Appl)", parameterValues);
            fractionationControl.PeakFractionationEndLevelUnit = Handler.PhaseAPI.GetMethodParameterUnit(PhaseBlocks.FractionationBlocksForSampleApplicationFrac1.ToString(), Handler.PhaseBlockName, "Peak frac end level (Sample Appl)", parameterValues);
            fractionationControl.PeakFractionationStartSlopeUnit = Handler.PhaseAPI.GetMethodParameterUnit(PhaseBlocks.FractionationBlocksForSampleApplicationFrac1.ToString(), Handler.PhaseBlockName, "Peak frac start slope (Sample Appl)", parameterValues);
            fractionationControl.PeakFractionationEndSlopeUnit = Handler.PhaseAPI.GetMethodParameterUnit(PhaseBlocks.FractionationBlocksForSampleApplicationFrac1.ToString(), Handler.PhaseBlockName, "Peak frac end slope (Sample Appl)", parameterValues);
        }

        #endregion

        /// <summary>
        /// Only the pump injection button has a handler; since both buttons are in one group,
        /// switching either way raises this event. The prepare panel is enabled for pump injection,
        /// or for loop filling with the sample pump (index 1). Flow limits switch between the
        /// sample flow and system flow ranges.
        /// </summary>
        private void radDirectLoading_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

            try
            {
	            // Layout is suspended while panels are shown and hidden, so they are arranged once
	            // when ResumeLayout runs.
	            this.SuspendLayout();
                this.pnlDirectLoading.Visible = this.radDirectLoading.Checked;
                this.pnlLoopFilling.Visible = this.radLoopFilling.Checked;
                this.pnlInletsForLoopFilling.Visible = this.radLoopFilling.Checked;
				// Example: loop filling with manual load (index 0) disables the panel, loop
				// filling with the sample pump (index 1) enables it, and pump injection enables
				// it.
				this.pnlPrepareSamplePump.Enabled    = this.radDirectLoading.Checked || this.cboFillLoopUsing.SelectedIndex.Equals(1);
                this.AdjustAvailabilityWashAndWashAfter();

                // Pump injection switches the flow box to the sample flow range, and loop filling
                // switches it back to the system flow range.
                this.SetFlowFieldLimits( this.radDirectLoading.Checked );

                this.IsDirty = true;
                // The phase is redefined at once, because the injection technique changes which
                // instructions the method uses.
                this.DefineMethodPhase( false );
                this.ResumeLayout();

            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// The panels are placed at 16,16 at run time; the designer places the loop filling panel
        /// lower so it can be edited there.
        /// </summary>
        private void SampleApplicationPropertyControl_Load(object sender, EventArgs e)
        {
            // Set left and top to 16 for loop filling and direct loading panels
            this.pnlLoopFilling.Left = 16;
            this.pnlLoopFilling.Top = 16;

            this.pnlDirectLoading.Left = 16;
            this.pnlDirectLoading.Top = 16;
        }

        /// <summary>
        /// Switching between the two injection buttons raises this handler and
        /// radInjectFixedVolume_CheckedChanged, so the enable pass and the default volume run for
        /// both.
        /// </summary>
        private void radInjectAllSample_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

            try
            {
                this.EnableDisableDirectLoadingVolumeRads();
				// The default finalize volume replaces whatever was entered, so the box matches
				// the newly chosen injection mode.
				this.AdjustFinalizationVolume();
                this.IsDirty = true;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        private void radInjectFixedVolume_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

            try
            {
                this.EnableDisableDirectLoadingVolumeRads();
				this.AdjustFinalizationVolume();
                IsDirty = true;
                // Only this one of the two injection handlers redefines the method phase.
                this.DefineMethodPhase( false );
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        private void cboFillLoopUsing_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

            try
            {
                // The fill technique changes which inputs are used and whether the prepare panel
                // is enabled.
                this.EnableDisableInLoopInjection();
                IsDirty = true;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        private void cboLoopType_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

            try
            {
                this.EnableDisableInLoopInjection();
                IsDirty = true;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Index 0 of the loop type is the capillary loop, which uses the empty volume; any
        /// superloop uses the sample volume. Index 0 of the fill technique is manual load, which
        /// uses neither the sample inlet nor the fill volume.
        /// </summary>
        private void EnableDisableInLoopInjection()
        {
            // Only one of the two volumes is editable at a time: the empty volume for the
            // capillary loop and the sample volume for a superloop.
            if (this.cboLoopType.SelectedIndex == 0) // Capillary loop
            {
                this.lblEmptyLoopWith.Enabled = true;
                this.txtEmptyLoopWith.Enabled = true;
                this.lblEmptyLoopWithUnit.Enabled = true;

                this.lblSampleVolumeForSuperloop.Enabled = false;
                this.txtSampleVolumeForSuperloop.Enabled = false;
                this.lblSampleVolumeForSuperloopUnit.Enabled = false;
            }
            else
            {
                this.lblEmptyLoopWith.Enabled = false;
                this.txtEmptyLoopWith.Enabled = false;
                this.lblEmptyLoopWithUnit.Enabled = false;

                this.lblSampleVolumeForSuperloop.Enabled = true;
                this.txtSampleVolumeForSuperloop.Enabled = true;
                this.lblSampleVolumeForSuperloopUnit.Enabled = true;
            }

            // Manual load needs neither a sample inlet nor a fill volume, so both are disabled.
            if (this.cboFillLoopUsing.SelectedIndex == 0) // Manual load
            {
                this.lblSampleInletLoopFilling.Enabled = false;
                this.cboSampleInletLoopFilling.Enabled = false;

                this.lblFillLoopWith.Enabled = false;
                this.txtFillLoopWith.Enabled = false;
                this.lblFillLoopWithUnit.Enabled = false;

				// With manual loading the prepare panel is enabled only for pump injection, so it
				// follows the same rule as in radDirectLoading_CheckedChanged.
				this.pnlPrepareSamplePump.Enabled = this.radDirectLoading.Checked;
            }
            else // Sample pump
            {
                this.lblSampleInletLoopFilling.Enabled = true;
                this.cboSampleInletLoopFilling.Enabled = true;

                this.lblFillLoopWith.Enabled = true;
                this.txtFillLoopWith.Enabled = true;
                this.lblFillLoopWithUnit.Enabled = true;

				// Filling with the sample pump needs the pump prepared whatever the injection
				// mode, so the panel is enabled.
				this.pnlPrepareSamplePump.Enabled = true;
			}
        }

        private void chkSameFlowRateAsMain_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

            try
            {
                // The wait cursor is restored only when no exception is thrown, since the reset is
                // not in a finally block.
                Cursor currCursor = Cursor.Current;
                Cursor.Current = Cursors.WaitCursor;

                // The box is read only while it follows the method; the stored value is kept and
                // reappears when the box is unchecked.
                txtFlowRate.ReadOnly = this.chkSameFlowRateAsMain.Checked;
                if ( this.chkSameFlowRateAsMain.Checked )
                {
                    this.UpdateGUIwithMainFlowRate();
                }

                // The tooltip that explains why the box cannot be edited is active only while it
                // is read only.
                this.ttFlowRate.Active = this.chkSameFlowRateAsMain.Checked;

                IsDirty = true;
                // The phase is redefined, because the sample flow variable depends on whether the
                // main flow rate is used.
                this.DefineMethodPhase( false );

                Cursor.Current = currCursor;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        private void chkSameInletsAsMain_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

            try
            {
                Cursor currCursor = Cursor.Current;
                Cursor.Current = Cursors.WaitCursor;

                // UpdateInlets sets the read only state and copies the main inlets when the box is
                // checked.
                this.UpdateInlets();

                IsDirty = true;
                Cursor.Current = currCursor;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// The inlet boxes are read only while the method's inlets are used, and the tooltip
        /// explaining this is active only then. Buffer preparation overrides both: the boxes become
        /// writable but disabled, and the main inlets are not copied.
        /// </summary>
        private void UpdateInlets()
        {
            // The read only state is set first; the buffer preparation branch below can override
            // it.
            cboInletA.ReadOnly = this.chkSameInletsAsMain.Checked;
            cboInletB.ReadOnly = this.chkSameInletsAsMain.Checked;

            this.ttInlets.Active = this.chkSameInletsAsMain.Checked;

            // If Buffer Prep, always allow individual settings
            if (mIsBufferPrep)
            {
                cboInletA.ReadOnly = false;
                cboInletB.ReadOnly = false;

                chkSameInletsAsMain.Enabled = false;
                cboInletA.Enabled = false;
                cboInletB.Enabled = false;
            }


            if (this.chkSameInletsAsMain.Checked && !mIsBufferPrep)
            {
                UpdateGUIwithMainInlets();
            }
        }

        private void chkInterruptSampleApplicationAtUVlevel_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

            try
            {
                this.EnableDisableInterruptAtUV();
                IsDirty = true;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// The UV level box, its unit and its range label follow the interrupt check box.
        /// </summary>
        private void EnableDisableInterruptAtUV()
        {
            this.txtInterruptSampleApplicationAtUVlevel.Enabled = this.chkInterruptSampleApplicationAtUVlevel.Checked;

            this.lblInterruptSampleApplicationAtUVlevelUnit.Enabled = this.chkInterruptSampleApplicationAtUVlevel.Checked;

            this.lblInterruptSampleApplicationAtUVRange.Enabled = this.chkInterruptSampleApplicationAtUVlevel.Checked;
        }

        private void txtFlowRate_Validated(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

            try
            {
				// The method always stores volumetric flow, so a linear flow entry is converted
				// before it is stored, while the readable text stays as typed.
				var valueToStoreInMethod = this.txtFlowRate.FloatValue;
				
				// Example: with linear flow shown, the typed value goes through
				// GetFlowFromLinearFlow, and the method stores the converted volumetric value with
				// the typed text as its readable form.
				if ( this.UseLinearFlow )
				{
					valueToStoreInMethod = this.Handler.PhaseAPI.GetFlowFromLinearFlow( this.txtFlowRate.FloatValue );
                }

                if ( this.SampleApplicationHandler.HasVariable( "Flow rate (Sample Appl)" ) )
                {
					// With pump injection the sample application variable is left unchanged and
					// only the sample pump variable is updated.
					if ( !this.PropertyData.DirectLoading )
					{
						this.Handler.UpdateVariableDefaultValue("Flow rate (Sample Appl)", valueToStoreInMethod, this.txtFlowRate.Text);
					}
                }

				// The sample pump variable is updated in both injection modes when it exists.
				if ( this.SampleApplicationHandler.HasVariable( "Flow rate (sample pump)" ) )
				{
					this.Handler.UpdateVariableDefaultValue( "Flow rate (sample pump)", valueToStoreInMethod, this.txtFlowRate.Text );
				}

                // One call applies the updates queued for both variables.
                this.Handler.UpdateMethodWithQueuedActions();
                IsDirty = true;
                // Other views are told that the flow rate has changed.
                Handler.PhaseAPI.RaiseGradientChanged(this);
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Only marks the control dirty; the selected inlet reaches PropertyData in
        /// UpdateDataProperties.
        /// </summary>
        private void cboSampleInletDirectLoading_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

            try
            {
                IsDirty = true;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        private void chkMaximumVolumeForInjectAll_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

            try
            {
                // The enable pass runs first, so the volume box is enabled or disabled before the
                // phase is redefined.
                this.EnableDisableDirectLoadingVolumeRads();
                IsDirty = true;
                this.DefineMethodPhase( false );
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Like the other volume handlers, this writes the method variable and then raises the
        /// gradient change so dependent views redraw.
        /// </summary>
        private void txtMaximumVolumeForInjectAll_Validated(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

            try
            {
                // The box value is written as the default of the Max sample volume variable and
                // applied at once.
                Handler.UpdateVariableDefaultValue("Max sample volume", this.txtMaximumVolumeForInjectAll.FloatValue);
                Handler.UpdateMethodWithQueuedActions();
                IsDirty = true;
                Handler.PhaseAPI.RaiseGradientChanged(this);
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        private void txtFixedSampleVolume_Validated(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

            try
            {
                // The fixed volume is written as the default of the Sample volume variable and
                // applied at once.
                Handler.UpdateVariableDefaultValue("Sample volume", this.txtFixedSampleVolume.FloatValue);
                Handler.UpdateMethodWithQueuedActions();
                IsDirty = true;
                Handler.PhaseAPI.RaiseGradientChanged(this);
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Only marks the control dirty; the loop filling inlet is stored in UpdateDataProperties.
        /// </summary>
        private void cboSampleInletLoopFilling_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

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
        /// The fill volume has no method variable of its own here; it is stored only through
        /// UpdateDataProperties.
        /// </summary>
        private void txtFillLoopWith_Validated(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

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
        /// Inlet changes mark the control dirty; the texts are stored in UpdateDataProperties.
        /// </summary>
        private void cboInletA_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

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
                return;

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
        /// The fill flag is stored in UpdateDataProperties; here the control is only marked dirty.
        /// </summary>
        private void chkFillSystem_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

            try
            {
                IsDirty = true;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        private void txtPercentB_Validated(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

            try
            {
                // %B is written as the default of the Percent B (Sample Appl) variable and applied
                // at once.
                Handler.UpdateVariableDefaultValue("Percent B (Sample Appl)", this.txtPercentB.FloatValue);
                Handler.UpdateMethodWithQueuedActions();
                IsDirty = true;
                Handler.PhaseAPI.RaiseGradientChanged(this);
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

		/// <summary>
		/// Showing or hiding the direct loading panel refreshes its controls even while events are
		/// ignored, because the finalization rules depend on the panel being visible.
		/// </summary>
		private void pnlDirectLoading_VisibleChanged(object sender, EventArgs e)
		{
			this.EnableDisableDirectLoadingVolumeRads();
		}

		private void chkPrimeSampleInlet_CheckedChanged(object sender, EventArgs e)
		{
			if (IgnoreEvents)
				return;

			try
			{
				this.EnableDisablePrimeVolume();
				// Priming affects whether finalization is offered with a fixed volume, so the
				// finalize controls are refreshed as well.
				this.AdjustAvailabilitySampleFinalizationControls();
				IsDirty = true;
			}
			catch (Exception ex)
			{
				Handler.HandleException( ex );
			}
		}

        private void chkWashSamplePump_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
                return;

            try
            {
                // Only the note depends on this check box, so only the note is refreshed.
                AdjustAvailabilityWashNote();
                IsDirty = true;
            }
            catch (Exception ex)
            {
                Handler.HandleException(ex);
            }
        }

        private void chkWashSamplePumpAfter_CheckedChanged(object sender, EventArgs e)
		{
			if (IgnoreEvents)
				return;

			try
			{
				AdjustAvailabilityWashNote();
				IsDirty = true;
			}
			catch (Exception ex)
			{
				Handler.HandleException( ex );
			}
		}

		/// <summary>
		/// The loop position index is stored in UpdateDataProperties; here the control is only
		/// marked dirty.
		/// </summary>
		private void cboLoopPosition_SelectedIndexChanged(object sender, EventArgs e)
		{
			if (IgnoreEvents)
				return;

			try
			{
				IsDirty = true;
			}
			catch (Exception ex)
			{
				Handler.HandleException( ex );
			}
		}

		private void chkFinalizeSampleInjection_CheckedChanged(object sender, EventArgs e)
		{
			if (IgnoreEvents)
				return;

			try
			{
				// The finalize volume box follows the check box before the phase is redefined.
				this.AdjustAvailabilitySampleFinalizationControls();
				IsDirty = true;
				this.DefineMethodPhase( false );
			}
			catch (Exception ex)
			{
				Handler.HandleException( ex );
			}
		}

		private void txtFinalizeVolume_Validated(object sender, EventArgs e)
		{
			if (IgnoreEvents)
				return;

			try
			{
				// The finalize volume is written as the default of the Finalize injection volume
				// variable and applied at once.
				Handler.UpdateVariableDefaultValue("Finalize injection volume", this.txtFinalizeVolume.FloatValue);
				Handler.UpdateMethodWithQueuedActions();
				IsDirty = true;
				this.Handler.PhaseAPI.RaiseGradientChanged(this);
			}
			catch (Exception ex)
			{
				Handler.HandleException(ex);
			}
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		/// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
		protected override void Dispose( bool disposing )
		{
			// components holds the two tooltips created in InitializeComponent, so they are
			// disposed here along with the control.
			if( disposing && this.components != null )
			{
				this.components.Dispose();
			}
			base.Dispose( disposing );
		}

        #region Component Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
			this.components = new System.ComponentModel.Container();
			this.pnlDirectLoading = new CydaTra.UNICORN.API.GUI.DoubleBufferedPanel();
			this.pnlFinalizeSampleInjection = new System.Windows.Forms.Panel();
			this.chkFinalizeSampleInjection = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
			this.txtFinalizeVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
			this.lblFinalizeVolumeUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblNoteForChaseSample = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblFixedSampleVolumeRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblFixedSampleVolumeUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblMaximumVolumeForInjectAllRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblMaximumVolumeForInjectAllUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.txtMaximumVolumeForInjectAll = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
			this.chkMaximumVolumeForInjectAll = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
			this.txtFixedSampleVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
			this.radInjectFixedVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton();
			this.radInjectAllSample = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton();
			this.cboSampleInletDirectLoading = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
			this.lblSampleInlet = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.pnlLoopFilling = new CydaTra.UNICORN.API.GUI.DoubleBufferedPanel();
			this.cboLoopPosition = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
			this.lblLoopPosition = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblSampleVolumeForSuperloopRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblSampleVolumeForSuperloopUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblEmptyLoopWithRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblEmptyLoopWithUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblFillLoopWithRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblFillLoopWithUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.txtSampleVolumeForSuperloop = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
			this.lblSampleVolumeForSuperloop = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.txtEmptyLoopWith = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
			this.lblEmptyLoopWith = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.txtFillLoopWith = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
			this.lblFillLoopWith = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.cboSampleInletLoopFilling = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
			this.lblSampleInletLoopFilling = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.cboFillLoopUsing = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
			this.lblFillLoopUsing = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.cboLoopType = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
			this.lblLoopType = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.pnlPrepareSamplePump = new System.Windows.Forms.Panel();
			this.lblChkWashSamplePumpAfter = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.txtPrimeSampleInlet = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
			this.lblNoteForWashBuffer = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.chkWashSamplePumpAfter = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
			this.chkPrimeSampleInlet = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
			this.lblPrimeSampleInletUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.chkWashSamplePump = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
			this.ttFlowRate = new System.Windows.Forms.ToolTip(this.components);
			this.txtFlowRate = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
			this.ttInlets = new System.Windows.Forms.ToolTip(this.components);
			this.cboInletB = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
			this.cboInletA = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
			this.pnlApplicationTechniqueProperties = new System.Windows.Forms.Panel();
			this.pnlInletsForLoopFilling = new System.Windows.Forms.Panel();
			this.chkSameInletsAsMain = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
			this.lblPercentBRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblInletA = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblInletB = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.chkFillSystem = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
			this.txtPercentB = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
			this.lblPercentBUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblSparator2 = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraSeparatorLabel();
			this.lblHeaderInjection = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblSeparator1 = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraSeparatorLabel();
			this.lblHeaderFlowRate = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblInterruptSampleApplicationAtUVRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.lblFlowRateRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.fractionationControl = new CydaTra.UNICORN.HIC.PhaseProperties.Fractionation.FractionationControl();
			this.lblInterruptSampleApplicationAtUVlevelUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.txtInterruptSampleApplicationAtUVlevel = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
			this.chkInterruptSampleApplicationAtUVlevel = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
			this.radLoopFilling = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton();
			this.radDirectLoading = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton();
			this.lblFlowRateUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
			this.chkSameFlowRateAsMain = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
			this.pnlDirectLoading.SuspendLayout();
			this.pnlFinalizeSampleInjection.SuspendLayout();
			this.pnlLoopFilling.SuspendLayout();
			this.pnlPrepareSamplePump.SuspendLayout();
			this.pnlApplicationTechniqueProperties.SuspendLayout();
			this.pnlInletsForLoopFilling.SuspendLayout();
			this.SuspendLayout();
			// 
			// pnlDirectLoading
			// 
			this.pnlDirectLoading.Controls.Add(this.pnlFinalizeSampleInjection);
			this.pnlDirectLoading.Controls.Add(this.lblFixedSampleVolumeRange);
			this.pnlDirectLoading.Controls.Add(this.lblFixedSampleVolumeUnit);
			this.pnlDirectLoading.Controls.Add(this.lblMaximumVolumeForInjectAllRange);
			this.pnlDirectLoading.Controls.Add(this.lblMaximumVolumeForInjectAllUnit);
			this.pnlDirectLoading.Controls.Add(this.txtMaximumVolumeForInjectAll);
			this.pnlDirectLoading.Controls.Add(this.chkMaximumVolumeForInjectAll);
			this.pnlDirectLoading.Controls.Add(this.txtFixedSampleVolume);
			this.pnlDirectLoading.Controls.Add(this.radInjectFixedVolume);
			this.pnlDirectLoading.Controls.Add(this.radInjectAllSample);
			this.pnlDirectLoading.Controls.Add(this.cboSampleInletDirectLoading);
			this.pnlDirectLoading.Controls.Add(this.lblSampleInlet);
			this.pnlDirectLoading.Location = new System.Drawing.Point(16, 16);
			this.pnlDirectLoading.Name = "pnlDirectLoading";
			this.pnlDirectLoading.Size = new System.Drawing.Size(303, 195);
			this.pnlDirectLoading.TabIndex = 0;
			this.pnlDirectLoading.VisibleChanged += new System.EventHandler(this.pnlDirectLoading_VisibleChanged);
			// 
			// pnlFinalizeSampleInjection
			// 
			this.pnlFinalizeSampleInjection.Controls.Add(this.chkFinalizeSampleInjection);
			this.pnlFinalizeSampleInjection.Controls.Add(this.txtFinalizeVolume);
			this.pnlFinalizeSampleInjection.Controls.Add(this.lblFinalizeVolumeUnit);
			this.pnlFinalizeSampleInjection.Controls.Add(this.lblNoteForChaseSample);
			this.pnlFinalizeSampleInjection.Location = new System.Drawing.Point(0, 127);
			this.pnlFinalizeSampleInjection.Name = "pnlFinalizeSampleInjection";
			this.pnlFinalizeSampleInjection.Size = new System.Drawing.Size(303, 68);
			this.pnlFinalizeSampleInjection.TabIndex = 11;
			// 
			// chkFinalizeSampleInjection
			// 
			this.chkFinalizeSampleInjection.AutoSize = true;
			this.chkFinalizeSampleInjection.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.chkFinalizeSampleInjection.Location = new System.Drawing.Point(0, 3);
			this.chkFinalizeSampleInjection.Name = "chkFinalizeSampleInjection";
			this.chkFinalizeSampleInjection.Size = new System.Drawing.Size(167, 21);
			this.chkFinalizeSampleInjection.TabIndex = 0;
			this.chkFinalizeSampleInjection.Text = "Finalize Sample Injection";
			this.chkFinalizeSampleInjection.UseVisualStyleBackColor = true;
			this.chkFinalizeSampleInjection.CheckedChanged += new System.EventHandler(this.chkFinalizeSampleInjection_CheckedChanged);
			// 
			// txtFinalizeVolume
			// 
			this.txtFinalizeVolume.AcceptsReturn = true;
			this.txtFinalizeVolume.AllowedCharacters = "0123456789-+.";
			this.txtFinalizeVolume.AllowNull = true;
			this.txtFinalizeVolume.CausesValidation = false;
			this.txtFinalizeVolume.Decimals = 2;
			this.txtFinalizeVolume.DefaultValue = 0F;
			this.txtFinalizeVolume.DisableAcceptButtonOnEdit = false;
			this.txtFinalizeVolume.FloatValue = 0F;
			this.txtFinalizeVolume.ForceRange = false;
			this.txtFinalizeVolume.InvertAllowedCharacters = false;
			this.txtFinalizeVolume.IsDirty = false;
			this.txtFinalizeVolume.Location = new System.Drawing.Point(191, 0);
			this.txtFinalizeVolume.MaxLength = 32767;
			this.txtFinalizeVolume.MaxValue = 340282350000000000000000000000000000000F;
			this.txtFinalizeVolume.MinLength = 1;
			this.txtFinalizeVolume.MinValue = -340282350000000000000000000000000000000F;
			this.txtFinalizeVolume.Name = "txtFinalizeVolume";
			this.txtFinalizeVolume.Padding = new System.Windows.Forms.Padding(1);
			this.txtFinalizeVolume.ParameterName = "Finalize sample injection volume";
			this.txtFinalizeVolume.ReadOnly = false;
			this.txtFinalizeVolume.Size = new System.Drawing.Size(56, 26);
			this.txtFinalizeVolume.SuppressTooltipDisplay = false;
			this.txtFinalizeVolume.TabIndex = 1;
			this.txtFinalizeVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			this.txtFinalizeVolume.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000" +
    "000000000000,0\nDecimals: 2";
			this.txtFinalizeVolume.Value = 0F;
			this.txtFinalizeVolume.Validated += new System.EventHandler(this.txtFinalizeVolume_Validated);
			// 
			// lblFinalizeVolumeUnit
			// 
			this.lblFinalizeVolumeUnit.AutoSize = true;
			this.lblFinalizeVolumeUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
			this.lblFinalizeVolumeUnit.Location = new System.Drawing.Point(251, 7);
			this.lblFinalizeVolumeUnit.Name = "lblFinalizeVolumeUnit";
			this.lblFinalizeVolumeUnit.Size = new System.Drawing.Size(19, 13);
			this.lblFinalizeVolumeUnit.TabIndex = 2;
			this.lblFinalizeVolumeUnit.Text = "ml";
			// 
			// lblNoteForChaseSample
			// 
			this.lblNoteForChaseSample.Location = new System.Drawing.Point(-2, 34);
			this.lblNoteForChaseSample.Name = "lblNoteForChaseSample";
			this.lblNoteForChaseSample.Size = new System.Drawing.Size(302, 34);
			this.lblNoteForChaseSample.TabIndex = 3;
			this.lblNoteForChaseSample.Text = "Note! Buffer inlet will be used to finalize sample injection and to remove air fro" +
    "m the sample pump";
			// 
			// lblFixedSampleVolumeRange
			// 
			this.lblFixedSampleVolumeRange.AutoSize = true;
			this.lblFixedSampleVolumeRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
			this.lblFixedSampleVolumeRange.Location = new System.Drawing.Point(276, 41);
			this.lblFixedSampleVolumeRange.Name = "lblFixedSampleVolumeRange";
			this.lblFixedSampleVolumeRange.Size = new System.Drawing.Size(27, 13);
			this.lblFixedSampleVolumeRange.TabIndex = 6;
			this.lblFixedSampleVolumeRange.Text = "(x-x)";
			this.lblFixedSampleVolumeRange.Visible = false;
			// 
			// lblFixedSampleVolumeUnit
			// 
			this.lblFixedSampleVolumeUnit.AutoSize = true;
			this.lblFixedSampleVolumeUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
			this.lblFixedSampleVolumeUnit.Location = new System.Drawing.Point(251, 41);
			this.lblFixedSampleVolumeUnit.Name = "lblFixedSampleVolumeUnit";
			this.lblFixedSampleVolumeUnit.Size = new System.Drawing.Size(19, 13);
			this.lblFixedSampleVolumeUnit.TabIndex = 5;
			this.lblFixedSampleVolumeUnit.Text = "ml";
			// 
			// lblMaximumVolumeForInjectAllRange
			// 
			this.lblMaximumVolumeForInjectAllRange.AutoSize = true;
			this.lblMaximumVolumeForInjectAllRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
			this.lblMaximumVolumeForInjectAllRange.Location = new System.Drawing.Point(276, 98);
			this.lblMaximumVolumeForInjectAllRange.Name = "lblMaximumVolumeForInjectAllRange";
			this.lblMaximumVolumeForInjectAllRange.Size = new System.Drawing.Size(27, 13);
			this.lblMaximumVolumeForInjectAllRange.TabIndex = 10;
			this.lblMaximumVolumeForInjectAllRange.Text = "(x-x)";
			this.lblMaximumVolumeForInjectAllRange.Visible = false;
			// 
			// lblMaximumVolumeForInjectAllUnit
			// 
			this.lblMaximumVolumeForInjectAllUnit.AutoSize = true;
			this.lblMaximumVolumeForInjectAllUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
			this.lblMaximumVolumeForInjectAllUnit.Location = new System.Drawing.Point(251, 98);
			this.lblMaximumVolumeForInjectAllUnit.Name = "lblMaximumVolumeForInjectAllUnit";
			this.lblMaximumVolumeForInjectAllUnit.Size = new System.Drawing.Size(19, 13);
			this.lblMaximumVolumeForInjectAllUnit.TabIndex = 9;
			this.lblMaximumVolumeForInjectAllUnit.Text = "ml";
			// 
			// txtMaximumVolumeForInjectAll
			// 
			this.txtMaximumVolumeForInjectAll.AcceptsReturn = true;
			this.txtMaximumVolumeForInjectAll.AllowedCharacters = "0123456789-+.";
			this.txtMaximumVolumeForInjectAll.AllowNull = true;
			this.txtMaximumVolumeForInjectAll.CausesValidation = false;
			this.txtMaximumVolumeForInjectAll.Decimals = 2;
			this.txtMaximumVolumeForInjectAll.DefaultValue = 0F;
			this.txtMaximumVolumeForInjectAll.DisableAcceptButtonOnEdit = false;
			this.txtMaximumVolumeForInjectAll.FloatValue = 0F;
			this.txtMaximumVolumeForInjectAll.ForceRange = false;
			this.txtMaximumVolumeForInjectAll.InvertAllowedCharacters = false;
			this.txtMaximumVolumeForInjectAll.IsDirty = false;
			this.txtMaximumVolumeForInjectAll.Location = new System.Drawing.Point(191, 93);
			this.txtMaximumVolumeForInjectAll.MaxLength = 32767;
			this.txtMaximumVolumeForInjectAll.MaxValue = 340282350000000000000000000000000000000F;
			this.txtMaximumVolumeForInjectAll.MinLength = 1;
			this.txtMaximumVolumeForInjectAll.MinValue = -340282350000000000000000000000000000000F;
			this.txtMaximumVolumeForInjectAll.Name = "txtMaximumVolumeForInjectAll";
			this.txtMaximumVolumeForInjectAll.Padding = new System.Windows.Forms.Padding(1);
			this.txtMaximumVolumeForInjectAll.ParameterName = "Maximum sample volume for \"Inject all sample...\"";
			this.txtMaximumVolumeForInjectAll.ReadOnly = false;
			this.txtMaximumVolumeForInjectAll.Size = new System.Drawing.Size(56, 26);
			this.txtMaximumVolumeForInjectAll.SuppressTooltipDisplay = false;
			this.txtMaximumVolumeForInjectAll.TabIndex = 8;
			this.txtMaximumVolumeForInjectAll.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			this.txtMaximumVolumeForInjectAll.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000" +
    "000000000000,0\nDecimals: 2";
			this.txtMaximumVolumeForInjectAll.Value = 0F;
			this.txtMaximumVolumeForInjectAll.Validated += new System.EventHandler(this.txtMaximumVolumeForInjectAll_Validated);
			// 
			// chkMaximumVolumeForInjectAll
			// 
			this.chkMaximumVolumeForInjectAll.AutoSize = true;
			this.chkMaximumVolumeForInjectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.chkMaximumVolumeForInjectAll.Location = new System.Drawing.Point(0, 96);
			this.chkMaximumVolumeForInjectAll.Name = "chkMaximumVolumeForInjectAll";
			this.chkMaximumVolumeForInjectAll.Size = new System.Drawing.Size(168, 21);
			this.chkMaximumVolumeForInjectAll.TabIndex = 7;
			this.chkMaximumVolumeForInjectAll.Text = "Set Maximum Volume to";
			this.chkMaximumVolumeForInjectAll.UseVisualStyleBackColor = true;
			this.chkMaximumVolumeForInjectAll.CheckedChanged += new System.EventHandler(this.chkMaximumVolumeForInjectAll_CheckedChanged);
			// 
			// txtFixedSampleVolume
			// 
			this.txtFixedSampleVolume.AcceptsReturn = true;
			this.txtFixedSampleVolume.AllowedCharacters = "0123456789-+.";
			this.txtFixedSampleVolume.AllowNull = true;
			this.txtFixedSampleVolume.CausesValidation = false;
			this.txtFixedSampleVolume.Decimals = 2;
			this.txtFixedSampleVolume.DefaultValue = 0F;
			this.txtFixedSampleVolume.DisableAcceptButtonOnEdit = false;
			this.txtFixedSampleVolume.FloatValue = 0F;
			this.txtFixedSampleVolume.ForceRange = false;
			this.txtFixedSampleVolume.InvertAllowedCharacters = false;
			this.txtFixedSampleVolume.IsDirty = false;
			this.txtFixedSampleVolume.Location = new System.Drawing.Point(191, 34);
			this.txtFixedSampleVolume.MaxLength = 32767;
			this.txtFixedSampleVolume.MaxValue = 340282350000000000000000000000000000000F;
			this.txtFixedSampleVolume.MinLength = 1;
			this.txtFixedSampleVolume.MinValue = -340282350000000000000000000000000000000F;
			this.txtFixedSampleVolume.Name = "txtFixedSampleVolume";
			this.txtFixedSampleVolume.Padding = new System.Windows.Forms.Padding(1);
			this.txtFixedSampleVolume.ParameterName = "Fixed sample volume";
			this.txtFixedSampleVolume.ReadOnly = false;
			this.txtFixedSampleVolume.Size = new System.Drawing.Size(56, 26);
			this.txtFixedSampleVolume.SuppressTooltipDisplay = false;
			this.txtFixedSampleVolume.TabIndex = 4;
			this.txtFixedSampleVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			this.txtFixedSampleVolume.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000" +
    "000000000000,0\nDecimals: 2";
			this.txtFixedSampleVolume.Value = 0F;
			this.txtFixedSampleVolume.Validated += new System.EventHandler(this.txtFixedSampleVolume_Validated);
			// 
			// radInjectFixedVolume
			// 
			this.radInjectFixedVolume.AutoSize = true;
			this.radInjectFixedVolume.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.radInjectFixedVolume.Location = new System.Drawing.Point(0, 37);
			this.radInjectFixedVolume.Name = "radInjectFixedVolume";
			this.radInjectFixedVolume.Size = new System.Drawing.Size(186, 21);
			this.radInjectFixedVolume.TabIndex = 2;
			this.radInjectFixedVolume.TabStop = true;
			this.radInjectFixedVolume.Text = "Inject Fixed Sample Volume";
			this.radInjectFixedVolume.UseVisualStyleBackColor = true;
			this.radInjectFixedVolume.CheckedChanged += new System.EventHandler(this.radInjectFixedVolume_CheckedChanged);
			// 
			// radInjectAllSample
			// 
			this.radInjectAllSample.AutoSize = true;
			this.radInjectAllSample.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.radInjectAllSample.Location = new System.Drawing.Point(0, 66);
			this.radInjectAllSample.Name = "radInjectAllSample";
			this.radInjectAllSample.Size = new System.Drawing.Size(222, 21);
			this.radInjectAllSample.TabIndex = 3;
			this.radInjectAllSample.TabStop = true;
			this.radInjectAllSample.Text = "Inject All Sample using Air Sensor";
			this.radInjectAllSample.UseVisualStyleBackColor = true;
			this.radInjectAllSample.CheckedChanged += new System.EventHandler(this.radInjectAllSample_CheckedChanged);
			// 
			// cboSampleInletDirectLoading
			// 
			this.cboSampleInletDirectLoading.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
			this.cboSampleInletDirectLoading.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboSampleInletDirectLoading.FormattingEnabled = true;
			this.cboSampleInletDirectLoading.Items.AddRange(new object[] {
            "S1",
            "S2",
            "S3",
            "S4",
            "S5"});
			this.cboSampleInletDirectLoading.Location = new System.Drawing.Point(83, 0);
			this.cboSampleInletDirectLoading.Name = "cboSampleInletDirectLoading";
			this.cboSampleInletDirectLoading.Size = new System.Drawing.Size(111, 26);
			this.cboSampleInletDirectLoading.TabIndex = 1;
			this.cboSampleInletDirectLoading.SelectedIndexChanged += new System.EventHandler(this.cboSampleInletDirectLoading_SelectedIndexChanged);
			// 
			// lblSampleInlet
			// 
			this.lblSampleInlet.AutoSize = true;
			this.lblSampleInlet.Location = new System.Drawing.Point(-2, 4);
			this.lblSampleInlet.Name = "lblSampleInlet";
			this.lblSampleInlet.Size = new System.Drawing.Size(79, 17);
			this.lblSampleInlet.TabIndex = 0;
			this.lblSampleInlet.Text = "Sample Inlet";
			// 
			// pnlLoopFilling
			// 
			this.pnlLoopFilling.Controls.Add(this.cboLoopPosition);
			this.pnlLoopFilling.Controls.Add(this.lblLoopPosition);
			this.pnlLoopFilling.Controls.Add(this.lblSampleVolumeForSuperloopRange);
			this.pnlLoopFilling.Controls.Add(this.lblSampleVolumeForSuperloopUnit);
			this.pnlLoopFilling.Controls.Add(this.lblEmptyLoopWithRange);
			this.pnlLoopFilling.Controls.Add(this.lblEmptyLoopWithUnit);
			this.pnlLoopFilling.Controls.Add(this.lblFillLoopWithRange);
			this.pnlLoopFilling.Controls.Add(this.lblFillLoopWithUnit);
			this.pnlLoopFilling.Controls.Add(this.txtSampleVolumeForSuperloop);
			this.pnlLoopFilling.Controls.Add(this.lblSampleVolumeForSuperloop);
			this.pnlLoopFilling.Controls.Add(this.txtEmptyLoopWith);
			this.pnlLoopFilling.Controls.Add(this.lblEmptyLoopWith);
			this.pnlLoopFilling.Controls.Add(this.txtFillLoopWith);
			this.pnlLoopFilling.Controls.Add(this.lblFillLoopWith);
			this.pnlLoopFilling.Controls.Add(this.cboSampleInletLoopFilling);
			this.pnlLoopFilling.Controls.Add(this.lblSampleInletLoopFilling);
			this.pnlLoopFilling.Controls.Add(this.cboFillLoopUsing);
			this.pnlLoopFilling.Controls.Add(this.lblFillLoopUsing);
			this.pnlLoopFilling.Controls.Add(this.cboLoopType);
			this.pnlLoopFilling.Controls.Add(this.lblLoopType);
			this.pnlLoopFilling.Location = new System.Drawing.Point(16, 217);
			this.pnlLoopFilling.Name = "pnlLoopFilling";
			this.pnlLoopFilling.Size = new System.Drawing.Size(303, 230);
			this.pnlLoopFilling.TabIndex = 1;
			// 
			// cboLoopPosition
			// 
			this.cboLoopPosition.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
			this.cboLoopPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboLoopPosition.FormattingEnabled = true;
			this.cboLoopPosition.Items.AddRange(new object[] {
            "S1",
            "S2",
            "S3",
            "S4",
            "S5"});
			this.cboLoopPosition.Location = new System.Drawing.Point(118, 68);
			this.cboLoopPosition.Name = "cboLoopPosition";
			this.cboLoopPosition.Size = new System.Drawing.Size(143, 26);
			this.cboLoopPosition.TabIndex = 5;
			this.cboLoopPosition.SelectedIndexChanged += new System.EventHandler(this.cboLoopPosition_SelectedIndexChanged);
			// 
			// lblLoopPosition
			// 
			this.lblLoopPosition.AutoSize = true;
			this.lblLoopPosition.Location = new System.Drawing.Point(-2, 72);
			this.lblLoopPosition.Name = "lblLoopPosition";
			this.lblLoopPosition.Size = new System.Drawing.Size(88, 17);
			this.lblLoopPosition.TabIndex = 4;
			this.lblLoopPosition.Text = "Loop Position";
			// 
			// lblSampleVolumeForSuperloopRange
			// 
			this.lblSampleVolumeForSuperloopRange.AutoSize = true;
			this.lblSampleVolumeForSuperloopRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
			this.lblSampleVolumeForSuperloopRange.Location = new System.Drawing.Point(197, 211);
			this.lblSampleVolumeForSuperloopRange.Name = "lblSampleVolumeForSuperloopRange";
			this.lblSampleVolumeForSuperloopRange.Size = new System.Drawing.Size(27, 13);
			this.lblSampleVolumeForSuperloopRange.TabIndex = 19;
			this.lblSampleVolumeForSuperloopRange.Text = "(x-x)";
			this.lblSampleVolumeForSuperloopRange.Visible = false;
			// 
			// lblSampleVolumeForSuperloopUnit
			// 
			this.lblSampleVolumeForSuperloopUnit.AutoSize = true;
			this.lblSampleVolumeForSuperloopUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
			this.lblSampleVolumeForSuperloopUnit.Location = new System.Drawing.Point(172, 211);
			this.lblSampleVolumeForSuperloopUnit.Name = "lblSampleVolumeForSuperloopUnit";
			this.lblSampleVolumeForSuperloopUnit.Size = new System.Drawing.Size(19, 13);
			this.lblSampleVolumeForSuperloopUnit.TabIndex = 18;
			this.lblSampleVolumeForSuperloopUnit.Text = "ml";
			// 
			// lblEmptyLoopWithRange
			// 
			this.lblEmptyLoopWithRange.AutoSize = true;
			this.lblEmptyLoopWithRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
			this.lblEmptyLoopWithRange.Location = new System.Drawing.Point(197, 177);
			this.lblEmptyLoopWithRange.Name = "lblEmptyLoopWithRange";
			this.lblEmptyLoopWithRange.Size = new System.Drawing.Size(27, 13);
			this.lblEmptyLoopWithRange.TabIndex = 15;
			this.lblEmptyLoopWithRange.Text = "(x-x)";
			this.lblEmptyLoopWithRange.Visible = false;
			// 
			// lblEmptyLoopWithUnit
			// 
			this.lblEmptyLoopWithUnit.AutoSize = true;
			this.lblEmptyLoopWithUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
			this.lblEmptyLoopWithUnit.Location = new System.Drawing.Point(172, 177);
			this.lblEmptyLoopWithUnit.Name = "lblEmptyLoopWithUnit";
			this.lblEmptyLoopWithUnit.Size = new System.Drawing.Size(19, 13);
			this.lblEmptyLoopWithUnit.TabIndex = 14;
			this.lblEmptyLoopWithUnit.Text = "ml";
			// 
			// lblFillLoopWithRange
			// 
			this.lblFillLoopWithRange.AutoSize = true;
			this.lblFillLoopWithRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
			this.lblFillLoopWithRange.Location = new System.Drawing.Point(197, 143);
			this.lblFillLoopWithRange.Name = "lblFillLoopWithRange";
			this.lblFillLoopWithRange.Size = new System.Drawing.Size(27, 13);
			this.lblFillLoopWithRange.TabIndex = 11;
			this.lblFillLoopWithRange.Text = "(x-x)";
			this.lblFillLoopWithRange.Visible = false;
			// 
			// lblFillLoopWithUnit
			// 
			this.lblFillLoopWithUnit.AutoSize = true;
			this.lblFillLoopWithUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
			this.lblFillLoopWithUnit.Location = new System.Drawing.Point(172, 143);
			this.lblFillLoopWithUnit.Name = "lblFillLoopWithUnit";
			this.lblFillLoopWithUnit.Size = new System.Drawing.Size(19, 13);
			this.lblFillLoopWithUnit.TabIndex = 10;
			this.lblFillLoopWithUnit.Text = "ml";
			// 
			// txtSampleVolumeForSuperloop
			// 
			this.txtSampleVolumeForSuperloop.AcceptsReturn = true;
			this.txtSampleVolumeForSuperloop.AllowedCharacters = "0123456789-+.";
			this.txtSampleVolumeForSuperloop.AllowNull = true;
			this.txtSampleVolumeForSuperloop.CausesValidation = false;
			this.txtSampleVolumeForSuperloop.Decimals = 2;
			this.txtSampleVolumeForSuperloop.DefaultValue = 0F;
			this.txtSampleVolumeForSuperloop.DisableAcceptButtonOnEdit = false;
			this.txtSampleVolumeForSuperloop.FloatValue = 0F;
			this.txtSampleVolumeForSuperloop.ForceRange = false;
			this.txtSampleVolumeForSuperloop.InvertAllowedCharacters = false;
			this.txtSampleVolumeForSuperloop.IsDirty = false;
			this.txtSampleVolumeForSuperloop.Location = new System.Drawing.Point(118, 204);
			this.txtSampleVolumeForSuperloop.MaxLength = 32767;
			this.txtSampleVolumeForSuperloop.MaxValue = 340282350000000000000000000000000000000F;
			this.txtSampleVolumeForSuperloop.MinLength = 1;
			this.txtSampleVolumeForSuperloop.MinValue = -340282350000000000000000000000000000000F;
			this.txtSampleVolumeForSuperloop.Name = "txtSampleVolumeForSuperloop";
			this.txtSampleVolumeForSuperloop.Padding = new System.Windows.Forms.Padding(1);
			this.txtSampleVolumeForSuperloop.ParameterName = "Superloop sample volume";
			this.txtSampleVolumeForSuperloop.ReadOnly = false;
			this.txtSampleVolumeForSuperloop.Size = new System.Drawing.Size(50, 26);
			this.txtSampleVolumeForSuperloop.SuppressTooltipDisplay = false;
			this.txtSampleVolumeForSuperloop.TabIndex = 17;
			this.txtSampleVolumeForSuperloop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			this.txtSampleVolumeForSuperloop.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000" +
    "000000000000,0\nDecimals: 2";
			this.txtSampleVolumeForSuperloop.Value = 0F;
			// 
			// lblSampleVolumeForSuperloop
			// 
			this.lblSampleVolumeForSuperloop.AutoSize = true;
			this.lblSampleVolumeForSuperloop.Location = new System.Drawing.Point(-2, 208);
			this.lblSampleVolumeForSuperloop.Name = "lblSampleVolumeForSuperloop";
			this.lblSampleVolumeForSuperloop.Size = new System.Drawing.Size(98, 17);
			this.lblSampleVolumeForSuperloop.TabIndex = 16;
			this.lblSampleVolumeForSuperloop.Text = "Sample Volume";
			// 
			// txtEmptyLoopWith
			// 
			this.txtEmptyLoopWith.AcceptsReturn = true;
			this.txtEmptyLoopWith.AllowedCharacters = "0123456789-+.";
			this.txtEmptyLoopWith.AllowNull = true;
			this.txtEmptyLoopWith.CausesValidation = false;
			this.txtEmptyLoopWith.Decimals = 2;
			this.txtEmptyLoopWith.DefaultValue = 0F;
			this.txtEmptyLoopWith.DisableAcceptButtonOnEdit = false;
			this.txtEmptyLoopWith.FloatValue = 0F;
			this.txtEmptyLoopWith.ForceRange = false;
			this.txtEmptyLoopWith.InvertAllowedCharacters = false;
			this.txtEmptyLoopWith.IsDirty = false;
			this.txtEmptyLoopWith.Location = new System.Drawing.Point(118, 170);
			this.txtEmptyLoopWith.MaxLength = 32767;
			this.txtEmptyLoopWith.MaxValue = 340282350000000000000000000000000000000F;
			this.txtEmptyLoopWith.MinLength = 1;
			this.txtEmptyLoopWith.MinValue = -340282350000000000000000000000000000000F;
			this.txtEmptyLoopWith.Name = "txtEmptyLoopWith";
			this.txtEmptyLoopWith.Padding = new System.Windows.Forms.Padding(1);
			this.txtEmptyLoopWith.ParameterName = "Volume for emptying the loop";
			this.txtEmptyLoopWith.ReadOnly = false;
			this.txtEmptyLoopWith.Size = new System.Drawing.Size(50, 26);
			this.txtEmptyLoopWith.SuppressTooltipDisplay = false;
			this.txtEmptyLoopWith.TabIndex = 13;
			this.txtEmptyLoopWith.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			this.txtEmptyLoopWith.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000" +
    "000000000000,0\nDecimals: 2";
			this.txtEmptyLoopWith.Value = 0F;
			// 
			// lblEmptyLoopWith
			// 
			this.lblEmptyLoopWith.AutoSize = true;
			this.lblEmptyLoopWith.Location = new System.Drawing.Point(-2, 174);
			this.lblEmptyLoopWith.Name = "lblEmptyLoopWith";
			this.lblEmptyLoopWith.Size = new System.Drawing.Size(105, 17);
			this.lblEmptyLoopWith.TabIndex = 12;
			this.lblEmptyLoopWith.Text = "Empty Loop with";
			// 
			// txtFillLoopWith
			// 
			this.txtFillLoopWith.AcceptsReturn = true;
			this.txtFillLoopWith.AllowedCharacters = "0123456789-+.";
			this.txtFillLoopWith.AllowNull = true;
			this.txtFillLoopWith.CausesValidation = false;
			this.txtFillLoopWith.Decimals = 2;
			this.txtFillLoopWith.DefaultValue = 0F;
			this.txtFillLoopWith.DisableAcceptButtonOnEdit = false;
			this.txtFillLoopWith.FloatValue = 0F;
			this.txtFillLoopWith.ForceRange = false;
			this.txtFillLoopWith.InvertAllowedCharacters = false;
			this.txtFillLoopWith.IsDirty = false;
			this.txtFillLoopWith.Location = new System.Drawing.Point(118, 136);
			this.txtFillLoopWith.MaxLength = 32767;
			this.txtFillLoopWith.MaxValue = 340282350000000000000000000000000000000F;
			this.txtFillLoopWith.MinLength = 1;
			this.txtFillLoopWith.MinValue = -340282350000000000000000000000000000000F;
			this.txtFillLoopWith.Name = "txtFillLoopWith";
			this.txtFillLoopWith.Padding = new System.Windows.Forms.Padding(1);
			this.txtFillLoopWith.ParameterName = "Volume for filling the loop";
			this.txtFillLoopWith.ReadOnly = false;
			this.txtFillLoopWith.Size = new System.Drawing.Size(50, 26);
			this.txtFillLoopWith.SuppressTooltipDisplay = false;
			this.txtFillLoopWith.TabIndex = 9;
			this.txtFillLoopWith.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			this.txtFillLoopWith.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000" +
    "000000000000,0\nDecimals: 2";
			this.txtFillLoopWith.Value = 0F;
			this.txtFillLoopWith.Validated += new System.EventHandler(this.txtFillLoopWith_Validated);
			// 
			// lblFillLoopWith
			// 
			this.lblFillLoopWith.AutoSize = true;
			this.lblFillLoopWith.Location = new System.Drawing.Point(-2, 140);
			this.lblFillLoopWith.Name = "lblFillLoopWith";
			this.lblFillLoopWith.Size = new System.Drawing.Size(84, 17);
			this.lblFillLoopWith.TabIndex = 8;
			this.lblFillLoopWith.Text = "Fill Loop with";
			// 
			// cboSampleInletLoopFilling
			// 
			this.cboSampleInletLoopFilling.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
			this.cboSampleInletLoopFilling.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboSampleInletLoopFilling.FormattingEnabled = true;
			this.cboSampleInletLoopFilling.Items.AddRange(new object[] {
            "S1",
            "S2",
            "S3",
            "S4",
            "S5"});
			this.cboSampleInletLoopFilling.Location = new System.Drawing.Point(118, 102);
			this.cboSampleInletLoopFilling.Name = "cboSampleInletLoopFilling";
			this.cboSampleInletLoopFilling.Size = new System.Drawing.Size(143, 26);
			this.cboSampleInletLoopFilling.TabIndex = 7;
			this.cboSampleInletLoopFilling.SelectedIndexChanged += new System.EventHandler(this.cboSampleInletLoopFilling_SelectedIndexChanged);
			// 
			// lblSampleInletLoopFilling
			// 
			this.lblSampleInletLoopFilling.AutoSize = true;
			this.lblSampleInletLoopFilling.Location = new System.Drawing.Point(-2, 106);
			this.lblSampleInletLoopFilling.Name = "lblSampleInletLoopFilling";
			this.lblSampleInletLoopFilling.Size = new System.Drawing.Size(79, 17);
			this.lblSampleInletLoopFilling.TabIndex = 6;
			this.lblSampleInletLoopFilling.Text = "Sample Inlet";
			// 
			// cboFillLoopUsing
			// 
			this.cboFillLoopUsing.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
			this.cboFillLoopUsing.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboFillLoopUsing.FormattingEnabled = true;
			this.cboFillLoopUsing.Location = new System.Drawing.Point(118, 0);
			this.cboFillLoopUsing.Name = "cboFillLoopUsing";
			this.cboFillLoopUsing.Size = new System.Drawing.Size(143, 26);
			this.cboFillLoopUsing.TabIndex = 1;
			this.cboFillLoopUsing.SelectedIndexChanged += new System.EventHandler(this.cboFillLoopUsing_SelectedIndexChanged);
			// 
			// lblFillLoopUsing
			// 
			this.lblFillLoopUsing.AutoSize = true;
			this.lblFillLoopUsing.Location = new System.Drawing.Point(-2, 4);
			this.lblFillLoopUsing.Name = "lblFillLoopUsing";
			this.lblFillLoopUsing.Size = new System.Drawing.Size(114, 17);
			this.lblFillLoopUsing.TabIndex = 0;
			this.lblFillLoopUsing.Text = "Fill the Loop using";
			// 
			// cboLoopType
			// 
			this.cboLoopType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
			this.cboLoopType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboLoopType.FormattingEnabled = true;
			this.cboLoopType.Location = new System.Drawing.Point(118, 34);
			this.cboLoopType.Name = "cboLoopType";
			this.cboLoopType.Size = new System.Drawing.Size(143, 26);
			this.cboLoopType.TabIndex = 3;
			this.cboLoopType.SelectedIndexChanged += new System.EventHandler(this.cboLoopType_SelectedIndexChanged);
			// 
			// lblLoopType
			// 
			this.lblLoopType.AutoSize = true;
			this.lblLoopType.Location = new System.Drawing.Point(-2, 38);
			this.lblLoopType.Name = "lblLoopType";
			this.lblLoopType.Size = new System.Drawing.Size(69, 17);
			this.lblLoopType.TabIndex = 2;
			this.lblLoopType.Text = "Loop Type";
			// 
			// pnlPrepareSamplePump
			// 
			this.pnlPrepareSamplePump.Controls.Add(this.lblChkWashSamplePumpAfter);
			this.pnlPrepareSamplePump.Controls.Add(this.txtPrimeSampleInlet);
			this.pnlPrepareSamplePump.Controls.Add(this.lblNoteForWashBuffer);
			this.pnlPrepareSamplePump.Controls.Add(this.chkWashSamplePumpAfter);
			this.pnlPrepareSamplePump.Controls.Add(this.chkPrimeSampleInlet);
			this.pnlPrepareSamplePump.Controls.Add(this.lblPrimeSampleInletUnit);
			this.pnlPrepareSamplePump.Controls.Add(this.chkWashSamplePump);
			this.pnlPrepareSamplePump.Location = new System.Drawing.Point(327, 16);
			this.pnlPrepareSamplePump.Name = "pnlPrepareSamplePump";
			this.pnlPrepareSamplePump.Size = new System.Drawing.Size(269, 128);
			this.pnlPrepareSamplePump.TabIndex = 2;
			// 
			// lblChkWashSamplePumpAfter
			// 
			this.lblChkWashSamplePumpAfter.Location = new System.Drawing.Point(19, 55);
			this.lblChkWashSamplePumpAfter.Margin = new System.Windows.Forms.Padding(0, 3, 3, 0);
			this.lblChkWashSamplePumpAfter.Name = "lblChkWashSamplePumpAfter";
			this.lblChkWashSamplePumpAfter.Size = new System.Drawing.Size(216, 34);
			this.lblChkWashSamplePumpAfter.TabIndex = 5;
			this.lblChkWashSamplePumpAfter.Text = "Wash Sample Pump with Buffer after Sample Application";
			// 
			// txtPrimeSampleInlet
			// 
			this.txtPrimeSampleInlet.AcceptsReturn = true;
			this.txtPrimeSampleInlet.AllowedCharacters = "0123456789-+.";
			this.txtPrimeSampleInlet.AllowNull = true;
			this.txtPrimeSampleInlet.CausesValidation = false;
			this.txtPrimeSampleInlet.Decimals = 2;
			this.txtPrimeSampleInlet.DefaultValue = 0F;
			this.txtPrimeSampleInlet.DisableAcceptButtonOnEdit = false;
			this.txtPrimeSampleInlet.FloatValue = 0F;
			this.txtPrimeSampleInlet.ForceRange = false;
			this.txtPrimeSampleInlet.InvertAllowedCharacters = false;
			this.txtPrimeSampleInlet.IsDirty = false;
			this.txtPrimeSampleInlet.Location = new System.Drawing.Point(169, 26);
			this.txtPrimeSampleInlet.MaxLength = 32767;
			this.txtPrimeSampleInlet.MaxValue = 340282350000000000000000000000000000000F;
			this.txtPrimeSampleInlet.MinLength = 1;
			this.txtPrimeSampleInlet.MinValue = -340282350000000000000000000000000000000F;
			this.txtPrimeSampleInlet.Name = "txtPrimeSampleInlet";
			this.txtPrimeSampleInlet.Padding = new System.Windows.Forms.Padding(1);
			this.txtPrimeSampleInlet.ParameterName = "Volume for sample inlet priming";
			this.txtPrimeSampleInlet.ReadOnly = false;
			this.txtPrimeSampleInlet.Size = new System.Drawing.Size(48, 26);
			this.txtPrimeSampleInlet.SuppressTooltipDisplay = false;
			this.txtPrimeSampleInlet.TabIndex = 2;
			this.txtPrimeSampleInlet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			this.txtPrimeSampleInlet.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000" +
    "000000000000,0\nDecimals: 2";
			this.txtPrimeSampleInlet.Value = 0F;
			// 
			// lblNoteForWashBuffer
			// 
			this.lblNoteForWashBuffer.Location = new System.Drawing.Point(-2, 94);
			this.lblNoteForWashBuffer.Name = "lblNoteForWashBuffer";
			this.lblNoteForWashBuffer.Size = new System.Drawing.Size(269, 34);
			this.lblNoteForWashBuffer.TabIndex = 6;
			this.lblNoteForWashBuffer.Text = "Note! The system will be paused during wash";
			// 
			// chkWashSamplePumpAfter
			// 
			this.chkWashSamplePumpAfter.AutoSize = true;
			this.chkWashSamplePumpAfter.CheckAlign = System.Drawing.ContentAlignment.TopLeft;
			this.chkWashSamplePumpAfter.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.chkWashSamplePumpAfter.Location = new System.Drawing.Point(0, 51);
			this.chkWashSamplePumpAfter.Name = "chkWashSamplePumpAfter";
			this.chkWashSamplePumpAfter.Size = new System.Drawing.Size(206, 38);
			this.chkWashSamplePumpAfter.TabIndex = 4;
			this.chkWashSamplePumpAfter.Text = "Wash Sample Pump with Buffer\r\nafter Sample Application";
			this.chkWashSamplePumpAfter.TextAlign = System.Drawing.ContentAlignment.BottomLeft;
			this.chkWashSamplePumpAfter.UseVisualStyleBackColor = true;
			this.chkWashSamplePumpAfter.CheckedChanged += new System.EventHandler(this.chkWashSamplePumpAfter_CheckedChanged);
			// 
			// chkPrimeSampleInlet
			// 
			this.chkPrimeSampleInlet.AutoSize = true;
			this.chkPrimeSampleInlet.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.chkPrimeSampleInlet.Location = new System.Drawing.Point(0, 29);
			this.chkPrimeSampleInlet.Name = "chkPrimeSampleInlet";
			this.chkPrimeSampleInlet.Size = new System.Drawing.Size(161, 21);
			this.chkPrimeSampleInlet.TabIndex = 1;
			this.chkPrimeSampleInlet.Text = "Prime Sample Inlet with";
			this.chkPrimeSampleInlet.UseVisualStyleBackColor = true;
			this.chkPrimeSampleInlet.CheckedChanged += new System.EventHandler(this.chkPrimeSampleInlet_CheckedChanged);
			// 
			// lblPrimeSampleInletUnit
			// 
			this.lblPrimeSampleInletUnit.AutoSize = true;
			this.lblPrimeSampleInletUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
			this.lblPrimeSampleInletUnit.Location = new System.Drawing.Point(221, 33);
			this.lblPrimeSampleInletUnit.Name = "lblPrimeSampleInletUnit";
			this.lblPrimeSampleInletUnit.Size = new System.Drawing.Size(19, 13);
			this.lblPrimeSampleInletUnit.TabIndex = 3;
			this.lblPrimeSampleInletUnit.Text = "ml";
			// 
			// chkWashSamplePump
			// 
			this.chkWashSamplePump.AutoSize = true;
			this.chkWashSamplePump.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.chkWashSamplePump.Location = new System.Drawing.Point(0, 0);
			this.chkWashSamplePump.Name = "chkWashSamplePump";
			this.chkWashSamplePump.Size = new System.Drawing.Size(206, 21);
			this.chkWashSamplePump.TabIndex = 0;
			this.chkWashSamplePump.Text = "Wash Sample Pump with Buffer";
			this.chkWashSamplePump.UseVisualStyleBackColor = true;
			this.chkWashSamplePump.CheckedChanged += new System.EventHandler(this.chkWashSamplePump_CheckedChanged);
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
			this.txtFlowRate.DefaultValue = 0F;
			this.txtFlowRate.DisableAcceptButtonOnEdit = false;
			this.txtFlowRate.FloatValue = 0F;
			this.txtFlowRate.ForceRange = false;
			this.txtFlowRate.InvertAllowedCharacters = false;
			this.txtFlowRate.IsDirty = false;
			this.txtFlowRate.Location = new System.Drawing.Point(8, 98);
			this.txtFlowRate.MaxLength = 32767;
			this.txtFlowRate.MaxValue = 340282350000000000000000000000000000000F;
			this.txtFlowRate.MinLength = 0;
			this.txtFlowRate.MinValue = -340282350000000000000000000000000000000F;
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
			this.txtFlowRate.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000" +
    "000000000000,0\nDecimals: 3";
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
			this.cboInletB.Items.AddRange(new object[] {
            "B1",
            "B2",
            "B3",
            "B4",
            "B5",
            "B6",
            "B7",
            "B8",
            "B9",
            "B10"});
			this.cboInletB.Location = new System.Drawing.Point(48, 63);
			this.cboInletB.Name = "cboInletB";
			this.cboInletB.Size = new System.Drawing.Size(113, 26);
			this.cboInletB.TabIndex = 4;
			this.ttInlets.SetToolTip(this.cboInletB, "The inlets are currently set to the same as in method settings. To set different " +
        "inlets for this phase, click the check box above.");
			this.cboInletB.SelectedIndexChanged += new System.EventHandler(this.cboInletB_SelectedIndexChanged);
			// 
			// cboInletA
			// 
			this.cboInletA.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
			this.cboInletA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboInletA.FormattingEnabled = true;
			this.cboInletA.Items.AddRange(new object[] {
            "A1",
            "A2",
            "A3",
            "A4",
            "A5",
            "A6",
            "A7",
            "A8",
            "A9",
            "A10"});
			this.cboInletA.Location = new System.Drawing.Point(48, 29);
			this.cboInletA.Name = "cboInletA";
			this.cboInletA.Size = new System.Drawing.Size(113, 26);
			this.cboInletA.TabIndex = 2;
			this.ttInlets.SetToolTip(this.cboInletA, "The inlets are currently set to the same as in method settings. To set different " +
        "inlets for this phase, click the check box above.");
			this.cboInletA.SelectedIndexChanged += new System.EventHandler(this.cboInletA_SelectedIndexChanged);
			// 
			// pnlApplicationTechniqueProperties
			// 
			this.pnlApplicationTechniqueProperties.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(247)))), ((int)(((byte)(247)))), ((int)(((byte)(247)))));
			this.pnlApplicationTechniqueProperties.Controls.Add(this.pnlInletsForLoopFilling);
			this.pnlApplicationTechniqueProperties.Controls.Add(this.pnlLoopFilling);
			this.pnlApplicationTechniqueProperties.Controls.Add(this.pnlPrepareSamplePump);
			this.pnlApplicationTechniqueProperties.Controls.Add(this.pnlDirectLoading);
			this.pnlApplicationTechniqueProperties.Location = new System.Drawing.Point(99, 174);
			this.pnlApplicationTechniqueProperties.Name = "pnlApplicationTechniqueProperties";
			this.pnlApplicationTechniqueProperties.Size = new System.Drawing.Size(612, 286);
			this.pnlApplicationTechniqueProperties.TabIndex = 9;
			// 
			// pnlInletsForLoopFilling
			// 
			this.pnlInletsForLoopFilling.Controls.Add(this.chkSameInletsAsMain);
			this.pnlInletsForLoopFilling.Controls.Add(this.cboInletA);
			this.pnlInletsForLoopFilling.Controls.Add(this.lblPercentBRange);
			this.pnlInletsForLoopFilling.Controls.Add(this.lblInletA);
			this.pnlInletsForLoopFilling.Controls.Add(this.cboInletB);
			this.pnlInletsForLoopFilling.Controls.Add(this.lblInletB);
			this.pnlInletsForLoopFilling.Controls.Add(this.chkFillSystem);
			this.pnlInletsForLoopFilling.Controls.Add(this.txtPercentB);
			this.pnlInletsForLoopFilling.Controls.Add(this.lblPercentBUnit);
			this.pnlInletsForLoopFilling.Location = new System.Drawing.Point(327, 152);
			this.pnlInletsForLoopFilling.Name = "pnlInletsForLoopFilling";
			this.pnlInletsForLoopFilling.Size = new System.Drawing.Size(269, 118);
			this.pnlInletsForLoopFilling.TabIndex = 3;
			// 
			// chkSameInletsAsMain
			// 
			this.chkSameInletsAsMain.AutoSize = true;
			this.chkSameInletsAsMain.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.chkSameInletsAsMain.Location = new System.Drawing.Point(0, 0);
			this.chkSameInletsAsMain.Name = "chkSameInletsAsMain";
			this.chkSameInletsAsMain.Size = new System.Drawing.Size(256, 21);
			this.chkSameInletsAsMain.TabIndex = 0;
			this.chkSameInletsAsMain.Text = "Use the same &Inlets as Method Settings";
			this.chkSameInletsAsMain.UseVisualStyleBackColor = true;
			this.chkSameInletsAsMain.CheckedChanged += new System.EventHandler(this.chkSameInletsAsMain_CheckedChanged);
			// 
			// lblPercentBRange
			// 
			this.lblPercentBRange.AutoSize = true;
			this.lblPercentBRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
			this.lblPercentBRange.Location = new System.Drawing.Point(271, 70);
			this.lblPercentBRange.Name = "lblPercentBRange";
			this.lblPercentBRange.Size = new System.Drawing.Size(27, 13);
			this.lblPercentBRange.TabIndex = 7;
			this.lblPercentBRange.Text = "(x-x)";
			// 
			// lblInletA
			// 
			this.lblInletA.AutoSize = true;
			this.lblInletA.Location = new System.Drawing.Point(-2, 33);
			this.lblInletA.Name = "lblInletA";
			this.lblInletA.Size = new System.Drawing.Size(44, 17);
			this.lblInletA.TabIndex = 1;
			this.lblInletA.Text = "Inlet A";
			// 
			// lblInletB
			// 
			this.lblInletB.AutoSize = true;
			this.lblInletB.Location = new System.Drawing.Point(-2, 67);
			this.lblInletB.Name = "lblInletB";
			this.lblInletB.Size = new System.Drawing.Size(43, 17);
			this.lblInletB.TabIndex = 3;
			this.lblInletB.Text = "Inlet B";
			// 
			// chkFillSystem
			// 
			this.chkFillSystem.AutoSize = true;
			this.chkFillSystem.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.chkFillSystem.Location = new System.Drawing.Point(0, 97);
			this.chkFillSystem.Name = "chkFillSystem";
			this.chkFillSystem.Size = new System.Drawing.Size(248, 21);
			this.chkFillSystem.TabIndex = 8;
			this.chkFillSystem.Text = "Fill the System with the Selected Buffer";
			this.chkFillSystem.UseVisualStyleBackColor = true;
			this.chkFillSystem.CheckedChanged += new System.EventHandler(this.chkFillSystem_CheckedChanged);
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
			this.txtPercentB.Location = new System.Drawing.Point(169, 63);
			this.txtPercentB.MaxLength = 32767;
			this.txtPercentB.MaxValue = 340282350000000000000000000000000000000F;
			this.txtPercentB.MinLength = 1;
			this.txtPercentB.MinValue = -340282350000000000000000000000000000000F;
			this.txtPercentB.Name = "txtPercentB";
			this.txtPercentB.Padding = new System.Windows.Forms.Padding(1);
			this.txtPercentB.ParameterName = "%B";
			this.txtPercentB.ReadOnly = false;
			this.txtPercentB.Size = new System.Drawing.Size(48, 26);
			this.txtPercentB.SuppressTooltipDisplay = false;
			this.txtPercentB.TabIndex = 5;
			this.txtPercentB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			this.txtPercentB.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000" +
    "000000000000,0\nDecimals: 2";
			this.txtPercentB.Value = 0F;
			this.txtPercentB.Validated += new System.EventHandler(this.txtPercentB_Validated);
			// 
			// lblPercentBUnit
			// 
			this.lblPercentBUnit.AutoSize = true;
			this.lblPercentBUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
			this.lblPercentBUnit.Location = new System.Drawing.Point(221, 70);
			this.lblPercentBUnit.Name = "lblPercentBUnit";
			this.lblPercentBUnit.Size = new System.Drawing.Size(25, 13);
			this.lblPercentBUnit.TabIndex = 6;
			this.lblPercentBUnit.Text = "% B";
			// 
			// lblSparator2
			// 
			this.lblSparator2.Location = new System.Drawing.Point(8, 510);
			this.lblSparator2.Name = "lblSparator2";
			this.lblSparator2.Size = new System.Drawing.Size(703, 1);
			this.lblSparator2.TabIndex = 13;
			// 
			// lblHeaderInjection
			// 
			this.lblHeaderInjection.AutoSize = true;
			this.lblHeaderInjection.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.RegularHighlight;
			this.lblHeaderInjection.Location = new System.Drawing.Point(6, 149);
			this.lblHeaderInjection.Name = "lblHeaderInjection";
			this.lblHeaderInjection.Size = new System.Drawing.Size(62, 17);
			this.lblHeaderInjection.TabIndex = 6;
			this.lblHeaderInjection.Text = "Injection";
			// 
			// lblSeparator1
			// 
			this.lblSeparator1.Location = new System.Drawing.Point(8, 140);
			this.lblSeparator1.Name = "lblSeparator1";
			this.lblSeparator1.Size = new System.Drawing.Size(703, 1);
			this.lblSeparator1.TabIndex = 5;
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
			// lblInterruptSampleApplicationAtUVRange
			// 
			this.lblInterruptSampleApplicationAtUVRange.AutoSize = true;
			this.lblInterruptSampleApplicationAtUVRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
			this.lblInterruptSampleApplicationAtUVRange.Location = new System.Drawing.Point(349, 476);
			this.lblInterruptSampleApplicationAtUVRange.Name = "lblInterruptSampleApplicationAtUVRange";
			this.lblInterruptSampleApplicationAtUVRange.Size = new System.Drawing.Size(27, 13);
			this.lblInterruptSampleApplicationAtUVRange.TabIndex = 12;
			this.lblInterruptSampleApplicationAtUVRange.Text = "(x-x)";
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
			// fractionationControl
			// 
			this.fractionationControl.BackColor = System.Drawing.Color.White;
			this.fractionationControl.FixedFractionationVolume = 0F;
			this.fractionationControl.Font = new System.Drawing.Font("Segoe UI", 9.75F);
			this.fractionationControl.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
			this.fractionationControl.FractionationDestination = "";
			this.fractionationControl.FractionationType = "";
			this.fractionationControl.IgnoreEvents = true;
			this.fractionationControl.LastTube = "";
			this.fractionationControl.Location = new System.Drawing.Point(6, 519);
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
			this.fractionationControl.TabIndex = 14;
			// 
			// lblInterruptSampleApplicationAtUVlevelUnit
			// 
			this.lblInterruptSampleApplicationAtUVlevelUnit.AutoSize = true;
			this.lblInterruptSampleApplicationAtUVlevelUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
			this.lblInterruptSampleApplicationAtUVlevelUnit.Location = new System.Drawing.Point(307, 475);
			this.lblInterruptSampleApplicationAtUVlevelUnit.Name = "lblInterruptSampleApplicationAtUVlevelUnit";
			this.lblInterruptSampleApplicationAtUVlevelUnit.Size = new System.Drawing.Size(31, 13);
			this.lblInterruptSampleApplicationAtUVlevelUnit.TabIndex = 11;
			this.lblInterruptSampleApplicationAtUVlevelUnit.Text = "mAU";
			// 
			// txtInterruptSampleApplicationAtUVlevel
			// 
			this.txtInterruptSampleApplicationAtUVlevel.AcceptsReturn = true;
			this.txtInterruptSampleApplicationAtUVlevel.AllowedCharacters = "0123456789-+.";
			this.txtInterruptSampleApplicationAtUVlevel.AllowNull = true;
			this.txtInterruptSampleApplicationAtUVlevel.CausesValidation = false;
			this.txtInterruptSampleApplicationAtUVlevel.Decimals = 2;
			this.txtInterruptSampleApplicationAtUVlevel.DefaultValue = 0F;
			this.txtInterruptSampleApplicationAtUVlevel.DisableAcceptButtonOnEdit = false;
			this.txtInterruptSampleApplicationAtUVlevel.FloatValue = 0F;
			this.txtInterruptSampleApplicationAtUVlevel.ForceRange = false;
			this.txtInterruptSampleApplicationAtUVlevel.InvertAllowedCharacters = false;
			this.txtInterruptSampleApplicationAtUVlevel.IsDirty = false;
			this.txtInterruptSampleApplicationAtUVlevel.Location = new System.Drawing.Point(245, 468);
			this.txtInterruptSampleApplicationAtUVlevel.MaxLength = 32767;
			this.txtInterruptSampleApplicationAtUVlevel.MaxValue = 340282350000000000000000000000000000000F;
			this.txtInterruptSampleApplicationAtUVlevel.MinLength = 1;
			this.txtInterruptSampleApplicationAtUVlevel.MinValue = -340282350000000000000000000000000000000F;
			this.txtInterruptSampleApplicationAtUVlevel.Name = "txtInterruptSampleApplicationAtUVlevel";
			this.txtInterruptSampleApplicationAtUVlevel.Padding = new System.Windows.Forms.Padding(1);
			this.txtInterruptSampleApplicationAtUVlevel.ParameterName = "UV level for \"Interrupt sample application at UV\"";
			this.txtInterruptSampleApplicationAtUVlevel.ReadOnly = false;
			this.txtInterruptSampleApplicationAtUVlevel.Size = new System.Drawing.Size(60, 26);
			this.txtInterruptSampleApplicationAtUVlevel.SuppressTooltipDisplay = false;
			this.txtInterruptSampleApplicationAtUVlevel.TabIndex = 12;
			this.txtInterruptSampleApplicationAtUVlevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			this.txtInterruptSampleApplicationAtUVlevel.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000" +
    "000000000000,0\nDecimals: 2";
			this.txtInterruptSampleApplicationAtUVlevel.Value = 0F;
			// 
			// chkInterruptSampleApplicationAtUVlevel
			// 
			this.chkInterruptSampleApplicationAtUVlevel.AutoSize = true;
			this.chkInterruptSampleApplicationAtUVlevel.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.chkInterruptSampleApplicationAtUVlevel.Location = new System.Drawing.Point(8, 470);
			this.chkInterruptSampleApplicationAtUVlevel.Name = "chkInterruptSampleApplicationAtUVlevel";
			this.chkInterruptSampleApplicationAtUVlevel.Size = new System.Drawing.Size(232, 21);
			this.chkInterruptSampleApplicationAtUVlevel.TabIndex = 10;
			this.chkInterruptSampleApplicationAtUVlevel.Text = "Interrupt Sample Application at UV ";
			this.chkInterruptSampleApplicationAtUVlevel.UseVisualStyleBackColor = true;
			this.chkInterruptSampleApplicationAtUVlevel.CheckedChanged += new System.EventHandler(this.chkInterruptSampleApplicationAtUVlevel_CheckedChanged);
			// 
			// radLoopFilling
			// 
			this.radLoopFilling.AutoSize = true;
			this.radLoopFilling.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.radLoopFilling.Location = new System.Drawing.Point(8, 174);
			this.radLoopFilling.Name = "radLoopFilling";
			this.radLoopFilling.Size = new System.Drawing.Size(76, 38);
			this.radLoopFilling.TabIndex = 7;
			this.radLoopFilling.TabStop = true;
			this.radLoopFilling.Text = "Loop\r\nInjection";
			this.radLoopFilling.UseVisualStyleBackColor = true;
			// 
			// radDirectLoading
			// 
			this.radDirectLoading.AutoSize = true;
			this.radDirectLoading.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
			this.radDirectLoading.Location = new System.Drawing.Point(8, 220);
			this.radDirectLoading.Name = "radDirectLoading";
			this.radDirectLoading.Size = new System.Drawing.Size(76, 38);
			this.radDirectLoading.TabIndex = 8;
			this.radDirectLoading.TabStop = true;
			this.radDirectLoading.Text = "Pump\r\nInjection";
			this.radDirectLoading.UseVisualStyleBackColor = true;
			this.radDirectLoading.CheckedChanged += new System.EventHandler(this.radDirectLoading_CheckedChanged);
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
			// SampleApplicationPropertyControl
			// 
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.BackColor = System.Drawing.Color.White;
			this.Controls.Add(this.pnlApplicationTechniqueProperties);
			this.Controls.Add(this.lblSparator2);
			this.Controls.Add(this.lblHeaderInjection);
			this.Controls.Add(this.lblSeparator1);
			this.Controls.Add(this.lblHeaderFlowRate);
			this.Controls.Add(this.lblInterruptSampleApplicationAtUVRange);
			this.Controls.Add(this.lblFlowRateRange);
			this.Controls.Add(this.fractionationControl);
			this.Controls.Add(this.lblInterruptSampleApplicationAtUVlevelUnit);
			this.Controls.Add(this.txtInterruptSampleApplicationAtUVlevel);
			this.Controls.Add(this.chkInterruptSampleApplicationAtUVlevel);
			this.Controls.Add(this.radLoopFilling);
			this.Controls.Add(this.radDirectLoading);
			this.Controls.Add(this.lblFlowRateUnit);
			this.Controls.Add(this.chkSameFlowRateAsMain);
			this.Controls.Add(this.txtFlowRate);
			this.Font = new System.Drawing.Font("Segoe UI", 9.75F);
			this.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
			this.Name = "SampleApplicationPropertyControl";
			this.Size = new System.Drawing.Size(720, 769);
			this.Load += new System.EventHandler(this.SampleApplicationPropertyControl_Load);
			this.Controls.SetChildIndex(this.txtFlowRate, 0);
			this.Controls.SetChildIndex(this.chkSameFlowRateAsMain, 0);
			this.Controls.SetChildIndex(this.lblFlowRateUnit, 0);
			this.Controls.SetChildIndex(this.radDirectLoading, 0);
			this.Controls.SetChildIndex(this.radLoopFilling, 0);
			this.Controls.SetChildIndex(this.chkInterruptSampleApplicationAtUVlevel, 0);
			this.Controls.SetChildIndex(this.txtInterruptSampleApplicationAtUVlevel, 0);
			this.Controls.SetChildIndex(this.lblInterruptSampleApplicationAtUVlevelUnit, 0);
			this.Controls.SetChildIndex(this.fractionationControl, 0);
			this.Controls.SetChildIndex(this.lblFlowRateRange, 0);
			this.Controls.SetChildIndex(this.lblInterruptSampleApplicationAtUVRange, 0);
			this.Controls.SetChildIndex(this.lblHeaderFlowRate, 0);
			this.Controls.SetChildIndex(this.lblSeparator1, 0);
			this.Controls.SetChildIndex(this.lblHeaderInjection, 0);
			this.Controls.SetChildIndex(this.lblSparator2, 0);
			this.Controls.SetChildIndex(this.pnlApplicationTechniqueProperties, 0);
			this.pnlDirectLoading.ResumeLayout(false);
			this.pnlDirectLoading.PerformLayout();
			this.pnlFinalizeSampleInjection.ResumeLayout(false);
			this.pnlFinalizeSampleInjection.PerformLayout();
			this.pnlLoopFilling.ResumeLayout(false);
			this.pnlLoopFilling.PerformLayout();
			this.pnlPrepareSamplePump.ResumeLayout(false);
			this.pnlPrepareSamplePump.PerformLayout();
			this.pnlApplicationTechniqueProperties.ResumeLayout(false);
			this.pnlInletsForLoopFilling.ResumeLayout(false);
			this.pnlInletsForLoopFilling.PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();

        }
        #endregion
	}
}

/*
 * Edits the settings of a manual loop fill phase: number of loops, partial or complete fill, wash
 * inlet and loop wash volume. The base class receives a new handler, and the control registers
 * itself with it. Init fills the lists and the volume range once, InitSettings loads the settings
 * data from the phase XML, and UpdateControlProperties and UpdateDataProperties copy values
 * between that data and the controls in opposite directions. The whole panel is shown only when
 * the handler reports a loop valve; otherwise a notice takes its place.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using CydaTra.UNICORN.API.GUI.InputControls;
using System.Reflection;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using System.Drawing;
using CydaTra.UNICORN.API.PhaseAPI;

namespace CydaTra.UNICORN.HIC.PhaseProperties.ManualLoopFillProperty
{
    public partial class ManualLoopFillPropertyControl : PhasePropertyControl, IManualLoopFillPropertyControl
    {

        #region Constructors

        public ManualLoopFillPropertyControl()
            : base( new ManualLoopFillPropertyControlHandler() )
        {
            // Builds the designer controls first, because every later statement here uses them.
            InitializeComponent();

            Handler.PropertyControl = this;

            // This adds a second Validated handler on top of the one attached in
            // InitializeComponent. ForceRange is turned on here, replacing the false value set by
            // the designer.
            txtLoopWashVolume.Validated += WhenInputBoxValidated;
            txtLoopWashVolume.ForceRange = true;

            SetUserInterfaceProperties();
        }

        private void SetUserInterfaceProperties()
        {
            Font = MimeraFontDefinitions.NormalFont;
            TitleFont = MimeraFontDefinitions.TitleFont;
            SubtitleFont = MimeraFontDefinitions.TinyFont;
            BackColor = MimeraColorDefinitions.ControlBackColor;
            ForeColor = MimeraColorDefinitions.ControlForeColor;
            lblLoopFillNotAllowed.Font = MimeraFontDefinitions.NormalHighlightFont;

            lblLoopWashVolumeUnit.Font = MimeraFontDefinitions.TinyFont;
            lblLoopWashVolumeRange.Font = MimeraFontDefinitions.TinyFont;
        }

        #endregion

        #region Variables

        /// <summary>
        /// Set after the first Init call, so the lists and range are loaded only once per control.
        /// </summary>
        private bool mInitialized = false;

        /// <summary>
        /// A copy of the settings from the first non-null document that was loaded. Later reloads
        /// never replace it.
        /// </summary>
        private ManualLoopFillPropertyData originalSettings = null;

        #endregion

        private ManualLoopFillPropertyData PropertyData
        {
            get
            {
                return Settings as ManualLoopFillPropertyData;

            }
        }

        private ManualLoopFillPropertyControlHandler ManualLoopFillHandler
        {
            get
            {
                return Handler as ManualLoopFillPropertyControlHandler;
            }
        }

        #region Standard Methods

        /// <summary>
        /// Only the first call queries the included components and fills the lists. mInitialized is
        /// set afterwards, so later calls do nothing.
        /// </summary>
        protected override void Init( API.PhaseAPI.IUNICORNPhaseAPI callBack )
        {
            if( !mInitialized )
            {
                ManualLoopFillHandler.IncludedComponents();
                InitPropertiesWithStrategyInformation();
            }

            mInitialized = true;
        }

        /// <summary>
        /// A null document leaves the current Settings as they are. A document that does not load
        /// throws APIArgumentException before originalSettings is taken.
        /// </summary>
        protected override void InitSettings(PhasePropertyXmlDocument phaseProperties)
        {
            if (phaseProperties != null )
            {
                Settings = API.SerializationUtilities.LoadSettings( phaseProperties, Assembly.GetExecutingAssembly() );

                if( Settings == null )
                {
                    throw new API.APIArgumentException();
                }

                if (originalSettings == null)
                {
                    originalSettings = (ManualLoopFillPropertyData)Settings.Clone();
                }
            }
        }

        protected override PhasePropertyControlSettings CreateDefaultSettings()
        {
            return new ManualLoopFillPropertyData();
        }

        protected override PhasePropertyXmlDocument ExportPhaseProperties()
        {
            return API.SerializationUtilities.SaveSettings( PropertyData );
        }

        public override void UpdateGUIWithNewMethodInformation()
        {
            base.UpdateGUIWithNewMethodInformation();
        }

        protected override void UpdateControlProperties()
        {
            try
            {
                // Assigning Text on a drop-down list combo selects the item with that text, so the
                // loop count must be one of "1" to "5".
                cboNbrOfLoops.Text = PropertyData.NbrOfLoops;
                radPartialFill.Checked = PropertyData.PartialLoopFill;
                // Both radio buttons are set explicitly so that exactly one shows as checked
                // whatever the stored flag is.
                if ( PropertyData.PartialLoopFill )
                {
                    radCompleteFill.Checked = false;
                }
                else
                {
                    radCompleteFill.Checked = true;
                }

                // With no stored wash inlet, the first position from the PhaseAPI list is used. If
                // that list is empty, the error goes to HandleException.
                if( String.IsNullOrEmpty(PropertyData.WashInlet ))
                {
                    cboWashInlet.SelectedIndex = 0;
                }
                else
                {
                    cboWashInlet.Text = PropertyData.WashInlet;
                }

                txtLoopWashVolume.FloatValue = PropertyData.LoopWashVolume; 
            }
            catch (Exception exception)
            {
                Handler.HandleException(exception);
            }
        }

        /// <summary>
        /// Mirrors UpdateControlProperties field by field. A field added to one of the two methods
        /// needs a matching line in the other.
        /// </summary>
        protected override void UpdateDataProperties()
        {
            try
            {
                PropertyData.NbrOfLoops = cboNbrOfLoops.Text;
                PropertyData.PartialLoopFill = radPartialFill.Checked;
                PropertyData.WashInlet = cboWashInlet.Text;
                PropertyData.LoopWashVolume = txtLoopWashVolume.FloatValue;
            }
            catch (Exception exception)
            {
                Handler.HandleException(exception);
            }
        }
        #endregion

        #region Private methods
        private void InitPropertiesWithStrategyInformation()
        {
            try
            {
                // The fixed loop counts are 1 to 5. With no current text, "1" is selected.
                string[] noOfLoops = { "1", "2", "3", "4", "5" };
                cboNbrOfLoops.Items.AddRange( noOfLoops );

                if (String.IsNullOrEmpty(cboNbrOfLoops.Text))
                {
                    cboNbrOfLoops.SelectedIndex = 0;
                }

                // Wash inlet choices are the text values of the Position parameter of the "Sample
                // inlet" instruction. The list is cleared first so the values are not added twice.
                var washInletpositions = Handler.PhaseAPI.GetParameterValueTextsForParameter("Sample inlet", "Position");
                cboWashInlet.Items.Clear();
                cboWashInlet.Items.AddRange(washInletpositions);

                // The allowed range of the "Loop wash" instruction's "Wash volume" parameter is
                // applied to the inner text box. The same range then replaces the "(x-x)"
                // placeholder in the range label.
                Handler.SetRange( 
                                 "Loop wash",
                                 "Wash volume",
                                 txtLoopWashVolume.InnerTextBox );
                lblLoopWashVolumeRange.Text = txtLoopWashVolume.GetRangeAsString();

                EnableDisableControls();

            }
            catch (Exception exception)
            {
                Handler.HandleException(exception);
            }
        }

        /// <summary>
        /// The settings panel and the loop valve notice overlap on screen, so only one of them is
        /// visible at a time, depending on hasLoopValve.
        /// </summary>
        private void EnableDisableControls()
        {

            if (ManualLoopFillHandler.hasLoopValve)
            {
                pnlManualLoopFill.Enabled = true;
                pnlManualLoopFill.Visible = true;
                lblLoopFillNotAllowed.Visible = false;
            }
            else
            {
                pnlManualLoopFill.Enabled = false;
                pnlManualLoopFill.Visible = false;
                lblLoopFillNotAllowed.Visible = true;
            }
        }
        
        #endregion

        #region Event Handlers
        /// <summary>
        /// The four handlers below do the same thing: they mark the phase dirty unless IgnoreEvents
        /// is set, so changes made while it is on do not count as user edits.
        /// </summary>
        private void cboNbrOfLoops_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                IsDirty = true;
            }
            catch (Exception exception)
            {
                Handler.HandleException(exception);
            }
        }

        /// <summary>
        /// Only radPartialFill is wired to this handler. A change is caught through its Checked
        /// state.
        /// </summary>
        private void radPartialFill_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                IsDirty = true;
            }
            catch (Exception exception)
            {
                Handler.HandleException(exception);
            }
        }


        private void cboWashInlet_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                IsDirty = true;
            }
            catch (Exception exception)
            {
                Handler.HandleException(exception);
            }
        }

        /// <summary>
        /// Runs when the volume box is validated, together with WhenInputBoxValidated, which the
        /// constructor attached.
        /// </summary>
        private void txtLoopWashVolume_Validated(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                IsDirty = true;
            }
            catch (Exception exception)
            {
                Handler.HandleException(exception);
            }
        }

        #endregion
    }
}

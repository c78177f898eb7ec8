/*
 * Windows Forms dialog for editing peak fractionation settings: the signal, the mode, start and
 * end levels and slopes, and whether the minimum peak width comes from the column default or from
 * the user. The caller fills the Signal and Mode item collections, calls Init with the settings
 * object and a callback, then calls UpdateControlProperties to copy that object into the controls.
 * After the dialog closes, UpdateAndGetPropertyData writes the controls back into the same object.
 * The callback holds the shared event-suppression flag and the dirty flag, supplies column
 * information, and updates input limits and units when the signal changes. The mode text decides
 * which of the level or slope inputs are enabled, and the radio buttons decide which minimum peak
 * width input is enabled.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using CydaTra.UNICORN.API.GUI.InputControls;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using CydaTra.UNICORN.HIC.PhaseProperties.PeakFractionationSettings;

namespace CydaTra.UNICORN.HIC.PhaseProperties.Fractionation
{
    public class PeakFractionationSettingsDialog : Form
    {
        #region Constants
        /// <summary>
        /// Signal text that RefreshWhenSignalChanged compares against. Switching from this entry to
        /// any other signal loads the four default level and slope values below.
        /// </summary>
        internal const string NotSelectedSignal = "Not selected";
        /// <summary>
        /// Defaults applied only on the switch away from NotSelectedSignal: start and end level 5,
        /// start slope 100, end slope 75.
        /// </summary>
        internal const float DefaultPeakFracStartLevel = 5f;
        internal const float DefaultPeakFracEndLevel = 5f;
        internal const float DefaultPeakFracStartSlope = 100f;
        internal const float DefaultPeakFracEndSlope = 75f;
        #endregion

        #region Variables
        /// <summary>
        /// Callback given to Init. While it is null, IgnoreEvents reads true, so every change
        /// handler returns early.
        /// </summary>
        private IFractionationControlCallback mCallback;
        private PeakFractionationSettingsData mPeakFractionationSettingsData;
        /// <summary>
        /// Signal text as of the last refresh. RefreshWhenSignalChanged reads it as the previous
        /// signal, so it must be updated only after that comparison.
        /// </summary>
        private string mCurrentSignal;
        #endregion

        #region Constructors
        /// <summary>
        /// Class PeakFractionationSettingsDialog constructor
        /// </summary>
        public PeakFractionationSettingsDialog()
        {
            // Init controls
            InitializeComponent();
            // Turns ForceRange on for all six float boxes after InitializeComponent, overriding
            // the designer's false for each of them.
            txtEndLevel.ForceRange = true;
            txtEndSlope.ForceRange = true;
            txtMinPeakWidth.ForceRange = true;
            txtMinPeakWidthDefault.ForceRange = true;
            txtStartLevel.ForceRange = true;
            txtStartSlope.ForceRange = true;

            // Set user interface properties
            SetUserInterfaceProperties();
        }

		#region User Interface Utility Methods
        /// <summary>
        /// Method to set user interface properties
        /// </summary>
        private void SetUserInterfaceProperties()
        {
            // Set control colors
            Font = MimeraFontDefinitions.NormalFont;
            // Replaces the designer's font and colours with the shared definitions. The unit and
            // range labels below then get the tiny font.
            BackColor = MimeraColorDefinitions.ControlBackColor;
            ForeColor = MimeraColorDefinitions.ControlForeColor;

            // Labels
            lblStartLevelUnit.Font = MimeraFontDefinitions.TinyFont;
            lblStartLevelRange.Font = MimeraFontDefinitions.TinyFont;
            lblEndLevelUnit.Font = MimeraFontDefinitions.TinyFont;
            lblEndLevelRange.Font = MimeraFontDefinitions.TinyFont;
            lblStartSlopeUnit.Font = MimeraFontDefinitions.TinyFont;
            lblStartSlopeRange.Font = MimeraFontDefinitions.TinyFont;
            lblEndSlopeUnit.Font = MimeraFontDefinitions.TinyFont;
            lblEndSlopeRange.Font = MimeraFontDefinitions.TinyFont;
            lblMinPeakWidthDefaultUnit.Font = MimeraFontDefinitions.TinyFont;
            lblMinPeakWidthUnit.Font = MimeraFontDefinitions.TinyFont;
            lblMinPeakWidthRange.Font = MimeraFontDefinitions.TinyFont;
        }
		#endregion

		#region Properties
        /// <summary>
        /// Property to get / set ignoreEvents
        /// </summary>
        public bool IgnoreEvents
        {
            get
            {
                // Reads true while no callback is set, so handlers do nothing before Init has run.
                return (mCallback == null || mCallback.IgnoreEvents);
            }

            set
            {
                // Without a callback the value is dropped, and the getter keeps returning true.
                if (mCallback != null)
                {
                    mCallback.IgnoreEvents = value;
                }
            }
        }

        /// <summary>
        /// Put signal items in the cSignal combo box to the caller to fill the combo box 
        /// </summary>
        public ComboBox.ObjectCollection Signal
        {
            get
            {
                // Returns the live item collection so the caller can fill it.
                // UpdateControlProperties picks a signal only when this collection has items.
                return cboSignal.Items;
            }
        }

        /// <summary>
        /// Put Modes in the Mode combo box to the caller to fill the combo box 
        /// </summary>
        public ComboBox.ObjectCollection Mode
        {
            get
            {
                // Live item collection for modes. EnableDisableLevelAndSlope reads the selected
                // text and looks for the words "level" and "slope" in it.
                return cboMode.Items;
            }
        }

        /// <summary>
        /// Property to get/set Min Peak Width
        /// </summary>
        public float MinPeakWidth
        {
            get
            {
                return txtMinPeakWidth.FloatValue;
            }
            set
            {
                txtMinPeakWidth.FloatValue = value;
            }
        }

        /// <summary>
        /// Property to get Min Peak Width InputBox object (internal TextBox)
        /// </summary>
        public FloatInputBox MinPeakWidthInputBox
        {
            get
            {
                // The explicit cast throws InvalidCastException if the inner text box is not a
                // FloatInputBox.
                return (FloatInputBox)txtMinPeakWidth.InnerTextBox;
            }
        }

        /// <summary>
        /// Property to get/set Column Default Minimum Peak Width
        /// </summary>
        public float MinPeakWidthDefault
        {
            get
            {
                return txtMinPeakWidthDefault.FloatValue;
            }
            set
            {
                txtMinPeakWidthDefault.FloatValue = value;
            }
        }

        /// <summary>
        /// Property to get Min Peak Width Default InputBox object (internal TextBox)
        /// </summary>
        public FloatInputBox MinPeakWidthDefaultInputBox
        {
            get
            {
                return (FloatInputBox)txtMinPeakWidthDefault.InnerTextBox;
            }
        }

        /// <summary>
        /// Property to get / set Start Level
        /// </summary>
        public float StartLevel
        {
            get
            {
                return txtStartLevel.FloatValue;
            }

            set
            {
                txtStartLevel.FloatValue = value;
            }
        }

        /// <summary>
        /// Property to get Start Level InputBox object (internal TextBox)
        /// </summary>
        public FloatInputBox StartLevelInputBox
        {
            get
            {
                return (FloatInputBox)txtStartLevel.InnerTextBox;
            }
        }

        /// <summary>
        /// Property to get / set Start Level Unit
        /// </summary>
        public string StartLevelUnit
        {
            get
            {
                return lblStartLevelUnit.Text;
            }

            set
            {
                lblStartLevelUnit.Text = value;
            }
        }

        /// <summary>
        /// Property to get / set End Level
        /// </summary>
        public float EndLevel
        {
            get
            {
                return txtEndLevel.FloatValue;
            }

            set
            {
                txtEndLevel.FloatValue = value;
            }
        }

        /// <summary>
        /// Property to get End Level InputBox object (internal TextBox)
        /// </summary>
        public FloatInputBox EndLevelInputBox
        {
            get
            {
                return (FloatInputBox)txtEndLevel.InnerTextBox;
            }
        }

        /// <summary>
        /// Property to get / set End Level Unit
        /// </summary>
        public string EndLevelUnit
        {
            get
            {
                return lblEndLevelUnit.Text;
            }

            set
            {
                lblEndLevelUnit.Text = value;
            }
        }

        /// <summary>
        /// Property to get / set Start Slope
        /// </summary>
        public float StartSlope
        {
            get
            {
                return txtStartSlope.FloatValue;
            }

            set
            {
                txtStartSlope.FloatValue = value;
            }
        }

        /// <summary>
        /// Property to get Start Slope InputBox object (internal TextBox)
        /// </summary>
        public FloatInputBox StartSlopeInputBox
        {
            get
            {
                return (FloatInputBox)txtStartSlope.InnerTextBox;
            }
        }

        /// <summary>
        /// Property to get / set Start Slope Unit
        /// </summary>
        public string StartSlopeUnit
        {
            get
            {
                return lblStartSlopeUnit.Text;
            }

            set
            {
                lblStartSlopeUnit.Text = value;
            }
        }

        /// <summary>
        /// Property to get / set EndSlope
        /// </summary>
        public float EndSlope
        {
            get
            {
                return txtEndSlope.FloatValue;
            }

            set
            {
                txtEndSlope.FloatValue = value;
            }
        }

        /// <summary>
        /// Property to get End Slope InputBox object (internal TextBox)
        /// </summary>
        public FloatInputBox EndSlopeInputBox
        {
            get
            {
                return (FloatInputBox)txtEndSlope.InnerTextBox;
            }
        }

        /// <summary>
        /// Property to get / set EndSlope Unit
        /// </summary>
        public string EndSlopeUnit
        {
            get
            {
                return lblEndSlopeUnit.Text;
            }

            set
            {
                lblEndSlopeUnit.Text = value;
            }
        }

        /// <summary>
        /// Property to get / set Peak Fractionation Settings Data
        /// </summary>
        public PeakFractionationSettingsData PeakFractionationSettingsData
        {
            get
            {
                return mPeakFractionationSettingsData;
            }

            set
            {
                mPeakFractionationSettingsData = value;
            }
        }
        #endregion

        #region Initialization Methods and Event Handlers
        /// <summary>
        /// Method to initialize dialog controls Void
        /// </summary>
        /// <param name="propertyData">Property data indata?</param>
        /// <param name="handler">Control call back</param>
        public void Init(PeakFractionationSettingsData propertyData, IFractionationControlCallback handler)
        {
            // The callback is stored first so that the IgnoreEvents reads and writes below go
            // through it.
            mCallback = handler;
            bool ignoreEvents = IgnoreEvents;
            // Events are suppressed while the data is assigned, and the caller's previous flag is
            // then restored. The controls themselves are filled later by UpdateControlProperties,
            // not here.
            IgnoreEvents = true;
            if (propertyData != null)
            {
                PeakFractionationSettingsData = propertyData;
            }
            IgnoreEvents = ignoreEvents;
            // Enabling is based on the controls' current state: radio buttons and mode text as set
            // in the designer or by an earlier update.
            EnableDisableMinPeakWidth();
            EnableDisableLevelAndSlope();
        }

        /// <summary>
        /// Update and return data from dialog
        /// </summary>
        /// <returns></returns>
        public PeakFractionationSettingsData UpdateAndGetPropertyData()
        {
            // Update data.
            PeakFractionationSettingsData.Signal = cboSignal.Text;
            // Needs PeakFractionationSettingsData to have been set through Init, the property or
            // UpdateControlProperties; with a null object the first assignment throws
            // NullReferenceException. Values are copied from the controls as they stand, including
            // those in disabled boxes.
            PeakFractionationSettingsData.Mode = cboMode.Text;
            PeakFractionationSettingsData.MinPeakWidth = txtMinPeakWidth.FloatValue;
            PeakFractionationSettingsData.MinPeakWidthDefault = txtMinPeakWidthDefault.FloatValue;
            // Stores the column-default choice from the radio button. The user-defined radio is
            // implied as its opposite.
            PeakFractionationSettingsData.UseMinPeakWidthDefault = radColumnMinPeakWidth.Checked;
            PeakFractionationSettingsData.StartLevel = txtStartLevel.FloatValue;
            PeakFractionationSettingsData.EndLevel = txtEndLevel.FloatValue;
            PeakFractionationSettingsData.StartSlope = txtStartSlope.FloatValue;
            PeakFractionationSettingsData.EndSlope = txtEndSlope.FloatValue;
            PeakFractionationSettingsData.StartLevelUnit = lblStartLevelUnit.Text;
            PeakFractionationSettingsData.EndLevelUnit = lblEndLevelUnit.Text;
            PeakFractionationSettingsData.StartSlopeUnit = lblStartSlopeUnit.Text;
            PeakFractionationSettingsData.EndSlopeUnit = lblEndSlopeUnit.Text;

            return PeakFractionationSettingsData;
        }

        /// <summary>
        /// Method to update control properties
        /// </summary>
        /// <param name="propertyData">Peak fractionation settings propertydata</param>
        public void UpdateControlProperties(PeakFractionationSettingsData propertyData)
        {
            // A null argument keeps the previously stored object, so this method can be called
            // again to repaint the controls from the current data.
            if (propertyData != null)
            {
                PeakFractionationSettingsData = propertyData;
            }

            if (PeakFractionationSettingsData != null)
            {
                // With no signal items, or with an empty stored signal, a refresh always runs.
                // With a stored signal, a refresh runs only if it differs from the text already
                // shown.
                bool refreshNeeded = true;
                if (cboSignal.Items.Count > 0)
                {
                    if (string.IsNullOrEmpty(PeakFractionationSettingsData.Signal))
                    {
                        // An empty stored signal selects the first item instead of writing an
                        // empty text.
                        cboSignal.SelectedIndex = 0;
                    }
                    else
                    {
                        refreshNeeded = !cboSignal.Text.Equals(PeakFractionationSettingsData.Signal);
                        // Setting Text can raise SelectedIndexChanged. Whether the handler also
                        // refreshes depends on IgnoreEvents at that moment.
                        cboSignal.Text = PeakFractionationSettingsData.Signal;
                    }
                }

                if (refreshNeeded)
                {
                    // The refresh runs before mCurrentSignal is updated, so it can still see the
                    // previous signal and apply defaults on a switch away from "Not selected". Any
                    // defaults it sets are then overwritten by the stored values assigned further
                    // down.
                    RefreshWhenSignalChanged();
                }

                mCurrentSignal = cboSignal.Text;
                if (cboMode.Items.Count > 0)
                {
                    if (string.IsNullOrEmpty(PeakFractionationSettingsData.Mode))
                    {
                        // An empty stored mode selects the first item, mirroring the signal
                        // handling above.
                        cboMode.SelectedIndex = 0;
                    }
                    else
                    {
                        cboMode.Text = PeakFractionationSettingsData.Mode;
                    }
                }

                txtMinPeakWidth.FloatValue = PeakFractionationSettingsData.MinPeakWidth;
                // When there is no callback or the column type is "any", the stored default is
                // shown as it is. Otherwise the column's own minimum peak width is used, clamped
                // to the box's limits.
                if (mCallback == null || mCallback.Handler.PhaseAPI.ColumnTypeIsAny)
                {
                    txtMinPeakWidthDefault.FloatValue = PeakFractionationSettingsData.MinPeakWidthDefault;
                }
                else
                {
                    txtMinPeakWidthDefault.FloatValue = GetNewDefaultMinPeakWidthValue(mCallback.Handler.PhaseAPI.ColumnTypeMinPeakWidth);
                }

                // Both radio buttons are set explicitly from the single stored flag, so they
                // always end up opposite. The enable states are refreshed at the end of this
                // method.
                radColumnMinPeakWidth.Checked = PeakFractionationSettingsData.UseMinPeakWidthDefault;
                radUserMinPeakWidth.Checked = !PeakFractionationSettingsData.UseMinPeakWidthDefault;
                txtStartLevel.FloatValue = PeakFractionationSettingsData.StartLevel;
                txtEndLevel.FloatValue = PeakFractionationSettingsData.EndLevel;
                txtStartSlope.FloatValue = PeakFractionationSettingsData.StartSlope;
                txtEndSlope.FloatValue = PeakFractionationSettingsData.EndSlope;
                // Units are copied before SetRangeLabels, because the range labels are positioned
                // from the unit labels' widths.
                lblStartLevelUnit.Text = PeakFractionationSettingsData.StartLevelUnit;
                lblEndLevelUnit.Text = PeakFractionationSettingsData.EndLevelUnit;
                lblStartSlopeUnit.Text = PeakFractionationSettingsData.StartSlopeUnit;
                lblEndSlopeUnit.Text = PeakFractionationSettingsData.EndSlopeUnit;

                SetRangeLabels();
                EnableDisableMinPeakWidth();
                EnableDisableLevelAndSlope();
            }
        }

        /// <summary>
        /// Force value to be inside of the limits
        /// </summary>
        /// <param name="newValue">newValue</param>
        /// <returns>newValueChecked Outdata</returns>
        private float GetNewDefaultMinPeakWidthValue(float newValue)
        {
            // Clamps to the default box's current limits. For example, with limits 0 to 10, an
            // input of 12 returns 10, -1 returns 0 and 4.5 is returned unchanged.
            if (newValue < txtMinPeakWidthDefault.MinValue)
            {
                newValue = txtMinPeakWidthDefault.MinValue;
            }
            else if (newValue > txtMinPeakWidthDefault.MaxValue)
            {
                newValue = txtMinPeakWidthDefault.MaxValue;
            }

            return newValue;
        }

        /// <summary>
        /// Method to refresh window when signal has been changed
        /// </summary>
        private void RefreshWhenSignalChanged()
        {
            // The callback updates the input limits and units for the newly selected signal. The
            // range labels are rebuilt afterwards so they show the new limits.
            if (mCallback != null)
            {
                mCallback.UpdatePeakFracParameterLimitsAndUnits(cboSignal.Text);
            }

            SetRangeLabels();
            // Defaults are loaded only on the switch from "Not selected" to a real signal. A
            // change between two real signals keeps the values already entered.
            if (mCurrentSignal != null && mCurrentSignal.Equals(NotSelectedSignal) && !cboSignal.Text.Equals(NotSelectedSignal))
            {
                StartLevel = DefaultPeakFracStartLevel;
                EndLevel = DefaultPeakFracEndLevel;
                StartSlope = DefaultPeakFracStartSlope;
                EndSlope = DefaultPeakFracEndSlope;
            }

            // Each disabled box has its own value assigned back to it after the limits may have
            // changed, so the box handles that value again under its current settings. Enabled
            // boxes keep what the user typed.
            if (!txtStartLevel.Enabled)
            {
                txtStartLevel.FloatValue = txtStartLevel.FloatValue;
            }

            if (!txtEndLevel.Enabled)
            {
                txtEndLevel.FloatValue = txtEndLevel.FloatValue;
            }

            if (!txtStartSlope.Enabled)
            {
                txtStartSlope.FloatValue = txtStartSlope.FloatValue;
            }

            if (!txtEndSlope.Enabled)
            {
                txtEndSlope.FloatValue = txtEndSlope.FloatValue;
            }

            // Records this signal as the previous one for the next refresh.
            mCurrentSignal = cboSignal.Text;
        }

        /// <summary>
        /// Method to set range lables for all parameters
        /// </summary>
        private void SetRangeLabels()
        {
            lblMinPeakWidthRange.Text = txtMinPeakWidth.GetRangeAsString();
            lblStartLevelRange.Text = txtStartLevel.GetRangeAsString();
            lblEndLevelRange.Text = txtEndLevel.GetRangeAsString();
            lblStartSlopeRange.Text = txtStartSlope.GetRangeAsString();
            lblEndSlopeRange.Text = txtEndSlope.GetRangeAsString();
            // Each range label is placed 4 pixels to the right of its unit label. For example, a
            // unit label at X 215 with width 30 puts the range label at X 249, and Y is kept.
            lblMinPeakWidthRange.Location = new Point(lblMinPeakWidthUnit.Location.X + lblMinPeakWidthUnit.Width + 4, lblMinPeakWidthRange.Location.Y);
            lblStartLevelRange.Location = new Point(lblStartLevelUnit.Location.X + lblStartLevelUnit.Width + 4, lblStartLevelRange.Location.Y);
            lblEndLevelRange.Location = new Point(lblEndLevelUnit.Location.X + lblEndLevelUnit.Width + 4, lblEndLevelRange.Location.Y);
            lblStartSlopeRange.Location = new Point(lblStartSlopeUnit.Location.X + lblStartSlopeUnit.Width + 4, lblStartSlopeRange.Location.Y);
            lblEndSlopeRange.Location = new Point(lblEndSlopeUnit.Location.X + lblEndSlopeUnit.Width + 4, lblEndSlopeRange.Location.Y);
        }

        /// <summary>
        /// Method to toogle enable status of level and slope parameters
        /// </summary>
        private void EnableDisableLevelAndSlope()
        {
            // Case-insensitive word check on the mode text. A text containing both words enables
            // both groups, and a text containing neither disables both.
            bool isLevelMode = cboMode.Text.ToLower().Contains("level");
            bool isSlopeMode = cboMode.Text.ToLower().Contains("slope");

            lblStartLevel.Enabled = isLevelMode;
            txtStartLevel.Enabled = isLevelMode;
            lblStartLevelUnit.Enabled = isLevelMode;
            lblStartLevelRange.Enabled = isLevelMode;
            lblEndLevel.Enabled = isLevelMode;
            txtEndLevel.Enabled = isLevelMode;
            lblEndLevelUnit.Enabled = isLevelMode;
            lblEndLevelRange.Enabled = isLevelMode;

            lblStartSlope.Enabled = isSlopeMode;
            txtStartSlope.Enabled = isSlopeMode;
            lblStartSlopeUnit.Enabled = isSlopeMode;
            lblStartSlopeRange.Enabled = isSlopeMode;
            lblEndSlope.Enabled = isSlopeMode;
            txtEndSlope.Enabled = isSlopeMode;
            lblEndSlopeUnit.Enabled = isSlopeMode;
            lblEndSlopeRange.Enabled = isSlopeMode;
        }

        /// <summary>
        /// Method to toogle enablestatus of min peak width parameters
        /// </summary>
        private void EnableDisableMinPeakWidth()
        {
            // Only the input chosen by the radio buttons is editable. The range label belongs to
            // the user-defined box only.
            txtMinPeakWidth.Enabled = radUserMinPeakWidth.Checked;
            lblMinPeakWidthRange.Enabled = radUserMinPeakWidth.Checked;
            lblMinPeakWidthUnit.Enabled = radUserMinPeakWidth.Checked;
            txtMinPeakWidthDefault.Enabled = radColumnMinPeakWidth.Checked;
            lblMinPeakWidthDefaultUnit.Enabled = radColumnMinPeakWidth.Checked;
        }

        /// <summary>
        /// OK button event
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">e</param>
        private void btnOK_Click(object sender, EventArgs e)
        {
            // The designer also sets DialogResult on both buttons. Setting it here and calling
            // Close ends the dialog the same way when the click handler runs.
            DialogResult = DialogResult.OK;
            Close();
        }

        /// <summary>
        /// Cancel button event
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">e</param>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }

        /// <summary>
        /// Event when signal combo box change
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">e</param>
        private void cboSignal_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Skips the refresh while events are suppressed, or while no callback is set.
            if (IgnoreEvents)
            {
                return;
            }

            RefreshWhenSignalChanged();
        }

        /// <summary>
        /// Event when mode combo box change
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">e</param>
        private void cboMode_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            EnableDisableLevelAndSlope();
        }

        /// <summary>
        /// Event when min peak width column radio button change
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">e</param>
        private void radColumnMinPeakWidth_CheckedChanged(object sender, EventArgs e)
        {
            // The early return also covers a null callback, because IgnoreEvents then reads true.
            // That makes mCallback non-null for the SetDirtyFlag call below.
            if (IgnoreEvents)
            {
                return;
            }

            // Set dirty flag since control data has changed.
            mCallback.SetDirtyFlag();
            EnableDisableMinPeakWidth();
        }

        /// <summary>
        /// Event when the dialog visibility has been changed
        /// </summary>
        /// <param name="sender">sender</param>
        /// <param name="e">e</param>
        private void PeakFractionationSettingsDialog_VisibleChanged(object sender, EventArgs e)
        {
            // Gives focus to OK every time visibility changes, both when the dialog is shown and
            // when it is hidden.
            btnOK.Select();
        }

        /// <summary>
        /// Method to update default min peak width value
        /// </summary>
        /// <param name="newDefaultMinPeakWidth">newDefaultMinPeakWidth</param>
        /// <param name="isPeakFractionation">isPeakFractionation</param>
        internal void UpdateDefaultMinPeakWidth(float newDefaultMinPeakWidth, bool isPeakFractionation)
        {
            // Update min peak width and set dirty flag is new value is different from old value.
            if (PeakFractionationSettingsData.UseMinPeakWidthDefault && Math.Round(txtMinPeakWidthDefault.FloatValue, txtMinPeakWidthDefault.Decimals) != Math.Round(GetNewDefaultMinPeakWidthValue(newDefaultMinPeakWidth), txtMinPeakWidthDefault.Decimals))
            {
                // The update happens only when the column default is in use and the clamped new
                // value differs after rounding to the box's decimals. With 3 decimals, 1.2344
                // shown and 1.2341 arriving both round to 1.234, so nothing changes and no dirty
                // flag is set. The dirty flag is raised only when isPeakFractionation is true.
                txtMinPeakWidthDefault.FloatValue = GetNewDefaultMinPeakWidthValue(newDefaultMinPeakWidth);
                if (isPeakFractionation)
                {
                    mCallback.SetDirtyFlag();
                }
            }
        }
        #endregion
        #endregion

        #region Methods
        /// <summary>
        /// Method to dispose all resourses
        /// </summary>
        /// <param name="disposing">disposing</param>
        protected override void Dispose(bool disposing)
        {
            // Disposes the designer container only when it exists and disposal is explicit, then
            // lets the base Form release its own resources.
            if (disposing && (components != null))
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }
        #endregion

        #region Windows Form Designer generated code
        /// <summary>
        /// Stays null unless the designer adds components that need a container. Dispose checks for
        /// that.
        /// </summary>
        private IContainer components = null;
        private MimeraButton btnCancel;
        private MimeraButton btnOK;
        private MimeraLabel lblEndSlopeRange;
        private MimeraLabel lblStartSlopeRange;
        private MimeraLabel lblEndSlopeUnit;
        private MimeraLabel lblStartSlopeUnit;
        private MimeraFloatInputBox txtStartSlope;
        private MimeraFloatInputBox txtEndSlope;
        private MimeraLabel lblEndSlope;
        private MimeraLabel lblStartSlope;
        private MimeraLabel lblEndLevelRange;
        private MimeraLabel lblStartLevelRange;
        private MimeraLabel lblMinPeakWidthRange;
        private MimeraLabel lblEndLevelUnit;
        private MimeraLabel lblStartLevelUnit;
        private MimeraLabel lblMinPeakWidthUnit;
        private MimeraFloatInputBox txtStartLevel;
        private MimeraFloatInputBox txtEndLevel;
        private MimeraLabel lblEndLevel;
        private MimeraLabel lblStartLevel;
        private MimeraFloatInputBox txtMinPeakWidth;
        private MimeraLabel lblMinPeakWidth;
        private MimeraReadOnlyComboBox cboMode;
        private MimeraLabel lblMode;
        private MimeraLabel lblMinPeakWidthDefaultUnit;
        private MimeraFloatInputBox txtMinPeakWidthDefault;
        private MimeraRadioButton radUserMinPeakWidth;
        private MimeraRadioButton radColumnMinPeakWidth;
        private MimeraReadOnlyComboBox cboSignal;
        private MimeraLabel lblSignal;

        /// <summary>
        /// Required method for Designer support
        /// </summary>
        private void InitializeComponent()
        {
            this.btnCancel = new MimeraButton();
            this.btnOK = new MimeraButton();
            this.lblEndSlopeRange = new MimeraLabel();
            this.lblStartSlopeRange = new MimeraLabel();
            this.lblEndSlopeUnit = new MimeraLabel();
            this.lblStartSlopeUnit = new MimeraLabel();
            this.txtStartSlope = new MimeraFloatInputBox();
            this.txtEndSlope = new MimeraFloatInputBox();
            this.lblEndSlope = new MimeraLabel();
            this.lblStartSlope = new MimeraLabel();
            this.lblEndLevelRange = new MimeraLabel();
            this.lblStartLevelRange = new MimeraLabel();
            this.lblMinPeakWidthRange = new MimeraLabel();
            this.lblEndLevelUnit = new MimeraLabel();
            this.lblStartLevelUnit = new MimeraLabel();
            this.lblMinPeakWidthUnit = new MimeraLabel();
            this.txtStartLevel = new MimeraFloatInputBox();
            this.txtEndLevel = new MimeraFloatInputBox();
            this.lblEndLevel = new MimeraLabel();
            this.lblStartLevel = new MimeraLabel();
            this.txtMinPeakWidth = new MimeraFloatInputBox();
            this.lblMinPeakWidth = new MimeraLabel();
            this.cboMode = new MimeraReadOnlyComboBox();
            this.lblMode = new MimeraLabel();
            this.lblMinPeakWidthDefaultUnit = new MimeraLabel();
            this.txtMinPeakWidthDefault = new MimeraFloatInputBox();
            this.radUserMinPeakWidth = new MimeraRadioButton();
            this.radColumnMinPeakWidth = new MimeraRadioButton();
            this.cboSignal = new MimeraReadOnlyComboBox();
            this.lblSignal = new MimeraLabel();
            this.SuspendLayout();
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = DialogResult.Cancel;
            this.btnCancel.DisplayFocusCues = false;
            this.btnCancel.FlatAppearance.BorderColor = Color.FromArgb(0, 117, 95);
            this.btnCancel.FlatAppearance.MouseDownBackColor = Color.FromArgb(153, 207, 197);
            this.btnCancel.FlatAppearance.MouseOverBackColor = Color.FromArgb(204, 231, 226);
            this.btnCancel.FlatStyle = FlatStyle.Flat;
            this.btnCancel.Location = new Point(283, 329);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.PrimaryButtonStyle = false;
            this.btnCancel.Size = new Size(100, 30);
            this.btnCancel.TabIndex = 29;
            this.btnCancel.Text = "Cancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new EventHandler(this.btnCancel_Click);
            // 
            // btnOK
            // 
            this.btnOK.DialogResult = DialogResult.OK;
            this.btnOK.DisplayFocusCues = false;
            this.btnOK.FlatAppearance.BorderColor = Color.FromArgb(0, 117, 95);
            this.btnOK.FlatAppearance.MouseDownBackColor = Color.FromArgb(0, 78, 63);
            this.btnOK.FlatAppearance.MouseOverBackColor = Color.FromArgb(0, 97, 79);
            this.btnOK.FlatStyle = FlatStyle.Flat;
            this.btnOK.Location = new Point(175, 329);
            this.btnOK.Name = "btnOK";
            this.btnOK.PrimaryButtonStyle = true;
            this.btnOK.Size = new Size(100, 30);
            this.btnOK.TabIndex = 28;
            this.btnOK.Text = "OK";
            this.btnOK.UseVisualStyleBackColor = false;
            this.btnOK.Click += new EventHandler(this.btnOK_Click);
            // 
            // lblEndSlopeRange
            // 
            this.lblEndSlopeRange.AutoSize = true;
            this.lblEndSlopeRange.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblEndSlopeRange.Location = new Point(274, 193);
            this.lblEndSlopeRange.Name = "lblEndSlopeRange";
            this.lblEndSlopeRange.Size = new Size(27, 13);
            this.lblEndSlopeRange.TabIndex = 19;
            this.lblEndSlopeRange.Text = "(x-x)";
            // 
            // lblStartSlopeRange
            // 
            this.lblStartSlopeRange.AutoSize = true;
            this.lblStartSlopeRange.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblStartSlopeRange.Location = new Point(274, 159);
            this.lblStartSlopeRange.Name = "lblStartSlopeRange";
            this.lblStartSlopeRange.Size = new Size(27, 13);
            this.lblStartSlopeRange.TabIndex = 15;
            this.lblStartSlopeRange.Text = "(x-x)";
            // 
            // lblEndSlopeUnit
            // 
            this.lblEndSlopeUnit.AutoSize = true;
            this.lblEndSlopeUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblEndSlopeUnit.Location = new Point(215, 193);
            this.lblEndSlopeUnit.Name = "lblEndSlopeUnit";
            this.lblEndSlopeUnit.Size = new Size(53, 13);
            this.lblEndSlopeUnit.TabIndex = 18;
            this.lblEndSlopeUnit.Text = "mAu/min";
            // 
            // lblStartSlopeUnit
            // 
            this.lblStartSlopeUnit.AutoSize = true;
            this.lblStartSlopeUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblStartSlopeUnit.Location = new Point(215, 159);
            this.lblStartSlopeUnit.Name = "lblStartSlopeUnit";
            this.lblStartSlopeUnit.Size = new Size(53, 13);
            this.lblStartSlopeUnit.TabIndex = 14;
            this.lblStartSlopeUnit.Text = "mAu/min";
            // 
            // txtStartSlope
            // 
            this.txtStartSlope.AcceptsReturn = false;
            this.txtStartSlope.AllowedCharacters = "0123456789-+.";
            this.txtStartSlope.AllowNull = true;
            this.txtStartSlope.CausesValidation = false;
            this.txtStartSlope.Decimals = 3;
            this.txtStartSlope.DefaultValue = 0F;
            this.txtStartSlope.DisableAcceptButtonOnEdit = false;
            this.txtStartSlope.FloatValue = 0F;
            this.txtStartSlope.ForceRange = false;
            this.txtStartSlope.InvertAllowedCharacters = false;
            this.txtStartSlope.IsDirty = false;
            this.txtStartSlope.Location = new Point(146, 152);
            this.txtStartSlope.MaxLength = 32767;
            this.txtStartSlope.MaxValue = 3.402823E+38F;
            this.txtStartSlope.MinLength = 1;
            this.txtStartSlope.MinValue = -3.402823E+38F;
            this.txtStartSlope.Name = "txtStartSlope";
            this.txtStartSlope.Padding = new Padding(1);
            this.txtStartSlope.ParameterName = "Start slope";
            this.txtStartSlope.ReadOnly = false;
            this.txtStartSlope.Size = new Size(65, 26);
            this.txtStartSlope.SuppressTooltipDisplay = false;
            this.txtStartSlope.TabIndex = 13;
            this.txtStartSlope.TextAlign = HorizontalAlignment.Right;
            this.txtStartSlope.ValidationTooltipText = "[-340282306073710000000000000000000000000.000 - 340282306073710000000000000000000000000.000]\nDecimals: 3";
            this.txtStartSlope.Value = 0F;
            // 
            // txtEndSlope
            // 
            this.txtEndSlope.AcceptsReturn = false;
            this.txtEndSlope.AllowedCharacters = "0123456789-+.";
            this.txtEndSlope.AllowNull = true;
            this.txtEndSlope.CausesValidation = false;
            this.txtEndSlope.Decimals = 3;
            this.txtEndSlope.DefaultValue = 0F;
            this.txtEndSlope.DisableAcceptButtonOnEdit = false;
            this.txtEndSlope.FloatValue = 0F;
            this.txtEndSlope.ForceRange = false;
            this.txtEndSlope.InvertAllowedCharacters = false;
            this.txtEndSlope.IsDirty = false;
            this.txtEndSlope.Location = new Point(146, 186);
            this.txtEndSlope.MaxLength = 32767;
            this.txtEndSlope.MaxValue = 3.402823E+38F;
            this.txtEndSlope.MinLength = 1;
            this.txtEndSlope.MinValue = -3.402823E+38F;
            this.txtEndSlope.Name = "txtEndSlope";
            this.txtEndSlope.Padding = new Padding(1);
            this.txtEndSlope.ParameterName = "End slope";
            this.txtEndSlope.ReadOnly = false;
            this.txtEndSlope.Size = new Size(65, 26);
            this.txtEndSlope.SuppressTooltipDisplay = false;
            this.txtEndSlope.TabIndex = 17;
            this.txtEndSlope.TextAlign = HorizontalAlignment.Right;
            this.txtEndSlope.ValidationTooltipText = "[-340282306073710000000000000000000000000.000 - 340282306073710000000000000000000000000.000]\nDecimals: 3";
            this.txtEndSlope.Value = 0F;
            // 
            // lblEndSlope
            // 
            this.lblEndSlope.AutoSize = true;
            this.lblEndSlope.Location = new Point(16, 190);
            this.lblEndSlope.Name = "lblEndSlope";
            this.lblEndSlope.Size = new Size(70, 17);
            this.lblEndSlope.TabIndex = 16;
            this.lblEndSlope.Text = "En&d Slope:";
            // 
            // lblStartSlope
            // 
            this.lblStartSlope.AutoSize = true;
            this.lblStartSlope.Location = new Point(16, 156);
            this.lblStartSlope.Name = "lblStartSlope";
            this.lblStartSlope.Size = new Size(75, 17);
            this.lblStartSlope.TabIndex = 12;
            this.lblStartSlope.Text = "S&tart Slope:";
            // 
            // lblEndLevelRange
            // 
            this.lblEndLevelRange.AutoSize = true;
            this.lblEndLevelRange.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblEndLevelRange.Location = new Point(248, 125);
            this.lblEndLevelRange.Name = "lblEndLevelRange";
            this.lblEndLevelRange.Size = new Size(27, 13);
            this.lblEndLevelRange.TabIndex = 11;
            this.lblEndLevelRange.Text = "(x-x)";
            // 
            // lblStartLevelRange
            // 
            this.lblStartLevelRange.AutoSize = true;
            this.lblStartLevelRange.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblStartLevelRange.Location = new Point(248, 91);
            this.lblStartLevelRange.Name = "lblStartLevelRange";
            this.lblStartLevelRange.Size = new Size(27, 13);
            this.lblStartLevelRange.TabIndex = 7;
            this.lblStartLevelRange.Text = "(x-x)";
            // 
            // lblMinPeakWidthRange
            // 
            this.lblMinPeakWidthRange.AutoSize = true;
            this.lblMinPeakWidthRange.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblMinPeakWidthRange.Location = new Point(247, 294);
            this.lblMinPeakWidthRange.Name = "lblMinPeakWidthRange";
            this.lblMinPeakWidthRange.Size = new Size(27, 13);
            this.lblMinPeakWidthRange.TabIndex = 27;
            this.lblMinPeakWidthRange.Text = "(x-x)";
            // 
            // lblEndLevelUnit
            // 
            this.lblEndLevelUnit.AutoSize = true;
            this.lblEndLevelUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblEndLevelUnit.Location = new Point(215, 125);
            this.lblEndLevelUnit.Name = "lblEndLevelUnit";
            this.lblEndLevelUnit.Size = new Size(30, 13);
            this.lblEndLevelUnit.TabIndex = 10;
            this.lblEndLevelUnit.Text = "mAu";
            // 
            // lblStartLevelUnit
            // 
            this.lblStartLevelUnit.AutoSize = true;
            this.lblStartLevelUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblStartLevelUnit.Location = new Point(215, 91);
            this.lblStartLevelUnit.Name = "lblStartLevelUnit";
            this.lblStartLevelUnit.Size = new Size(30, 13);
            this.lblStartLevelUnit.TabIndex = 6;
            this.lblStartLevelUnit.Text = "mAu";
            // 
            // lblMinPeakWidthUnit
            // 
            this.lblMinPeakWidthUnit.AutoSize = true;
            this.lblMinPeakWidthUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblMinPeakWidthUnit.Location = new Point(215, 294);
            this.lblMinPeakWidthUnit.Name = "lblMinPeakWidthUnit";
            this.lblMinPeakWidthUnit.Size = new Size(26, 13);
            this.lblMinPeakWidthUnit.TabIndex = 26;
            this.lblMinPeakWidthUnit.Text = "min";
            // 
            // txtStartLevel
            // 
            this.txtStartLevel.AcceptsReturn = false;
            this.txtStartLevel.AllowedCharacters = "0123456789-+.";
            this.txtStartLevel.AllowNull = true;
            this.txtStartLevel.CausesValidation = false;
            this.txtStartLevel.Decimals = 3;
            this.txtStartLevel.DefaultValue = 0F;
            this.txtStartLevel.DisableAcceptButtonOnEdit = false;
            this.txtStartLevel.FloatValue = 0F;
            this.txtStartLevel.ForceRange = false;
            this.txtStartLevel.InvertAllowedCharacters = false;
            this.txtStartLevel.IsDirty = false;
            this.txtStartLevel.Location = new Point(146, 84);
            this.txtStartLevel.MaxLength = 32767;
            this.txtStartLevel.MaxValue = 3.402823E+38F;
            this.txtStartLevel.MinLength = 1;
            this.txtStartLevel.MinValue = -3.402823E+38F;
            this.txtStartLevel.Name = "txtStartLevel";
            this.txtStartLevel.Padding = new Padding(1);
            this.txtStartLevel.ParameterName = "Start level";
            this.txtStartLevel.ReadOnly = false;
            this.txtStartLevel.Size = new Size(65, 26);
            this.txtStartLevel.SuppressTooltipDisplay = false;
            this.txtStartLevel.TabIndex = 5;
            this.txtStartLevel.TextAlign = HorizontalAlignment.Right;
            this.txtStartLevel.ValidationTooltipText = "[-340282306073710000000000000000000000000.000 - 340282306073710000000000000000000000000.000]\nDecimals: 3";
            this.txtStartLevel.Value = 0F;
            // 
            // txtEndLevel
            // 
            this.txtEndLevel.AcceptsReturn = false;
            this.txtEndLevel.AllowedCharacters = "0123456789-+.";
            this.txtEndLevel.AllowNull = true;
            this.txtEndLevel.CausesValidation = false;
            this.txtEndLevel.Decimals = 3;
            this.txtEndLevel.DefaultValue = 0F;
            this.txtEndLevel.DisableAcceptButtonOnEdit = false;
            this.txtEndLevel.FloatValue = 0F;
            this.txtEndLevel.ForceRange = false;
            this.txtEndLevel.InvertAllowedCharacters = false;
            this.txtEndLevel.IsDirty = false;
            this.txtEndLevel.Location = new Point(146, 118);
            this.txtEndLevel.MaxLength = 32767;
            this.txtEndLevel.MaxValue = 3.402823E+38F;
            this.txtEndLevel.MinLength = 1;
            this.txtEndLevel.MinValue = -3.402823E+38F;
            this.txtEndLevel.Name = "txtEndLevel";
            this.txtEndLevel.Padding = new Padding(1);
            this.txtEndLevel.ParameterName = "End level";
            this.txtEndLevel.ReadOnly = false;
            this.txtEndLevel.Size = new Size(65, 26);
            this.txtEndLevel.SuppressTooltipDisplay = false;
            this.txtEndLevel.TabIndex = 9;
            this.txtEndLevel.TextAlign = HorizontalAlignment.Right;
            this.txtEndLevel.ValidationTooltipText = "[-340282306073710000000000000000000000000.000 - 340282306073710000000000000000000000000.000]\nDecimals: 3";
            this.txtEndLevel.Value = 0F;
            // 
            // lblEndLevel
            // 
            this.lblEndLevel.AutoSize = true;
            this.lblEndLevel.Location = new Point(16, 122);
            this.lblEndLevel.Name = "lblEndLevel";
            this.lblEndLevel.Size = new Size(66, 17);
            this.lblEndLevel.TabIndex = 8;
            this.lblEndLevel.Text = "&End Level:";
            // 
            // lblStartLevel
            // 
            this.lblStartLevel.AutoSize = true;
            this.lblStartLevel.Location = new Point(16, 88);
            this.lblStartLevel.Name = "lblStartLevel";
            this.lblStartLevel.Size = new Size(71, 17);
            this.lblStartLevel.TabIndex = 4;
            this.lblStartLevel.Text = "&Start Level:";
            // 
            // txtMinPeakWidth
            // 
            this.txtMinPeakWidth.AcceptsReturn = false;
            this.txtMinPeakWidth.AllowedCharacters = "0123456789-+.";
            this.txtMinPeakWidth.AllowNull = true;
            this.txtMinPeakWidth.CausesValidation = false;
            this.txtMinPeakWidth.Decimals = 3;
            this.txtMinPeakWidth.DefaultValue = 0F;
            this.txtMinPeakWidth.DisableAcceptButtonOnEdit = false;
            this.txtMinPeakWidth.FloatValue = 0F;
            this.txtMinPeakWidth.ForceRange = false;
            this.txtMinPeakWidth.InvertAllowedCharacters = false;
            this.txtMinPeakWidth.IsDirty = false;
            this.txtMinPeakWidth.Location = new Point(146, 287);
            this.txtMinPeakWidth.MaxLength = 32767;
            this.txtMinPeakWidth.MaxValue = 3.402823E+38F;
            this.txtMinPeakWidth.MinLength = 1;
            this.txtMinPeakWidth.MinValue = -3.402823E+38F;
            this.txtMinPeakWidth.Name = "txtMinPeakWidth";
            this.txtMinPeakWidth.Padding = new Padding(1);
            this.txtMinPeakWidth.ParameterName = "User defined minimum peak width";
            this.txtMinPeakWidth.ReadOnly = false;
            this.txtMinPeakWidth.Size = new Size(65, 26);
            this.txtMinPeakWidth.SuppressTooltipDisplay = false;
            this.txtMinPeakWidth.TabIndex = 25;
            this.txtMinPeakWidth.TextAlign = HorizontalAlignment.Right;
            this.txtMinPeakWidth.ValidationTooltipText = "[-340282306073710000000000000000000000000.000 - 340282306073710000000000000000000000000.000]\nDecimals: 3";
            this.txtMinPeakWidth.Value = 0F;
            // 
            // lblMinPeakWidth
            // 
            this.lblMinPeakWidth.AutoSize = true;
            this.lblMinPeakWidth.Location = new Point(16, 228);
            this.lblMinPeakWidth.Name = "lblMinPeakWidth";
            this.lblMinPeakWidth.Size = new Size(134, 17);
            this.lblMinPeakWidth.TabIndex = 20;
            this.lblMinPeakWidth.Text = "Minimum Peak Width:";
            // 
            // cboMode
            // 
            this.cboMode.DrawMode = DrawMode.OwnerDrawFixed;
            this.cboMode.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cboMode.FormattingEnabled = true;
            this.cboMode.Location = new Point(146, 50);
            this.cboMode.Name = "cboMode";
            this.cboMode.Size = new Size(237, 26);
            this.cboMode.TabIndex = 3;
            this.cboMode.SelectedIndexChanged += new EventHandler(this.cboMode_SelectedIndexChanged);
            // 
            // lblMode
            // 
            this.lblMode.AutoSize = true;
            this.lblMode.Location = new Point(16, 54);
            this.lblMode.Name = "lblMode";
            this.lblMode.Size = new Size(46, 17);
            this.lblMode.TabIndex = 2;
            this.lblMode.Text = "&Mode:";
            // 
            // lblMinPeakWidthDefaultUnit
            // 
            this.lblMinPeakWidthDefaultUnit.AutoSize = true;
            this.lblMinPeakWidthDefaultUnit.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblMinPeakWidthDefaultUnit.Location = new Point(215, 260);
            this.lblMinPeakWidthDefaultUnit.Name = "lblMinPeakWidthDefaultUnit";
            this.lblMinPeakWidthDefaultUnit.Size = new Size(26, 13);
            this.lblMinPeakWidthDefaultUnit.TabIndex = 24;
            this.lblMinPeakWidthDefaultUnit.Text = "min";
            // 
            // txtMinPeakWidthDefault
            // 
            this.txtMinPeakWidthDefault.AcceptsReturn = false;
            this.txtMinPeakWidthDefault.AllowedCharacters = "0123456789-+.";
            this.txtMinPeakWidthDefault.AllowNull = true;
            this.txtMinPeakWidthDefault.CausesValidation = false;
            this.txtMinPeakWidthDefault.Decimals = 3;
            this.txtMinPeakWidthDefault.DefaultValue = 0F;
            this.txtMinPeakWidthDefault.DisableAcceptButtonOnEdit = false;
            this.txtMinPeakWidthDefault.FloatValue = 0F;
            this.txtMinPeakWidthDefault.ForceRange = false;
            this.txtMinPeakWidthDefault.InvertAllowedCharacters = false;
            this.txtMinPeakWidthDefault.IsDirty = false;
            this.txtMinPeakWidthDefault.Location = new Point(146, 253);
            this.txtMinPeakWidthDefault.MaxLength = 32767;
            this.txtMinPeakWidthDefault.MaxValue = 3.402823E+38F;
            this.txtMinPeakWidthDefault.MinLength = 1;
            this.txtMinPeakWidthDefault.MinValue = -3.402823E+38F;
            this.txtMinPeakWidthDefault.Name = "txtMinPeakWidthDefault";
            this.txtMinPeakWidthDefault.Padding = new Padding(1);
            this.txtMinPeakWidthDefault.ParameterName = null;
            this.txtMinPeakWidthDefault.ReadOnly = true;
            this.txtMinPeakWidthDefault.Size = new Size(65, 26);
            this.txtMinPeakWidthDefault.SuppressTooltipDisplay = false;
            this.txtMinPeakWidthDefault.TabIndex = 23;
            this.txtMinPeakWidthDefault.TextAlign = HorizontalAlignment.Right;
            this.txtMinPeakWidthDefault.ValidationTooltipText = "[-340282306073710000000000000000000000000.000 - 340282306073710000000000000000000000000.000]\nDecimals: 3";
            this.txtMinPeakWidthDefault.Value = 0F;
            // 
            // radUserMinPeakWidth
            // 
            this.radUserMinPeakWidth.AutoSize = true;
            this.radUserMinPeakWidth.FlatStyle = FlatStyle.Flat;
            this.radUserMinPeakWidth.Location = new Point(18, 289);
            this.radUserMinPeakWidth.Name = "radUserMinPeakWidth";
            this.radUserMinPeakWidth.Size = new Size(104, 21);
            this.radUserMinPeakWidth.TabIndex = 22;
            this.radUserMinPeakWidth.Text = "&User Defined";
            this.radUserMinPeakWidth.UseVisualStyleBackColor = true;
            // 
            // radColumnMinPeakWidth
            // 
            this.radColumnMinPeakWidth.AutoSize = true;
            this.radColumnMinPeakWidth.Checked = true;
            this.radColumnMinPeakWidth.FlatStyle = FlatStyle.Flat;
            this.radColumnMinPeakWidth.Location = new Point(18, 255);
            this.radColumnMinPeakWidth.Name = "radColumnMinPeakWidth";
            this.radColumnMinPeakWidth.Size = new Size(117, 21);
            this.radColumnMinPeakWidth.TabIndex = 21;
            this.radColumnMinPeakWidth.TabStop = true;
            this.radColumnMinPeakWidth.Text = "&Column Default";
            this.radColumnMinPeakWidth.UseVisualStyleBackColor = true;
            this.radColumnMinPeakWidth.CheckedChanged += new EventHandler(this.radColumnMinPeakWidth_CheckedChanged);
            // 
            // cboSignal
            // 
            this.cboSignal.DrawMode = DrawMode.OwnerDrawFixed;
            this.cboSignal.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cboSignal.FormattingEnabled = true;
            this.cboSignal.Location = new Point(146, 16);
            this.cboSignal.Name = "cboSignal";
            this.cboSignal.Size = new Size(237, 26);
            this.cboSignal.TabIndex = 1;
            this.cboSignal.SelectedIndexChanged += new EventHandler(this.cboSignal_SelectedIndexChanged);
            // 
            // lblSignal
            // 
            this.lblSignal.AutoSize = true;
            this.lblSignal.Location = new Point(16, 20);
            this.lblSignal.Name = "lblSignal";
            this.lblSignal.Size = new Size(46, 17);
            this.lblSignal.TabIndex = 0;
            this.lblSignal.Text = "&Signal:";
            // 
            // PeakFractionationSettingsDialog
            // 
            this.AcceptButton = this.btnOK;
            this.AutoScaleMode = AutoScaleMode.None;
            this.BackColor = Color.White;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new Size(395, 372);
            this.Controls.Add(this.cboSignal);
            this.Controls.Add(this.lblSignal);
            this.Controls.Add(this.lblMinPeakWidthDefaultUnit);
            this.Controls.Add(this.txtMinPeakWidthDefault);
            this.Controls.Add(this.radUserMinPeakWidth);
            this.Controls.Add(this.radColumnMinPeakWidth);
            this.Controls.Add(this.lblEndSlopeRange);
            this.Controls.Add(this.lblStartSlopeRange);
            this.Controls.Add(this.lblEndSlopeUnit);
            this.Controls.Add(this.lblStartSlopeUnit);
            this.Controls.Add(this.txtStartSlope);
            this.Controls.Add(this.txtEndSlope);
            this.Controls.Add(this.lblEndSlope);
            this.Controls.Add(this.lblStartSlope);
            this.Controls.Add(this.lblEndLevelRange);
            this.Controls.Add(this.lblStartLevelRange);
            this.Controls.Add(this.lblMinPeakWidthRange);
            this.Controls.Add(this.lblEndLevelUnit);
            this.Controls.Add(this.lblStartLevelUnit);
            this.Controls.Add(this.lblMinPeakWidthUnit);
            this.Controls.Add(this.txtStartLevel);
            this.Controls.Add(this.txtEndLevel);
            this.Controls.Add(this.lblEndLevel);
            this.Controls.Add(this.lblStartLevel);
            this.Controls.Add(this.txtMinPeakWidth);
            this.Controls.Add(this.lblMinPeakWidth);
            this.Controls.Add(this.cboMode);
            this.Controls.Add(this.lblMode);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOK);
            this.Font = new Font("Segoe UI", 9.75F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = Color.FromArgb(24, 24, 27);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "PeakFractionationSettingsDialog";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.SizeGripStyle = SizeGripStyle.Hide;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Peak Fractionation Settings";
            this.VisibleChanged += new EventHandler(this.PeakFractionationSettingsDialog_VisibleChanged);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        #endregion
    }
}

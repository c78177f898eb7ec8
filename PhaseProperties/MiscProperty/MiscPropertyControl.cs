/*
 * Edits a phase's miscellaneous options (new chromatogram, set mark, delay volume, message with
 * optional pause, and pause timer), each as a check box that enables its text or number input.
 * InitSettings loads the settings from a phase property XML document into the base Settings
 * object. UpdateControlProperties copies those settings into the inputs, and UpdateDataProperties
 * copies them back before ExportPhaseProperties serializes them. Init runs the one-time range
 * setup and marks a new method dirty. The event handlers keep each input's enabled state tied to
 * its check box and set IsDirty, except while IgnoreEvents is true.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.GUI.InputControls;
using CydaTra.UNICORN.API.MethodData;
using CydaTra.UNICORN.API.Methods;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.API.PhaseAPI.ValidationAPI;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;

namespace CydaTra.UNICORN.HIC.PhaseProperties.MiscProperty
{
    /// <summary>
    /// Binds a MiscPropertyData object to check boxes and input boxes. It relies on the
    /// MiscPropertyControlHandler passed to the base constructor for range setup and for exception
    /// reporting.
    /// </summary>
    public class MiscPropertyControl : PhasePropertyControl, IMiscPropertyControl
    {
        #region Attributes and Constants

        /// <summary>
        /// Check if MiscPropertyControl is initialized.
        /// </summary>
        private bool mInitialized = false;
        #endregion

        #region Constructors

        public MiscPropertyControl()
            : base(new MiscPropertyControlHandler())
        {
            // +---------------------------------------------------------------------------
            // The call to InitializeComponent draws the component and all of its subcomponents
            // +---------------------------------------------------------------------------
            InitializeComponent();

            // Gives the handler created in the base-constructor call a reference back to this
            // control, before any other method here uses Handler.
            this.Handler.PropertyControl = this;

            // Each numeric box now has two Validated subscribers: WhenInputBoxValidated, added
            // here, and its own _Validated handler, wired in InitializeComponent. Both run on
            // every validation.
            this.txtTimerPauseTime.Validated += new EventHandler(WhenInputBoxValidated);
            // Turns range enforcement on, overriding the designer's false; the range itself is set
            // later in InitPropertiesWithStrategyInformation.
            this.txtTimerPauseTime.ForceRange = true;

            this.txtDelayVolume.Validated += new EventHandler(WhenInputBoxValidated);
            this.txtDelayVolume.ForceRange = true;

            // Must follow InitializeComponent, because the designer code also sets Font, BackColor
            // and ForeColor and these assignments have to replace those values.
            this.SetUserInterfaceProperties();
        }

        private void SetUserInterfaceProperties()
        {
            this.Font = MimeraFontDefinitions.NormalFont;
            this.TitleFont = MimeraFontDefinitions.TitleFont;
            this.SubtitleFont = MimeraFontDefinitions.TinyFont;

            this.BackColor = MimeraColorDefinitions.ControlBackColor;
            this.ForeColor = MimeraColorDefinitions.ControlForeColor;

            // The unit and range labels get the tiny font directly, in addition to the FontType
            // the designer gives them.
            lblDelayVolume.Font = MimeraFontDefinitions.TinyFont;
            lblTimerPauseTime.Font = MimeraFontDefinitions.TinyFont;
            lblTimerPauseTimeRange.Font = MimeraFontDefinitions.TinyFont;
        }

        /// <summary>
        /// Returns the settings for the current phase property control instance as a MiscPropertyData object.
        /// </summary>
        /// <remarks>
        /// The Settings property of the base class PhasePropertyControl
        /// contains the function settings of the current phase property control instance as a PhasePropertyControlSettings object.
        /// However, in this class a MiscPropertyData object is often needed. Therefore the Settings
        /// property is cast to the class MiscPropertyData that contains the settings for MiscPropertyControl.
        /// </remarks>
        private MiscPropertyData PropertyData
        {
            get
            {
                // Yields null when Settings is null or of another type. Code inside the try blocks
                // then raises a NullReferenceException, which goes to HandleException.
                return Settings as MiscPropertyData;
            }
        }

        /// <summary>
        /// Returns the Handler for the current phase property control instance as a MiscPropertyControlHandler object.
        /// </summary>
        /// <remarks>
        /// The Handler property of the base class PhasePropertyControl
        /// contains the Handler for the current phase property control instance as a PhasePropertyControlHandler object.
        /// However, in this class a MiscPropertyControlHandler object is often needed. Therefore the Handler
        /// property is cast to the class MiscPropertyControlHandler that contains the Handler for MiscPropertyControl.
        /// </remarks>
        private MiscPropertyControlHandler MiscHandler
        {
            get
            {
                // Null if Handler is not a MiscPropertyControlHandler; the constructor passes one
                // to the base.
                return Handler as MiscPropertyControlHandler;
            }
        }
        #endregion

        #region PhaseAPIHandler methods

        /// <summary>
        /// Initializes the MiscPropertyControl.
        /// </summary>
        /// <param name="callBack">The Phase API.</param>
        protected override void Init(IUNICORNPhaseAPI callBack)
        {
            // +-------------------------------------------------------
            // Validate if MiscPropertyControl is already initialized.
            // +-------------------------------------------------------
            if (!this.mInitialized)
            {
                // +-------------------------------------------------------
                // Initialize control properties with information from strategy.
                // +-------------------------------------------------------
                this.InitPropertiesWithStrategyInformation();

                // +-------------------------------------------------------
                // Mark data dirty when the method is new.
                // +-------------------------------------------------------
                if (Handler.PhaseAPI.IsANewMethod)
                {
                    // A failure while setting IsDirty is reported to the handler, so Init still
                    // finishes and mInitialized is still set, which stops the range setup from
                    // running again.
                    try
                    {
                        IsDirty = true;
                    }
                    catch (Exception ex)
                    {
                        Handler.HandleException(ex);
                    }
                }
            }
            // +-------------------------------------------------------
            // Mark MiscPropertyControl as initialized.
            // +-------------------------------------------------------
            this.mInitialized = true;
        }

        /// <summary>
        /// Snapshot from the first InitSettings call that loads a document. Later loads leave it
        /// unchanged because of the null check.
        /// </summary>
        private MiscPropertyData originalSettings = null;

        /// <summary>
        /// Initialize Misc property settings with loading of settings from a PhasePropertyXmlDocument object.
        /// </summary>
        /// <param name="phaseProperties">The phase property xml document to load from.</param>
        protected override void InitSettings(PhasePropertyXmlDocument phaseProperties)
        {
            // With a null document the method does nothing, and Settings keeps its current value.
            if (phaseProperties != null)
            {
                // +------------------------------------------------------------------
                // Loads MiscPropertyData from the PhasePropertyXmlDocument.
                // +------------------------------------------------------------------
                Settings = SerializationUtilities.LoadSettings(phaseProperties, System.Reflection.Assembly.GetExecutingAssembly());

                // +------------------------------------------------------------------
                // Validate loaded object
                // +------------------------------------------------------------------
                if (Settings == null)
                {
                    // A document that yields no settings is rejected with an exception thrown to
                    // the caller, not passed to HandleException.
                    throw new APIArgumentException();
                }
                if (this.originalSettings == null)
                {
                    // Stored as a clone rather than as the Settings reference, so assigning a new
                    // Settings object on a later load does not replace the snapshot.
                    this.originalSettings = (MiscPropertyData)Settings.Clone();
                }
            }
        }

        /// <summary>
        /// Creates default MiscPropertyData data object.
        /// </summary>
        /// <returns>The default settings.</returns>
        protected override PhasePropertyControlSettings CreateDefaultSettings()
        {
            // Returns a new instance on each call, with the defaults of the MiscPropertyData
            // constructor.
            return new MiscPropertyData();
        }

        /// <summary>
        /// Exports phase properties to XML.
        /// </summary>
        /// <returns>XML document with properties.</returns>
        protected override PhasePropertyXmlDocument ExportPhaseProperties()
        {
            // +-------------------------------------------------------
            // Saves function settings of this instance as XML.
            // +-------------------------------------------------------
            return SerializationUtilities.SaveSettings(PropertyData);
        }
        #endregion

        #region Settings methods

        /// <summary>
        /// Updates the controls.
        /// </summary>
        protected override void UpdateControlProperties()
        {
            // Mirror of UpdateDataProperties: each field written here is read back there, so
            // adding a setting means changing both methods and the designer code. Setting Checked
            // raises CheckedChanged only when the value actually changes. The handlers return
            // early while IgnoreEvents is set, so the enabled states are assigned explicitly below
            // rather than left to them.
            try
            {
                // +------------------------------------------------------------------
                // Write the settings to the controls.
                // +------------------------------------------------------------------
                this.chkNewChromatogram.Checked = this.PropertyData.NewChromatogram;
                this.chkMessage.Checked = this.PropertyData.Message;
                this.chkPauseAfterMessage.Checked = this.PropertyData.PauseAfterMessage;
                this.chkSetMark.Checked = this.PropertyData.SetMark;
                this.chkTimer.Checked = this.PropertyData.Timer;

                // Null and empty stored text both show as an empty box; for example, a null
                // MessageText becomes "". UpdateDataProperties then writes "" back, not null.
                if (string.IsNullOrEmpty(this.PropertyData.MessageText))
                {
                  this.txtMessage.Text = "";
                }
                else
                {
                  this.txtMessage.Text = this.PropertyData.MessageText;
                }

                if (string.IsNullOrEmpty(this.PropertyData.NewChromatogramText))
                {
                  this.txtNewChromatogram.Text = "";
                }
                else
                {
                  this.txtNewChromatogram.Text = this.PropertyData.NewChromatogramText;
                }

                if (string.IsNullOrEmpty(this.PropertyData.SetMarkText))
                {
                  this.txtSetMark.Text = "";
                }
                else
                {
                  this.txtSetMark.Text = this.PropertyData.SetMarkText;
                }

                this.txtTimerPauseTime.FloatValue = this.PropertyData.TimerPauseTime;

                // Enabled states follow the check boxes just assigned, so an unchecked option
                // shows its stored text disabled rather than cleared. Pause after Message is
                // disabled along with the message text when Message is unchecked, but it keeps its
                // own checked value.
                this.txtMessage.Enabled = this.chkMessage.Checked;
                this.chkPauseAfterMessage.Enabled = this.chkMessage.Checked;
                this.txtNewChromatogram.Enabled = this.chkNewChromatogram.Checked;
                this.txtSetMark.Enabled = this.chkSetMark.Checked;
                this.txtTimerPauseTime.Enabled = this.chkTimer.Checked;
                this.lblTimerPauseTime.Enabled = this.chkTimer.Checked;
                this.lblTimerPauseTimeRange.Enabled = this.chkTimer.Checked;

                // Delay volume is handled last and sets its enabled state in the same way as the
                // options above.
                this.chkDelayVolume.Checked = this.PropertyData.DelayVolume;
                this.txtDelayVolume.FloatValue = this.PropertyData.DelayVolumeVolume;
                this.txtDelayVolume.Enabled = this.chkDelayVolume.Checked;
                this.lblDelayVolume.Enabled = this.chkDelayVolume.Checked;
            }
            catch (Exception ex)
            {
                // Any failure, including a null PropertyData, stops the copy partway; controls
                // written before the failure keep their new values.
                this.Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Updates the data.
        /// </summary>
        protected override void UpdateDataProperties()
        {
            // Copies every input back unconditionally, disabled ones included, so the text and
            // numbers of unchecked options are kept in the settings.
            try
            {
                this.PropertyData.NewChromatogram = this.chkNewChromatogram.Checked;
                this.PropertyData.Message = this.chkMessage.Checked;
                this.PropertyData.PauseAfterMessage = this.chkPauseAfterMessage.Checked;
                this.PropertyData.SetMark = this.chkSetMark.Checked;
                this.PropertyData.Timer = this.chkTimer.Checked;
                // Text is stored as typed, so an empty box saves "" rather than null.
                this.PropertyData.MessageText = this.txtMessage.Text;
                this.PropertyData.NewChromatogramText = this.txtNewChromatogram.Text;
                this.PropertyData.SetMarkText = this.txtSetMark.Text;
                // The number is read as the box holds it; no range check happens here.
                this.PropertyData.TimerPauseTime = this.txtTimerPauseTime.FloatValue;
                this.PropertyData.DelayVolume = this.chkDelayVolume.Checked;
                this.PropertyData.DelayVolumeVolume = this.txtDelayVolume.FloatValue;
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Init properties with strategy information
        /// </summary>
        private void InitPropertiesWithStrategyInformation()
        {
            try
            {
                // Passes the inner text box to the handler with the "Pause" and "Time" keys. The
                // range label is filled from the box afterwards, so these two lines must stay in
                // this order.
                this.Handler.SetRange("Pause", "Time", this.txtTimerPauseTime.InnerTextBox);
                // Replaces the designer's "(x-x)" placeholder text.
                this.lblTimerPauseTimeRange.Text = this.txtTimerPauseTime.GetRangeAsString();

                // The delay-volume box takes fixed limits from static members of the handler class
                // instead of a strategy lookup; they replace the designer's full float range.
                this.txtDelayVolume.MinValue = MiscPropertyControlHandler.LimitMinValueForEndBlock;
                this.txtDelayVolume.MaxValue = MiscPropertyControlHandler.LimitMaxValueForEndBlock;
            }
            catch (Exception ex)
            {
                // If SetRange fails, the remaining lines are skipped, so the label keeps its
                // placeholder and the delay limits stay at the designer values.
                this.Handler.HandleException(ex);
            }
        }
        #endregion

        #region Events

        /// <summary>
        /// Occurs when the selected state changes on chkNewChromatogram i.e. when checkbox New
        /// Chromatogram is checked/unchecked.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">An empty event arguments.</param>
        private void chkNewChromatogram_CheckedChanged(object sender, EventArgs e)
        {
            // IgnoreEvents suppresses the handler entirely: changes made while it is set neither
            // toggle the text box nor mark the control dirty. Every handler below starts with the
            // same guard.
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                this.txtNewChromatogram.Enabled = this.chkNewChromatogram.Checked;
                IsDirty = true;
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Occurs when the selected state changes on checkbox Set Mark. When check box Set Mark
        /// is checked/unchecked textbox txtSetMark also gets enabled/disabled.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">An empty event arguments.</param>
        private void chkSetMark_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                this.txtSetMark.Enabled = this.chkSetMark.Checked;
                IsDirty = true;
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Occurs when the selected state changes on checkbox Message. When check box Message
        /// is checked/unchecked textbox txtMessage also gets enabled/disabled.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">An empty event arguments.</param>
        private void chkMessage_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                // Pause after Message is enabled only while Message is checked, matching
                // UpdateControlProperties.
                this.txtMessage.Enabled = this.chkMessage.Checked;
                this.chkPauseAfterMessage.Enabled = this.chkMessage.Checked;
                IsDirty = true;
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Occurs when the selected state changes on checkbox Timer. When check box Timer
        /// is checked/unchecked textbox txtTimer also gets enabled/disabled.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">An empty event arguments.</param>
        private void chkTimer_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                // The time box and both of its labels follow the check box, as in
                // UpdateControlProperties.
                this.txtTimerPauseTime.Enabled = this.chkTimer.Checked;
                this.lblTimerPauseTimeRange.Enabled = this.chkTimer.Checked;
                this.lblTimerPauseTime.Enabled = this.chkTimer.Checked;
                IsDirty = true;
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }
        
          /// <summary>
          /// This check box has no input of its own to toggle, so any change only marks the control
          /// dirty.
          /// </summary>
          private void chkPauseAfterMessage_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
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

        /// <summary>
        /// Occurs when the txtTimerPauseTime text box is validated.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">An empty event arguments.</param>
        private void txtTimerPauseTime_Validated(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }
            try
            {
                // Numeric boxes mark the control dirty on every validation, even when the value
                // did not change. The text boxes below instead compare against the stored text.
                IsDirty = true;
            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Occurs when the txtNewChromatogram text box is validated.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">An empty event arguments.</param>
        private void txtNewChromatogram_Validated(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                // Compares against the stored settings, not the previous box text, with null
                // treated as empty. A stored null and an empty box count as equal, and typing then
                // reverting to the stored text does not mark the control dirty. The stored text
                // changes only in UpdateDataProperties.
                if (!string.Equals(this.PropertyData.NewChromatogramText ?? "", this.txtNewChromatogram.Text))
                {
                    IsDirty = true;
                }

            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Occurs when the txtSetMark text box is validated.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">An empty event arguments.</param>
        private void txtSetMark_Validated(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                // Same comparison as for the chromatogram text, here against SetMarkText.
                if (!string.Equals(this.PropertyData.SetMarkText ?? "", this.txtSetMark.Text))
                {
                    IsDirty = true;
                }

            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }
        
          /// <summary>
        /// Occurs when the txtMessage text box is validated.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">An empty event arguments.</param>
        private void txtMessage_Validated(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                // Same comparison as for the chromatogram text, here against MessageText.
                if (!string.Equals(this.PropertyData.MessageText ?? "", this.txtMessage.Text))
                {
                    IsDirty = true;
                }

            }
            catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Like the pause-time box, marks the control dirty on any validation without comparing
        /// values.
        /// </summary>
        private void txtDelayVolume_Validated(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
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

        private void chkDelayVolume_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents)
            {
                return;
            }

            try
            {
                // The volume box and its unit label are enabled together with the check box, as in
                // UpdateControlProperties.
                this.txtDelayVolume.Enabled = this.chkDelayVolume.Checked;
                this.lblDelayVolume.Enabled = this.chkDelayVolume.Checked;
                IsDirty = true;
          }
          catch (Exception ex)
          {
            this.Handler.HandleException(ex);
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
            // Disposes the designer container only on an explicit Dispose, not from a finalizer,
            // then lets the base class release its own resources.
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.lblTimerPauseTime = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtTimerPauseTime = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.chkNewChromatogram = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.txtNewChromatogram = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraTextBox();
            this.chkSetMark = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.chkMessage = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.chkTimer = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.txtSetMark = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraTextBox();
            this.txtMessage = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraTextBox();
            this.chkPauseAfterMessage = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.lblTimerPauseTimeRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.chkDelayVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.lblDelayVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtDelayVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.SuspendLayout();
            // 
            // lblTimerPauseTime
            // 
            this.lblTimerPauseTime.AutoSize = true;
            this.lblTimerPauseTime.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblTimerPauseTime.Location = new System.Drawing.Point(230, 214);
            this.lblTimerPauseTime.Name = "lblTimerPauseTime";
            this.lblTimerPauseTime.Size = new System.Drawing.Size(26, 13);
            this.lblTimerPauseTime.TabIndex = 151;
            this.lblTimerPauseTime.Text = "min";
            // 
            // txtTimerPauseTime
            // 
            this.txtTimerPauseTime.AcceptsReturn = true;
            this.txtTimerPauseTime.AllowedCharacters = "0123456789-+.";
            this.txtTimerPauseTime.AllowNull = true;
            this.txtTimerPauseTime.CausesValidation = false;
            this.txtTimerPauseTime.Decimals = 2;
            this.txtTimerPauseTime.DefaultValue = ((float)(0));
            this.txtTimerPauseTime.DisableAcceptButtonOnEdit = false;
            this.txtTimerPauseTime.FloatValue = ((float)(0));
            this.txtTimerPauseTime.ForceRange = false;
            this.txtTimerPauseTime.InvertAllowedCharacters = false;
            this.txtTimerPauseTime.IsDirty = false;
            this.txtTimerPauseTime.Location = new System.Drawing.Point(161, 207);
            this.txtTimerPauseTime.MaxLength = 32767;
            this.txtTimerPauseTime.MaxValue = ((float)(3.402823E+38));
            this.txtTimerPauseTime.MinLength = 1;
            this.txtTimerPauseTime.MinValue = ((float)(-3.402823E+38));
            this.txtTimerPauseTime.Name = "txtTimerPauseTime";
            this.txtTimerPauseTime.Padding = new System.Windows.Forms.Padding(1);
            this.txtTimerPauseTime.ParameterName = "UV level for \"Interrupt sample application at UV\"";
            this.txtTimerPauseTime.ReadOnly = false;
            this.txtTimerPauseTime.Size = new System.Drawing.Size(65, 26);
            this.txtTimerPauseTime.SuppressTooltipDisplay = false;
            this.txtTimerPauseTime.TabIndex = 159;
            this.txtTimerPauseTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtTimerPauseTime.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000" +
    "000000000000,0\nDecimals: 2";
            this.txtTimerPauseTime.Value = ((float)(0));
            this.txtTimerPauseTime.Validated += new System.EventHandler(this.txtTimerPauseTime_Validated);
            // 
            // chkNewChromatogram
            // 
            this.chkNewChromatogram.AutoSize = true;
            this.chkNewChromatogram.FlatAppearance.BorderSize = 0;
            this.chkNewChromatogram.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkNewChromatogram.Location = new System.Drawing.Point(8, 73);
            this.chkNewChromatogram.Name = "chkNewChromatogram";
            this.chkNewChromatogram.Size = new System.Drawing.Size(145, 21);
            this.chkNewChromatogram.TabIndex = 149;
            this.chkNewChromatogram.Text = "New Chromatogram";
            this.chkNewChromatogram.UseVisualStyleBackColor = true;
            this.chkNewChromatogram.CheckedChanged += new System.EventHandler(this.chkNewChromatogram_CheckedChanged);
            // 
            // txtNewChromatogram
            // 
            this.txtNewChromatogram.AcceptsReturn = false;
            this.txtNewChromatogram.Location = new System.Drawing.Point(161, 71);
            this.txtNewChromatogram.MaxLength = 500;
            this.txtNewChromatogram.Name = "txtNewChromatogram";
            this.txtNewChromatogram.Padding = new System.Windows.Forms.Padding(1);
            this.txtNewChromatogram.ReadOnly = false;
            this.txtNewChromatogram.Size = new System.Drawing.Size(351, 26);
            this.txtNewChromatogram.TabIndex = 150;
            this.txtNewChromatogram.TextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            this.txtNewChromatogram.Validated += new System.EventHandler(this.txtNewChromatogram_Validated);
            // 
            // chkSetMark
            // 
            this.chkSetMark.AutoSize = true;
            this.chkSetMark.FlatAppearance.BorderSize = 0;
            this.chkSetMark.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkSetMark.Location = new System.Drawing.Point(8, 107);
            this.chkSetMark.Name = "chkSetMark";
            this.chkSetMark.Size = new System.Drawing.Size(78, 21);
            this.chkSetMark.TabIndex = 151;
            this.chkSetMark.Text = "Set Mark";
            this.chkSetMark.UseVisualStyleBackColor = true;
            this.chkSetMark.CheckedChanged += new System.EventHandler(this.chkSetMark_CheckedChanged);
            // 
            // chkMessage
            // 
            this.chkMessage.AutoSize = true;
            this.chkMessage.FlatAppearance.BorderSize = 0;
            this.chkMessage.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkMessage.Location = new System.Drawing.Point(8, 175);
            this.chkMessage.Name = "chkMessage";
            this.chkMessage.Size = new System.Drawing.Size(79, 21);
            this.chkMessage.TabIndex = 155;
            this.chkMessage.Text = "Message";
            this.chkMessage.UseVisualStyleBackColor = true;
            this.chkMessage.CheckedChanged += new System.EventHandler(this.chkMessage_CheckedChanged);
            // 
            // chkTimer
            // 
            this.chkTimer.AutoSize = true;
            this.chkTimer.FlatAppearance.BorderSize = 0;
            this.chkTimer.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkTimer.Location = new System.Drawing.Point(8, 209);
            this.chkTimer.Name = "chkTimer";
            this.chkTimer.Size = new System.Drawing.Size(97, 21);
            this.chkTimer.TabIndex = 158;
            this.chkTimer.Text = "Pause Timer";
            this.chkTimer.UseVisualStyleBackColor = true;
            this.chkTimer.CheckedChanged += new System.EventHandler(this.chkTimer_CheckedChanged);
            // 
            // txtSetMark
            // 
            this.txtSetMark.AcceptsReturn = false;
            this.txtSetMark.Location = new System.Drawing.Point(161, 105);
            this.txtSetMark.MaxLength = 500;
            this.txtSetMark.Name = "txtSetMark";
            this.txtSetMark.Padding = new System.Windows.Forms.Padding(1);
            this.txtSetMark.ReadOnly = false;
            this.txtSetMark.Size = new System.Drawing.Size(351, 26);
            this.txtSetMark.TabIndex = 152;
            this.txtSetMark.TextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            this.txtSetMark.Validated += new System.EventHandler(this.txtSetMark_Validated);
            // 
            // txtMessage
            // 
            this.txtMessage.AcceptsReturn = false;
            this.txtMessage.Location = new System.Drawing.Point(161, 173);
            this.txtMessage.MaxLength = 500;
            this.txtMessage.Name = "txtMessage";
            this.txtMessage.Padding = new System.Windows.Forms.Padding(1);
            this.txtMessage.ReadOnly = false;
            this.txtMessage.Size = new System.Drawing.Size(351, 26);
            this.txtMessage.TabIndex = 156;
            this.txtMessage.TextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            this.txtMessage.Validated += new System.EventHandler(this.txtMessage_Validated);
            // 
            // chkPauseAfterMessage
            // 
            this.chkPauseAfterMessage.AutoSize = true;
            this.chkPauseAfterMessage.FlatAppearance.BorderSize = 0;
            this.chkPauseAfterMessage.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkPauseAfterMessage.Location = new System.Drawing.Point(528, 175);
            this.chkPauseAfterMessage.Name = "chkPauseAfterMessage";
            this.chkPauseAfterMessage.Size = new System.Drawing.Size(148, 21);
            this.chkPauseAfterMessage.TabIndex = 157;
            this.chkPauseAfterMessage.Text = "Pause after Message";
            this.chkPauseAfterMessage.UseVisualStyleBackColor = true;
            this.chkPauseAfterMessage.CheckedChanged += new System.EventHandler(this.chkPauseAfterMessage_CheckedChanged);
            // 
            // lblTimerPauseTimeRange
            // 
            this.lblTimerPauseTimeRange.AutoSize = true;
            this.lblTimerPauseTimeRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblTimerPauseTimeRange.Location = new System.Drawing.Point(262, 214);
            this.lblTimerPauseTimeRange.Name = "lblTimerPauseTimeRange";
            this.lblTimerPauseTimeRange.Size = new System.Drawing.Size(27, 13);
            this.lblTimerPauseTimeRange.TabIndex = 160;
            this.lblTimerPauseTimeRange.Text = "(x-x)";
            // 
            // chkDelayVolume
            // 
            this.chkDelayVolume.AutoSize = true;
            this.chkDelayVolume.FlatAppearance.BorderSize = 0;
            this.chkDelayVolume.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkDelayVolume.Location = new System.Drawing.Point(8, 141);
            this.chkDelayVolume.Name = "chkDelayVolume";
            this.chkDelayVolume.Size = new System.Drawing.Size(105, 21);
            this.chkDelayVolume.TabIndex = 153;
            this.chkDelayVolume.Text = "Delay Volume";
            this.chkDelayVolume.UseVisualStyleBackColor = true;
            this.chkDelayVolume.CheckedChanged += new System.EventHandler(this.chkDelayVolume_CheckedChanged);
            // 
            // lblDelayVolume
            // 
            this.lblDelayVolume.AutoSize = true;
            this.lblDelayVolume.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblDelayVolume.Location = new System.Drawing.Point(230, 146);
            this.lblDelayVolume.Name = "lblDelayVolume";
            this.lblDelayVolume.Size = new System.Drawing.Size(19, 13);
            this.lblDelayVolume.TabIndex = 162;
            this.lblDelayVolume.Text = "ml";
            // 
            // txtDelayVolume
            // 
            this.txtDelayVolume.AcceptsReturn = true;
            this.txtDelayVolume.AllowedCharacters = "0123456789-+.";
            this.txtDelayVolume.AllowNull = true;
            this.txtDelayVolume.CausesValidation = false;
            this.txtDelayVolume.Decimals = 2;
            this.txtDelayVolume.DefaultValue = ((float)(0));
            this.txtDelayVolume.DisableAcceptButtonOnEdit = false;
            this.txtDelayVolume.FloatValue = ((float)(0));
            this.txtDelayVolume.ForceRange = false;
            this.txtDelayVolume.InvertAllowedCharacters = false;
            this.txtDelayVolume.IsDirty = false;
            this.txtDelayVolume.Location = new System.Drawing.Point(161, 139);
            this.txtDelayVolume.MaxLength = 32767;
            this.txtDelayVolume.MaxValue = ((float)(3.402823E+38));
            this.txtDelayVolume.MinLength = 1;
            this.txtDelayVolume.MinValue = ((float)(-3.402823E+38));
            this.txtDelayVolume.Name = "txtDelayVolume";
            this.txtDelayVolume.Padding = new System.Windows.Forms.Padding(1);
            this.txtDelayVolume.ParameterName = "UV level for \"Interrupt sample application at UV\"";
            this.txtDelayVolume.ReadOnly = false;
            this.txtDelayVolume.Size = new System.Drawing.Size(65, 26);
            this.txtDelayVolume.SuppressTooltipDisplay = false;
            this.txtDelayVolume.TabIndex = 154;
            this.txtDelayVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtDelayVolume.ValidationTooltipText = "Min: -340282300000000000000000000000000000000,0\nMax: 340282300000000000000000000" +
    "000000000000,0\nDecimals: 2";
            this.txtDelayVolume.Value = ((float)(0));
            this.txtDelayVolume.Validated += new System.EventHandler(this.txtDelayVolume_Validated);
            // 
            // MiscPropertyControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.chkDelayVolume);
            this.Controls.Add(this.lblDelayVolume);
            this.Controls.Add(this.txtDelayVolume);
            this.Controls.Add(this.lblTimerPauseTimeRange);
            this.Controls.Add(this.chkPauseAfterMessage);
            this.Controls.Add(this.txtMessage);
            this.Controls.Add(this.txtSetMark);
            this.Controls.Add(this.chkTimer);
            this.Controls.Add(this.chkMessage);
            this.Controls.Add(this.chkSetMark);
            this.Controls.Add(this.txtNewChromatogram);
            this.Controls.Add(this.lblTimerPauseTime);
            this.Controls.Add(this.txtTimerPauseTime);
            this.Controls.Add(this.chkNewChromatogram);
            this.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = System.Drawing.Color.FromArgb(24, 24, 27);
            this.Name = "MiscPropertyControl";
            this.Controls.SetChildIndex(this.chkNewChromatogram, 0);
            this.Controls.SetChildIndex(this.txtTimerPauseTime, 0);
            this.Controls.SetChildIndex(this.lblTimerPauseTime, 0);
            this.Controls.SetChildIndex(this.txtNewChromatogram, 0);
            this.Controls.SetChildIndex(this.chkSetMark, 0);
            this.Controls.SetChildIndex(this.chkMessage, 0);
            this.Controls.SetChildIndex(this.chkTimer, 0);
            this.Controls.SetChildIndex(this.txtSetMark, 0);
            this.Controls.SetChildIndex(this.txtMessage, 0);
            this.Controls.SetChildIndex(this.chkPauseAfterMessage, 0);
            this.Controls.SetChildIndex(this.lblTimerPauseTimeRange, 0);
            this.Controls.SetChildIndex(this.txtDelayVolume, 0);
            this.Controls.SetChildIndex(this.lblDelayVolume, 0);
            this.Controls.SetChildIndex(this.chkDelayVolume, 0);
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        #endregion

        /// <summary>
        /// Created in InitializeComponent and read and written by the update and event methods. The
        /// two float input boxes get their limits and ForceRange outside the designer code.
        /// </summary>
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblTimerPauseTime;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox txtTimerPauseTime;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkNewChromatogram;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraTextBox txtNewChromatogram;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkSetMark;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkMessage;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkTimer;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraTextBox txtSetMark;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraTextBox txtMessage;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkPauseAfterMessage;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblTimerPauseTimeRange;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkDelayVolume;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblDelayVolume;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox txtDelayVolume;
        #endregion
    }
}

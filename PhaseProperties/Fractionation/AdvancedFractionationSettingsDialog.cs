using System;
using System.Windows.Forms;
using CydaTra.UNICORN.API.GUI.InputControls;
using CydaTra.UNICORN.HIC.PhaseProperties.AdvancedFractionationSettings;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;

namespace CydaTra.UNICORN.HIC.PhaseProperties.Fractionation
{
    /// <summary>
    /// AdvancedFractionationSettingsDialog - Dialog for advanced fractionation settings
    /// </summary>
    public partial class AdvancedFractionationSettingsDialog : Form
    {
        /// <summary>
        /// Interface for callback
        /// </summary>
        private IFractionationControlCallback mCallback = null;

        /// <summary>
        /// The data of property settings
        /// </summary>
        private AdvancedFractionationSettingsData mAdvancedFractionationSettingsData;

        /// <summary>
        /// Constructor
        /// </summary>
        public AdvancedFractionationSettingsDialog()
        {
            // The designer sets ForceRange to false; turning it on here makes the max-fractions
            // box keep its value inside MinValue..MaxValue, 0 to 100 as designed.
            this.InitializeComponent();
            this.txtMaxNumberOfFractions.ForceRange = true;
            this.SetUserInterfaceProperties();
        }

        private void SetUserInterfaceProperties()
        {
            this.Font = MimeraFontDefinitions.NormalFont;
            this.BackColor = MimeraColorDefinitions.ControlBackColor;
            this.ForeColor = MimeraColorDefinitions.ControlForeColor;
            this.lblMaxNumberOfFractionsRange.Font = MimeraFontDefinitions.TinyFont;
        }
        
        #region Properties
        /// <summary>
        /// Gets or sets a value indicating whether the events for the form controls should be handled.
        /// If false, the form controls handles updated to the propertysetting control, but doesn't feed it back into the propertysettings.
        /// To save unnecessary "validations" that requires communications.
        /// </summary>
        public bool IgnoreEvents
        {
            get
            {
                // With no callback there is nowhere to forward events, so the dialog reports that
                // events are ignored.
                if (this.mCallback == null)
                {
                    return true;
                }

                return this.mCallback.IgnoreEvents;
            }

            set
            {
                // Without a callback the value has nowhere to be stored and is dropped; the getter
                // will still return true.
                if (this.mCallback == null)
                {
                    return;
                }

                this.mCallback.IgnoreEvents = value;
            }
        }
        
        public AdvancedFractionationSettingsData AdvancedFractionationSettingsData
        {
            get
            {
                return this.mAdvancedFractionationSettingsData;
            }

            set
            {
                this.mAdvancedFractionationSettingsData = value;
            }
        }
        
        public string SelectedStartPosition
        {
            get
            {
                return this.cboStartPosition.Text;
            }

            set
            {
                this.cboStartPosition.Text = value;
            }
        }

        /// <summary>
        /// Gets the list of values for the Start Position 
        /// </summary>
        public ComboBox.ObjectCollection StartPositionItems
        {
            get
            {
                return this.cboStartPosition.Items;
            }
        }
        
        /// <summary>
        /// Gets or sets the MAXFRACTIONS value
        /// </summary>
        public string MaxFractions
        {
            get
            {
                return this.txtMaxNumberOfFractions.Text;
            }

            set
            {
                this.txtMaxNumberOfFractions.Text = value;
            }
        }

        /// <summary>
        /// Gets the IntegerInputBox used to validate the max number of fractions.
        /// </summary>
        /// <value>The MaxNumberOfFractionsInputBox.</value>
        public IntegerInputBox MaxFractionsInputBox
        {
            get
            {
                // The cast assumes the inner text box of the input control is an IntegerInputBox.
                return (IntegerInputBox)this.txtMaxNumberOfFractions.InnerTextBox;
            }
        }
        
        /// <summary>
        /// Gets or sets the Last Tube Reached value
        /// </summary>
        public string LastTube
        {
            get
            {
                return this.cboLastTubeReached.Text;
            }

            set
            {
                this.cboLastTubeReached.Text = value;
            }
        }

        /// <summary>
        /// Gets the list of values for the LastTubeReached 
        /// </summary>
        public ComboBox.ObjectCollection LastTubeItems
        {
            get
            {
                return this.cboLastTubeReached.Items;
            }
        }
        #endregion

        /// <summary>
        /// Initialize the dialog data and feedback handler
        /// </summary>
        /// <param name="propertySettingsData">Dialog data</param>
        /// <param name="handler">The callback</param>
        public void Init(AdvancedFractionationSettingsData propertySettingsData, IFractionationControlCallback handler)
        {
            // Events are suppressed while the data is swapped, then the earlier state is restored.
            // The restore runs before the new callback is set, so it lands on the handler whose
            // state was saved, and the new handler keeps its own.
            bool ignoreEvents = this.IgnoreEvents;
            this.IgnoreEvents = true;

            // A null argument keeps the data already held instead of clearing it.
            if (propertySettingsData != null)
            {
                this.AdvancedFractionationSettingsData = propertySettingsData;
            }

            this.IgnoreEvents = ignoreEvents;
            this.mCallback = handler;
        }

        /// <summary>
        /// Update the dialog data
        /// </summary>
        /// <returns>The updated dialog data</returns>
        public AdvancedFractionationSettingsData UpdateAndGetPropertyData()
        {
            // Requires a prior Init or UpdateControlProperties with non-null data; the control
            // values are written into that same object, which is then returned.
            this.AdvancedFractionationSettingsData.StartPosition = this.cboStartPosition.Text;
            this.AdvancedFractionationSettingsData.LastTubeReached = this.cboLastTubeReached.Text;
            // The value stored is the input box's IntegerValue, not the raw text shown by
            // MaxFractions.
            this.AdvancedFractionationSettingsData.MaxNumberOfFractions = (int)this.txtMaxNumberOfFractions.IntegerValue;
            return this.AdvancedFractionationSettingsData;
        }

        /// <summary>
        /// Update controls with the values from the dialog data
        /// </summary>
        /// <param name="propertySettingsData">The dialog data</param>
        public void UpdateControlProperties(AdvancedFractionationSettingsData propertySettingsData)
        {
            // Null data leaves both the controls and the held data unchanged.
            if (propertySettingsData == null)
            {
                return;
            }

            this.AdvancedFractionationSettingsData = propertySettingsData;
            if (this.AdvancedFractionationSettingsData != null)
            {
                // The range label is refreshed from the input box each time data is loaded, so
                // changes to its range made by the caller before this call are shown.
                this.SetRangeLabels();

                // The combo boxes are DropDownList, so the caller must fill the items first; with
                // an empty list the stored value is not applied at all.
                if (this.cboStartPosition.Items.Count > 0)
                {
                    // An empty stored value falls back to the first item.
                    if (string.IsNullOrEmpty(propertySettingsData.StartPosition))
                    {
                        this.cboStartPosition.SelectedIndex = 0;
                    }
                    else
                    {
                        // For a DropDownList, setting Text selects a matching item; a value not in
                        // the list leaves the selection as it was.
                        this.cboStartPosition.Text = propertySettingsData.StartPosition;
                    }
                }

                if (this.cboLastTubeReached.Items.Count > 0)
                {
                   
                    if (string.IsNullOrEmpty(propertySettingsData.LastTubeReached))
                    {
                        this.cboLastTubeReached.SelectedIndex = 0;
                    }
                    else
                    {
                        this.cboLastTubeReached.Text = propertySettingsData.LastTubeReached;
                    }
                }

                this.txtMaxNumberOfFractions.IntegerValue = propertySettingsData.MaxNumberOfFractions;
            }            
        }

        public void EnableDisableControls(bool isOutletFractionation)
        {
            // Only the title and which panel is visible change; values on the hidden panel are
            // still written back by UpdateAndGetPropertyData.
            this.Text = isOutletFractionation ? "Advanced Outlet Fractionation Settings" : "Advanced Fractionation Settings";
            // Both panels share one spot so whichever is visible sits at the top; the outlet panel
            // is designed 64 pixels lower, at y 80 instead of 16.
            this.pnlOutletFractionationSettings.Location = this.pnlFractionCollectorSettings.Location;
            this.pnlFractionCollectorSettings.Visible = !isOutletFractionation;
            this.pnlOutletFractionationSettings.Visible = isOutletFractionation;
        }

        /// <summary>
        /// Called when the OK Button is clicked. Closes the form
        /// </summary>
        /// <param name="sender">Event sender</param>
        /// <param name="e">Event arguments</param>
        private void BtnOK_Click(object sender, EventArgs e)
        {
            // Setting DialogResult already closes a modal dialog; Close also covers a modeless
            // one.
            this.DialogResult = DialogResult.OK;
            this.Close();
        }

        /// <summary>
        /// Called when the cancel button is clicked. Closes the form
        /// </summary>
        /// <param name="sender">Event sender</param>
        /// <param name="e">Event arguments</param>
        private void BtnCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }

        /// <summary>
        /// Set all range labels
        /// </summary>
        private void SetRangeLabels()
        {
            this.lblMaxNumberOfFractionsRange.Text = this.txtMaxNumberOfFractions.GetRangeAsString();
         }

        private void AdvancedFractionationSettingsDialog_VisibleChanged (object sender, EventArgs e)
        {
            // Focus goes to OK whenever the dialog is shown or hidden, so Enter confirms instead
            // of acting on a combo box or the input box.
            this.btnOK.Select();
        }
   }
}

/*
 * Provides the Windows Forms editor for the CIP system phase, moving a CIPSystemPropertyData
 * settings object between check lists, check boxes, input boxes and the method. Init asks the
 * handler which components exist, then fills the position lists, ranges and enable states from the
 * strategy. UpdateControlProperties copies the settings into the controls, UpdateDataProperties
 * copies them back, and ExportPhaseProperties serializes the result. All event handlers share the
 * IgnoreEvents flag, so that changes made in code skip dirty marking and skip the lock that keeps
 * one inlet, outlet and column position selected as an indeterminate item. The estimated solution
 * volume is recalculated after each change that feeds it, and UpdateAfterConversion reports
 * differences from a snapshot taken when the method was loaded.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using CIPSystemProperty.Properties;

namespace CydaTra.UNICORN.HIC.PhaseProperties.CIPSystemProperty
{
    /// <summary>
    /// Method phase property control for the CIP system phase
    /// </summary>
    public class CIPSystemPropertyControl : PhasePropertyControl, ICIPSystemPropertyControl
    {
        /// <summary>
        /// Last BufferPro status read from PhaseAPI. Init stores it, and
        /// UpdateGUIWithNewMethodInformation compares against it, so the phase is redefined only
        /// when the status has flipped since the previous check.
        /// </summary>
        private bool mIsBufferPrep = false;
        //save the original settings from method
        private CIPSystemPropertyData originalSettings;


        /// <summary>
        /// Initializes a new instance of the <see cref="CIPSystemPropertyControl"/> class.
        /// </summary>
        public CIPSystemPropertyControl() : base(new CIPSystemPropertyControlHandler())
        {
            //
            // Required for Windows Forms designer support
            //
            InitializeComponent();
            // The handler needs this control before the first event arrives.
            this.Handler.PropertyControl = this;

            //Force the values to be in range (in case the method has been edited in a text editor)
            this.txtFlowRate.ForceRange = true;
            // The designer sets ForceRange to false on these four boxes. These assignments must
            // therefore stay after InitializeComponent; placed before it, the designer values
            // would switch range forcing back off.
            this.txtPauseFor.ForceRange = true;
            this.txtVolume.ForceRange = true;
            this.txtVolumeForSampleLoop.ForceRange = true;

            //Set user interface properties
            SetUserInterfaceProperties();
        }

        /// <summary>
        /// Sets the font for the labels, color for panels etc according to the design rules
        /// </summary>
        private void SetUserInterfaceProperties()
        {
            //FONT
            this.Font = MimeraFontDefinitions.NormalFont;
            // For title text bars
            this.TitleFont = MimeraFontDefinitions.TitleFont;
            // For header text bars
            this.SubtitleFont = MimeraFontDefinitions.TinyFont;

            //Background color
            this.BackColor = MimeraColorDefinitions.ControlBackColor;
            // These colors replace the literal ARGB values written by the designer, so the shared
            // color definitions win at runtime whatever the designer file holds.
            this.ForeColor = MimeraColorDefinitions.ControlForeColor;

            //FONT
            this.lblTotalVolumeNumber.Font = MimeraFontDefinitions.TitleFont;
            // Unit and range texts use the tiny font. lblPauseFor is among them because it shows
            // the minutes unit next to the pause box.
            this.lblFlowRateUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblFlowRateRange.Font = MimeraFontDefinitions.TinyFont;
            this.lblVolumeUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblVolumeRange.Font = MimeraFontDefinitions.TinyFont;
            this.lblLoopCleaningVolumeUnit.Font = MimeraFontDefinitions.TinyFont;
            this.lblTotalVolumeRange.Font = MimeraFontDefinitions.TinyFont;
            this.lblPauseFor.Font = MimeraFontDefinitions.TinyFont;

            //Text Color
            this.lblColumnWarning.ForeColor = MimeraColorDefinitions.PanelDarkForeColor;

            // Panel colors also replace the designer values. The column warning panel gets the
            // dark background to match the dark-panel text color set on its label above.
            this.pnlPhaseInformation.BackColor = MimeraColorDefinitions.PanelLightBackColor;
            this.pnlColumnWarning.BackColor = MimeraColorDefinitions.PanelDarkBackColor;
            this.pnlHeader.BackColor = MimeraColorDefinitions.PanelBackColor;
            this.pnlSolutionVolume.BackColor = MimeraColorDefinitions.PanelLightBackColor;
        }

        /// <summary>
        /// Typed view of Settings. The as cast yields null when Settings holds any other type, and
        /// every member reached through this property then throws, so Settings must be a
        /// CIPSystemPropertyData whenever the control is loaded or saved.
        /// </summary>
        private CIPSystemPropertyData PropertyData
        {
            get { return this.Settings as CIPSystemPropertyData; }
        }

        /// <summary>
        /// Typed view of Handler. The constructor passes a CIPSystemPropertyControlHandler to the
        /// base, so this cast returns that instance. It is needed for members only that handler
        /// type has, such as hasLoopValve and hasFracSecondary.
        /// </summary>
        private CIPSystemPropertyControlHandler CIPSystemHandler
        {
            get { return this.Handler as CIPSystemPropertyControlHandler; }
        }

        /// <summary>
        /// Initializes the specified call back.
        /// </summary>
        /// <param name="callBack">The call back.</param>
        protected override void Init(IUNICORNPhaseAPI callBack)
        {
            // The current BufferPro state is remembered so UpdateGUIWithNewMethodInformation can
            // detect a change and redefine the phase.
            this.mIsBufferPrep = this.Handler.PhaseAPI.BufferProStatus;
            // The included components must be known before the strategy information is read, since
            // hasLoopValve and hasFracSecondary are used there and in the volume sum.
            CIPSystemHandler.IncludedComponents();

            // Fills the position lists, ranges and enable states. This must come before settings
            // are copied into the controls, because UpdateControlProperties checks list items by
            // their texts and reads the Enabled states set here.
            InitPropertiesWithStrategyInformation();
            // The description is rebuilt at runtime with Environment.NewLine and replaces the text
            // set in the designer.
            this.lblInjectionDescription.Text = String.Format("For complete cleaning: {0}  -  select a sample inlet{1}  -  clean the manual injection{2}     port using a syringe" , Environment.NewLine, Environment.NewLine, Environment.NewLine);
        }

        /// <summary>
        /// Sets the settings.
        /// </summary>
        /// <param name="phaseProperties">Null for default column properties otherwise column from method file.</param>
        protected override void InitSettings(PhasePropertyXmlDocument phaseProperties)
        {
            // Null phase properties mean defaults are in use. In that case Settings is left to the
            // base class, and no original snapshot is taken.
            if (phaseProperties != null)
            {
                // The settings object is rebuilt from the XML stored in the method, replacing
                // whatever Settings held before.
                this.Settings = SerializationUtilities.LoadSettings(phaseProperties, System.Reflection.Assembly.GetExecutingAssembly());
                if (this.Settings == null)
                {
                    // Settings that cannot be read from the method are treated as an API argument
                    // error rather than falling back to defaults.
                    throw new APIArgumentException();
                }

                //create the original settings from the phase properties from the method parameters
                if (this.originalSettings == null)
                {
                    // A clone is stored so that later edits to Settings do not alter the baseline
                    // used by GetChangeDescription.
                    this.originalSettings = (CIPSystemPropertyData)this.Settings.Clone();
                }
            }
        }

        /// <summary>
        /// Creates the default settings.
        /// </summary>
        /// <returns></returns>
        protected override PhasePropertyControlSettings CreateDefaultSettings()
        {

            // minFlow and decimals are filled only because GetParameterRange has out parameters
            // for them; nothing below reads them.
            float minFlow, maxFlow;
            int decimals;
            // Only the maximum flow rate is used, to choose defaults for a small or large system.
            // Below 30 the volume is 10 ml per position and loop cleaning is 20 ml. Otherwise both
            // are 50 ml.
            this.Handler.PhaseAPI.GetParameterRange("System flow", "Flow rate", out minFlow, out maxFlow, out decimals);
            float defaultVolume;
            float defaultLoopVolume;
            if (maxFlow < CIPSystemPropertyControlHandler.LimitDifferenceBetweenHighAndLowFlowSystem)
            {
                defaultVolume = 10.0f;
                defaultLoopVolume = 20.0f;
            } else
            {
                defaultVolume = 50.0f;
                defaultLoopVolume = 50.0f;
            }
            // The per-position value is passed first and the loop value second, matching the order
            // in which the defaults were chosen above.
            return new CIPSystemPropertyData(defaultVolume,defaultLoopVolume);
        }

        /// <summary>
        /// Exports the phase properties.
        /// </summary>
        /// <returns></returns>
        protected override PhasePropertyXmlDocument ExportPhaseProperties()
        {
            // Serializes the Settings object as it stands at this moment. Edits that exist only in
            // the controls reach it through UpdateDataProperties, so that copy must have run for
            // them to appear in the exported XML.
            return SerializationUtilities.SaveSettings(this.PropertyData);
        }

        public override void UpdateGUIWithNewMethodInformation()
        {
            // Base processing runs first, so the BufferPro status read below reflects the newly
            // loaded method information.
            base.UpdateGUIWithNewMethodInformation();
            //BufferPro: Ensure that the phase category is updated when applicable (needs to be done when the information is loaded)
            if (this.Handler.PhaseAPI.BufferProStatus != this.mIsBufferPrep)
            {
                this.mIsBufferPrep = this.Handler.PhaseAPI.BufferProStatus;
                // The flag is stored before the phase is redefined, so a later call with the same
                // status skips this block. The same arguments are used as in
                // UpdateAfterConversion.
                this.DefineMethodPhase(EventToSend.NotAnEvent, true);
            }
        }

        /// <summary>
        /// Update the changes made in method after conversion and write the change description compared with the original settings.
        /// </summary>
        public void UpdateAfterConversion()
        {
            //get the modified settings
            this.UpdateDataProperties();
            //define the method phase
            this.DefineMethodPhase(EventToSend.NotAnEvent, true);
            //get the change description comparing with the original settings and write it
            var changesDescription = ((CIPSystemPropertyData)this.Settings).GetChangeDescription(this.originalSettings);

            // When nothing changed, nothing is written. Otherwise the phase name is put first so
            // the change lines are grouped under it.
            if (changesDescription.Count > 0)
            {
                changesDescription.Insert(0, this.Handler.PhaseName);
                // The list passed here starts with the phase name and then holds one entry per
                // change; two changes give three entries.
                this.Handler.PhaseAPI.WriteConvertChanges(changesDescription);

            }
        }

        /// <summary>
        /// Updates the control properties from the settings.
        /// </summary>
        protected override void UpdateControlProperties()
        {
            // Setting SelectedIndex raises cboNbrOfLoops_SelectedIndexChanged, which recalculates
            // the volume and marks the method dirty unless IgnoreEvents is set. A saved index
            // other than -1 or 0 to 4 makes the combo box throw.
            this.cboNbrOfLoops.SelectedIndex = this.PropertyData.NbrOfLoopsIndex;
            // Each check box setter here can raise its CheckedChanged handler. Those handlers
            // return early only while IgnoreEvents is set.
            this.chkQInlets.Checked = this.PropertyData.Qinlets;
            // For a new method, Q inlets are not preselected when the strategy lacks that
            // instruction and the box is disabled. Existing methods keep their saved value.
            if (!this.chkQInlets.Enabled && this.Handler.PhaseAPI.IsANewMethod)
            {
                this.chkQInlets.Checked = false;
            }
            this.chkFractionCollector.Checked = this.PropertyData.FractionCollector;
            this.chkFractionCollectorSecondary.Checked = this.PropertyData.FractionCollectorSecondary;
            // Same rule for the fraction collector: in a new method, a disabled box is not left
            // checked by default.
            if (!this.chkFractionCollector.Enabled && this.Handler.PhaseAPI.IsANewMethod)
            {
                this.chkFractionCollector.Checked = false;
            }
            this.chkSampleLoop.Checked = this.PropertyData.SampleLoop;

            this.txtVolumeForSampleLoop.FloatValue = this.PropertyData.VolumeForLoopCleaning;
            this.txtPauseFor.FloatValue = this.PropertyData.PauseTime;
            this.txtComment.Text = this.PropertyData.Comment;
            // The input box enforces its range. If the saved flow rate does not survive that, for
            // example when it is outside the system range, the method parameter value is used
            // instead.
            this.txtFlowRate.FloatValue = this.PropertyData.FlowRate;
            // The comparison is exact. Example: if the range ends at 25 and the saved flow is 30,
            // the box ends up holding 25. The two values then differ, and the method parameter
            // value replaces the adjusted one instead of the 25 being kept.
            if(this.txtFlowRate.FloatValue != this.PropertyData.FlowRate)
            {
                // The handler's value is cast to float and stored without being compared against
                // the box's range again.
                this.txtFlowRate.FloatValue = (float)CIPSystemHandler.GetMethodParameterValue("Flow rate (System maintenance)", true);
            }

            this.txtVolume.FloatValue = this.PropertyData.Volume;
            this.chkPauseManually.Checked = this.PropertyData.PauseAndAcknowledge;

            // A list item is checked when its text is found in the saved list. Saved texts that
            // are not among the current positions are dropped silently.
            for (int i = 0; i < this.chklstInletA.Items.Count; i++)
            {
                // Matching uses the item's ToString text against the saved list. A position whose
                // text the strategy has renamed no longer matches and loads unchecked.
                if (this.PropertyData.InletA.Contains(this.chklstInletA.Items[i].ToString()))
                {
                    // Checking raises ItemCheck with IgnoreEvents as the caller left it, so the
                    // handler can mark the method dirty during load. If the item is already
                    // indeterminate, the handler keeps it indeterminate, and it still counts as
                    // selected.
                    this.chklstInletA.SetItemChecked(i, true);
                } else
                {
                    // Unchecking is done with events suppressed, so the ItemCheck handler does not
                    // mark the method dirty while settings are being loaded. Checking is left
                    // unsuppressed.
                    bool ignoreEvents = this.IgnoreEvents;
                    this.IgnoreEvents = true;
                    this.chklstInletA.SetItemChecked(i, false);
                    this.IgnoreEvents = ignoreEvents;
                }
            }

            // Same load rule for B inlets. A and B are stored separately in the data, but the
            // at-least-one rule treats them as one group.
            for (int i = 0; i < this.chklstInletB.Items.Count; i++)
            {
                if (this.PropertyData.InletB.Contains(this.chklstInletB.Items[i].ToString()))
                {
                    this.chklstInletB.SetItemChecked(i, true);
                } else
                {
                    bool ignoreEvents = this.IgnoreEvents;
                    this.IgnoreEvents = true;
                    this.chklstInletB.SetItemChecked(i, false);
                    this.IgnoreEvents = ignoreEvents;
                }
            }

            // Same rule for sample inlets. An empty saved list leaves all of them unchecked, and
            // nothing afterwards forces one back on for this list.
            for (int i = 0; i < this.chklstSampleInlet.Items.Count; i++)
            {
                if (this.PropertyData.SampleInlet.Contains(this.chklstSampleInlet.Items[i].ToString()))
                {
                    this.chklstSampleInlet.SetItemChecked(i, true);
                } else
                {
                    bool ignoreEvents = this.IgnoreEvents;
                    this.IgnoreEvents = true;
                    this.chklstSampleInlet.SetItemChecked(i, false);
                    this.IgnoreEvents = ignoreEvents;
                }
            }
            // Same rule for outlets. An empty saved list leaves every outlet unchecked until
            // AssertOneOutletSelected below forces the first one on.
            for (int i = 0; i < this.chklstOutlet.Items.Count; i++)
            {
                if (this.PropertyData.Outlet.Contains(this.chklstOutlet.Items[i].ToString()))
                {
                    this.chklstOutlet.SetItemChecked(i, true);
                } else
                {
                    bool ignoreEvents = this.IgnoreEvents;
                    this.IgnoreEvents = true;
                    this.chklstOutlet.SetItemChecked(i, false);
                    this.IgnoreEvents = ignoreEvents;
                }
            }
            // Same rule for column positions, which AssertOneColumnPositionSelected then covers in
            // the same way.
            for (int i = 0; i < this.chklstColumnPosition.Items.Count; i++)
            {
                if (this.PropertyData.ColumnPosition.Contains(this.chklstColumnPosition.Items[i].ToString()))
                {
                    this.chklstColumnPosition.SetItemChecked(i, true);
                } else
                {
                    bool ignoreEvents = this.IgnoreEvents;
                    this.IgnoreEvents = true;
                    this.chklstColumnPosition.SetItemChecked(i, false);
                    this.IgnoreEvents = ignoreEvents;
                }
            }
            //CONFIGURE CONTROLS (MAKE SURE THAT THE RIGHT PANLELS ARE ENABLED)
            this.AssertOneInletSelected();
            // The asserts run only after all five lists are loaded, because the inlet rule looks
            // at A and B together and would misjudge a half-loaded pair. A list left with no
            // checks gets its first item forced on and locked.
            this.AssertOneOutletSelected();
            this.AssertOneColumnPositionSelected();
            // The volume is computed after the asserts, so items they force on are included in the
            // displayed total.
            this.CalculateTotalVolume();
            // Uses the sample loop state loaded above to enable the loop panel and, when the
            // handler reports a loop valve, the loop count.
            this.EnableDisableSampleControls();
            // Set last, after the volume is computed. The pH cell has no volume term.
            this.chkPhCell.Checked = this.PropertyData.PhCell;
        }

        /// <summary>
        /// Get updated values from the control values.
        /// </summary>
        protected override void UpdateDataProperties()
        {
            //store to this.propertyData all values used in the UI
            this.PropertyData.NbrOfLoopsIndex = this.cboNbrOfLoops.SelectedIndex;

            // Each list is emptied and refilled from CheckedItems, which in Windows Forms also
            // holds indeterminate items, so an inlet locked as the last selection is still saved.
            // Entries are stored in list order, not in the order they were clicked.
            this.PropertyData.InletA.Clear();
            for (int i = 0; i < this.chklstInletA.CheckedItems.Count; i++)
            {
                this.PropertyData.InletA.Add(this.chklstInletA.CheckedItems[i].ToString());
            }
            this.PropertyData.InletB.Clear();
            for (int i = 0; i < this.chklstInletB.CheckedItems.Count; i++)
            {
                this.PropertyData.InletB.Add(this.chklstInletB.CheckedItems[i].ToString());
            }
            this.PropertyData.SampleInlet.Clear();
            for (int i = 0; i < this.chklstSampleInlet.CheckedItems.Count; i++)
            {
                this.PropertyData.SampleInlet.Add(this.chklstSampleInlet.CheckedItems[i].ToString());
            }
            this.PropertyData.Outlet.Clear();
            for (int i = 0; i < this.chklstOutlet.CheckedItems.Count; i++)
            {
                this.PropertyData.Outlet.Add(this.chklstOutlet.CheckedItems[i].ToString());
            }
            this.PropertyData.ColumnPosition.Clear();
            for (int i = 0; i < this.chklstColumnPosition.CheckedItems.Count; i++)
            {
                this.PropertyData.ColumnPosition.Add(this.chklstColumnPosition.CheckedItems[i].ToString());
            }
            // Values are copied straight from the input boxes. Range enforcement is left to the
            // boxes themselves.
            this.PropertyData.VolumeForLoopCleaning = this.txtVolumeForSampleLoop.FloatValue;

            this.PropertyData.Qinlets = this.chkQInlets.Checked;
            this.PropertyData.FractionCollector = this.chkFractionCollector.Checked;
            this.PropertyData.FractionCollectorSecondary = this.chkFractionCollectorSecondary.Checked;
            this.PropertyData.SampleLoop = this.chkSampleLoop.Checked;
            this.PropertyData.Comment = this.txtComment.Text;
            this.PropertyData.FlowRate = this.txtFlowRate.FloatValue;
            this.PropertyData.PauseTime = this.txtPauseFor.FloatValue;
            this.PropertyData.PauseAndAcknowledge = this.chkPauseManually.Checked;
            this.PropertyData.Volume = this.txtVolume.FloatValue;
            // The pH cell state is copied like the other check boxes, although it plays no part in
            // the volume estimate.
            this.PropertyData.PhCell = this.chkPhCell.Checked;
        }
        #region values

        #endregion
        #region offline

        #region help methods

        /// <summary>
        /// Initializes the with strategy information and parameters in control.
        /// </summary>
        private void InitPropertiesWithStrategyInformation()
        {
            // A failure anywhere below goes to HandleException and the rest of the block is
            // skipped. Lists and ranges after the failing call then keep their designer state.
            try
            {
                string[] lp =
                {
                    "1",
                    "2",
                    "3",
                    "4",
                    "5"
                };
                // The loop choices are added as the texts "1" to "5". The volume sum compares
                // against these exact texts, so they must not be renamed.
                this.cboNbrOfLoops.Items.AddRange(lp);

                // When nothing is selected, 1 loop is the default.
                if (string.IsNullOrEmpty(this.cboNbrOfLoops.Text))
                {
                    // Setting the index raises the loop count handler, which recalculates the
                    // volume and marks the method dirty unless IgnoreEvents is set. The position
                    // lists may still be empty at this point, so that calculation only sees
                    // whatever terms do not depend on them.
                    this.cboNbrOfLoops.SelectedIndex = 0;
                }
                float min, max;
                int numOfDec;
                // Only max is used, to pick the Q inlet caption below.
                this.Handler.PhaseAPI.GetParameterRange("System flow", "Flow rate", out min, out max, out numOfDec);
                // The Q inlet volume in the caption uses the same 30 threshold as the volume sum:
                // 80 ml for small systems and 160 ml otherwise.
                if (max < CIPSystemPropertyControlHandler.LimitDifferenceBetweenHighAndLowFlowSystem)
                {
                    // Replaces the designer caption, which states a volume per inlet, with the Q
                    // inlet volume the handler defines for this system size.
                    this.chkQInlets.Text = String.Format("Q inlets (1-4), {0} ml", CIPSystemPropertyControlHandler.QinletWashVolumeMDL);
                } else
                {
                    this.chkQInlets.Text = String.Format("Q inlets (1-4), {0} ml", CIPSystemPropertyControlHandler.QinletWashVolumeMDH);
                }
                // Each list is cleared before filling, so calling this method again does not
                // duplicate positions. The item texts are also the values saved to the method.
                this.chklstInletA.Items.Clear();
                // AssertOneInletSelected checks item 0 of the A list when nothing is selected, so
                // it relies on this array not being empty.
                string[] inletA = this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Inlet A", "Position");
                this.chklstInletA.Items.AddRange(inletA);

                this.chklstInletB.Items.Clear();
                string[] inletB = this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Inlet B", "Position");
                this.chklstInletB.Items.AddRange(inletB);

                this.chklstSampleInlet.Items.Clear();
                string[] inletSample = this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Sample inlet", "Position");
                this.chklstSampleInlet.Items.AddRange(inletSample);

                this.chklstOutlet.Items.Clear();
                string[] outlet = this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Outlet valve", "Position");
                this.chklstOutlet.Items.AddRange(outlet);

                this.chklstColumnPosition.Items.Clear();
                // Column position texts are read last. As with the other lists, these texts are
                // what UpdateControlProperties matches and UpdateDataProperties saves.
                string[] columnPos = this.Handler.PhaseAPI.GetParameterValueTextsForParameter("Column position", "Position");
                this.chklstColumnPosition.Items.AddRange(columnPos);

                //Get the range for flow rate
                this.Handler.SetRange("System flow", "Flow rate", this.txtFlowRate.InnerTextBox);
                // Read after SetRange, so the label shows the new limits rather than the
                // designer's.
                this.lblFlowRateRange.Text = this.txtFlowRate.GetRangeAsString();

                //Set the range for volume per position
                this.txtVolume.MinValue = CIPSystemPropertyControlHandler.LimitMinValueForEndBlock;
                this.txtVolume.MaxValue = CIPSystemPropertyControlHandler.LimitMaxValueForEndBlock;
                // lblVolumeRange is hidden in the designer, so this text is prepared but not shown
                // unless the label is made visible.
                this.lblVolumeRange.Text = this.txtVolume.GetRangeAsString();


                //Set the range for loop cleaning volume
                this.txtVolumeForSampleLoop.MinValue = CIPSystemPropertyControlHandler.LimitMinValueForEndBlock;
                // The loop cleaning volume shares the limits of the volume per position, and no
                // range label is set for it.
                this.txtVolumeForSampleLoop.MaxValue = CIPSystemPropertyControlHandler.LimitMaxValueForEndBlock;


                // The pause range comes from the system "Pause" instruction.
                this.Handler.SetRange("Pause", "Time", this.txtPauseFor.InnerTextBox);


                // chkSampleLoop still holds its designer state here, which is unchecked, so the
                // panel starts disabled. It becomes enabled once a checked setting is loaded.
                this.pnlInjectionValveSettings.Enabled = this.chkSampleLoop.Checked;

                // Overrides the designer limit of 500 with the handler's message limit.
                this.txtComment.MaxLength = CIPSystemPropertyControlHandler.MaxNumberOfCharsInMessage;

                // Optional parts are enabled only when the strategy or system supports them.
                // UpdateControlProperties relies on these Enabled states for new methods.
                this.chkFractionCollector.Enabled = this.Handler.PhaseAPI.StrategyHasInstruction("Accumulator wash");
                // Depends on IncludedComponents having run, which Init does before calling this
                // method.
                this.chkFractionCollectorSecondary.Enabled = CIPSystemHandler.hasFracSecondary;
                // Q inlets depend on the BufferPro pH instruction rather than on a component flag.
                this.chkQInlets.Enabled = this.Handler.PhaseAPI.StrategyHasInstruction("BufferPro pH");

                // Enables the loop count only when the sample loop is checked and the handler
                // reports a loop valve.
                this.EnableDisableControls();
            } catch (Exception e)
            {
                // Exceptions go to the handler instead of propagating, so Init returns normally
                // even when strategy information could not be read.
                this.Handler.HandleException(e);
            }
        }

        /// <summary>
        /// Updates the total volume based on the selection of checked listboxes
        /// For inletA, inletB, Outlet and Column position, we take the max number of selected items as we assume
        /// we use one cleaning solution
        /// </summary>
        private void CalculateTotalVolume()
        {
            // The total is built from independent terms, and a check box that is off contributes
            // nothing.
            float vol = 0;

            //add volume from Q inlets
            if (this.chkQInlets.Checked)
            {
                float min, max;
                int numOfDec;
                // The range is read again on each calculation instead of being cached, so the sum
                // follows the same system limit the caption used.
                this.Handler.PhaseAPI.GetParameterRange("System flow", "Flow rate", out min, out max, out numOfDec);
                // This uses the same threshold of 30 on the maximum system flow as the Q inlets
                // caption and the defaults. If the caption and this sum use different limits, the
                // label and the estimate disagree.
                if (max < CIPSystemPropertyControlHandler.LimitDifferenceBetweenHighAndLowFlowSystem)
                {
                    vol += CIPSystemPropertyControlHandler.QinletWashVolumeMDL;
                } else
                {
                    vol += CIPSystemPropertyControlHandler.QinletWashVolumeMDH;
                }
            }

            //add volume from sample inlets
            vol += this.chklstSampleInlet.CheckedItems.Count * CIPSystemPropertyControlHandler.DefaultSamplePumpWashVolume;


            // Inlets A and B are counted together, while outlets and column positions are counted
            // separately. Only the largest of the three counts is multiplied by the volume per
            // position, because all positions share one cleaning solution flowing through them.
            // Example: 3 A inlets plus 1 B inlet (4), 2 outlets and 1 column position at 10 ml
            // gives 4 × 10 = 40 ml, not 70 ml.
            int inletCount = this.chklstInletA.CheckedItems.Count + this.chklstInletB.CheckedItems.Count;
            int outletCount = this.chklstOutlet.CheckedItems.Count;
            int columnPositionCount = this.chklstColumnPosition.CheckedItems.Count;

            // Two Max calls pick the largest of the three counts. With inlets 2, outlets 5 and
            // column positions 1, the count is 5.
            int count = Math.Max(inletCount, outletCount);
            count = Math.Max(count, columnPositionCount);

            // With a volume per position of 10 and a count of 5, this adds 50. A volume of zero
            // makes this term zero whatever is selected.
            vol += count * this.txtVolume.FloatValue;

            //add volume from sample loop (if any)
            if (this.chkSampleLoop.Checked)
            {
                //add volume for sample valve (volume for loop cleaning)
                vol += CIPSystemPropertyControlHandler.CIPSampleValveVolume;

                // Update volume for number of loops
                if (CIPSystemHandler.hasLoopValve)
                {
                    // The first loop's volume is always added when the valve is present, so an
                    // empty combo text counts as one loop.
                    vol += this.txtVolumeForSampleLoop.FloatValue;
                    // Each loop count adds one more loop cleaning volume, so the sum is the count
                    // from "1" to "5" times that volume. With 3 loops and 10 ml this block adds 30
                    // ml, plus the two fixed 5 ml terms, giving 40 ml.
                    if (this.cboNbrOfLoops.Text.Equals("2") || this.cboNbrOfLoops.Text.Equals("3") || this.cboNbrOfLoops.Text.Equals("4") || this.cboNbrOfLoops.Text.Equals("5"))
                    {
                        vol += this.txtVolumeForSampleLoop.FloatValue;
                    }

                    if (this.cboNbrOfLoops.Text.Equals("3") || this.cboNbrOfLoops.Text.Equals("4") || this.cboNbrOfLoops.Text.Equals("5"))
                    {
                        vol += this.txtVolumeForSampleLoop.FloatValue;
                    }

                    if (this.cboNbrOfLoops.Text.Equals("4") || this.cboNbrOfLoops.Text.Equals("5"))
                    {
                        vol += this.txtVolumeForSampleLoop.FloatValue;
                    }

                    if (this.cboNbrOfLoops.Text.Equals("5"))
                    {
                        vol += this.txtVolumeForSampleLoop.FloatValue;
                    }
                    // The bypass wash volume is added once per calculation, after the loop terms,
                    // however many loops are chosen.
                    vol += CIPSystemPropertyControlHandler.CIPLoopByPassWashVolume;
                } else
                {
                    // Without the loop valve, the loop count is ignored and the loop cleaning
                    // volume is added once, after the fixed 5 ml.
                    vol += this.txtVolumeForSampleLoop.FloatValue;
                }
            }
            //add volume from fraction collector (if any)
            if (this.chkFractionCollector.Checked)
            {
                // A fixed 34 is added when the accumulator box is checked. It does not scale with
                // the volume per position.
                vol += 34;
            }

            if (this.chkFractionCollectorSecondary.Checked)
            {
                // A fixed 6 is added for the second fraction collector, independent of the first.
                vol += 6;
            }
            // The label width changes with the number, so the unit label and the panel are re-laid
            // out right after it. Otherwise the "ml" label would overlap or leave a gap.
            this.lblTotalVolumeNumber.Text = vol.ToString();

            // The float is formatted with the current culture, so 42.5 may show as 42,5. Both
            // labels are AutoSize, so the Width read here already reflects the new text.
            this.lblTotalVolumeNumber.Left = this.lblTotalVolume.Left + this.lblTotalVolume.Width;
            // The ml label is placed right after the number, using the width just measured.
            this.lblTotalVolumeRange.Left = this.lblTotalVolumeNumber.Left + this.lblTotalVolumeNumber.Width;
            // The 8 pixels are right-hand padding, so the panel ends just past the unit label.
            this.pnlSolutionVolume.Size = new Size(this.lblTotalVolumeRange.Left + this.lblTotalVolumeRange.Width + 8, this.pnlSolutionVolume.Height);

        }

        /// <summary>
        /// Asserts at least one inlet selected.
        /// </summary>
        private void AssertOneInletSelected()
        {
            //Check that at least one checkbox is checked
            if (this.chklstInletA.CheckedIndices.Count == 0 && this.chklstInletB.CheckedIndices.Count == 0)
            {
                // Events are suppressed so this forced check does not re-enter the
                // SelectedIndexChanged handler and recurse into this method.
                this.IgnoreEvents = true;
                // The first A inlet is chosen, never a B inlet, so the A list must hold at least
                // one item. With an empty A list this call throws, and the calling handler passes
                // the exception to HandleException.
                this.chklstInletA.SetItemChecked(0, true);
                // IgnoreEvents is set to false here rather than restored to its earlier value.
                this.IgnoreEvents = false;
            }
            //Set the only checkbox to indeterminate
            if (this.chklstInletA.CheckedIndices.Count + this.chklstInletB.CheckedIndices.Count == 1)
            {
                this.IgnoreEvents = true;
                if (this.chklstInletA.CheckedIndices.Count == 1)
                {
                    // CheckedIndices includes indeterminate items, so index 0 here is the single
                    // selected item whatever its current state.
                    this.chklstInletA.SetItemCheckState(this.chklstInletA.CheckedIndices[0], CheckState.Indeterminate);
                }
                if (this.chklstInletB.CheckedIndices.Count == 1)
                {
                    this.chklstInletB.SetItemCheckState(this.chklstInletB.CheckedIndices[0], CheckState.Indeterminate);
                }
                this.IgnoreEvents = false;
            } else
            {
                // set checked
                for (int i = 0; i < this.chklstInletA.CheckedIndices.Count; i++)
                {
                    // Setting an item to Checked keeps it in CheckedIndices, so the collection
                    // does not shrink while it is walked. Suppressing events is required, because
                    // the ItemCheck handler would otherwise force an indeterminate item back to
                    // indeterminate.
                    int index = this.chklstInletA.CheckedIndices[i];
                    this.IgnoreEvents = true;
                    this.chklstInletA.SetItemCheckState(index, CheckState.Checked);
                    this.IgnoreEvents = false;

                }
                for (int i = 0; i < this.chklstInletB.CheckedIndices.Count; i++)
                {
                    int index = this.chklstInletB.CheckedIndices[i];
                    this.IgnoreEvents = true;
                    this.chklstInletB.SetItemCheckState(index, CheckState.Checked);
                    this.IgnoreEvents = false;

                }
            }
        }

        /// <summary>
        /// Asserts the one outlet selected.
        /// </summary>
        private void AssertOneOutletSelected()
        {
            //Check that at least one checkbox is checked
            if (this.chklstOutlet.CheckedIndices.Count == 0)
            {
                // Outlets follow the inlet rule on a single list. Item 0 is forced on when none is
                // checked, so the outlet list must not be empty.
                this.IgnoreEvents = true;
                this.chklstOutlet.SetItemChecked(0, true);
                this.IgnoreEvents = false;
            }
            //Set the only checkbox to indeterminate
            if (this.chklstOutlet.CheckedIndices.Count == 1)
            {
                this.IgnoreEvents = true;
                // The single outlet becomes indeterminate and cannot be unchecked by a click until
                // another outlet is checked.
                this.chklstOutlet.SetItemCheckState(this.chklstOutlet.CheckedIndices[0], CheckState.Indeterminate);
                this.IgnoreEvents = false;
            } else
            {
                //set checked
                for (int i = 0; i < this.chklstOutlet.CheckedIndices.Count; i++)
                {
                    // With two or more outlets selected, every selected outlet is set back to
                    // Checked, so any of them can be unchecked again.
                    int index = this.chklstOutlet.CheckedIndices[i];
                    this.IgnoreEvents = true;
                    this.chklstOutlet.SetItemCheckState(index, CheckState.Checked);
                    this.IgnoreEvents = false;
                }
            }
        }



        /// <summary>
        /// Asserts the one sample inlet selected.
        /// </summary>
        private void AssertOneSampleInletSelected()
        {
            //Check that at least one checkbox is checked
            if (this.chklstSampleInlet.CheckedIndices.Count == 0)
            {
                // Same rule for the sample inlet list, forcing its first item on when none is
                // checked.
                this.IgnoreEvents = true;
                this.chklstSampleInlet.SetItemChecked(0, true);
                this.IgnoreEvents = false;
            }
            //Set the only checkbox to indeterminate
            if (this.chklstSampleInlet.CheckedIndices.Count == 1)
            {
                this.IgnoreEvents = true;
                this.chklstSampleInlet.SetItemCheckState(this.chklstSampleInlet.CheckedIndices[0], CheckState.Indeterminate);
                this.IgnoreEvents = false;
            } else
            {
                //set checked
                for (int i = 0; i < this.chklstSampleInlet.CheckedIndices.Count; i++)
                {
                    int index = this.chklstSampleInlet.CheckedIndices[i];
                    this.IgnoreEvents = true;
                    this.chklstSampleInlet.SetItemCheckState(index, CheckState.Checked);
                    this.IgnoreEvents = false;
                }
            }
        }

        private void AssertOneColumnPositionSelected()
        {
            //Check that at least one checkbox is checked
            if (this.chklstColumnPosition.CheckedIndices.Count == 0)
            {
                // Column positions follow the same pattern, and the first listed position is the
                // one forced on.
                this.IgnoreEvents = true;
                this.chklstColumnPosition.SetItemChecked(0, true);
                this.IgnoreEvents = false;
            }
            //Set the only checkbox to indeterminate
            if (this.chklstColumnPosition.CheckedIndices.Count == 1)
            {
                this.IgnoreEvents = true;
                this.chklstColumnPosition.SetItemCheckState(this.chklstColumnPosition.CheckedIndices[0], CheckState.Indeterminate);
                this.IgnoreEvents = false;
            } else
            {
                //set checked
                for (int i = 0; i < this.chklstColumnPosition.CheckedIndices.Count; i++)
                {
                    int index = this.chklstColumnPosition.CheckedIndices[i];
                    this.IgnoreEvents = true;
                    this.chklstColumnPosition.SetItemCheckState(index, CheckState.Checked);
                    this.IgnoreEvents = false;
                }
            }

        }

        /// <summary>
        /// The loop panel follows the sample loop box. The loop count additionally needs a loop
        /// valve, so with the panel disabled it stays disabled even on a system with a loop valve.
        /// </summary>
        private void EnableDisableSampleControls()
        {
            // disabe sample loop group box
            this.pnlInjectionValveSettings.Enabled = chkSampleLoop.Checked;
            // enable or disable number of loops
            if (this.pnlInjectionValveSettings.Enabled && CIPSystemHandler.hasLoopValve)
            {
                this.lblNumberOfLoops.Enabled = true;
                this.cboNbrOfLoops.Enabled = true;
            } else
            {
                this.lblNumberOfLoops.Enabled = false;
                this.cboNbrOfLoops.Enabled = false;
            }

        }
        /// <summary>
        /// Same enabling logic as EnableDisableSampleControls. This one is called from the strategy
        /// setup, the other after loading settings and on sample loop clicks.
        /// </summary>
        private void EnableDisableControls()
        {
            this.pnlInjectionValveSettings.Enabled = this.chkSampleLoop.Checked;
            if (this.pnlInjectionValveSettings.Enabled && CIPSystemHandler.hasLoopValve)
            {
                this.lblNumberOfLoops.Enabled = true;
                this.cboNbrOfLoops.Enabled = true;
            }
            else
            {
                this.lblNumberOfLoops.Enabled = false;
                this.cboNbrOfLoops.Enabled = false;
            }

        }

        #endregion

        #region event handlers
        /// <summary>
        /// Handles the ItemCheckEventArgs event
        /// </summary>
        /// <param name="e">ItemCheckEventArgs</param>
        private void PreventUserFromCheckingIndeterminateItem(ItemCheckEventArgs e)
        {
            // An item that is indeterminate is the last required selection, so a click leaves it
            // indeterminate instead of unchecking it. Any other change marks the method as edited.
            if(e.CurrentValue == CheckState.Indeterminate)
            {
                // Overriding NewValue cancels the change before the list applies it. The dirty
                // flag in the else branch is set before the new state takes effect.
                e.NewValue = CheckState.Indeterminate;
            } else
            {
                IsDirty = true;
            }
        }

        /// <summary>
        /// Handles the CheckedChanged event of the rad control
        /// </summary>
        /// <param name="sender">sender object</param>
        /// <param name="e">EventArgs</param>
        private void radCIPSystem_CheckedChanged(object sender, EventArgs e)
        {
            if(!this.IgnoreEvents)
            {
                try
                {
                    this.IsDirty = true;
                } catch (Exception ex)
                {
                    this.Handler.HandleException(ex);
                }
            }
        }

        private void chklstInletA_ItemCheck(object sender, ItemCheckEventArgs e)
        {
            // Returning early under IgnoreEvents also skips the indeterminate lock. That is what
            // lets the assert methods move a locked item to Checked or Indeterminate.
            if (this.IgnoreEvents) return;
            try
            {

                this.PreventUserFromCheckingIndeterminateItem(e);
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void chklstInletB_ItemCheck(object sender, ItemCheckEventArgs e)
        {
            if (this.IgnoreEvents) return;
            try
            {
                this.PreventUserFromCheckingIndeterminateItem(e);
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void chklstSampleInlet_ItemCheck(object sender, ItemCheckEventArgs e)
        {
            if (this.IgnoreEvents) return;
            try
            {

                this.PreventUserFromCheckingIndeterminateItem(e);
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void chklstOutlet_ItemCheck(object sender, ItemCheckEventArgs e)
        {
            if (this.IgnoreEvents) return;
            try
            {
                this.PreventUserFromCheckingIndeterminateItem(e);

            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void chklstColumnPosition_ItemCheck(object sender, ItemCheckEventArgs e)
        {
            if (this.IgnoreEvents) return;
            try
            {
                this.PreventUserFromCheckingIndeterminateItem(e);

            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void chklstInletA_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                // Clearing the selection keeps the row highlight off, since CheckOnClick already
                // toggles the item. Setting it may raise this event again, so every step here must
                // be safe to repeat.
                this.chklstInletA.SelectedIndex = -1;
                // The volume is computed before the at-least-one rule is applied. If the rule
                // forces an item back on, the displayed volume can still reflect the state before
                // that item was added back.
                this.CalculateTotalVolume();
                this.AssertOneInletSelected();
                // The "All" box is cleared with events suppressed, so its handler does not check
                // or uncheck the whole list in response. The previous IgnoreEvents value is
                // restored rather than set to false, so an outer suppression stays in force.
                bool ignoreEvents = this.IgnoreEvents;
                this.IgnoreEvents = true;
                this.chkAllInletA.Checked = false;
                this.IgnoreEvents = ignoreEvents;
                // Clearing the selection above raises this handler once more, and that nested run
                // also reaches this line, so a single click sets IsDirty twice.
                this.IsDirty = true;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void chklstInletB_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                this.chklstInletB.SelectedIndex = -1;
                this.CalculateTotalVolume();
                // B inlet changes run the combined A-and-B rule, so checking a B inlet can unlock
                // an A inlet that was locked before.
                this.AssertOneInletSelected();
                bool ignoreEvents = this.IgnoreEvents;
                this.IgnoreEvents = true;
                this.chkAllInletB.Checked = false;
                this.IgnoreEvents = ignoreEvents;
                this.IsDirty = true;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void chklstSampleInlet_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                // No at-least-one rule is applied here, so every sample inlet may be unchecked,
                // and the sample term of the volume then adds nothing.
                this.chklstSampleInlet.SelectedIndex = -1;
                this.CalculateTotalVolume();
                bool ignoreEvents = this.IgnoreEvents;
                this.IgnoreEvents = true;
                this.chkAllSampleInlet.Checked = false;
                this.IgnoreEvents = ignoreEvents;
                this.IsDirty = true;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }
        private void chklstOutlet_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                this.chklstOutlet.SelectedIndex = -1;
                this.CalculateTotalVolume();
                // The volume is computed first, then outlets are locked or unlocked according to
                // the new count.
                this.AssertOneOutletSelected();
                bool ignoreEvents = this.IgnoreEvents;
                this.IgnoreEvents = true;
                this.chkAllOutlet.Checked = false;
                this.IgnoreEvents = ignoreEvents;
                this.IsDirty = true;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void chklstColumnPosition_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                this.chklstColumnPosition.SelectedIndex = -1;
                this.CalculateTotalVolume();
                this.AssertOneColumnPositionSelected();
                bool ignoreEvents = this.IgnoreEvents;
                this.IgnoreEvents = true;
                this.chkAllColumnPosition.Checked = false;
                this.IgnoreEvents = ignoreEvents;
                this.IsDirty = true;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// Flow rate is not part of the volume estimate, so validation only marks the method dirty.
        /// </summary>
        private void txtFlowRate_Validated(object sender, EventArgs e)
        {
            try
            {
                //Set the Dirty indicator true and mark that the user has edited the method
                this.IsDirty = true;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }

        }

        private void txtVolume_Validated(object sender, EventArgs e)
        {
            try
            {
                // The volume per position multiplies the largest position count, so the total is
                // recalculated before the method is marked dirty.
                this.CalculateTotalVolume();
                //Set the Dirty indicator true and mark that the user has edited the method
                this.IsDirty = true;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }

        }

        private void chkPauseAcknowledge_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents) return;
            try
            {
                this.IsDirty = true;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void txtComment_Validated(object sender, EventArgs e)
        {
            try
            {
                this.IsDirty = true;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void txtPauseFor_Validated(object sender, EventArgs e)
        {
            try
            {
                this.IsDirty = true;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void chkFractionCollector_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents) return;
            try
            {
                // Toggling adds or removes the fixed accumulator term in the recalculation below.
                this.IsDirty = true;

                //Update Volume
                this.CalculateTotalVolume();
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }
        private void chkFractionCollectorSecondary_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents) return;
            try
            {
                this.IsDirty = true;

                //Update Volume
                this.CalculateTotalVolume();
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }

        }

        private void chkSampleLoop_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents) return;
            try
            {
                // The volume is calculated before the loop controls are enabled or disabled. The
                // calculation reads only the check box, the loop valve flag and the loop inputs,
                // not their Enabled states, so this order does not change the total.
                this.CalculateTotalVolume();
                this.EnableDisableSampleControls();
                this.IsDirty = true;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void chkQInlets_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents) return;
            try
            {
                this.CalculateTotalVolume();
                this.IsDirty = true;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void cboLoopType_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                // Unlike most handlers here, this one does not test IgnoreEvents, so every change
                // it receives marks the method dirty.
                this.IsDirty = true;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void chkAllInletA_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents) return;
            try
            {
                // Each SetItemChecked here raises ItemCheck and SelectedIndexChanged for the list
                // while events are not suppressed. This clears the "All" box again through those
                // handlers.
                for (int i = 0; i < chklstInletA.Items.Count; i++)
                {
                    // Example: A item 0 is locked as indeterminate and All is unchecked. For item
                    // 0, ItemCheck sees the indeterminate value and keeps it, while every other
                    // item is unchecked; AssertOneInletSelected then finds one selection and
                    // leaves item 0 locked. Checking All cannot move item 0 off indeterminate
                    // either; the assert's else branch sets it to Checked afterwards.
                    this.chklstInletA.SetItemChecked(i, this.chkAllInletA.Checked);
                }
                this.CalculateTotalVolume();
                // Applied after the bulk change, so unchecking "All" still leaves one inlet
                // checked and locked.
                this.AssertOneInletSelected();
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }
        private void chkAllInletB_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents) return;
            try
            {
                for (int i = 0; i < chklstInletB.Items.Count; i++)
                {
                    // B inlets behave the same way, and the shared inlet rule that follows
                    // considers both lists.
                    this.chklstInletB.SetItemChecked(i, this.chkAllInletB.Checked);
                }
                this.CalculateTotalVolume();
                this.AssertOneInletSelected();
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        /// <summary>
        /// This method and the next two test IgnoreEvents inside the try block. The effect is the
        /// same as testing it before the try.
        /// </summary>
        private void chkAllSampleInlet_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                if (this.IgnoreEvents) return;
                for (int i = 0; i < chklstSampleInlet.Items.Count; i++)
                {
                    // Sample inlets are set in bulk without any at-least-one rule, so unchecking
                    // All clears them completely.
                    this.chklstSampleInlet.SetItemChecked(i, this.chkAllSampleInlet.Checked);
                }
                this.CalculateTotalVolume();
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void chkAllColumnPosition_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                if (this.IgnoreEvents) return;
                for (int i = 0; i < chklstColumnPosition.Items.Count; i++)
                {
                    // The bulk change passes through ItemCheck, so a locked column position stays
                    // indeterminate until the assert below runs.
                    this.chklstColumnPosition.SetItemChecked(i, this.chkAllColumnPosition.Checked);
                }
                this.CalculateTotalVolume();
                this.AssertOneColumnPositionSelected();
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }
        private void chkAllOutlet_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                if (this.IgnoreEvents) return;
                for (int i = 0; i < this.chklstOutlet.Items.Count; i++)
                {
                    // Same bulk pattern for outlets; the locked outlet is kept by ItemCheck and
                    // then relocked or unlocked by the assert.
                    this.chklstOutlet.SetItemChecked(i, this.chkAllOutlet.Checked);
                }
                this.CalculateTotalVolume();
                this.AssertOneOutletSelected();
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }
        private void chkPauseManually_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents) return;
            try
            {
                this.IsDirty = true;

            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void pictureInlet_MouseClick(object sender, MouseEventArgs e)
        {
            try
            {
                // Clicking the info icon toggles whether the tooltip stays visible, even when the
                // control is not active.
                this.ttInlets.ShowAlways = !this.ttInlets.ShowAlways;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }

        private void pictureColumnPosition_MouseClick(object sender, MouseEventArgs e)
        {
            try
            {
                // Same toggle as for the inlet hint, applied to the column position tooltip.
                this.ttColumnPosition.ShowAlways = !this.ttColumnPosition.ShowAlways;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }
        private void txtVolumeForSampleLoop_Validated(object sender, EventArgs e)
        {
            try
            {
                // Affects the total only while the sample loop box is checked.
                this.CalculateTotalVolume();
                this.IsDirty = true;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }
        private void cboNbrOfLoops_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents) return;
            try
            {
                // Changing the loop count affects the total only when the sample loop is checked
                // and a loop valve is present.
                this.CalculateTotalVolume();
                this.IsDirty = true;

            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }
        private void chkPhCell_CheckedChanged(object sender, EventArgs e)
        {
            if (this.IgnoreEvents) return;
            try
            {
                // Only the dirty flag changes, because the pH cell has no volume term.
                this.IsDirty = true;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }
        private void picturePhCell_Click(object sender, EventArgs e)
        {
            try
            {
                // Same toggle for the pH cell hint, wired to Click rather than MouseClick.
                this.ttPhCell.ShowAlways = !this.ttPhCell.ShowAlways;
            } catch (Exception ex)
            {
                this.Handler.HandleException(ex);
            }
        }
        #endregion
        #endregion

        #region Dispose and Windows Forms

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Only managed components are disposed here. The child controls are disposed by the
            // base class.
            if (disposing && (this.components != null))
            {
                // components owns the three tooltips created in InitializeComponent, so they are
                // released here.
                this.components.Dispose();
            }
            // The base call runs on both the disposing and the finalizing path.
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// This method is required for Windows Forms designer support.
        /// Do not change the method contents inside the source code editor. The Forms designer might
        /// not be able to load this method if it was changed manually.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CIPSystemPropertyControl));
            this.panel1 = new System.Windows.Forms.Panel();
            this.lblFlowRateRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtFlowRate = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.lblFlowRate = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblFlowRateUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.textBox1 = new System.Windows.Forms.TextBox();
            this.textBox2 = new System.Windows.Forms.TextBox();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.pic = new System.Windows.Forms.PictureBox();
            this.ttColumnPosition = new System.Windows.Forms.ToolTip(this.components);
            this.pictureColumnPosition = new System.Windows.Forms.PictureBox();
            this.ttInlets = new System.Windows.Forms.ToolTip(this.components);
            this.pictureBox2 = new System.Windows.Forms.PictureBox();
            this.pictureInlet = new System.Windows.Forms.PictureBox();
            this.pnlSolutionVolume = new System.Windows.Forms.Panel();
            this.lblTotalVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblTotalVolumeNumber = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblTotalVolumeRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.pnlPhaseInformation = new System.Windows.Forms.Panel();
            this.pnlColumnWarning = new System.Windows.Forms.Panel();
            this.lblColumnWarning = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.pbxColumnWarning = new System.Windows.Forms.PictureBox();
            this.lblPhaseInfo = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.picturePhCell = new System.Windows.Forms.PictureBox();
            this.ttPhCell = new System.Windows.Forms.ToolTip(this.components);
            this.chkPhCell = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.pnlSystemSettings = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraBorderPanel();
            this.chklstInletA = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckedListBox();
            this.pnlHeader = new System.Windows.Forms.Panel();
            this.lblOutlets = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblColumnPosition = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblOthers = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblSampleInlets = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblBInlets = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblAInlets = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.chkAllOutlet = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.chklstInletB = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckedListBox();
            this.chkAllColumnPosition = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.chklstSampleInlet = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckedListBox();
            this.chkAllSampleInlet = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.chklstColumnPosition = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckedListBox();
            this.chkAllInletB = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.chklstOutlet = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckedListBox();
            this.chkAllInletA = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.pnlOther = new System.Windows.Forms.Panel();
            this.chkFractionCollectorSecondary = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.pnlInjectionValveSettings = new System.Windows.Forms.Panel();
            this.lblInjectionDescription = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.cboNbrOfLoops = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
            this.lblNumberOfLoops = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblLoopCleaningVolumeUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtVolumeForSampleLoop = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.lblSampleValveVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.chkQInlets = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.chkFractionCollector = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.chkSampleLoop = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.chkPauseManually = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.label4 = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblVolumeUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblPauseFor = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtPauseFor = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.txtComment = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraTextBox();
            this.lblComment = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblVolumeRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.lblVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.checkBox1 = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.chkQI = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.checkBox2 = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.chkA = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.checkBox3 = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.label6 = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pic)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureColumnPosition)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureInlet)).BeginInit();
            this.pnlSolutionVolume.SuspendLayout();
            this.pnlPhaseInformation.SuspendLayout();
            this.pnlColumnWarning.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pbxColumnWarning)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.picturePhCell)).BeginInit();
            this.pnlSystemSettings.SuspendLayout();
            this.pnlHeader.SuspendLayout();
            this.pnlOther.SuspendLayout();
            this.pnlInjectionValveSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.lblFlowRateRange);
            this.panel1.Controls.Add(this.txtFlowRate);
            this.panel1.Controls.Add(this.lblFlowRate);
            this.panel1.Controls.Add(this.lblFlowRateUnit);
            this.panel1.Location = new System.Drawing.Point(8, 109);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(345, 26);
            this.panel1.TabIndex = 3;
            // 
            // lblFlowRateRange
            // 
            this.lblFlowRateRange.AutoSize = true;
            this.lblFlowRateRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblFlowRateRange.Location = new System.Drawing.Point(242, 7);
            this.lblFlowRateRange.Name = "lblFlowRateRange";
            this.lblFlowRateRange.Size = new System.Drawing.Size(27, 13);
            this.lblFlowRateRange.TabIndex = 3;
            this.lblFlowRateRange.Text = "(x-x)";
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
            this.txtFlowRate.Location = new System.Drawing.Point(130, 0);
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
            this.txtFlowRate.TabIndex = 1;
            this.txtFlowRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtFlowRate.ValidationTooltipText = "Min: 0,0\nMax: 25,0\nDecimals: 3";
            this.txtFlowRate.Value = 0F;
            this.txtFlowRate.Validated += new System.EventHandler(this.txtFlowRate_Validated);
            // 
            // lblFlowRate
            // 
            this.lblFlowRate.AutoSize = true;
            this.lblFlowRate.Location = new System.Drawing.Point(-2, 4);
            this.lblFlowRate.Name = "lblFlowRate";
            this.lblFlowRate.Size = new System.Drawing.Size(64, 17);
            this.lblFlowRate.TabIndex = 0;
            this.lblFlowRate.Text = "&Flow Rate";
            // 
            // lblFlowRateUnit
            // 
            this.lblFlowRateUnit.AutoSize = true;
            this.lblFlowRateUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblFlowRateUnit.Location = new System.Drawing.Point(194, 7);
            this.lblFlowRateUnit.Name = "lblFlowRateUnit";
            this.lblFlowRateUnit.Size = new System.Drawing.Size(42, 13);
            this.lblFlowRateUnit.TabIndex = 2;
            this.lblFlowRateUnit.Text = "ml/min";
            // 
            // textBox1
            // 
            this.textBox1.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.textBox1.Location = new System.Drawing.Point(372, 297);
            this.textBox1.Multiline = true;
            this.textBox1.Name = "textBox1";
            this.textBox1.Size = new System.Drawing.Size(115, 18);
            this.textBox1.TabIndex = 114;
            this.textBox1.Text = "Outlets";
            // 
            // textBox2
            // 
            this.textBox2.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.textBox2.Location = new System.Drawing.Point(497, 299);
            this.textBox2.Multiline = true;
            this.textBox2.Name = "textBox2";
            this.textBox2.Size = new System.Drawing.Size(173, 18);
            this.textBox2.TabIndex = 115;
            this.textBox2.Text = "Others";
            // 
            // pictureBox1
            // 
            this.pictureBox1.Location = new System.Drawing.Point(326, 2);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(17, 15);
            this.pictureBox1.TabIndex = 122;
            this.pictureBox1.TabStop = false;
            // 
            // pic
            // 
            this.pic.Location = new System.Drawing.Point(326, 2);
            this.pic.Name = "pic";
            this.pic.Size = new System.Drawing.Size(17, 15);
            this.pic.TabIndex = 122;
            this.pic.TabStop = false;
            // 
            // pictureColumnPosition
            // 
            this.ttColumnPosition.AutoPopDelay = 32000;
            this.ttColumnPosition.InitialDelay = 500;
            this.ttColumnPosition.ReshowDelay = 100;
            this.ttColumnPosition.ToolTipTitle = "Important information";
            this.pictureColumnPosition.Image = global::CIPSystemProperty.Properties.Resources.info;
            this.pictureColumnPosition.InitialImage = null;
            this.pictureColumnPosition.Location = new System.Drawing.Point(336, 3);
            this.pictureColumnPosition.Name = "pictureColumnPosition";
            this.pictureColumnPosition.Size = new System.Drawing.Size(20, 20);
            this.pictureColumnPosition.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            this.pictureColumnPosition.TabIndex = 122;
            this.pictureColumnPosition.TabStop = false;
            this.ttColumnPosition.SetToolTip(this.pictureColumnPosition, "All selected column positions (except bypass) need bypass tubing, see manual for " +
        "details.");
            this.pictureColumnPosition.MouseClick += new System.Windows.Forms.MouseEventHandler(this.pictureColumnPosition_MouseClick);
            // 
            // ttInlets
            // 
            this.ttInlets.AutoPopDelay = 32000;
            this.ttInlets.InitialDelay = 500;
            this.ttInlets.ReshowDelay = 100;
            this.ttInlets.ToolTipTitle = "Important information";
            // 
            // pictureBox2
            // 
            this.pictureBox2.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox2.Image")));
            this.pictureBox2.InitialImage = null;
            this.pictureBox2.Location = new System.Drawing.Point(47, -5);
            this.pictureBox2.Name = "pictureBox2";
            this.pictureBox2.Size = new System.Drawing.Size(25, 25);
            this.pictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            this.pictureBox2.TabIndex = 123;
            this.pictureBox2.TabStop = false;
            this.ttInlets.SetToolTip(this.pictureBox2, "All selected inlets should be placed in the same cleaning solution. To use several" +
        " solutions, please use several phases in your method.");
            // 
            // pictureInlet
            // 
            this.pictureInlet.Image = global::CIPSystemProperty.Properties.Resources.info;
            this.pictureInlet.InitialImage = null;
            this.pictureInlet.Location = new System.Drawing.Point(53, 3);
            this.pictureInlet.Name = "pictureInlet";
            this.pictureInlet.Size = new System.Drawing.Size(20, 20);
            this.pictureInlet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            this.pictureInlet.TabIndex = 123;
            this.pictureInlet.TabStop = false;
            this.ttInlets.SetToolTip(this.pictureInlet, "All selected inlets should be placed in the same solution. To use several solution" +
        "s, please use several phases in your method.");
            this.pictureInlet.MouseClick += new System.Windows.Forms.MouseEventHandler(this.pictureInlet_MouseClick);
            // 
            // pnlSolutionVolume
            // 
            this.pnlSolutionVolume.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(232)))), ((int)(((byte)(232)))), ((int)(((byte)(232)))));
            this.pnlSolutionVolume.Controls.Add(this.lblTotalVolume);
            this.pnlSolutionVolume.Controls.Add(this.lblTotalVolumeNumber);
            this.pnlSolutionVolume.Controls.Add(this.lblTotalVolumeRange);
            this.pnlSolutionVolume.Location = new System.Drawing.Point(8, 521);
            this.pnlSolutionVolume.Name = "pnlSolutionVolume";
            this.pnlSolutionVolume.Size = new System.Drawing.Size(350, 33);
            this.pnlSolutionVolume.TabIndex = 9;
            // 
            // lblTotalVolume
            // 
            this.lblTotalVolume.AutoSize = true;
            this.lblTotalVolume.Location = new System.Drawing.Point(8, 8);
            this.lblTotalVolume.Name = "lblTotalVolume";
            this.lblTotalVolume.Size = new System.Drawing.Size(274, 17);
            this.lblTotalVolume.TabIndex = 0;
            this.lblTotalVolume.Text = "Estimated Solution Volume used in this Phase:";
            // 
            // lblTotalVolumeNumber
            // 
            this.lblTotalVolumeNumber.AutoSize = true;
            this.lblTotalVolumeNumber.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Title;
            this.lblTotalVolumeNumber.Location = new System.Drawing.Point(282, 6);
            this.lblTotalVolumeNumber.Name = "lblTotalVolumeNumber";
            this.lblTotalVolumeNumber.Size = new System.Drawing.Size(41, 21);
            this.lblTotalVolumeNumber.TabIndex = 1;
            this.lblTotalVolumeNumber.Text = "0,00";
            // 
            // lblTotalVolumeRange
            // 
            this.lblTotalVolumeRange.AutoSize = true;
            this.lblTotalVolumeRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblTotalVolumeRange.Location = new System.Drawing.Point(323, 12);
            this.lblTotalVolumeRange.Name = "lblTotalVolumeRange";
            this.lblTotalVolumeRange.Size = new System.Drawing.Size(19, 13);
            this.lblTotalVolumeRange.TabIndex = 2;
            this.lblTotalVolumeRange.Text = "ml";
            // 
            // pnlPhaseInformation
            // 
            this.pnlPhaseInformation.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(247)))), ((int)(((byte)(247)))), ((int)(((byte)(247)))));
            this.pnlPhaseInformation.Controls.Add(this.pnlColumnWarning);
            this.pnlPhaseInformation.Controls.Add(this.lblPhaseInfo);
            this.pnlPhaseInformation.Location = new System.Drawing.Point(436, 46);
            this.pnlPhaseInformation.Name = "pnlPhaseInformation";
            this.pnlPhaseInformation.Size = new System.Drawing.Size(280, 119);
            this.pnlPhaseInformation.TabIndex = 13;
            // 
            // pnlColumnWarning
            // 
            this.pnlColumnWarning.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(93)))), ((int)(((byte)(93)))), ((int)(((byte)(95)))));
            this.pnlColumnWarning.Controls.Add(this.lblColumnWarning);
            this.pnlColumnWarning.Controls.Add(this.pbxColumnWarning);
            this.pnlColumnWarning.Location = new System.Drawing.Point(16, 16);
            this.pnlColumnWarning.Name = "pnlColumnWarning";
            this.pnlColumnWarning.Size = new System.Drawing.Size(248, 62);
            this.pnlColumnWarning.TabIndex = 0;
            // 
            // lblColumnWarning
            // 
            this.lblColumnWarning.ForeColor = System.Drawing.Color.White;
            this.lblColumnWarning.Location = new System.Drawing.Point(52, 0);
            this.lblColumnWarning.Name = "lblColumnWarning";
            this.lblColumnWarning.Size = new System.Drawing.Size(188, 62);
            this.lblColumnWarning.TabIndex = 0;
            this.lblColumnWarning.Text = "Disconnect the column before running System CIP";
            this.lblColumnWarning.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pbxColumnWarning
            // 
            this.pbxColumnWarning.Image = global::CIPSystemProperty.Properties.Resources._20_Warning_w;
            this.pbxColumnWarning.Location = new System.Drawing.Point(16, 21);
            this.pbxColumnWarning.Name = "pbxColumnWarning";
            this.pbxColumnWarning.Size = new System.Drawing.Size(20, 20);
            this.pbxColumnWarning.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            this.pbxColumnWarning.TabIndex = 1;
            this.pbxColumnWarning.TabStop = false;
            // 
            // lblPhaseInfo
            // 
            this.lblPhaseInfo.AutoSize = true;
            this.lblPhaseInfo.Location = new System.Drawing.Point(16, 86);
            this.lblPhaseInfo.Name = "lblPhaseInfo";
            this.lblPhaseInfo.Size = new System.Drawing.Size(232, 17);
            this.lblPhaseInfo.TabIndex = 1;
            this.lblPhaseInfo.Text = "This phase uses one wash/CIP solution";
            // 
            // picturePhCell
            // 
            this.picturePhCell.Image = global::CIPSystemProperty.Properties.Resources.info;
            this.picturePhCell.InitialImage = null;
            this.picturePhCell.Location = new System.Drawing.Point(72, 258);
            this.picturePhCell.Name = "picturePhCell";
            this.picturePhCell.Size = new System.Drawing.Size(20, 20);
            this.picturePhCell.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            this.picturePhCell.TabIndex = 127;
            this.picturePhCell.TabStop = false;
            this.ttPhCell.SetToolTip(this.picturePhCell, "Make sure to replace the pH electrode with a dummy electrode. Continuous contact " +
        "with 1M NaOH shortens the life length of the pH electrode.");
            this.picturePhCell.Click += new System.EventHandler(this.picturePhCell_Click);
            // 
            // ttPhCell
            // 
            this.ttPhCell.AutoPopDelay = 32000;
            this.ttPhCell.InitialDelay = 500;
            this.ttPhCell.ReshowDelay = 100;
            this.ttPhCell.ToolTipTitle = "pH cell";
            // 
            // chkPhCell
            // 
            this.chkPhCell.AutoSize = true;
            this.chkPhCell.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkPhCell.Location = new System.Drawing.Point(0, 260);
            this.chkPhCell.Name = "chkPhCell";
            this.chkPhCell.Size = new System.Drawing.Size(68, 21);
            this.chkPhCell.TabIndex = 14;
            this.chkPhCell.Text = "pH Cell";
            this.chkPhCell.UseVisualStyleBackColor = true;
            this.chkPhCell.CheckedChanged += new System.EventHandler(this.chkPhCell_CheckedChanged);
            // 
            // pnlSystemSettings
            // 
            this.pnlSystemSettings.Controls.Add(this.chklstInletA);
            this.pnlSystemSettings.Controls.Add(this.pnlHeader);
            this.pnlSystemSettings.Controls.Add(this.chkAllOutlet);
            this.pnlSystemSettings.Controls.Add(this.chklstInletB);
            this.pnlSystemSettings.Controls.Add(this.chkAllColumnPosition);
            this.pnlSystemSettings.Controls.Add(this.chklstSampleInlet);
            this.pnlSystemSettings.Controls.Add(this.chkAllSampleInlet);
            this.pnlSystemSettings.Controls.Add(this.chklstColumnPosition);
            this.pnlSystemSettings.Controls.Add(this.chkAllInletB);
            this.pnlSystemSettings.Controls.Add(this.chklstOutlet);
            this.pnlSystemSettings.Controls.Add(this.chkAllInletA);
            this.pnlSystemSettings.Controls.Add(this.pnlOther);
            this.pnlSystemSettings.Location = new System.Drawing.Point(8, 185);
            this.pnlSystemSettings.Name = "pnlSystemSettings";
            this.pnlSystemSettings.Size = new System.Drawing.Size(708, 317);
            this.pnlSystemSettings.TabIndex = 8;
            // 
            // chklstInletA
            // 
            this.chklstInletA.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.chklstInletA.CheckOnClick = true;
            this.chklstInletA.ColumnWidth = 50;
            this.chklstInletA.FormattingEnabled = true;
            this.chklstInletA.Location = new System.Drawing.Point(3, 33);
            this.chklstInletA.Name = "chklstInletA";
            this.chklstInletA.Size = new System.Drawing.Size(70, 240);
            this.chklstInletA.TabIndex = 1;
            this.chklstInletA.ItemCheck += new System.Windows.Forms.ItemCheckEventHandler(this.chklstInletA_ItemCheck);
            this.chklstInletA.SelectedIndexChanged += new System.EventHandler(this.chklstInletA_SelectedIndexChanged);
            // 
            // pnlHeader
            // 
            this.pnlHeader.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(232)))), ((int)(((byte)(232)))), ((int)(((byte)(232)))));
            this.pnlHeader.Controls.Add(this.pictureColumnPosition);
            this.pnlHeader.Controls.Add(this.lblOutlets);
            this.pnlHeader.Controls.Add(this.lblColumnPosition);
            this.pnlHeader.Controls.Add(this.lblOthers);
            this.pnlHeader.Controls.Add(this.lblSampleInlets);
            this.pnlHeader.Controls.Add(this.lblBInlets);
            this.pnlHeader.Controls.Add(this.lblAInlets);
            this.pnlHeader.Controls.Add(this.pictureInlet);
            this.pnlHeader.Location = new System.Drawing.Point(1, 1);
            this.pnlHeader.Name = "pnlHeader";
            this.pnlHeader.Size = new System.Drawing.Size(706, 27);
            this.pnlHeader.TabIndex = 0;
            // 
            // lblOutlets
            // 
            this.lblOutlets.AutoSize = true;
            this.lblOutlets.Location = new System.Drawing.Point(356, 5);
            this.lblOutlets.Name = "lblOutlets";
            this.lblOutlets.Size = new System.Drawing.Size(49, 17);
            this.lblOutlets.TabIndex = 4;
            this.lblOutlets.Text = "Outlets";
            // 
            // lblColumnPosition
            // 
            this.lblColumnPosition.AutoSize = true;
            this.lblColumnPosition.Location = new System.Drawing.Point(234, 5);
            this.lblColumnPosition.Margin = new System.Windows.Forms.Padding(0);
            this.lblColumnPosition.Name = "lblColumnPosition";
            this.lblColumnPosition.Size = new System.Drawing.Size(102, 17);
            this.lblColumnPosition.TabIndex = 3;
            this.lblColumnPosition.Text = "Column Position";
            // 
            // lblOthers
            // 
            this.lblOthers.AutoSize = true;
            this.lblOthers.Location = new System.Drawing.Point(484, 5);
            this.lblOthers.Name = "lblOthers";
            this.lblOthers.Size = new System.Drawing.Size(47, 17);
            this.lblOthers.TabIndex = 5;
            this.lblOthers.Text = "Others";
            // 
            // lblSampleInlets
            // 
            this.lblSampleInlets.AutoSize = true;
            this.lblSampleInlets.Location = new System.Drawing.Point(149, 5);
            this.lblSampleInlets.Name = "lblSampleInlets";
            this.lblSampleInlets.Size = new System.Drawing.Size(85, 17);
            this.lblSampleInlets.TabIndex = 2;
            this.lblSampleInlets.Text = "Sample Inlets";
            // 
            // lblBInlets
            // 
            this.lblBInlets.AutoSize = true;
            this.lblBInlets.Location = new System.Drawing.Point(76, 5);
            this.lblBInlets.Name = "lblBInlets";
            this.lblBInlets.Size = new System.Drawing.Size(49, 17);
            this.lblBInlets.TabIndex = 1;
            this.lblBInlets.Text = "B inlets";
            // 
            // lblAInlets
            // 
            this.lblAInlets.AutoSize = true;
            this.lblAInlets.Location = new System.Drawing.Point(3, 5);
            this.lblAInlets.Name = "lblAInlets";
            this.lblAInlets.Size = new System.Drawing.Size(50, 17);
            this.lblAInlets.TabIndex = 0;
            this.lblAInlets.Text = "A &inlets";
            // 
            // chkAllOutlet
            // 
            this.chkAllOutlet.AutoSize = true;
            this.chkAllOutlet.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkAllOutlet.Location = new System.Drawing.Point(359, 289);
            this.chkAllOutlet.Name = "chkAllOutlet";
            this.chkAllOutlet.Size = new System.Drawing.Size(40, 21);
            this.chkAllOutlet.TabIndex = 10;
            this.chkAllOutlet.Text = "All";
            this.chkAllOutlet.UseVisualStyleBackColor = true;
            this.chkAllOutlet.CheckedChanged += new System.EventHandler(this.chkAllOutlet_CheckedChanged);
            // 
            // chklstInletB
            // 
            this.chklstInletB.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.chklstInletB.CheckOnClick = true;
            this.chklstInletB.ColumnWidth = 50;
            this.chklstInletB.FormattingEnabled = true;
            this.chklstInletB.Location = new System.Drawing.Point(76, 33);
            this.chklstInletB.Name = "chklstInletB";
            this.chklstInletB.Size = new System.Drawing.Size(70, 240);
            this.chklstInletB.TabIndex = 3;
            this.chklstInletB.ItemCheck += new System.Windows.Forms.ItemCheckEventHandler(this.chklstInletB_ItemCheck);
            this.chklstInletB.SelectedIndexChanged += new System.EventHandler(this.chklstInletB_SelectedIndexChanged);
            // 
            // chkAllColumnPosition
            // 
            this.chkAllColumnPosition.AutoSize = true;
            this.chkAllColumnPosition.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkAllColumnPosition.Location = new System.Drawing.Point(237, 289);
            this.chkAllColumnPosition.Name = "chkAllColumnPosition";
            this.chkAllColumnPosition.Size = new System.Drawing.Size(40, 21);
            this.chkAllColumnPosition.TabIndex = 8;
            this.chkAllColumnPosition.Text = "All";
            this.chkAllColumnPosition.UseVisualStyleBackColor = true;
            this.chkAllColumnPosition.CheckedChanged += new System.EventHandler(this.chkAllColumnPosition_CheckedChanged);
            // 
            // chklstSampleInlet
            // 
            this.chklstSampleInlet.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.chklstSampleInlet.CheckOnClick = true;
            this.chklstSampleInlet.ColumnWidth = 50;
            this.chklstSampleInlet.FormattingEnabled = true;
            this.chklstSampleInlet.Location = new System.Drawing.Point(149, 33);
            this.chklstSampleInlet.Name = "chklstSampleInlet";
            this.chklstSampleInlet.Size = new System.Drawing.Size(80, 240);
            this.chklstSampleInlet.TabIndex = 5;
            this.chklstSampleInlet.ItemCheck += new System.Windows.Forms.ItemCheckEventHandler(this.chklstSampleInlet_ItemCheck);
            this.chklstSampleInlet.SelectedIndexChanged += new System.EventHandler(this.chklstSampleInlet_SelectedIndexChanged);
            // 
            // chkAllSampleInlet
            // 
            this.chkAllSampleInlet.AutoSize = true;
            this.chkAllSampleInlet.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkAllSampleInlet.Location = new System.Drawing.Point(152, 289);
            this.chkAllSampleInlet.Name = "chkAllSampleInlet";
            this.chkAllSampleInlet.Size = new System.Drawing.Size(40, 21);
            this.chkAllSampleInlet.TabIndex = 6;
            this.chkAllSampleInlet.Text = "All";
            this.chkAllSampleInlet.UseVisualStyleBackColor = true;
            this.chkAllSampleInlet.CheckedChanged += new System.EventHandler(this.chkAllSampleInlet_CheckedChanged);
            // 
            // chklstColumnPosition
            // 
            this.chklstColumnPosition.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.chklstColumnPosition.CheckOnClick = true;
            this.chklstColumnPosition.ColumnWidth = 75;
            this.chklstColumnPosition.FormattingEnabled = true;
            this.chklstColumnPosition.Location = new System.Drawing.Point(234, 33);
            this.chklstColumnPosition.Name = "chklstColumnPosition";
            this.chklstColumnPosition.Size = new System.Drawing.Size(98, 240);
            this.chklstColumnPosition.TabIndex = 7;
            this.chklstColumnPosition.ItemCheck += new System.Windows.Forms.ItemCheckEventHandler(this.chklstColumnPosition_ItemCheck);
            this.chklstColumnPosition.SelectedIndexChanged += new System.EventHandler(this.chklstColumnPosition_SelectedIndexChanged);
            // 
            // chkAllInletB
            // 
            this.chkAllInletB.AutoSize = true;
            this.chkAllInletB.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkAllInletB.Location = new System.Drawing.Point(79, 289);
            this.chkAllInletB.Name = "chkAllInletB";
            this.chkAllInletB.Size = new System.Drawing.Size(40, 21);
            this.chkAllInletB.TabIndex = 4;
            this.chkAllInletB.Text = "All";
            this.chkAllInletB.UseVisualStyleBackColor = true;
            this.chkAllInletB.CheckedChanged += new System.EventHandler(this.chkAllInletB_CheckedChanged);
            // 
            // chklstOutlet
            // 
            this.chklstOutlet.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.chklstOutlet.CheckOnClick = true;
            this.chklstOutlet.ColumnWidth = 85;
            this.chklstOutlet.FormattingEnabled = true;
            this.chklstOutlet.IntegralHeight = false;
            this.chklstOutlet.Location = new System.Drawing.Point(356, 33);
            this.chklstOutlet.Name = "chklstOutlet";
            this.chklstOutlet.Size = new System.Drawing.Size(125, 240);
            this.chklstOutlet.TabIndex = 9;
            this.chklstOutlet.ItemCheck += new System.Windows.Forms.ItemCheckEventHandler(this.chklstOutlet_ItemCheck);
            this.chklstOutlet.SelectedIndexChanged += new System.EventHandler(this.chklstOutlet_SelectedIndexChanged);
            // 
            // chkAllInletA
            // 
            this.chkAllInletA.AutoSize = true;
            this.chkAllInletA.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkAllInletA.Location = new System.Drawing.Point(6, 289);
            this.chkAllInletA.Name = "chkAllInletA";
            this.chkAllInletA.Size = new System.Drawing.Size(40, 21);
            this.chkAllInletA.TabIndex = 2;
            this.chkAllInletA.Text = "All";
            this.chkAllInletA.UseVisualStyleBackColor = true;
            this.chkAllInletA.CheckedChanged += new System.EventHandler(this.chkAllInletA_CheckedChanged);
            // 
            // pnlOther
            // 
            this.pnlOther.BackColor = System.Drawing.SystemColors.Window;
            this.pnlOther.Controls.Add(this.chkFractionCollectorSecondary);
            this.pnlOther.Controls.Add(this.pnlInjectionValveSettings);
            this.pnlOther.Controls.Add(this.chkQInlets);
            this.pnlOther.Controls.Add(this.chkFractionCollector);
            this.pnlOther.Controls.Add(this.picturePhCell);
            this.pnlOther.Controls.Add(this.chkSampleLoop);
            this.pnlOther.Controls.Add(this.chkPhCell);
            this.pnlOther.ForeColor = System.Drawing.SystemColors.ControlText;
            this.pnlOther.Location = new System.Drawing.Point(484, 33);
            this.pnlOther.Name = "pnlOther";
            this.pnlOther.Size = new System.Drawing.Size(223, 281);
            this.pnlOther.TabIndex = 11;
            // 
            // chkFractionCollectorSecondary
            // 
            this.chkFractionCollectorSecondary.AutoSize = true;
            this.chkFractionCollectorSecondary.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkFractionCollectorSecondary.Location = new System.Drawing.Point(0, 231);
            this.chkFractionCollectorSecondary.Name = "chkFractionCollectorSecondary";
            this.chkFractionCollectorSecondary.Size = new System.Drawing.Size(139, 21);
            this.chkFractionCollectorSecondary.TabIndex = 4;
            this.chkFractionCollectorSecondary.Text = "Fraction Collector 2";
            this.chkFractionCollectorSecondary.UseVisualStyleBackColor = true;
            this.chkFractionCollectorSecondary.CheckedChanged += new System.EventHandler(this.chkFractionCollectorSecondary_CheckedChanged);
            // 
            // pnlInjectionValveSettings
            // 
            this.pnlInjectionValveSettings.Controls.Add(this.lblInjectionDescription);
            this.pnlInjectionValveSettings.Controls.Add(this.cboNbrOfLoops);
            this.pnlInjectionValveSettings.Controls.Add(this.lblNumberOfLoops);
            this.pnlInjectionValveSettings.Controls.Add(this.lblLoopCleaningVolumeUnit);
            this.pnlInjectionValveSettings.Controls.Add(this.txtVolumeForSampleLoop);
            this.pnlInjectionValveSettings.Controls.Add(this.lblSampleValveVolume);
            this.pnlInjectionValveSettings.Location = new System.Drawing.Point(0, 58);
            this.pnlInjectionValveSettings.Name = "pnlInjectionValveSettings";
            this.pnlInjectionValveSettings.Size = new System.Drawing.Size(223, 136);
            this.pnlInjectionValveSettings.TabIndex = 2;
            // 
            // lblInjectionDescription
            // 
            this.lblInjectionDescription.Location = new System.Drawing.Point(-2, 68);
            this.lblInjectionDescription.Name = "lblInjectionDescription";
            this.lblInjectionDescription.Size = new System.Drawing.Size(219, 68);
            this.lblInjectionDescription.TabIndex = 5;
            this.lblInjectionDescription.Text = "For complete cleaning:\r\n- select a sample inlet\r\n- clean the manual injection por" +
    "t using a syringe";
            // 
            // cboNbrOfLoops
            // 
            this.cboNbrOfLoops.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboNbrOfLoops.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboNbrOfLoops.FormattingEnabled = true;
            this.cboNbrOfLoops.Location = new System.Drawing.Point(141, 34);
            this.cboNbrOfLoops.Name = "cboNbrOfLoops";
            this.cboNbrOfLoops.Size = new System.Drawing.Size(71, 26);
            this.cboNbrOfLoops.TabIndex = 4;
            this.cboNbrOfLoops.SelectedIndexChanged += new System.EventHandler(this.cboNbrOfLoops_SelectedIndexChanged);
            // 
            // lblNumberOfLoops
            // 
            this.lblNumberOfLoops.AutoSize = true;
            this.lblNumberOfLoops.Location = new System.Drawing.Point(-2, 38);
            this.lblNumberOfLoops.Name = "lblNumberOfLoops";
            this.lblNumberOfLoops.Size = new System.Drawing.Size(112, 17);
            this.lblNumberOfLoops.TabIndex = 3;
            this.lblNumberOfLoops.Text = "Number of Loops";
            // 
            // lblLoopCleaningVolumeUnit
            // 
            this.lblLoopCleaningVolumeUnit.AutoSize = true;
            this.lblLoopCleaningVolumeUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblLoopCleaningVolumeUnit.Location = new System.Drawing.Point(197, 7);
            this.lblLoopCleaningVolumeUnit.Name = "lblLoopCleaningVolumeUnit";
            this.lblLoopCleaningVolumeUnit.Size = new System.Drawing.Size(19, 13);
            this.lblLoopCleaningVolumeUnit.TabIndex = 2;
            this.lblLoopCleaningVolumeUnit.Text = "ml";
            // 
            // txtVolumeForSampleLoop
            // 
            this.txtVolumeForSampleLoop.AcceptsReturn = true;
            this.txtVolumeForSampleLoop.AllowedCharacters = "0123456789-+.";
            this.txtVolumeForSampleLoop.AllowNull = true;
            this.txtVolumeForSampleLoop.CausesValidation = false;
            this.txtVolumeForSampleLoop.Decimals = 2;
            this.txtVolumeForSampleLoop.DefaultValue = 1F;
            this.txtVolumeForSampleLoop.DisableAcceptButtonOnEdit = false;
            this.txtVolumeForSampleLoop.FloatValue = 0F;
            this.txtVolumeForSampleLoop.ForceRange = false;
            this.txtVolumeForSampleLoop.InvertAllowedCharacters = false;
            this.txtVolumeForSampleLoop.IsDirty = false;
            this.txtVolumeForSampleLoop.Location = new System.Drawing.Point(141, 0);
            this.txtVolumeForSampleLoop.MaxLength = 32767;
            this.txtVolumeForSampleLoop.MaxValue = 25F;
            this.txtVolumeForSampleLoop.MinLength = 1;
            this.txtVolumeForSampleLoop.MinValue = 0F;
            this.txtVolumeForSampleLoop.Name = "txtVolumeForSampleLoop";
            this.txtVolumeForSampleLoop.Padding = new System.Windows.Forms.Padding(1);
            this.txtVolumeForSampleLoop.ParameterName = "Loop cleaning volume";
            this.txtVolumeForSampleLoop.ReadOnly = false;
            this.txtVolumeForSampleLoop.Size = new System.Drawing.Size(48, 26);
            this.txtVolumeForSampleLoop.SuppressTooltipDisplay = false;
            this.txtVolumeForSampleLoop.TabIndex = 1;
            this.txtVolumeForSampleLoop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtVolumeForSampleLoop.ValidationTooltipText = "Min: 0,0\nMax: 25,0\nDecimals: 2";
            this.txtVolumeForSampleLoop.Value = 0F;
            this.txtVolumeForSampleLoop.Validated += new System.EventHandler(this.txtVolumeForSampleLoop_Validated);
            // 
            // lblSampleValveVolume
            // 
            this.lblSampleValveVolume.AutoSize = true;
            this.lblSampleValveVolume.Location = new System.Drawing.Point(-2, 4);
            this.lblSampleValveVolume.Name = "lblSampleValveVolume";
            this.lblSampleValveVolume.Size = new System.Drawing.Size(136, 17);
            this.lblSampleValveVolume.TabIndex = 0;
            this.lblSampleValveVolume.Text = "Loop cleaning volume";
            // 
            // chkQInlets
            // 
            this.chkQInlets.AutoSize = true;
            this.chkQInlets.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkQInlets.Location = new System.Drawing.Point(0, 0);
            this.chkQInlets.Name = "chkQInlets";
            this.chkQInlets.Size = new System.Drawing.Size(192, 21);
            this.chkQInlets.TabIndex = 0;
            this.chkQInlets.Text = "Q inlets (1-4), 15 ml per inlet";
            this.chkQInlets.UseVisualStyleBackColor = true;
            this.chkQInlets.CheckedChanged += new System.EventHandler(this.chkQInlets_CheckedChanged);
            // 
            // chkFractionCollector
            // 
            this.chkFractionCollector.AutoSize = true;
            this.chkFractionCollector.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkFractionCollector.Location = new System.Drawing.Point(0, 202);
            this.chkFractionCollector.Name = "chkFractionCollector";
            this.chkFractionCollector.Size = new System.Drawing.Size(204, 21);
            this.chkFractionCollector.TabIndex = 3;
            this.chkFractionCollector.Text = "Fraction Collector Accumulator";
            this.chkFractionCollector.UseVisualStyleBackColor = true;
            this.chkFractionCollector.CheckedChanged += new System.EventHandler(this.chkFractionCollector_CheckedChanged);
            // 
            // chkSampleLoop
            // 
            this.chkSampleLoop.AutoSize = true;
            this.chkSampleLoop.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkSampleLoop.Location = new System.Drawing.Point(0, 29);
            this.chkSampleLoop.Name = "chkSampleLoop";
            this.chkSampleLoop.Size = new System.Drawing.Size(223, 21);
            this.chkSampleLoop.TabIndex = 1;
            this.chkSampleLoop.Text = "Injection Valve with Capillary Loop";
            this.chkSampleLoop.UseVisualStyleBackColor = true;
            this.chkSampleLoop.CheckedChanged += new System.EventHandler(this.chkSampleLoop_CheckedChanged);
            // 
            // chkPauseManually
            // 
            this.chkPauseManually.AutoSize = true;
            this.chkPauseManually.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkPauseManually.Location = new System.Drawing.Point(8, 80);
            this.chkPauseManually.Name = "chkPauseManually";
            this.chkPauseManually.Size = new System.Drawing.Size(358, 21);
            this.chkPauseManually.TabIndex = 2;
            this.chkPauseManually.Text = "Pause to manually move all inlets to the selected solution";
            this.chkPauseManually.UseVisualStyleBackColor = true;
            this.chkPauseManually.CheckedChanged += new System.EventHandler(this.chkPauseManually_CheckedChanged);
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(6, 566);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(100, 17);
            this.label4.TabIndex = 10;
            this.label4.Text = "Incubation Time";
            // 
            // lblVolumeUnit
            // 
            this.lblVolumeUnit.AutoSize = true;
            this.lblVolumeUnit.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblVolumeUnit.Location = new System.Drawing.Point(202, 150);
            this.lblVolumeUnit.Name = "lblVolumeUnit";
            this.lblVolumeUnit.Size = new System.Drawing.Size(19, 13);
            this.lblVolumeUnit.TabIndex = 6;
            this.lblVolumeUnit.Text = "ml";
            // 
            // lblPauseFor
            // 
            this.lblPauseFor.AutoSize = true;
            this.lblPauseFor.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblPauseFor.Location = new System.Drawing.Point(178, 569);
            this.lblPauseFor.Name = "lblPauseFor";
            this.lblPauseFor.Size = new System.Drawing.Size(26, 13);
            this.lblPauseFor.TabIndex = 12;
            this.lblPauseFor.Text = "min";
            // 
            // txtPauseFor
            // 
            this.txtPauseFor.AcceptsReturn = true;
            this.txtPauseFor.AllowedCharacters = "0123456789-+.";
            this.txtPauseFor.AllowNull = true;
            this.txtPauseFor.CausesValidation = false;
            this.txtPauseFor.Decimals = 2;
            this.txtPauseFor.DefaultValue = 1F;
            this.txtPauseFor.DisableAcceptButtonOnEdit = false;
            this.txtPauseFor.FloatValue = 0F;
            this.txtPauseFor.ForceRange = false;
            this.txtPauseFor.InvertAllowedCharacters = false;
            this.txtPauseFor.IsDirty = false;
            this.txtPauseFor.Location = new System.Drawing.Point(114, 562);
            this.txtPauseFor.MaxLength = 32767;
            this.txtPauseFor.MaxValue = 25F;
            this.txtPauseFor.MinLength = 1;
            this.txtPauseFor.MinValue = 0F;
            this.txtPauseFor.Name = "txtPauseFor";
            this.txtPauseFor.Padding = new System.Windows.Forms.Padding(1);
            this.txtPauseFor.ParameterName = "Incubation time";
            this.txtPauseFor.ReadOnly = false;
            this.txtPauseFor.Size = new System.Drawing.Size(60, 26);
            this.txtPauseFor.SuppressTooltipDisplay = false;
            this.txtPauseFor.TabIndex = 11;
            this.txtPauseFor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtPauseFor.ValidationTooltipText = "Min: 0,0\nMax: 25,0\nDecimals: 2";
            this.txtPauseFor.Value = 0F;
            this.txtPauseFor.Validated += new System.EventHandler(this.txtPauseFor_Validated);
            // 
            // txtComment
            // 
            this.txtComment.AcceptsReturn = false;
            this.txtComment.Location = new System.Drawing.Point(138, 46);
            this.txtComment.MaxLength = 500;
            this.txtComment.Name = "txtComment";
            this.txtComment.Padding = new System.Windows.Forms.Padding(1);
            this.txtComment.ReadOnly = false;
            this.txtComment.Size = new System.Drawing.Size(282, 26);
            this.txtComment.TabIndex = 1;
            this.txtComment.TextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            this.txtComment.Validated += new System.EventHandler(this.txtComment_Validated);
            // 
            // lblComment
            // 
            this.lblComment.AutoSize = true;
            this.lblComment.Location = new System.Drawing.Point(6, 50);
            this.lblComment.Name = "lblComment";
            this.lblComment.Size = new System.Drawing.Size(88, 17);
            this.lblComment.TabIndex = 0;
            this.lblComment.Text = "Solution Note";
            // 
            // lblVolumeRange
            // 
            this.lblVolumeRange.AutoSize = true;
            this.lblVolumeRange.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.Tiny;
            this.lblVolumeRange.Location = new System.Drawing.Point(250, 150);
            this.lblVolumeRange.Name = "lblVolumeRange";
            this.lblVolumeRange.Size = new System.Drawing.Size(27, 13);
            this.lblVolumeRange.TabIndex = 7;
            this.lblVolumeRange.Text = "(x-x)";
            this.lblVolumeRange.Visible = false;
            // 
            // txtVolume
            // 
            this.txtVolume.AcceptsReturn = true;
            this.txtVolume.AllowedCharacters = "0123456789-+.";
            this.txtVolume.AllowNull = true;
            this.txtVolume.CausesValidation = false;
            this.txtVolume.Decimals = 2;
            this.txtVolume.DefaultValue = 1F;
            this.txtVolume.DisableAcceptButtonOnEdit = false;
            this.txtVolume.FloatValue = 0F;
            this.txtVolume.ForceRange = false;
            this.txtVolume.InvertAllowedCharacters = false;
            this.txtVolume.IsDirty = false;
            this.txtVolume.Location = new System.Drawing.Point(138, 143);
            this.txtVolume.MaxLength = 32767;
            this.txtVolume.MaxValue = 25F;
            this.txtVolume.MinLength = 1;
            this.txtVolume.MinValue = 0F;
            this.txtVolume.Name = "txtVolume";
            this.txtVolume.Padding = new System.Windows.Forms.Padding(1);
            this.txtVolume.ParameterName = "Volume per inlet";
            this.txtVolume.ReadOnly = false;
            this.txtVolume.Size = new System.Drawing.Size(60, 26);
            this.txtVolume.SuppressTooltipDisplay = false;
            this.txtVolume.TabIndex = 5;
            this.txtVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtVolume.ValidationTooltipText = "Min: 0,0\nMax: 25,0\nDecimals: 2";
            this.txtVolume.Value = 0F;
            this.txtVolume.Validated += new System.EventHandler(this.txtVolume_Validated);
            // 
            // lblVolume
            // 
            this.lblVolume.AutoSize = true;
            this.lblVolume.Location = new System.Drawing.Point(6, 147);
            this.lblVolume.Name = "lblVolume";
            this.lblVolume.Size = new System.Drawing.Size(125, 17);
            this.lblVolume.TabIndex = 4;
            this.lblVolume.Text = "Volume per Position";
            // 
            // checkBox1
            // 
            this.checkBox1.AutoSize = true;
            this.checkBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.checkBox1.Location = new System.Drawing.Point(3, 5);
            this.checkBox1.Name = "checkBox1";
            this.checkBox1.Size = new System.Drawing.Size(18, 19);
            this.checkBox1.TabIndex = 94;
            this.checkBox1.Text = "pH valve";
            this.checkBox1.UseVisualStyleBackColor = true;
            // 
            // chkQI
            // 
            this.chkQI.AutoSize = true;
            this.chkQI.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkQI.Location = new System.Drawing.Point(3, 5);
            this.chkQI.Name = "chkQI";
            this.chkQI.Size = new System.Drawing.Size(18, 19);
            this.chkQI.TabIndex = 94;
            this.chkQI.Text = "pH valve";
            this.chkQI.UseVisualStyleBackColor = true;
            // 
            // checkBox2
            // 
            this.checkBox2.AutoSize = true;
            this.checkBox2.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.checkBox2.Location = new System.Drawing.Point(81, 259);
            this.checkBox2.Name = "checkBox2";
            this.checkBox2.Size = new System.Drawing.Size(18, 19);
            this.checkBox2.TabIndex = 118;
            this.checkBox2.Text = "All";
            this.checkBox2.UseVisualStyleBackColor = true;
            // 
            // chkA
            // 
            this.chkA.AutoSize = true;
            this.chkA.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkA.Location = new System.Drawing.Point(81, 259);
            this.chkA.Name = "chkA";
            this.chkA.Size = new System.Drawing.Size(18, 19);
            this.chkA.TabIndex = 118;
            this.chkA.Text = "All";
            this.chkA.UseVisualStyleBackColor = true;
            // 
            // checkBox3
            // 
            this.checkBox3.AutoSize = true;
            this.checkBox3.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.checkBox3.Location = new System.Drawing.Point(160, 253);
            this.checkBox3.Name = "checkBox3";
            this.checkBox3.Size = new System.Drawing.Size(18, 19);
            this.checkBox3.TabIndex = 119;
            this.checkBox3.Text = "All";
            this.checkBox3.UseVisualStyleBackColor = true;
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(189, 547);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(28, 13);
            this.label6.TabIndex = 120;
            this.label6.Text = "0,00";
            // 
            // CIPSystemPropertyControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.pnlPhaseInformation);
            this.Controls.Add(this.pnlSystemSettings);
            this.Controls.Add(this.pnlSolutionVolume);
            this.Controls.Add(this.chkPauseManually);
            this.Controls.Add(this.label4);
            this.Controls.Add(this.lblVolumeUnit);
            this.Controls.Add(this.lblPauseFor);
            this.Controls.Add(this.txtPauseFor);
            this.Controls.Add(this.txtComment);
            this.Controls.Add(this.lblComment);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.lblVolumeRange);
            this.Controls.Add(this.txtVolume);
            this.Controls.Add(this.lblVolume);
            this.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            this.Name = "CIPSystemPropertyControl";
            this.Size = new System.Drawing.Size(754, 684);
            this.Controls.SetChildIndex(this.lblVolume, 0);
            this.Controls.SetChildIndex(this.txtVolume, 0);
            this.Controls.SetChildIndex(this.lblVolumeRange, 0);
            this.Controls.SetChildIndex(this.panel1, 0);
            this.Controls.SetChildIndex(this.lblComment, 0);
            this.Controls.SetChildIndex(this.txtComment, 0);
            this.Controls.SetChildIndex(this.txtPauseFor, 0);
            this.Controls.SetChildIndex(this.lblPauseFor, 0);
            this.Controls.SetChildIndex(this.lblVolumeUnit, 0);
            this.Controls.SetChildIndex(this.label4, 0);
            this.Controls.SetChildIndex(this.chkPauseManually, 0);
            this.Controls.SetChildIndex(this.pnlSolutionVolume, 0);
            this.Controls.SetChildIndex(this.pnlSystemSettings, 0);
            this.Controls.SetChildIndex(this.pnlPhaseInformation, 0);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pic)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureColumnPosition)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureInlet)).EndInit();
            this.pnlSolutionVolume.ResumeLayout(false);
            this.pnlSolutionVolume.PerformLayout();
            this.pnlPhaseInformation.ResumeLayout(false);
            this.pnlPhaseInformation.PerformLayout();
            this.pnlColumnWarning.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pbxColumnWarning)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.picturePhCell)).EndInit();
            this.pnlSystemSettings.ResumeLayout(false);
            this.pnlSystemSettings.PerformLayout();
            this.pnlHeader.ResumeLayout(false);
            this.pnlHeader.PerformLayout();
            this.pnlOther.ResumeLayout(false);
            this.pnlOther.PerformLayout();
            this.pnlInjectionValveSettings.ResumeLayout(false);
            this.pnlInjectionValveSettings.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        /// <summary>
        /// Container that owns the tooltips; it is disposed in Dispose.
        /// </summary>
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Item texts come from the strategy's Inlet A positions. The checked texts, indeterminate
        /// ones included, are what gets saved.
        /// </summary>
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckedListBox chklstInletA;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckedListBox chklstInletB;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckedListBox chklstSampleInlet;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckedListBox chklstOutlet;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkFractionCollector;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblFlowRateRange;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblFlowRateUnit;
        /// <summary>
        /// Its designer range is replaced at runtime by the system flow range, and the constructor
        /// switches ForceRange on.
        /// </summary>
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox txtFlowRate;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblFlowRate;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckedListBox chklstColumnPosition;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkSampleLoop;
        private System.Windows.Forms.Panel panel1;
        /// <summary>
        /// Its range comes from the Time parameter of the Pause instruction at runtime.
        /// </summary>
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox txtPauseFor;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblPauseFor;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraTextBox txtComment;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblComment;
        /// <summary>
        /// Volume per position, multiplied by the largest selected position count in the estimate.
        /// </summary>
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox txtVolume;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblVolume;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblVolumeUnit;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblVolumeRange;
        private System.Windows.Forms.Panel pnlOther;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblTotalVolume;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblTotalVolumeRange;
        private System.Windows.Forms.TextBox textBox1;
        private System.Windows.Forms.TextBox textBox2;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel label4;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkPauseManually;
        /// <summary>
        /// Its caption is replaced at runtime with the Q inlet volume for the system size.
        /// </summary>
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkQInlets;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox checkBox1;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkQI;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkAllInletB;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkAllInletA;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox checkBox2;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkAllSampleInlet;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkA;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkAllOutlet;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkAllColumnPosition;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox checkBox3;
        /// <summary>
        /// Shows the estimate. It is AutoSize, and its width sets where the ml label goes.
        /// </summary>
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblTotalVolumeNumber;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel label6;
        /// <summary>
        /// Loop cleaning volume, added once per loop when a loop valve is present and once
        /// otherwise.
        /// </summary>
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox txtVolumeForSampleLoop;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblSampleValveVolume;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblLoopCleaningVolumeUnit;
        /// <summary>
        /// Enabled only while the sample loop box is checked.
        /// </summary>
        private System.Windows.Forms.Panel pnlInjectionValveSettings;
        private System.Windows.Forms.PictureBox pictureColumnPosition;
        private System.Windows.Forms.PictureBox pictureBox1;
        private System.Windows.Forms.PictureBox pic;
        private System.Windows.Forms.ToolTip ttColumnPosition;
        private System.Windows.Forms.PictureBox pictureInlet;
        private System.Windows.Forms.ToolTip ttInlets;
        private System.Windows.Forms.PictureBox pictureBox2;
        /// <summary>
        /// Its designer text is replaced in Init.
        /// </summary>
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblInjectionDescription;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblAInlets;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblOthers;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblBInlets;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblSampleInlets;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblOutlets;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblColumnPosition;
        /// <summary>
        /// Holds the texts 1 to 5, which the volume sum compares as strings.
        /// </summary>
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox cboNbrOfLoops;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblNumberOfLoops;
        /// <summary>
        /// Enabled only when the handler reports a secondary fraction collector.
        /// </summary>
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkFractionCollectorSecondary;
        private System.Windows.Forms.Panel pnlSolutionVolume;
        private System.Windows.Forms.Panel pnlHeader;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraBorderPanel pnlSystemSettings;
        private System.Windows.Forms.Panel pnlPhaseInformation;
        private System.Windows.Forms.Panel pnlColumnWarning;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblColumnWarning;
        private System.Windows.Forms.PictureBox pbxColumnWarning;
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel lblPhaseInfo;
        /// <summary>
        /// Saved with the settings but not part of the volume estimate.
        /// </summary>
        private CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox chkPhCell;
        private System.Windows.Forms.PictureBox picturePhCell;
        private System.Windows.Forms.ToolTip ttPhCell;
        #endregion
        #endregion

    }
}

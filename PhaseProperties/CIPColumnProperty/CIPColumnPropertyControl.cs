/*
 * Edits the ordered list of column cleaning (CIP) or column preparation steps of a method phase in
 * a grid. Each row holds inlets, %B, gradient and fill flags, step length, flow rate, flow
 * direction, outlet, incubation time and a note. Init fills the combo lists and numeric limits
 * from the phase API, and InitSettings loads the stored CIPColumnPropertyData and keeps a clone of
 * the first load. UpdateControlProperties copies the data into the grid and UpdateDataProperties
 * copies the grid back. Single cell edits write matching per-step method variables through the
 * handler, while IgnoreEvents is raised during bulk grid fills so those writes happen only for
 * user edits. When the method settings switch between linear and volumetric flow or change the
 * length unit, the stored values are converted and the grid is rebuilt.
 */
using System;
using System.Reflection;
using System.Windows.Forms;
using CydaTra.UNICORN.API;
using CydaTra.UNICORN.API.GUI.InputControls;
using CydaTra.UNICORN.API.PhaseAPI;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using static CydaTra.UNICORN.API.PhaseAPI.PhasePropertyControl;

namespace CydaTra.UNICORN.HIC.PhaseProperties.CIPColumnProperty
{
    public partial class CIPColumnPropertyControl : PhasePropertyControl, ICIPColumnPropertyControl
    {
        #region Private Constants

        /// <summary>
        /// Grid column positions. Each must equal the column's place in the designer's
        /// Columns.AddRange list, because every cell access in this class uses these numbers rather
        /// than column names.
        /// </summary>
        private const int ColumnIndexRowNumber = 0;
        private const int ColumnIndexSolutionNote = 1;
        private const int ColumnIndexInletA = 2;
        private const int ColumnIndexInletB = 3;
        private const int ColumnIndexPercentB = 4;
        private const int ColumnIndexLinearGradient = 5;
        private const int ColumnIndexFillSystem = 6;
        private const int ColumnIndexVolume = 7;
        private const int ColumnIndexFlowRate = 8;
        private const int ColumnIndexFlowDirection = 9;
        private const int ColumnIndexOutlet = 10;
        private const int ColumnIndexIncubationTime = 11;

        #endregion

        #region Constructor

        /// <summary>
        /// The base class receives a new handler. After InitializeComponent builds the grid, the
        /// handler is pointed back at this control. SetUserInterfaceProperties runs last so its
        /// fonts and colors replace those set by the designer.
        /// </summary>
        public CIPColumnPropertyControl() : base(new CIPColumnPropertyControlHandler())
        {
            InitializeComponent();
            Handler.PropertyControl = this;
            SetUserInterfaceProperties();
        }

        /// <summary>
        /// Set colors for various UIComponents
        /// </summary>
        private void SetUserInterfaceProperties()
        {
            Font = MimeraFontDefinitions.NormalFont;
            TitleFont = MimeraFontDefinitions.TitleFont;
            SubtitleFont = MimeraFontDefinitions.TinyFont;
            BackColor = MimeraColorDefinitions.ControlBackColor;
            ForeColor = MimeraColorDefinitions.ControlForeColor;
            // The border panel hosts the grid and is later resized by AdjustTableWidth, so it
            // shares the control's color scheme here.
            pnlDataGridView.BorderColor = MimeraColorDefinitions.DarkBorderColor;
        }

        #endregion

        #region Private Properties

        /// <summary>
        /// A short hand to get hold of the phase properties.
        /// </summary>
        private CIPColumnPropertyData PropertyData => Settings as CIPColumnPropertyData;

        /// <summary>
        /// Snapshot of the phase API's BufferProStatus taken in Init.
        /// UpdateGUIWithNewMethodInformation compares the current status against it to notice a
        /// change and redefine the phase.
        /// </summary>
        private bool mIsBufferPrep;

        /// <summary>
        /// Short hand to get pointer to the handler in this class
        /// </summary>
        private CIPColumnPropertyControlHandler CIPColumnHandler => Handler as CIPColumnPropertyControlHandler;

        /// <summary>
        /// True from Init until the first UpdateControlProperties has pulled the flow and length
        /// units from the method settings phase. That call clears it, so the unit sync runs once
        /// per Init.
        /// </summary>
        private bool mNotYetUpdatedWithMethodSettingsUnits;

        /// <summary>
        /// Clone of the first settings loaded by InitSettings; later loads do not replace it.
        /// AdjustFlowRatesAfterConversion and UpdateAfterConversion compare against it to recover
        /// and report the values from before any conversion.
        /// </summary>
        private CIPColumnPropertyData originalSettings;

        #endregion

        #region PhasePropertyControl overrides

        /// <summary>
        /// Order matters here. The unit flag is reset first so the next UpdateControlProperties
        /// syncs units. InitPropertiesWithStrategyInformation then fills the combo lists and
        /// numeric limits, which UpdateControlProperties relies on for its fallbacks and range
        /// checks.
        /// </summary>
        protected override void Init(IUNICORNPhaseAPI callBack)
        {
            mNotYetUpdatedWithMethodSettingsUnits = true;
            CIPColumnHandler.IncludedComponents();
            mIsBufferPrep = Handler.PhaseAPI.BufferProStatus;
            InitPropertiesWithStrategyInformation();
            InitGrid();
        }

        /// <summary>
        /// Fixes row heights and locks the widths of most columns. The volume and solution note
        /// columns are not locked here.
        /// </summary>
        private void InitGrid()
        {
            dgvCipSteps.AllowUserToResizeRows = false; 
            dgvCipSteps.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None;
            dgvColumnIndex.ReadOnly = true;
            dgvColumnIndex.SortMode = DataGridViewColumnSortMode.NotSortable;
            dgvColumnSolutionNote.SortMode = DataGridViewColumnSortMode.NotSortable;
            dgvColumnIndex.Resizable = DataGridViewTriState.False;
            dgvColumnInletA.Resizable = DataGridViewTriState.False;
            dgvColumnInletB.Resizable = DataGridViewTriState.False;
            dgvColumnPercentB.Resizable = DataGridViewTriState.False;
            dgvColumnLinearGradient.Resizable = DataGridViewTriState.False;
            dgvColumnFillSystem.Resizable = DataGridViewTriState.False;
            dgvColumnFlowRate.Resizable = DataGridViewTriState.False;
            dgvColumnFlowDirection.Resizable = DataGridViewTriState.False;
            dgvColumnOutlet.Resizable = DataGridViewTriState.False;
            dgvColumnIncubationTime.Resizable = DataGridViewTriState.False;
        }

        /// <summary>
        /// A null document leaves the current Settings unchanged, and a document that fails to load
        /// throws APIArgumentException. Only the first successful load is cloned into
        /// originalSettings.
        /// </summary>
        protected override void InitSettings(PhasePropertyXmlDocument phaseProperties)
        {
            if (phaseProperties != null)
            {
                Settings = SerializationUtilities.LoadSettings(phaseProperties, Assembly.GetExecutingAssembly());

                if (Settings == null)
                {
                    throw new APIArgumentException();
                }

                if (originalSettings == null)
                {
                    originalSettings = (CIPColumnPropertyData)Settings.Clone();
                }
            }
        }

        /// <summary>
        /// Used by the base class when there are no stored settings. The new object starts with an
        /// empty step list until the grid is copied back.
        /// </summary>
        protected override PhasePropertyControlSettings CreateDefaultSettings() => new CIPColumnPropertyData();

        /// <summary>
        /// Serializes PropertyData, so grid edits reach the exported XML only after
        /// UpdateDataProperties has copied them back.
        /// </summary>
        protected override PhasePropertyXmlDocument ExportPhaseProperties() => SerializationUtilities.SaveSettings(PropertyData);

        /// <summary>
        /// Rebuilds the grid from PropertyData. The current cell is remembered before the rows are
        /// cleared and is put back at the end if that row and column still exist, so a refresh does
        /// not move the user's position. Any exception goes to the handler and leaves the grid
        /// filled only as far as the refresh got.
        /// </summary>
        protected override void UpdateControlProperties()
        {
            try
            {
                var haveSetSomeDefaultValues = false;
                var selectedRow = -1;
                var selectedColumn = -1;

                if (dgvCipSteps.CurrentCell != null)
                {
                    selectedRow = dgvCipSteps.CurrentCell.RowIndex;
                    selectedColumn = dgvCipSteps.CurrentCell.ColumnIndex;
                }

                //Clear the datagridview
                dgvCipSteps.Rows.Clear();

                // PropertyData records whether its flow rates are linear. When that differs from
                // the control's current mode, every stored flow rate is converted in place and the
                // flag is updated, so the loop below always shows values in the current mode.
                if (PropertyData.PropertyDataUsesLinearFlowRate != UseLinearFlow)
                {
                    // Update phase properties to meet GUI with new linear flow/ column flow
                    for (var row = 0; row < PropertyData.CIPColumnSteps.Count; row++)
                    {
                        if (PropertyData.PropertyDataUsesLinearFlowRate)
                        {
                            // phase properties has the linear flow
                            PropertyData.CIPColumnSteps[row].flowRate = Handler.PhaseAPI.GetFlowFromLinearFlow(PropertyData.CIPColumnSteps[row].flowRate);
                        }
                        else
                        {
                            // phase properties has flow
                            PropertyData.CIPColumnSteps[row].flowRate = Handler.PhaseAPI.GetLinearFlow(PropertyData.CIPColumnSteps[row].flowRate);
                        }
                    }

                    PropertyData.PropertyDataUsesLinearFlowRate = UseLinearFlow;
                }

                // The prior IgnoreEvents value is saved and restored afterwards, rather than set
                // to false, so a caller that already suppresses events keeps doing so. While the
                // flag is set, CellValueChanged does not push each filled value into method
                // variables.
                var ignoreEvents = IgnoreEvents;
                IgnoreEvents = true;

                for (var i = 0; i < PropertyData.CIPColumnSteps.Count; i++)
                {
                    var row = dgvCipSteps.Rows.Add();

                    // The row number column is 1-based: grid row 0 shows "1".
                    dgvCipSteps[ColumnIndexRowNumber, row].Value = (row + 1).ToString();

                    // Range checks are inclusive. An out-of-range flow rate first takes the value
                    // of the step's method variable, if that gives readable text, and is otherwise
                    // clamped. For example, with a 0-600 range, a stored 700 with no variable
                    // becomes 600. A value below the minimum becomes the minimum and is formatted
                    // with valueWithinRange false.
                    if (PropertyData.CIPColumnSteps[i].flowRate <= dgvColumnFlowRate.MaxValue && PropertyData.CIPColumnSteps[i].flowRate >= dgvColumnFlowRate.MinValue)
                    {
                        dgvCipSteps[ColumnIndexFlowRate, row].Value = PropertyData.CIPColumnSteps[i].flowRate;
                    }
                    else
                    {
                        // Step numbers passed to the handler are 1-based, hence i + 1. The
                        // readable text is parsed with Convert.ToSingle, which uses the current
                        // culture.
                        var readableValue = CIPColumnHandler.GetMethodParameterReadableValue("Flow rate for column maintenance step", i + 1, true);

                        float validValue;
                        var valueWithinRange = true;

                        if (!string.IsNullOrEmpty(readableValue))
                        {
                            //Get value out of previously defined variable.
                            validValue = Convert.ToSingle(readableValue);
                        }
                        else if (PropertyData.CIPColumnSteps[i].flowRate > dgvColumnFlowRate.MaxValue)
                        {
                            validValue = dgvColumnFlowRate.MaxValue;
                        }
                        else
                        {
                            validValue = dgvColumnFlowRate.MinValue;
                            valueWithinRange = false;
                        }

                        dgvCipSteps[ColumnIndexFlowRate, row].Value = DecimalNumberInputBox<float>.FormatValue(validValue, dgvColumnFlowRate.Decimals, valueWithinRange);
                        // Any replacement sets this flag, including one taken from the method
                        // variable, and the flag triggers the message shown after the grid is
                        // filled.
                        haveSetSomeDefaultValues = true;
                    }

                    // A combo cell keeps the stored text only if it is non-empty and present in
                    // the column's item list; otherwise the first item is used. If the list is
                    // empty, reading Items[0] throws and the refresh ends in the catch below. The
                    // inlet and outlet columns follow the same rule.
                    if (!string.IsNullOrEmpty(PropertyData.CIPColumnSteps[i].flowDirection) && ((DataGridViewComboBoxCell)dgvCipSteps[ColumnIndexFlowDirection, row]).Items.IndexOf(PropertyData.CIPColumnSteps[i].flowDirection) >= 0)
                    {
                        dgvCipSteps[ColumnIndexFlowDirection, row].Value = PropertyData.CIPColumnSteps[i].flowDirection;
                    }
                    else
                    {
                        dgvCipSteps[ColumnIndexFlowDirection, row].Value = ((DataGridViewComboBoxCell)dgvCipSteps[ColumnIndexFlowDirection, row]).Items[0].ToString();
                    }

                    // Volume, %B and incubation time are clamped to their column limits without
                    // consulting method variables. A value above the maximum becomes MaxValue, and
                    // one below the minimum becomes MinValue.
                    if (PropertyData.CIPColumnSteps[i].volume <= dgvColumnVolume.MaxValue && PropertyData.CIPColumnSteps[i].volume >= dgvColumnVolume.MinValue)
                    {
                        dgvCipSteps[ColumnIndexVolume, row].Value = PropertyData.CIPColumnSteps[i].volume;
                    }
                    else
                    {
                        if (PropertyData.CIPColumnSteps[i].volume > dgvColumnVolume.MaxValue)
                        {
                            dgvCipSteps[ColumnIndexVolume, row].Value = dgvColumnVolume.MaxValue;
                        }
                        else
                        {
                            dgvCipSteps[ColumnIndexVolume, row].Value = dgvColumnVolume.MinValue;
                        }

                        haveSetSomeDefaultValues = true;
                    }

                    if (!string.IsNullOrEmpty(PropertyData.CIPColumnSteps[i].inletA) && ((DataGridViewComboBoxCell)dgvCipSteps[ColumnIndexInletA, row]).Items.IndexOf(PropertyData.CIPColumnSteps[i].inletA) >= 0)
                    {
                        dgvCipSteps[ColumnIndexInletA, row].Value = PropertyData.CIPColumnSteps[i].inletA;
                    }
                    else
                    {
                        dgvCipSteps[ColumnIndexInletA, row].Value = ((DataGridViewComboBoxCell)dgvCipSteps[ColumnIndexInletA, row]).Items[0].ToString();
                    }

                    if (!string.IsNullOrEmpty(PropertyData.CIPColumnSteps[i].inletB) && ((DataGridViewComboBoxCell)dgvCipSteps[ColumnIndexInletB, row]).Items.IndexOf(PropertyData.CIPColumnSteps[i].inletB) >= 0)
                    {
                        dgvCipSteps[ColumnIndexInletB, row].Value = PropertyData.CIPColumnSteps[i].inletB;
                    }
                    else
                    {
                        dgvCipSteps[ColumnIndexInletB, row].Value = ((DataGridViewComboBoxCell)dgvCipSteps[ColumnIndexInletB, row]).Items[0].ToString();
                    }

                    if (PropertyData.CIPColumnSteps[i].percB <= dgvColumnPercentB.MaxValue && PropertyData.CIPColumnSteps[i].percB >= dgvColumnPercentB.MinValue)
                    {
                        dgvCipSteps[ColumnIndexPercentB, row].Value = PropertyData.CIPColumnSteps[i].percB;
                    }
                    else
                    {
                        if (PropertyData.CIPColumnSteps[i].percB > dgvColumnPercentB.MaxValue)
                        {
                            dgvCipSteps[ColumnIndexPercentB, row].Value = dgvColumnPercentB.MaxValue;
                        }
                        else
                        {
                            dgvCipSteps[ColumnIndexPercentB, row].Value = dgvColumnPercentB.MinValue;
                        }
                        haveSetSomeDefaultValues = true;
                    }

                    // The gradient and fill flags are copied without any check.
                    dgvCipSteps[ColumnIndexLinearGradient, row].Value = PropertyData.CIPColumnSteps[i].gradient;

                    dgvCipSteps[ColumnIndexFillSystem, row].Value = PropertyData.CIPColumnSteps[i].fillSystem;

                    if (PropertyData.CIPColumnSteps[i].pause <= dgvColumnIncubationTime.MaxValue && PropertyData.CIPColumnSteps[i].pause >= dgvColumnIncubationTime.MinValue)
                    {
                        dgvCipSteps[ColumnIndexIncubationTime, row].Value = PropertyData.CIPColumnSteps[i].pause;
                    }
                    else
                    {
                        if (PropertyData.CIPColumnSteps[i].pause > dgvColumnIncubationTime.MaxValue)
                        {
                            dgvCipSteps[ColumnIndexIncubationTime, row].Value = dgvColumnIncubationTime.MaxValue;
                        }
                        else
                        {
                            dgvCipSteps[ColumnIndexIncubationTime, row].Value = dgvColumnIncubationTime.MinValue;
                        }

                        haveSetSomeDefaultValues = true;
                    }

                    if (!string.IsNullOrEmpty(PropertyData.CIPColumnSteps[i].outlet) && ((DataGridViewComboBoxCell)dgvCipSteps[ColumnIndexOutlet, row]).Items.IndexOf(PropertyData.CIPColumnSteps[i].outlet) >= 0)
                    {
                        dgvCipSteps[ColumnIndexOutlet, row].Value = PropertyData.CIPColumnSteps[i].outlet;
                    }
                    else
                    {
                        dgvCipSteps[ColumnIndexOutlet, row].Value = ((DataGridViewComboBoxCell)dgvCipSteps[ColumnIndexOutlet, row]).Items[0].ToString();
                    }

                    dgvCipSteps[ColumnIndexSolutionNote, row].Value = PropertyData.CIPColumnSteps[i].comment;
                } // for 

                // Removes the highlight left by adding rows. The remembered current cell is
                // restored at the end.
                dgvCipSteps.ClearSelection();

                IgnoreEvents = ignoreEvents;

                //Steps specific for Whole Buffer preparation
                chkIsPrepare.Checked = PropertyData.IsPrepare;
                // This is called directly so the note header and the suggested-steps button match
                // IsPrepare even when setting Checked does not change the value and so raises no
                // event.
                SetCIPorPreparationSettings();

                if (haveSetSomeDefaultValues)
                {
                    MessageBox.Show($"The phase {Title} had one or more parameter values that were higher than the maximum allowed value in the new base unit. These values have been adjusted to the maximum allowed value", @"Method Editor", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                }

                // Runs only on the first refresh after Init. It pulls the flow and length units
                // from the method settings phase, which can convert values and rebuild the grid
                // again, and then labels the length column with the stored base unit. The flag is
                // cleared only after the call, so a nested refresh repeats the unit check, which
                // then finds the units already matching.
                if (mNotYetUpdatedWithMethodSettingsUnits)
                {
                    UseUnitsFromMethodSettingsPhase();
                    SetLengthLabels(PropertyData.BaseUnit);
                    mNotYetUpdatedWithMethodSettingsUnits = false;
                }

                // Restores the earlier position only while both indices are still inside the
                // rebuilt grid, for example after a refresh that produced fewer rows.
                if (selectedRow >= 0 && selectedColumn >= 0 && dgvCipSteps.RowCount > selectedRow && dgvCipSteps.ColumnCount > selectedColumn)
                {
                    dgvCipSteps.CurrentCell = dgvCipSteps[selectedColumn, selectedRow];
                }
            }
            catch (Exception exception)
            {
                Handler.HandleException(exception);
            }
        }

        /// <summary>
        /// Rebuilds CIPColumnSteps from scratch in grid row order, so afterwards the stored list
        /// holds exactly one step per row. Text and combo values are read through FormattedValue.
        /// Numbers and flags are read through Value with Convert, which accepts both the floats set
        /// when loading and the strings set by addColumnCIPStep. Convert turns an empty numeric
        /// cell into 0 and an empty checkbox cell into false.
        /// </summary>
        protected override void UpdateDataProperties()
        {
            try
            {
                // The stored data is marked with the current flow mode, so the next
                // UpdateControlProperties does not convert these flow rates a second time.
                PropertyData.PropertyDataUsesLinearFlowRate = UseLinearFlow;
                PropertyData.IsPrepare = chkIsPrepare.Checked;

                PropertyData.CIPColumnSteps.Clear();
                for (var row = 0; row < dgvCipSteps.RowCount; row++)
                {
                    var curStep = new CIPColumnStep
                    {
                        comment = (string)dgvCipSteps[ColumnIndexSolutionNote, row].FormattedValue,
                        inletA = (string)dgvCipSteps[ColumnIndexInletA, row].FormattedValue,
                        inletB = (string)dgvCipSteps[ColumnIndexInletB, row].FormattedValue,
                        percB = Convert.ToSingle(dgvCipSteps[ColumnIndexPercentB, row].Value),
                        gradient = Convert.ToBoolean(dgvCipSteps[ColumnIndexLinearGradient, row].Value),
                        fillSystem = Convert.ToBoolean(dgvCipSteps[ColumnIndexFillSystem, row].Value),
                        volume = Convert.ToSingle(dgvCipSteps[ColumnIndexVolume, row].Value),
                        flowRate = Convert.ToSingle(dgvCipSteps[ColumnIndexFlowRate, row].Value),
                        flowDirection = (string)dgvCipSteps[ColumnIndexFlowDirection, row].FormattedValue,
                        outlet = (string)dgvCipSteps[ColumnIndexOutlet, row].FormattedValue,
                        pause = Convert.ToSingle(dgvCipSteps[ColumnIndexIncubationTime, row].Value)
                    };

                    PropertyData.CIPColumnSteps.Add(curStep);
                }
            }
            catch (Exception exception)
            {
                Handler.HandleException(exception);
            }
        }

        /// <summary>
        /// Update the parts of the GUI that depends on length unit
        /// </summary>
        /// <param name="oldUnit">The unit the step lengths are currently given in</param>
        /// <param name="newUnit">The unit the step lengths are converted to</param>
        private void UpdateGUIWithNewBaseUnit(RetentionTypeName oldUnit, RetentionTypeName newUnit)
        {
            // The data and phase XML are synchronised before converting. The loop then indexes
            // PropertyData steps by grid row, so the step list must hold at least as many entries
            // as the grid has rows.
            SynchDataPropertiesAndPhaseXml();

            for (var row = 0; row < dgvCipSteps.RowCount; row++)
            {
                // Each step length goes through ml. It is first converted from the old unit into
                // ml, where an ml value needs no change, and then from ml into the new unit.
                // Minutes are converted with the step's own flow rate, which is first turned from
                // linear into volumetric flow when linear flow is in use, so a step's time depends
                // on its flow. When the old and new units are the same, the value makes a round
                // trip through ml.
                if (oldUnit.Equals(RetentionTypeName.ColumnVolumes))
                {
                    var columnTypeVolume = Handler.PhaseAPI.ColumnTypeVolume;
                    PropertyData.CIPColumnSteps[row].volume = ConvertCVToMl(PropertyData.CIPColumnSteps[row].volume, columnTypeVolume);

                }
                else if (oldUnit.Equals(RetentionTypeName.Time))
                {
                    float flow;

                    if (UseLinearFlow)
                    {
                        flow = CIPColumnHandler.PhaseAPI.GetFlowFromLinearFlow(PropertyData.CIPColumnSteps[row].flowRate);
                    }
                    else
                    {
                        flow = PropertyData.CIPColumnSteps[row].flowRate;
                    }
                    PropertyData.CIPColumnSteps[row].volume = ConvertMinToMl(PropertyData.CIPColumnSteps[row].volume, flow);
                }

                if (newUnit.Equals(RetentionTypeName.ColumnVolumes))
                {
                    var columnTypeVolume = Handler.PhaseAPI.ColumnTypeVolume;
                    PropertyData.CIPColumnSteps[row].volume = ConvertMlToCV(PropertyData.CIPColumnSteps[row].volume, columnTypeVolume);

                }
                else if (newUnit.Equals(RetentionTypeName.Time))
                {
                    float flow;

                    if (UseLinearFlow)
                    {
                        flow = CIPColumnHandler.PhaseAPI.GetFlowFromLinearFlow(PropertyData.CIPColumnSteps[row].flowRate);
                    }
                    else
                    {
                        flow = PropertyData.CIPColumnSteps[row].flowRate;
                    }
                    PropertyData.CIPColumnSteps[row].volume = ConvertMlToMin(PropertyData.CIPColumnSteps[row].volume, flow);
                }
            }

            // Adjust the labels
            SetLengthLabels(newUnit);

            //Update and recalculate
            PropertyData.BaseUnit = newUnit;
            // BaseUnit is set before the refresh so the nested UpdateControlProperties shows the
            // converted lengths and, if it re-checks units, finds them matching. The grid rebuild
            // runs with events suppressed, so the control is marked dirty explicitly.
            UpdateControlProperties();
            IsDirty = true;
        }

        /// <summary>
        /// Chooses the length column header for the base unit. Any other retention type keeps the
        /// current header text.
        /// </summary>
        private void SetLengthLabels(RetentionTypeName retentionType)
        {
            var header = dgvCipSteps.Columns[ColumnIndexVolume].HeaderText;
            
            if (retentionType.Equals(RetentionTypeName.ColumnVolumes))
            {
                header = "Volume  (CV)";
            }
            else if (retentionType.Equals(RetentionTypeName.Volume))
            {
                header = "Volume  (ml)";

            }
            else if (retentionType.Equals(RetentionTypeName.Time))
            {
                header = "Time  (min)";
            }
            
            dgvCipSteps.Columns[ColumnIndexVolume].HeaderText = header;
        }

        /// <summary>
        /// Only the grid rows are cleared. PropertyData keeps its steps until UpdateDataProperties
        /// copies the grid back.
        /// </summary>
        private void RemoveAllCIPSteps()
        {
            dgvCipSteps.Rows.Clear();
        }

        #endregion

        #region Private methods

        /// <summary>
        /// Sets up the grid from the method's strategy before any rows exist. The hidden prepare
        /// checkbox appears only when internal method development is enabled, and linear flow
        /// follows the method's "Flow rate" variable when one exists. The combo item lists, numeric
        /// limits and headers come from the handler and the phase API. Each combo list is cleared
        /// before it is filled, so repeated calls do not duplicate items.
        /// </summary>
        private void InitPropertiesWithStrategyInformation()
        {
            try
            {
                if (Handler.PhaseAPI.IsInternalMethodDevelopmentEnabled)
                {
                    chkIsPrepare.Visible = true;
                }

                if (Handler.PhaseAPI.MethodHasVariable("Flow rate"))
                {
                    UseLinearFlow = Handler.PhaseAPI.GetLinearFlowStatus("Flow rate");
                }

                // Called after UseLinearFlow may have changed, so the flow limits and the header
                // use the right mode.
                SetFlowFieldLimitsForGrid();

                // these are buffer library or user defined inlet/outlets
                var flowDirections = CIPColumnHandler.GetFlowDirections();

                ((DataGridViewComboBoxColumn)dgvCipSteps.Columns[ColumnIndexFlowDirection]).Items.Clear();
                foreach (var flowDirection in flowDirections)
                {
                    ((DataGridViewComboBoxColumn)dgvCipSteps.Columns[ColumnIndexFlowDirection]).Items.Add(flowDirection);
                }

                // Step length limits and decimals come from fixed handler values, whatever the
                // base unit.
                dgvColumnVolume.MaxValue = CIPColumnPropertyControlHandler.LimitMaxValueForEndBlock;
                dgvColumnVolume.MinValue = CIPColumnPropertyControlHandler.LimitMinValueForEndBlock;
                dgvColumnVolume.Decimals = CIPColumnPropertyControlHandler.NoOfDecimalsForEndBlock;

                // these are buffer library or user defined inlet/outlets
                var inlets = CIPColumnHandler.GetInletAlist();

                ((DataGridViewComboBoxColumn)dgvCipSteps.Columns[ColumnIndexInletA]).Items.Clear();
                foreach (var inlet in inlets)
                {
                    ((DataGridViewComboBoxColumn)dgvCipSteps.Columns[ColumnIndexInletA]).Items.Add(inlet);
                }

                // these are buffer library or user defined inlet/outlets
                var buffers = CIPColumnHandler.GetInletBlist();

                ((DataGridViewComboBoxColumn)dgvCipSteps.Columns[ColumnIndexInletB]).Items.Clear();
                foreach (var buffer in buffers)
                {
                    ((DataGridViewComboBoxColumn)dgvCipSteps.Columns[ColumnIndexInletB]).Items.Add(buffer);
                }

                //Min and max range between startValue and endValue +/-100%
                Handler.PhaseAPI.GetParameterRange("Gradient", "Target", out var minPercB, out var maxPercB, out var decimalsPercB);

                // %B takes its range and decimals from the method's Gradient Target parameter. The
                // header puts that range on a second line with spaces removed.
                dgvColumnPercentB.MaxValue = maxPercB;
                dgvColumnPercentB.MinValue = minPercB;
                dgvColumnPercentB.Decimals = decimalsPercB;
                dgvColumnPercentB.HeaderText = "%B" + Environment.NewLine + dgvColumnPercentB.GetRangeAsString(0).Replace(" ", string.Empty);

                Handler.PhaseAPI.GetParameterRange("Pause", "Time", out var minPause, out var maxPause, out var decimalsPause);

                // Incubation time takes its limits from the method's Pause Time parameter and
                // keeps a fixed header.
                dgvColumnIncubationTime.MaxValue = maxPause;
                dgvColumnIncubationTime.MinValue = minPause;
                dgvColumnIncubationTime.Decimals = decimalsPause;
                dgvColumnIncubationTime.HeaderText = "Incubation Time (min)";

                // these are buffer library or user defined inlet/outlets
                var outlets = CIPColumnHandler.GetOutletList();

                ((DataGridViewComboBoxColumn)dgvCipSteps.Columns[ColumnIndexOutlet]).Items.Clear();
                foreach (var outlet in outlets)
                {
                    ((DataGridViewComboBoxColumn)dgvCipSteps.Columns[ColumnIndexOutlet]).Items.Add(outlet);
                }

                // Limits typed notes to the handler's message length.
                dgvColumnSolutionNote.MaxInputLength = CIPColumnPropertyControlHandler.MaxNumberOfCharsInMessage; // This is the longest allowed 
                dgvColumnSolutionNote.HeaderText = "CIP Solution Note";
            }
            catch (Exception exception)
            {
                Handler.HandleException(exception);
            }
        }

        /// <summary>
        /// In prepare mode the suggested-steps button is hidden and the note column is relabelled.
        /// Both follow the checkbox state.
        /// </summary>
        private void SetCIPorPreparationSettings()
        {
            btnGetDefault.Visible = !chkIsPrepare.Checked;
            dgvColumnSolutionNote.HeaderText = chkIsPrepare.Checked ? "Column Preparation Solution Note" : "CIP Solution Note";
        }

        /// <summary>
        /// Inserts a CIP step with the given values into the grid.
        /// </summary>
        /// <param name="addAt">Row index to insert the step at</param>
        /// <param name="defaultFlow">Flow rate of the step</param>
        /// <param name="flowDirection">0 for downflow 1 for upflow</param>
        /// <param name="volume">Length of the step</param>
        /// <param name="percB">Percent B of the step</param>
        /// <param name="linearGradient">0 for false, 1 for true</param>
        /// <param name="fill">0 for false, 1 for true</param>
        /// <param name="pause">Incubation time of the step</param>
        /// <param name="comment">Solution note of the step</param>
        private void addColumnCIPStep(
            int addAt, float defaultFlow, int flowDirection, string volume,
            string percB, int linearGradient, int fill, string pause, string comment)
        {
            // Inserts one row at addAt with events suppressed, so the values set here do not reach
            // method variables one by one; the caller defines the phase afterwards. Both inlets
            // and the outlet take the first item of their lists. flowDirection is an index into
            // the direction list, so a value of 1 needs at least two items. Volume, %B and pause
            // are stored as strings and are later read with Convert.ToSingle. Rows below addAt are
            // not renumbered here, so callers fill the grid from index 0 upward.
            var ignoreEvents = IgnoreEvents;
            IgnoreEvents = true;
            // add a new row
            dgvCipSteps.Rows.Insert(addAt);
            dgvCipSteps[ColumnIndexRowNumber, addAt].Value = addAt + 1;
            dgvCipSteps[ColumnIndexSolutionNote, addAt].Value = comment;
            dgvCipSteps[ColumnIndexInletA, addAt].Value = ((DataGridViewComboBoxCell)dgvCipSteps[ColumnIndexInletA, addAt]).Items[0];
            dgvCipSteps[ColumnIndexInletB, addAt].Value = ((DataGridViewComboBoxCell)dgvCipSteps[ColumnIndexInletB, addAt]).Items[0];
            dgvCipSteps[ColumnIndexPercentB, addAt].Value = percB;
            dgvCipSteps[ColumnIndexLinearGradient, addAt].Value = linearGradient != 0;
            dgvCipSteps[ColumnIndexFillSystem, addAt].Value = fill != 0;
            dgvCipSteps[ColumnIndexVolume, addAt].Value = volume;
            dgvCipSteps[ColumnIndexFlowRate, addAt].Value = defaultFlow;
            dgvCipSteps[ColumnIndexFlowDirection, addAt].Value = ((DataGridViewComboBoxCell)dgvCipSteps[ColumnIndexFlowDirection, addAt]).Items[flowDirection];
            dgvCipSteps[ColumnIndexOutlet, addAt].Value = ((DataGridViewComboBoxCell)dgvCipSteps[ColumnIndexOutlet, addAt]).Items[0];
            dgvCipSteps[ColumnIndexIncubationTime, addAt].Value = pause;
            IgnoreEvents = ignoreEvents;
        }

        /// <summary>
        /// Inserts a copy of the current row directly below it; without a current cell the click
        /// does nothing. Every value except the solution note and the row number is copied from the
        /// row above, with events suppressed. Rows from the new one down are then renumbered:
        /// adding below row 3 (index 2) makes addAt 3, and rows 3, 4 and so on then show 4, 5 and
        /// so on.
        /// </summary>
        private void btnAddCIPStep_Click(object sender, EventArgs e)
        {
            try
            {
                if (dgvCipSteps.CurrentCell == null)
                {
                    return;
                }

                var ignoreEvents = IgnoreEvents;
                IgnoreEvents = true;
                // add a new row
                var addAt = dgvCipSteps.CurrentCell.RowIndex + 1;
                dgvCipSteps.Rows.Insert(addAt, 1);
                //copy from above
                dgvCipSteps[ColumnIndexFlowRate, addAt].Value = dgvCipSteps[ColumnIndexFlowRate, addAt - 1].Value;
                dgvCipSteps[ColumnIndexFlowDirection, addAt].Value = dgvCipSteps[ColumnIndexFlowDirection, addAt - 1].Value;
                dgvCipSteps[ColumnIndexVolume, addAt].Value = dgvCipSteps[ColumnIndexVolume, addAt - 1].Value;
                dgvCipSteps[ColumnIndexInletA, addAt].Value = dgvCipSteps[ColumnIndexInletA, addAt - 1].Value;
                dgvCipSteps[ColumnIndexInletB, addAt].Value = dgvCipSteps[ColumnIndexInletB, addAt - 1].Value;
                dgvCipSteps[ColumnIndexPercentB, addAt].Value = dgvCipSteps[ColumnIndexPercentB, addAt - 1].Value;
                dgvCipSteps[ColumnIndexLinearGradient, addAt].Value = dgvCipSteps[ColumnIndexLinearGradient, addAt - 1].Value;
                dgvCipSteps[ColumnIndexFillSystem, addAt].Value = dgvCipSteps[ColumnIndexFillSystem, addAt - 1].Value;
                dgvCipSteps[ColumnIndexIncubationTime, addAt].Value = dgvCipSteps[ColumnIndexIncubationTime, addAt - 1].Value;
                dgvCipSteps[ColumnIndexOutlet, addAt].Value = dgvCipSteps[ColumnIndexOutlet, addAt - 1].Value;
                IgnoreEvents = ignoreEvents;

                // adjust the ordinal numbers
                for (var i = addAt; i < dgvCipSteps.RowCount; i++)
                {
                    dgvCipSteps[ColumnIndexRowNumber, i].Value = i + 1;
                }

                // The copied values were set with events suppressed, so marking dirty and
                // redefining the phase here is what carries the new step into the method.
                IsDirty = true;
                DefineMethodPhase(false);
                AdjustTableWidth();
            }
            catch (Exception exception)
            {
                Handler.HandleException(exception);
            }
        }

        /// <summary>
        /// When there are more than nine rows the panel is made wider to make room for the vertical
        /// scrollbar.
        /// </summary>
        private void AdjustTableWidth()
        {
            // Runs after every change in the row count, so the panel also shrinks back once the
            // rows fall to the visible limit.
            if (dgvCipSteps.RowCount > CIPColumnPropertyControlHandler.NumberOfRowsVisibleInTable)
            {
                pnlDataGridView.Width = CIPColumnPropertyControlHandler.WidthOfCIPTablePanel + CIPColumnPropertyControlHandler.WidthOfScrollBar;
            }
            else
            {
                pnlDataGridView.Width = CIPColumnPropertyControlHandler.WidthOfCIPTablePanel;
            }
        }

        /// <summary>
        /// Removes the current row but never the last remaining one: with fewer than two rows or no
        /// current cell, the click does nothing. Rows from the removed index down are renumbered,
        /// so removing row 2 of 4 leaves rows showing 1, 2 and 3.
        /// </summary>
        private void btnRemoveCIPStep_Click(object sender, EventArgs e)
        {
            try
            {
                if (dgvCipSteps.RowCount < 2 || dgvCipSteps.CurrentCell == null)
                {
                    return;
                }

                // remove from grid
                var index = dgvCipSteps.CurrentCell.RowIndex;

                dgvCipSteps.Rows.RemoveAt(index);

                // adjust the ordinal numbers
                for (var i = index; i < dgvCipSteps.RowCount; i++)
                {
                    dgvCipSteps[ColumnIndexRowNumber, i].Value = i + 1;
                }

                AdjustTableWidth();
                IsDirty = true;
                DefineMethodPhase(false);
            }
            catch (Exception exception)
            {
                Handler.HandleException(exception);
            }
        }

        /// <summary>
        /// Pushes single cell edits into the method. Changes made during bulk fills are skipped,
        /// and so are header changes, which report row -1. row is the 1-based step number used in
        /// per-step variable names.
        /// </summary>
        private void dgvCipSteps_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            if (IgnoreEvents || (e.RowIndex == -1))
            {
                return;
            }

            try
            {
                var row = dgvCipSteps[e.ColumnIndex, e.RowIndex].RowIndex + 1;
                switch (e.ColumnIndex)
                {
                    case ColumnIndexFlowRate:
                        // A numeric cell is applied only if its text parses as a float within the
                        // column's inclusive limits; other input leaves the method and the dirty
                        // flag untouched. A null Value throws on ToString and ends in the catch.
                        // Flow, length and %B edits also raise the gradient-changed notification.
                        if (float.TryParse(dgvCipSteps[e.ColumnIndex, e.RowIndex].Value.ToString(), out var flow) && (flow >= dgvColumnFlowRate.MinValue && flow <= dgvColumnFlowRate.MaxValue))
                        {
                            // In linear mode the entered value is converted to volumetric flow for
                            // the variable's default. The displayed text is passed along
                            // unchanged.
                            if (UseLinearFlow)
                            {
                                flow = CIPColumnHandler.PhaseAPI.GetFlowFromLinearFlow(flow);
                            }
                            CIPColumnHandler.UpdateVariableDefaultValueWithSameVariableNameAsExisting("Flow rate for column maintenance step", row, flow, dgvCipSteps[e.ColumnIndex, e.RowIndex].Value.ToString());
                            Handler.UpdateMethodWithQueuedActions();
                            Handler.PhaseAPI.RaiseGradientChanged(this);
                            IsDirty = true;
                        }

                        break;

                    case ColumnIndexVolume:
                        if (float.TryParse(dgvCipSteps[e.ColumnIndex, e.RowIndex].Value.ToString(), out var volume) && (volume >= dgvColumnVolume.MinValue && volume <= dgvColumnVolume.MaxValue))
                        {
                            CIPColumnHandler.UpdateVariableDefaultValueWithSameVariableNameAsExisting("Length of column maintenance step", row, volume);
                            Handler.UpdateMethodWithQueuedActions();
                            Handler.PhaseAPI.RaiseGradientChanged(this);
                            IsDirty = true;
                        }

                        break;

                    case ColumnIndexPercentB:
                        if (float.TryParse(dgvCipSteps[e.ColumnIndex, e.RowIndex].Value.ToString(), out var percB) && (percB >= dgvColumnPercentB.MinValue && percB <= dgvColumnPercentB.MaxValue))
                        {
                            CIPColumnHandler.UpdateVariableDefaultValueWithSameVariableNameAsExisting("Percent B for column maintenance step", row, percB);
                            Handler.UpdateMethodWithQueuedActions();
                            Handler.PhaseAPI.RaiseGradientChanged(this);
                            IsDirty = true;
                        }

                        break;

                    case ColumnIndexIncubationTime:
                        if (float.TryParse(dgvCipSteps[e.ColumnIndex, e.RowIndex].Value.ToString(), out var pause) && (pause >= dgvColumnIncubationTime.MinValue && pause <= dgvColumnIncubationTime.MaxValue))
                        {
                            // Incubation time has no per-step variable update here. The whole
                            // phase is redefined instead.
                            IsDirty = true;
                            DefineMethodPhase(false);
                        }

                        break;

                    case ColumnIndexSolutionNote:
                        // Notes only mark the control dirty; they reach PropertyData through
                        // UpdateDataProperties.
                        IsDirty = true;
                        break;

                    case ColumnIndexInletA:
                        // Combo columns pass the displayed text to the step's list variable
                        // without further checks. Inlet B, flow direction and outlet follow the
                        // same pattern.
                        CIPColumnHandler.SetParameterListValue((string)dgvCipSteps[e.ColumnIndex, e.RowIndex].FormattedValue, "Inlet A for column maintenance step", row);
                        Handler.UpdateMethodWithQueuedActions();
                        IsDirty = true;
                        break;

                    case ColumnIndexInletB:
                        CIPColumnHandler.SetParameterListValue((string)dgvCipSteps[e.ColumnIndex, e.RowIndex].FormattedValue, "Inlet B for column maintenance step", row);
                        Handler.UpdateMethodWithQueuedActions();
                        IsDirty = true;
                        break;

                    case ColumnIndexLinearGradient:
                    case ColumnIndexFillSystem:
                        // Need to wait for end of CellValueChanged
                        BeginInvoke(new MethodInvoker(delegate
                        {
                            // This delegate is queued with BeginInvoke and runs only after this
                            // handler has returned.
                            IsDirty = true;
                            DefineMethodPhase(false);
                        }));
                        break;

                    case ColumnIndexFlowDirection:
                        CIPColumnHandler.SetParameterListValue((string)dgvCipSteps[e.ColumnIndex, e.RowIndex].FormattedValue, "Flow direction for column maintenance step", row);
                        Handler.UpdateMethodWithQueuedActions();
                        IsDirty = true;
                        break;

                    case ColumnIndexOutlet:
                        CIPColumnHandler.SetParameterListValue((string)dgvCipSteps[e.ColumnIndex, e.RowIndex].FormattedValue, "Outlet position for column maintenance step", row);
                        Handler.UpdateMethodWithQueuedActions();
                        IsDirty = true;
                        break;
                }
            }
            catch (Exception exception)
            {
                Handler.HandleException(exception);
            }
        }

        #endregion

        #region Event handlers

        /// <summary>
        /// Ignored while IgnoreEvents is set. Otherwise it switches the labels and marks the
        /// control dirty. IsPrepare itself is written only by UpdateDataProperties.
        /// </summary>
        private void chkIsPrepare_CheckedChanged(object sender, EventArgs e)
        {
            if (IgnoreEvents)
            {
                return;
            }

            try
            {
                SetCIPorPreparationSettings();
                IsDirty = true;
            }
            catch (Exception exception)
            {
                Handler.HandleException(exception);
            }
        }

        /// <summary>
        /// Replaces all steps with a suggested set for the column's technique. Each suggested step
        /// starts in column volumes and is then converted to the phase's base unit. The flow is
        /// half of the column type's default flow, or its linear flow in linear mode, but never
        /// above the column's maximum. A default of 10 with a maximum of 600 gives 5, and a default
        /// of 2000 gives 600.
        /// </summary>
        private void btnGetDefault_Click(object sender, EventArgs e)
        {
            try
            {
                //Column Type is "Any". We do not know which column it is. Show info message that this is not possible. 
                if (Handler.PhaseAPI.ColumnTypeIsAny)
                {
                    MessageBox.Show("There are no default CIP values for the column 'Any'", @"Method Editor", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    return;
                }

                var maxFlow = dgvColumnFlowRate.MaxValue;
                float defaultFlow;
                if (UseLinearFlow)
                {
                    defaultFlow = Math.Min((0.5f * CIPColumnHandler.PhaseAPI.ColumnTypeLinearFlow), maxFlow);
                }
                else
                {
                    defaultFlow = Math.Min((0.5f * CIPColumnHandler.PhaseAPI.ColumnTypeDefaultFlow), maxFlow);
                }

                // Only techniques whose case sets isValidColumnTechnique change the grid. "other"
                // and unlisted techniques show a message and leave the existing steps as they are.
                TechniqueName columnTechnique = CIPColumnHandler.PhaseAPI.ColumnTypeTechnique;
                bool isValidColumnTechnique = false;

                switch (columnTechnique)
                {
                    case TechniqueName.reversedPhase:
                    case TechniqueName.ionExchange:
                        RemoveAllCIPSteps();
                        // Arguments after the flow are: direction index, length in CV, %B,
                        // gradient flag, fill flag, incubation time and note. Each of these steps
                        // uses the first direction item, fill on, no gradient and no incubation.
                        addColumnCIPStep(0, defaultFlow, 0, "2", "0", 0, 1, "0", "2M NaCl");
                        addColumnCIPStep(1, defaultFlow, 0, "4", "0", 0, 1, "0", "1M NaOH");
                        addColumnCIPStep(2, defaultFlow, 0, "2", "0", 0, 1, "0", "2M NaCl");
                        addColumnCIPStep(3, defaultFlow, 0, "2", "0", 0, 1, "0", "Water");
                        addColumnCIPStep(4, defaultFlow, 0, "4", "0", 0, 1, "0", "Equilibration/storage solution");
                        isValidColumnTechnique = true;
                        break;

                    case TechniqueName.hydrophobicInteraction:
                        RemoveAllCIPSteps();
                        addColumnCIPStep(0, defaultFlow, 0, "4", "0", 0, 1, "0", "0.5M NaOH");
                        addColumnCIPStep(1, defaultFlow, 0, "3", "0", 0, 1, "0", "Water");
                        addColumnCIPStep(2, defaultFlow, 0, "4", "0", 0, 1, "0", "70% Ethanol or 30% IsoPropanol");
                        addColumnCIPStep(3, defaultFlow, 0, "2", "0", 0, 1, "0", "Water");
                        addColumnCIPStep(4, defaultFlow, 0, "4", "0", 0, 1, "0", "Equilibration/storage solution");
                        isValidColumnTechnique = true;
                        break;

                    case TechniqueName.size:
                        RemoveAllCIPSteps();
                        addColumnCIPStep(0, defaultFlow, 0, "4", "0", 0, 1, "0", "0.1% TFA in water");
                        // The second step is a 25 CV linear gradient to 100% B with fill off. The
                        // third step runs a 10 CV gradient back at 0% B with fill on.
                        addColumnCIPStep(1, defaultFlow, 0, "25", "100", 1, 0, "0", "0.1% TFA in 2-propanol");
                        addColumnCIPStep(2, defaultFlow, 0, "10", "0", 1, 1, "0", " 0.1% TFA in water");
                        addColumnCIPStep(3, defaultFlow, 0, "4", "0", 0, 1, "0", "Storage solution/start eluent");
                        isValidColumnTechnique = true;
                        break;

                    case TechniqueName.other:
                        MessageBox.Show("There are no default values available for the selected column. Please consult your column instructions.", @"Method Editor", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        break;

                    case TechniqueName.affinity:
                        RemoveAllCIPSteps();
                        // These steps use direction index 1; only the final storage step returns
                        // to index 0.
                        addColumnCIPStep(0, defaultFlow, 1, "4", "0", 0, 1, "0", "1M NaCl");
                        addColumnCIPStep(1, defaultFlow, 1, "4", "0", 0, 1, "0", "1M NaOH");
                        addColumnCIPStep(2, defaultFlow, 1, "2", "0", 0, 1, "0", "Water");
                        addColumnCIPStep(3, defaultFlow, 1, "4", "0", 0, 1, "0", "1M HCl");
                        addColumnCIPStep(4, defaultFlow, 1, "4", "0", 0, 1, "0", "1M NaCl");
                        addColumnCIPStep(5, defaultFlow, 1, "2", "0", 0, 1, "0", "Water");
                        addColumnCIPStep(6, defaultFlow, 1, "4", "0", 0, 1, "0", "Equilibration buffer");
                        addColumnCIPStep(7, defaultFlow, 1, "2", "0", 0, 1, "0", "Water");
                        addColumnCIPStep(8, defaultFlow, 0, "5", "0", 0, 1, "0", "Storage solution");
                        isValidColumnTechnique = true;
                        break;
                    case TechniqueName.desalting:
                    case TechniqueName.bufferExchange:
                        RemoveAllCIPSteps();
                        addColumnCIPStep(0, defaultFlow, 1, "0.5", "0", 0, 1, "0", "Water");
                        addColumnCIPStep(1, defaultFlow, 1, "1", "0", 0, 1, "0", "1M NaOH");
                        addColumnCIPStep(2, defaultFlow, 1, "0.5", "0", 0, 1, "0", "Water");
                        // This step uses 30% of the default flow, so a default flow of 5 puts 1.5
                        // in the cell.
                        addColumnCIPStep(3, 0.3f * defaultFlow, 1, "0.5", "0", 0, 1, "0", "30% Isopropanol");
                        addColumnCIPStep(4, defaultFlow, 1, "0.5", "0", 0, 1, "0", "Water");
                        addColumnCIPStep(5, defaultFlow, 0, "2", "0", 0, 1, "0", "Equilibration buffer");
                        addColumnCIPStep(6, defaultFlow, 0, "0.5", "0", 0, 1, "0", "Water");
                        addColumnCIPStep(7, defaultFlow, 0, "2", "0", 0, 1, "0", "Storage solution");
                        isValidColumnTechnique = true;
                        break;

                    default:
                        MessageBox.Show("At the moment, there is no default CIP for your selected technique", @"Method Editor", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                        break;
                }

                if (isValidColumnTechnique)
                {
                    // The suggested lengths are in column volumes, so they are converted from CV
                    // to the phase base unit. This also refreshes the grid and marks the control
                    // dirty.
                    UpdateGUIWithNewBaseUnit(RetentionTypeName.ColumnVolumes, PropertyData.BaseUnit);

                    DefineMethodPhase(false);
                    AdjustTableWidth();
                }
            }
            catch (Exception exception)
            {
                Handler.HandleException(exception);
            }
        }

        private void btnResetTable_Click(object sender, EventArgs e)
        {
            try
            {
                RemoveAllCIPSteps();
                // Restore replaces every step with one default row: flow 1, the first direction,
                // length 1, 0% B, no gradient, fill on, no incubation and an empty note.
                addColumnCIPStep(0, 1, 0, "1", "0", 0, 1, "0", "");
                AdjustTableWidth();
                IsDirty = true;
                DefineMethodPhase(false);
            }
            catch (Exception exception)
            {
                Handler.HandleException(exception);
            }
        }

        /// <summary>
        /// After the base refresh, units are re-synced with the method settings phase. When
        /// BufferProStatus differs from the snapshot, the snapshot is updated and the phase is
        /// redefined.
        /// </summary>
        public override void UpdateGUIWithNewMethodInformation()
        { 
            base.UpdateGUIWithNewMethodInformation();

            UseUnitsFromMethodSettingsPhase();

            if (Handler.PhaseAPI.BufferProStatus != mIsBufferPrep)
            {
                //The license has changed, so then we must update the GUI
                mIsBufferPrep = Handler.PhaseAPI.BufferProStatus;
                DefineMethodPhase(0, true); //Update with eventToSend as NoEvent to not mark method as dirty.
            }
        }

        /// <summary>
        /// Brings the flow mode and base unit in line with the method settings phase. When linear
        /// mode flips, each row with a per-step flow variable is converted by the method and its
        /// readable text is shown in the grid. Rows without such a variable convert their stored
        /// value directly and show it. When the mode is unchanged, the flow limits are still
        /// refreshed from the phase API.
        /// </summary>
        private void UseUnitsFromMethodSettingsPhase()
        {
            if (Handler.PhaseAPI.MethodHasVariable("Flow rate"))
            {
                var currentMethodSettingsLinearFlow = Handler.PhaseAPI.GetLinearFlowStatus("Flow rate");
                if (!UseLinearFlow.Equals(currentMethodSettingsLinearFlow))
                {
                    UseLinearFlow = currentMethodSettingsLinearFlow;
                    SetFlowFieldLimitsForGrid();
                    for (int i = 0; i < dgvCipSteps.RowCount; i++)
                    {
                        int rowIndex = i + 1;
                        string fieldText = CIPColumnPropertyControlHandler.GetVariableNameWithIndex("Flow rate for column maintenance step", rowIndex);
                        if (CIPColumnHandler.HasVariable(fieldText))
                        {
                            Handler.SetLinearFlowForVariable("Flow rate for column maintenance step", rowIndex, true, currentMethodSettingsLinearFlow);
                            Handler.UpdateMethodWithQueuedActions();
                            dgvCipSteps[ColumnIndexFlowRate, i].Value = CIPColumnHandler.GetMethodParameterReadableValue("Flow rate for column maintenance step", rowIndex, true);
                            IsDirty = true;
                        }
                        else
                        {
                            // phase properties has flow
                            PropertyData.CIPColumnSteps[i].flowRate = currentMethodSettingsLinearFlow
                                ? CIPColumnHandler.PhaseAPI.GetLinearFlow(PropertyData.CIPColumnSteps[i].flowRate)
                                : CIPColumnHandler.PhaseAPI.GetFlowFromLinearFlow(PropertyData.CIPColumnSteps[i].flowRate);
                            dgvCipSteps[ColumnIndexFlowRate, i].Value = PropertyData.CIPColumnSteps[i].flowRate;
                        }
                    }
                }
                else
                {
                    SetFlowFieldLimitsForGrid();
                }
            }

            // A different base unit in the method settings converts every step length and rebuilds
            // the grid.
            if (!PropertyData.BaseUnit.Equals(Handler.PhaseAPI.BaseRetentionForMainBlock))
            {
                UpdateGUIWithNewBaseUnit(PropertyData.BaseUnit, Handler.PhaseAPI.BaseRetentionForMainBlock);
            }
        }

        #endregion

        #region Converting

        /// <summary>
        /// Sets the flow rate column's limits, decimals and header from the method's system flow
        /// range. In linear mode both bounds are converted to linear flow, and one decimal is
        /// dropped when there is any, so 2 decimals become 1 and 0 stays 0. The header unit prefers
        /// the linear unit, then the column flow unit, then the strategy flow unit.
        /// </summary>
        private void SetFlowFieldLimitsForGrid()
        {
            Handler.PhaseAPI.GetParameterRange("System flow", "Flow rate", out var minFlow, out var maxFlow, out var decimals);
            if (UseLinearFlow)
            {
                if (decimals > 0)
                {
                    decimals--; //Smaller decimal-count since linear flow does not have the same unit as flow.

                }
                minFlow = Handler.PhaseAPI.GetLinearFlow(minFlow);
                maxFlow = Handler.PhaseAPI.GetLinearFlow(maxFlow);

            }
            dgvColumnFlowRate.MaxValue = maxFlow;
            dgvColumnFlowRate.MinValue = minFlow;
            dgvColumnFlowRate.Decimals = decimals;
            
            var flowRateUnit = UseLinearFlow ? Handler.PhaseAPI.LinearFlowUnit : (UseColumnFlow ? Handler.PhaseAPI.ColumnFlowUnit : Handler.PhaseAPI.FlowUnitForStrategy);
            dgvColumnFlowRate.HeaderText = "Flow Rate " + dgvColumnFlowRate.GetRangeAsString(0).Replace(" ", string.Empty) + " " + flowRateUnit;
        }

        /// <summary>
        /// Runs after a unit conversion of the method. Flow cells are set back from the
        /// pre-conversion values, the grid is copied into PropertyData and the phase is redefined.
        /// Any differences from originalSettings are passed to WriteConvertChanges with the phase
        /// name inserted as the first entry; nothing is written when there are none.
        /// </summary>
        public void UpdateAfterConversion()
        {
            // every column value/phase property should be updated to the new unit
            // after that we can update the property object 

            AdjustFlowRatesAfterConversion();
            UpdateDataProperties();

            // Update method
            DefineMethodPhase(0, true); //Update with eventToSend as NoEvent to not mark method as dirty.

            var changes = ((CIPColumnPropertyData)Settings).GetChangeDescription(originalSettings);
            if (changes.Count > 0)
            {
                changes.Insert(0, Handler.PhaseName);
                Handler.PhaseAPI.WriteConvertChanges(changes);
            }
        }

        /// <summary>
        /// Restores each flow rate cell to its value from before conversion, clamped to the current
        /// column range. A value exactly equal to MinValue or MaxValue passes the inclusive first
        /// test and is restored as it is.
        /// </summary>
        private void AdjustFlowRatesAfterConversion()
        {
            // We need to get back to the original value, because the value has been
            // adjusted when we did the ml/CV conversion first
            for (var row = 0; row < originalSettings.CIPColumnSteps.Count; row++)
            {
                try
                {
                    // The loop runs over the original step count, and only cells whose value
                    // differs from the original are rewritten. For example, with a 0-600 range, an
                    // original value of 700 shown as 650 is set to 600, while an original below
                    // the range becomes the minimum formatted with valueWithinRange false.
                    if (originalSettings.CIPColumnSteps[row].flowRate.CompareTo(Convert.ToSingle(dgvCipSteps[ColumnIndexFlowRate, row].Value)) != 0)
                    {
                        if (originalSettings.CIPColumnSteps[row].flowRate >= dgvColumnFlowRate.MinValue && originalSettings.CIPColumnSteps[row].flowRate <= dgvColumnFlowRate.MaxValue)
                        {
                            dgvCipSteps[ColumnIndexFlowRate, row].Value = DecimalNumberInputBox<float>.FormatValue(originalSettings.CIPColumnSteps[row].flowRate, dgvColumnFlowRate.Decimals, true);
                        }
                        else if (originalSettings.CIPColumnSteps[row].flowRate > dgvColumnFlowRate.MaxValue)
                        {
                            dgvCipSteps[ColumnIndexFlowRate, row].Value = DecimalNumberInputBox<float>.FormatValue(dgvColumnFlowRate.MaxValue, dgvColumnFlowRate.Decimals, true);
                        }
                        else if (originalSettings.CIPColumnSteps[row].flowRate < dgvColumnFlowRate.MinValue)
                        {
                            dgvCipSteps[ColumnIndexFlowRate, row].Value = DecimalNumberInputBox<float>.FormatValue(dgvColumnFlowRate.MinValue, dgvColumnFlowRate.Decimals, false);
                        }
                    }
                }
                catch (Exception)
                {
                    // Reading the cell values may occasionally throw; such rows are left unchanged
                }
            }
        }

        #endregion

        #region Designer generated code

        private MimeraButton btnAddCIPStep;
        private MimeraButton btnRemoveCIPStep;
        private MimeraButton btnGetDefault;
        private MimeraCheckBox chkIsPrepare;
        private MimeraButton btnResetTable;
        private System.Windows.Forms.ToolTip ttRestore;
        private System.Windows.Forms.ToolTip ttGetDefault;
        /// <summary>
        /// The step grid. Its columns are addressed by the ColumnIndex constants at the top of the
        /// class.
        /// </summary>
        private MimeraDataGridView dgvCipSteps;
        private MimeraBorderPanel pnlDataGridView;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn1;
        private System.Windows.Forms.DataGridViewTextBoxColumn dataGridViewTextBoxColumn2;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvColumnIndex;
        private System.Windows.Forms.DataGridViewTextBoxColumn dgvColumnSolutionNote;
        private DataGridViewFlatStyleComboBoxColumn dgvColumnInletA;
        private DataGridViewFlatStyleComboBoxColumn dgvColumnInletB;
        private DataGridViewFloatInputBoxColumn dgvColumnPercentB;
        private System.Windows.Forms.DataGridViewCheckBoxColumn dgvColumnLinearGradient;
        private System.Windows.Forms.DataGridViewCheckBoxColumn dgvColumnFillSystem;
        private DataGridViewFloatInputBoxColumn dgvColumnVolume;
        /// <summary>
        /// The designer limits of this column are replaced by SetFlowFieldLimitsForGrid. The
        /// volume, %B and incubation columns get theirs in InitPropertiesWithStrategyInformation.
        /// </summary>
        private DataGridViewFloatInputBoxColumn dgvColumnFlowRate;
        private DataGridViewFlatStyleComboBoxColumn dgvColumnFlowDirection;
        private DataGridViewFlatStyleComboBoxColumn dgvColumnOutlet;
        private DataGridViewFloatInputBoxColumn dgvColumnIncubationTime;
        #endregion

    }
}

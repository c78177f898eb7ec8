namespace CydaTra.UNICORN.HIC.PhaseProperties.CIPColumnProperty
{
    partial class CIPColumnPropertyControl
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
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
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle4 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle5 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle6 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle7 = new System.Windows.Forms.DataGridViewCellStyle();
            this.ttRestore = new System.Windows.Forms.ToolTip(this.components);
            this.ttGetDefault = new System.Windows.Forms.ToolTip(this.components);
            this.pnlDataGridView = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraBorderPanel();
            this.dgvCipSteps = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraDataGridView();
            this.dgvColumnIndex = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvColumnSolutionNote = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dgvColumnInletA = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.DataGridViewFlatStyleComboBoxColumn();
            this.dgvColumnInletB = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.DataGridViewFlatStyleComboBoxColumn();
            this.dgvColumnPercentB = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.DataGridViewFloatInputBoxColumn();
            this.dgvColumnLinearGradient = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.dgvColumnFillSystem = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.dgvColumnVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.DataGridViewFloatInputBoxColumn();
            this.dgvColumnFlowRate = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.DataGridViewFloatInputBoxColumn();
            this.dgvColumnFlowDirection = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.DataGridViewFlatStyleComboBoxColumn();
            this.dgvColumnOutlet = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.DataGridViewFlatStyleComboBoxColumn();
            this.dgvColumnIncubationTime = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.DataGridViewFloatInputBoxColumn();
            this.btnResetTable = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraButton();
            this.chkIsPrepare = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraCheckBox();
            this.btnGetDefault = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraButton();
            this.btnRemoveCIPStep = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraButton();
            this.btnAddCIPStep = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraButton();
            this.dataGridViewTextBoxColumn1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.dataGridViewTextBoxColumn2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.pnlDataGridView.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvCipSteps)).BeginInit();
            this.SuspendLayout();
            // 
            // ttRestore
            // 
            this.ttRestore.AutoPopDelay = 500000;
            this.ttRestore.InitialDelay = 500;
            this.ttRestore.ReshowDelay = 100;
            // 
            // ttGetDefault
            // 
            this.ttGetDefault.AutoPopDelay = 50000;
            this.ttGetDefault.InitialDelay = 50;
            this.ttGetDefault.ReshowDelay = 100;
            this.ttGetDefault.ToolTipTitle = "Suggested CIP procedure";
            // 
            // pnlDataGridView
            // 
            this.pnlDataGridView.Controls.Add(this.dgvCipSteps);
            this.pnlDataGridView.Location = new System.Drawing.Point(8, 46);
            this.pnlDataGridView.Name = "pnlDataGridView";
            this.pnlDataGridView.Size = new System.Drawing.Size(875, 260);
            this.pnlDataGridView.TabIndex = 0;
            // 
            // dgvCipSteps
            // 
            this.dgvCipSteps.AllowUserToAddRows = false;
            this.dgvCipSteps.AllowUserToDeleteRows = false;
            dataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(247)))), ((int)(((byte)(247)))), ((int)(((byte)(247)))));
            dataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(217)))), ((int)(((byte)(235)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvCipSteps.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1;
            this.dgvCipSteps.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dgvCipSteps.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dgvCipSteps.BackgroundColor = System.Drawing.Color.White;
            this.dgvCipSteps.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.dgvCipSteps.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal;
            this.dgvCipSteps.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(232)))), ((int)(((byte)(232)))), ((int)(((byte)(232)))));
            dataGridViewCellStyle2.Font = new System.Drawing.Font("Segoe UI Semibold", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            dataGridViewCellStyle2.Padding = new System.Windows.Forms.Padding(0, 4, 0, 4);
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(217)))), ((int)(((byte)(235)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvCipSteps.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle2;
            this.dgvCipSteps.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvCipSteps.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.dgvColumnIndex,
            this.dgvColumnSolutionNote,
            this.dgvColumnInletA,
            this.dgvColumnInletB,
            this.dgvColumnPercentB,
            this.dgvColumnLinearGradient,
            this.dgvColumnFillSystem,
            this.dgvColumnVolume,
            this.dgvColumnFlowRate,
            this.dgvColumnFlowDirection,
            this.dgvColumnOutlet,
            this.dgvColumnIncubationTime});
            dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle4.BackColor = System.Drawing.Color.White;
            dataGridViewCellStyle4.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            dataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(217)))), ((int)(((byte)(235)))), ((int)(((byte)(255)))));
            dataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            dataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvCipSteps.DefaultCellStyle = dataGridViewCellStyle4;
            this.dgvCipSteps.EnableHeadersVisualStyles = false;
            this.dgvCipSteps.GridColor = System.Drawing.Color.FromArgb(((int)(((byte)(232)))), ((int)(((byte)(232)))), ((int)(((byte)(232)))));
            this.dgvCipSteps.Location = new System.Drawing.Point(1, 0);
            this.dgvCipSteps.Name = "dgvCipSteps";
            this.dgvCipSteps.RowHeadersVisible = false;
            this.dgvCipSteps.Size = new System.Drawing.Size(873, 259);
            this.dgvCipSteps.TabIndex = 0;
            this.dgvCipSteps.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.dgvCipSteps_CellValueChanged);
            // 
            // dgvColumnIndex
            // 
            this.dgvColumnIndex.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvColumnIndex.HeaderText = "";
            this.dgvColumnIndex.MinimumWidth = 22;
            this.dgvColumnIndex.Name = "dgvColumnIndex";
            this.dgvColumnIndex.ReadOnly = true;
            this.dgvColumnIndex.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.dgvColumnIndex.Width = 22;
            // 
            // dgvColumnSolutionNote
            // 
            this.dgvColumnSolutionNote.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dgvColumnSolutionNote.HeaderText = "CIP Solution Note";
            this.dgvColumnSolutionNote.MinimumWidth = 120;
            this.dgvColumnSolutionNote.Name = "dgvColumnSolutionNote";
            this.dgvColumnSolutionNote.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // dgvColumnInletA
            // 
            this.dgvColumnInletA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvColumnInletA.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing;
            this.dgvColumnInletA.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.dgvColumnInletA.HeaderText = "Inlet A";
            this.dgvColumnInletA.MinimumWidth = 52;
            this.dgvColumnInletA.Name = "dgvColumnInletA";
            this.dgvColumnInletA.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvColumnInletA.Width = 52;
            // 
            // dgvColumnInletB
            // 
            this.dgvColumnInletB.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvColumnInletB.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing;
            this.dgvColumnInletB.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.dgvColumnInletB.HeaderText = "Inlet B";
            this.dgvColumnInletB.MinimumWidth = 52;
            this.dgvColumnInletB.Name = "dgvColumnInletB";
            this.dgvColumnInletB.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvColumnInletB.Width = 52;
            // 
            // dgvColumnPercentB
            // 
            this.dgvColumnPercentB.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvColumnPercentB.Decimals = 1;
            dataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight;
            dataGridViewCellStyle5.Format = "N1";
            this.dgvColumnPercentB.DefaultCellStyle = dataGridViewCellStyle5;
            this.dgvColumnPercentB.ForceRange = true;
            this.dgvColumnPercentB.HeaderText = "%B [0-100]";
            this.dgvColumnPercentB.MaxValue = 3.402823E+38F;
            this.dgvColumnPercentB.MinimumWidth = 50;
            this.dgvColumnPercentB.MinValue = -3.402823E+38F;
            this.dgvColumnPercentB.Name = "dgvColumnPercentB";
            this.dgvColumnPercentB.Width = 50;
            // 
            // dgvColumnLinearGradient
            // 
            this.dgvColumnLinearGradient.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvColumnLinearGradient.HeaderText = "Linear Gradient";
            this.dgvColumnLinearGradient.MinimumWidth = 60;
            this.dgvColumnLinearGradient.Name = "dgvColumnLinearGradient";
            this.dgvColumnLinearGradient.Width = 60;
            // 
            // dgvColumnFillSystem
            // 
            this.dgvColumnFillSystem.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvColumnFillSystem.HeaderText = "Fill System";
            this.dgvColumnFillSystem.MinimumWidth = 52;
            this.dgvColumnFillSystem.Name = "dgvColumnFillSystem";
            this.dgvColumnFillSystem.Width = 52;
            // 
            // dgvColumnVolume
            // 
            this.dgvColumnVolume.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvColumnVolume.Decimals = 1;
            dataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight;
            dataGridViewCellStyle6.Format = "N1";
            this.dgvColumnVolume.DefaultCellStyle = dataGridViewCellStyle6;
            this.dgvColumnVolume.ForceRange = true;
            this.dgvColumnVolume.HeaderText = "Volume (CV)";
            this.dgvColumnVolume.MaxValue = 3.402823E+38F;
            this.dgvColumnVolume.MinimumWidth = 52;
            this.dgvColumnVolume.MinValue = -3.402823E+38F;
            this.dgvColumnVolume.Name = "dgvColumnVolume";
            this.dgvColumnVolume.Width = 58;
            // 
            // dgvColumnFlowRate
            // 
            this.dgvColumnFlowRate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvColumnFlowRate.Decimals = 1;
            dataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight;
            dataGridViewCellStyle7.Format = "N1";
            this.dgvColumnFlowRate.DefaultCellStyle = dataGridViewCellStyle7;
            this.dgvColumnFlowRate.ForceRange = true;
            this.dgvColumnFlowRate.HeaderText = "Flow Rate [0-600] ml/min";
            this.dgvColumnFlowRate.MaxValue = 3.402823E+38F;
            this.dgvColumnFlowRate.MinimumWidth = 72;
            this.dgvColumnFlowRate.MinValue = -3.402823E+38F;
            this.dgvColumnFlowRate.Name = "dgvColumnFlowRate";
            this.dgvColumnFlowRate.Width = 72;
            // 
            // dgvColumnFlowDirection
            // 
            this.dgvColumnFlowDirection.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvColumnFlowDirection.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing;
            this.dgvColumnFlowDirection.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.dgvColumnFlowDirection.HeaderText = "Flow Direction";
            this.dgvColumnFlowDirection.MinimumWidth = 80;
            this.dgvColumnFlowDirection.Name = "dgvColumnFlowDirection";
            this.dgvColumnFlowDirection.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvColumnFlowDirection.Width = 87;
            // 
            // dgvColumnOutlet
            // 
            this.dgvColumnOutlet.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvColumnOutlet.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing;
            this.dgvColumnOutlet.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.dgvColumnOutlet.HeaderText = "Outlet";
            this.dgvColumnOutlet.MinimumWidth = 80;
            this.dgvColumnOutlet.Name = "dgvColumnOutlet";
            this.dgvColumnOutlet.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvColumnOutlet.Width = 90;
            // 
            // dgvColumnIncubationTime
            // 
            this.dgvColumnIncubationTime.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dgvColumnIncubationTime.Decimals = 1;
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight;
            dataGridViewCellStyle3.Format = "N1";
            this.dgvColumnIncubationTime.DefaultCellStyle = dataGridViewCellStyle3;
            this.dgvColumnIncubationTime.ForceRange = true;
            this.dgvColumnIncubationTime.HeaderText = "Incubation Time (min)";
            this.dgvColumnIncubationTime.MaxValue = 3.402823E+38F;
            this.dgvColumnIncubationTime.MinimumWidth = 74;
            this.dgvColumnIncubationTime.MinValue = -3.402823E+38F;
            this.dgvColumnIncubationTime.Name = "dgvColumnIncubationTime";
            this.dgvColumnIncubationTime.Width = 74;
            // 
            // btnResetTable
            // 
            this.btnResetTable.DisplayFocusCues = false;
            this.btnResetTable.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(117)))), ((int)(((byte)(95)))));
            this.btnResetTable.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(207)))), ((int)(((byte)(197)))));
            this.btnResetTable.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(231)))), ((int)(((byte)(226)))));
            this.btnResetTable.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnResetTable.Location = new System.Drawing.Point(450, 314);
            this.btnResetTable.Name = "btnResetTable";
            this.btnResetTable.PrimaryButtonStyle = false;
            this.btnResetTable.Size = new System.Drawing.Size(212, 30);
            this.btnResetTable.TabIndex = 3;
            this.btnResetTable.Text = "Restore";
            this.ttRestore.SetToolTip(this.btnResetTable, "Restore all CIP steps to library default");
            this.btnResetTable.UseVisualStyleBackColor = true;
            this.btnResetTable.Click += new System.EventHandler(this.btnResetTable_Click);
            // 
            // chkIsPrepare
            // 
            this.chkIsPrepare.AutoSize = true;
            this.chkIsPrepare.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.chkIsPrepare.Location = new System.Drawing.Point(8, 542);
            this.chkIsPrepare.Name = "chkIsPrepare";
            this.chkIsPrepare.Size = new System.Drawing.Size(571, 21);
            this.chkIsPrepare.TabIndex = 5;
            this.chkIsPrepare.Text = "Check if this is a Prepare Column Phase. This is for Internal Phase Development P" +
    "urposes only";
            this.chkIsPrepare.UseVisualStyleBackColor = true;
            this.chkIsPrepare.Visible = false;
            this.chkIsPrepare.CheckedChanged += new System.EventHandler(this.chkIsPrepare_CheckedChanged);
            // 
            // btnGetDefault
            // 
            this.btnGetDefault.DisplayFocusCues = false;
            this.btnGetDefault.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(117)))), ((int)(((byte)(95)))));
            this.btnGetDefault.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(207)))), ((int)(((byte)(197)))));
            this.btnGetDefault.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(231)))), ((int)(((byte)(226)))));
            this.btnGetDefault.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnGetDefault.Location = new System.Drawing.Point(671, 314);
            this.btnGetDefault.Name = "btnGetDefault";
            this.btnGetDefault.PrimaryButtonStyle = false;
            this.btnGetDefault.Size = new System.Drawing.Size(212, 30);
            this.btnGetDefault.TabIndex = 4;
            this.btnGetDefault.Text = "Get Suggested Steps";
            this.ttGetDefault.SetToolTip(this.btnGetDefault, "Adjust to application needs.");
            this.btnGetDefault.UseVisualStyleBackColor = true;
            this.btnGetDefault.Click += new System.EventHandler(this.btnGetDefault_Click);
            // 
            // btnRemoveCIPStep
            // 
            this.btnRemoveCIPStep.DisplayFocusCues = false;
            this.btnRemoveCIPStep.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(117)))), ((int)(((byte)(95)))));
            this.btnRemoveCIPStep.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(207)))), ((int)(((byte)(197)))));
            this.btnRemoveCIPStep.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(231)))), ((int)(((byte)(226)))));
            this.btnRemoveCIPStep.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnRemoveCIPStep.Location = new System.Drawing.Point(229, 314);
            this.btnRemoveCIPStep.Name = "btnRemoveCIPStep";
            this.btnRemoveCIPStep.PrimaryButtonStyle = false;
            this.btnRemoveCIPStep.Size = new System.Drawing.Size(212, 30);
            this.btnRemoveCIPStep.TabIndex = 2;
            this.btnRemoveCIPStep.Text = "Remove Step";
            this.btnRemoveCIPStep.UseVisualStyleBackColor = true;
            this.btnRemoveCIPStep.Click += new System.EventHandler(this.btnRemoveCIPStep_Click);
            // 
            // btnAddCIPStep
            // 
            this.btnAddCIPStep.DisplayFocusCues = false;
            this.btnAddCIPStep.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(117)))), ((int)(((byte)(95)))));
            this.btnAddCIPStep.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(207)))), ((int)(((byte)(197)))));
            this.btnAddCIPStep.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(231)))), ((int)(((byte)(226)))));
            this.btnAddCIPStep.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnAddCIPStep.Location = new System.Drawing.Point(8, 314);
            this.btnAddCIPStep.Name = "btnAddCIPStep";
            this.btnAddCIPStep.PrimaryButtonStyle = false;
            this.btnAddCIPStep.Size = new System.Drawing.Size(212, 30);
            this.btnAddCIPStep.TabIndex = 1;
            this.btnAddCIPStep.Text = "Add Step";
            this.btnAddCIPStep.UseVisualStyleBackColor = true;
            this.btnAddCIPStep.Click += new System.EventHandler(this.btnAddCIPStep_Click);
            // 
            // dataGridViewTextBoxColumn1
            // 
            this.dataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None;
            this.dataGridViewTextBoxColumn1.HeaderText = "";
            this.dataGridViewTextBoxColumn1.MinimumWidth = 22;
            this.dataGridViewTextBoxColumn1.Name = "dataGridViewTextBoxColumn1";
            this.dataGridViewTextBoxColumn1.ReadOnly = true;
            this.dataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            this.dataGridViewTextBoxColumn1.Width = 22;
            // 
            // dataGridViewTextBoxColumn2
            // 
            this.dataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.dataGridViewTextBoxColumn2.HeaderText = "CIP Solution Note";
            this.dataGridViewTextBoxColumn2.MinimumWidth = 120;
            this.dataGridViewTextBoxColumn2.Name = "dataGridViewTextBoxColumn2";
            this.dataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // CIPColumnPropertyControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.pnlDataGridView);
            this.Controls.Add(this.btnResetTable);
            this.Controls.Add(this.chkIsPrepare);
            this.Controls.Add(this.btnGetDefault);
            this.Controls.Add(this.btnRemoveCIPStep);
            this.Controls.Add(this.btnAddCIPStep);
            this.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            this.Name = "CIPColumnPropertyControl";
            this.Size = new System.Drawing.Size(900, 684);
            this.Controls.SetChildIndex(this.btnAddCIPStep, 0);
            this.Controls.SetChildIndex(this.btnRemoveCIPStep, 0);
            this.Controls.SetChildIndex(this.btnGetDefault, 0);
            this.Controls.SetChildIndex(this.chkIsPrepare, 0);
            this.Controls.SetChildIndex(this.btnResetTable, 0);
            this.Controls.SetChildIndex(this.pnlDataGridView, 0);
            this.pnlDataGridView.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvCipSteps)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
    }
}

namespace CydaTra.UNICORN.HIC.PhaseProperties.ManualLoopFillProperty
{
    partial class ManualLoopFillPropertyControl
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
            if( disposing && ( components != null ) )
            {
                components.Dispose();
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
            this.pnlManualLoopFill = new System.Windows.Forms.Panel();
            this.lblLoopWashVolumeRange = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.panel1 = new System.Windows.Forms.Panel();
            this.radPartialFill = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton();
            this.radCompleteFill = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraRadioButton();
            this.lblWashInlet = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.cboWashInlet = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
            this.lblNbrOfLoops = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.lblLoopWashVolumeUnit = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.txtLoopWashVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraFloatInputBox();
            this.lblLoopWashVolume = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.cboNbrOfLoops = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraReadOnlyComboBox();
            this.lblLoopFillNotAllowed = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.pnlManualLoopFill.SuspendLayout();
            this.panel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlManualLoopFill
            // 
            this.pnlManualLoopFill.Controls.Add(this.lblLoopWashVolumeRange);
            this.pnlManualLoopFill.Controls.Add(this.panel1);
            this.pnlManualLoopFill.Controls.Add(this.lblWashInlet);
            this.pnlManualLoopFill.Controls.Add(this.cboWashInlet);
            this.pnlManualLoopFill.Controls.Add(this.lblNbrOfLoops);
            this.pnlManualLoopFill.Controls.Add(this.lblLoopWashVolumeUnit);
            this.pnlManualLoopFill.Controls.Add(this.txtLoopWashVolume);
            this.pnlManualLoopFill.Controls.Add(this.lblLoopWashVolume);
            this.pnlManualLoopFill.Controls.Add(this.cboNbrOfLoops);
            this.pnlManualLoopFill.Location = new System.Drawing.Point(8, 46);
            this.pnlManualLoopFill.Name = "pnlManualLoopFill";
            this.pnlManualLoopFill.Size = new System.Drawing.Size(641, 152);
            this.pnlManualLoopFill.TabIndex = 0;
            // 
            // lblLoopWashVolumeRange
            // 
            this.lblLoopWashVolumeRange.AutoSize = true;
            this.lblLoopWashVolumeRange.Location = new System.Drawing.Point(214, 133);
            this.lblLoopWashVolumeRange.Name = "lblLoopWashVolumeRange";
            this.lblLoopWashVolumeRange.Size = new System.Drawing.Size(33, 17);
            this.lblLoopWashVolumeRange.TabIndex = 8;
            this.lblLoopWashVolumeRange.Text = "(x-x)";
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.radPartialFill);
            this.panel1.Controls.Add(this.radCompleteFill);
            this.panel1.Location = new System.Drawing.Point(0, 34);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(324, 50);
            this.panel1.TabIndex = 2;
            // 
            // radPartialFill
            // 
            this.radPartialFill.AutoSize = true;
            this.radPartialFill.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radPartialFill.Location = new System.Drawing.Point(0, 0);
            this.radPartialFill.Name = "radPartialFill";
            this.radPartialFill.Size = new System.Drawing.Size(274, 21);
            this.radPartialFill.TabIndex = 0;
            this.radPartialFill.TabStop = true;
            this.radPartialFill.Text = "Partial Loop Fill (to Minimize Sample Loss)";
            this.radPartialFill.UseVisualStyleBackColor = true;
            this.radPartialFill.CheckedChanged += new System.EventHandler(this.radPartialFill_CheckedChanged);
            // 
            // radCompleteFill
            // 
            this.radCompleteFill.AutoSize = true;
            this.radCompleteFill.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.radCompleteFill.Location = new System.Drawing.Point(0, 29);
            this.radCompleteFill.Name = "radCompleteFill";
            this.radCompleteFill.Size = new System.Drawing.Size(311, 21);
            this.radCompleteFill.TabIndex = 1;
            this.radCompleteFill.TabStop = true;
            this.radCompleteFill.Text = "Complete Loop Fill (to Maximize Reproducibility)";
            this.radCompleteFill.UseVisualStyleBackColor = true;
            // 
            // lblWashInlet
            // 
            this.lblWashInlet.AutoSize = true;
            this.lblWashInlet.Location = new System.Drawing.Point(-2, 96);
            this.lblWashInlet.Name = "lblWashInlet";
            this.lblWashInlet.Size = new System.Drawing.Size(67, 17);
            this.lblWashInlet.TabIndex = 3;
            this.lblWashInlet.Text = "Wash Inlet";
            // 
            // cboWashInlet
            // 
            this.cboWashInlet.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboWashInlet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboWashInlet.FormattingEnabled = true;
            this.cboWashInlet.Location = new System.Drawing.Point(123, 92);
            this.cboWashInlet.Name = "cboWashInlet";
            this.cboWashInlet.Size = new System.Drawing.Size(60, 26);
            this.cboWashInlet.TabIndex = 4;
            this.cboWashInlet.SelectedIndexChanged += new System.EventHandler(this.cboWashInlet_SelectedIndexChanged);
            // 
            // lblNbrOfLoops
            // 
            this.lblNbrOfLoops.AutoSize = true;
            this.lblNbrOfLoops.Location = new System.Drawing.Point(-2, 4);
            this.lblNbrOfLoops.Name = "lblNbrOfLoops";
            this.lblNbrOfLoops.Size = new System.Drawing.Size(112, 17);
            this.lblNbrOfLoops.TabIndex = 0;
            this.lblNbrOfLoops.Text = "Number of Loops";
            // 
            // lblLoopWashVolumeUnit
            // 
            this.lblLoopWashVolumeUnit.AutoSize = true;
            this.lblLoopWashVolumeUnit.Location = new System.Drawing.Point(189, 133);
            this.lblLoopWashVolumeUnit.Name = "lblLoopWashVolumeUnit";
            this.lblLoopWashVolumeUnit.Size = new System.Drawing.Size(22, 17);
            this.lblLoopWashVolumeUnit.TabIndex = 7;
            this.lblLoopWashVolumeUnit.Text = "ml";
            // 
            // txtLoopWashVolume
            // 
            this.txtLoopWashVolume.AcceptsReturn = true;
            this.txtLoopWashVolume.AllowedCharacters = "0123456789-+.";
            this.txtLoopWashVolume.AllowNull = true;
            this.txtLoopWashVolume.CausesValidation = false;
            this.txtLoopWashVolume.Decimals = 0;
            this.txtLoopWashVolume.DefaultValue = 0F;
            this.txtLoopWashVolume.DisableAcceptButtonOnEdit = false;
            this.txtLoopWashVolume.FloatValue = 0F;
            this.txtLoopWashVolume.ForceRange = false;
            this.txtLoopWashVolume.InvertAllowedCharacters = false;
            this.txtLoopWashVolume.IsDirty = false;
            this.txtLoopWashVolume.Location = new System.Drawing.Point(123, 126);
            this.txtLoopWashVolume.MaxLength = 32767;
            this.txtLoopWashVolume.MaxValue = 3.402823E+38F;
            this.txtLoopWashVolume.MinLength = 1;
            this.txtLoopWashVolume.MinValue = -3.402823E+38F;
            this.txtLoopWashVolume.Name = "txtLoopWashVolume";
            this.txtLoopWashVolume.Padding = new System.Windows.Forms.Padding(1);
            this.txtLoopWashVolume.ParameterName = "Volume for filling the loop";
            this.txtLoopWashVolume.ReadOnly = false;
            this.txtLoopWashVolume.Size = new System.Drawing.Size(60, 26);
            this.txtLoopWashVolume.SuppressTooltipDisplay = false;
            this.txtLoopWashVolume.TabIndex = 6;
            this.txtLoopWashVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtLoopWashVolume.ValidationTooltipText = "[UNICORNPhaseAPI not initialized - UNICORNPhaseAPI not initialized]";
            this.txtLoopWashVolume.Value = 0F;
            this.txtLoopWashVolume.Validated += new System.EventHandler(this.txtLoopWashVolume_Validated);
            // 
            // lblLoopWashVolume
            // 
            this.lblLoopWashVolume.AutoSize = true;
            this.lblLoopWashVolume.Location = new System.Drawing.Point(-2, 130);
            this.lblLoopWashVolume.Name = "lblLoopWashVolume";
            this.lblLoopWashVolume.Size = new System.Drawing.Size(120, 17);
            this.lblLoopWashVolume.TabIndex = 5;
            this.lblLoopWashVolume.Text = "Loop Wash Volume";
            // 
            // cboNbrOfLoops
            // 
            this.cboNbrOfLoops.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboNbrOfLoops.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboNbrOfLoops.FormattingEnabled = true;
            this.cboNbrOfLoops.Location = new System.Drawing.Point(123, 0);
            this.cboNbrOfLoops.Name = "cboNbrOfLoops";
            this.cboNbrOfLoops.Size = new System.Drawing.Size(60, 26);
            this.cboNbrOfLoops.TabIndex = 1;
            this.cboNbrOfLoops.SelectedIndexChanged += new System.EventHandler(this.cboNbrOfLoops_SelectedIndexChanged);
            // 
            // lblLoopFillNotAllowed
            // 
            this.lblLoopFillNotAllowed.AutoSize = true;
            this.lblLoopFillNotAllowed.FontType = CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel.LabelFontType.RegularHighlight;
            this.lblLoopFillNotAllowed.Location = new System.Drawing.Point(140, 65);
            this.lblLoopFillNotAllowed.Name = "lblLoopFillNotAllowed";
            this.lblLoopFillNotAllowed.Padding = new System.Windows.Forms.Padding(1);
            this.lblLoopFillNotAllowed.Size = new System.Drawing.Size(468, 19);
            this.lblLoopFillNotAllowed.TabIndex = 1;
            this.lblLoopFillNotAllowed.Text = "A Loop Valve (V9-L) or a Loop Valve (V9H-L) is required to use this Phase.";
            // 
            // ManualLoopFillPropertyControl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.lblLoopFillNotAllowed);
            this.Controls.Add(this.pnlManualLoopFill);
            this.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            this.Name = "ManualLoopFillPropertyControl";
            this.Controls.SetChildIndex(this.pnlManualLoopFill, 0);
            this.Controls.SetChildIndex(this.lblLoopFillNotAllowed, 0);
            this.pnlManualLoopFill.ResumeLayout(false);
            this.pnlManualLoopFill.PerformLayout();
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        private MethodSettingsProperty.MimeraReadOnlyComboBox cboNbrOfLoops;
        private MethodSettingsProperty.MimeraLabel lblLoopFillNotAllowed;
        private System.Windows.Forms.Panel pnlManualLoopFill;
        private MethodSettingsProperty.MimeraLabel lblLoopWashVolumeUnit;
        private MethodSettingsProperty.MimeraFloatInputBox txtLoopWashVolume;
        private MethodSettingsProperty.MimeraLabel lblLoopWashVolume;
        private MethodSettingsProperty.MimeraLabel lblNbrOfLoops;
        private MethodSettingsProperty.MimeraRadioButton radPartialFill;
        private MethodSettingsProperty.MimeraRadioButton radCompleteFill;
        private MethodSettingsProperty.MimeraLabel lblWashInlet;
        private MethodSettingsProperty.MimeraReadOnlyComboBox cboWashInlet;
        private System.Windows.Forms.Panel panel1;
        private MethodSettingsProperty.MimeraLabel lblLoopWashVolumeRange;
    }
}

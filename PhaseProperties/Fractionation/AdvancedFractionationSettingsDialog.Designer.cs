using System.Windows.Forms;
using CydaTra.UNICORN.API.GUI;
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;

namespace CydaTra.UNICORN.HIC.PhaseProperties.Fractionation
{
    partial class AdvancedFractionationSettingsDialog
    {
        #region Fields
        private MimeraButton btnCancel;
        private MimeraButton btnOK;
        private MimeraReadOnlyComboBox cboLastTubeReached;
        private MimeraLabel lblLastTubeReached;
        private MimeraReadOnlyComboBox cboStartPosition;
        private MimeraLabel lblMaxNumberOfFractionsRange;
        private DoubleBufferedPanel pnlFractionCollectorSettings;
        private MimeraLabel lblStartPosition;
        private MimeraIntegerInputBox txtMaxNumberOfFractions;
        private MimeraLabel lblMaxNumberOfFractions;
        private DoubleBufferedPanel pnlOutletFractionationSettings;
 
        #endregion

        #region Code to Handle Designer Events
        /// <summary>
        /// Instantiates all controls and sets default values
        /// </summary>
        private void InitializeComponent()
        {
            this.btnCancel = new MimeraButton();
            this.btnOK = new MimeraButton();
            this.cboLastTubeReached = new MimeraReadOnlyComboBox();
            this.lblLastTubeReached = new MimeraLabel();
            this.cboStartPosition = new MimeraReadOnlyComboBox();
            this.lblMaxNumberOfFractionsRange = new MimeraLabel();
            this.pnlFractionCollectorSettings = new DoubleBufferedPanel();
            this.lblStartPosition = new MimeraLabel();
            this.txtMaxNumberOfFractions = new MimeraIntegerInputBox();
            this.lblMaxNumberOfFractions = new MimeraLabel();
            this.pnlOutletFractionationSettings = new DoubleBufferedPanel();
            this.pnlFractionCollectorSettings.SuspendLayout();
            this.pnlOutletFractionationSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = DialogResult.Cancel;
            this.btnCancel.DisplayFocusCues = false;
            this.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(117)))), ((int)(((byte)(95)))));
            this.btnCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(153)))), ((int)(((byte)(207)))), ((int)(((byte)(197)))));
            this.btnCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(204)))), ((int)(((byte)(231)))), ((int)(((byte)(226)))));
            this.btnCancel.FlatStyle = FlatStyle.Flat;
            this.btnCancel.Location = new System.Drawing.Point(202, 84);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.PrimaryButtonStyle = false;
            this.btnCancel.Size = new System.Drawing.Size(100, 30);
            this.btnCancel.TabIndex = 4;
            this.btnCancel.Text = "Cancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.BtnCancel_Click);
            // 
            // btnOK
            // 
            this.btnOK.DisplayFocusCues = false;
            this.btnOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(117)))), ((int)(((byte)(95)))));
            this.btnOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(78)))), ((int)(((byte)(63)))));
            this.btnOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(97)))), ((int)(((byte)(79)))));
            this.btnOK.FlatStyle = FlatStyle.Flat;
            this.btnOK.Location = new System.Drawing.Point(94, 84);
            this.btnOK.Name = "btnOK";
            this.btnOK.PrimaryButtonStyle = true;
            this.btnOK.Size = new System.Drawing.Size(100, 30);
            this.btnOK.TabIndex = 3;
            this.btnOK.Text = "OK";
            this.btnOK.UseVisualStyleBackColor = false;
            this.btnOK.Click += new System.EventHandler(this.BtnOK_Click);
            // 
            // cboLastTubeReached
            // 
            this.cboLastTubeReached.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboLastTubeReached.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboLastTubeReached.FormattingEnabled = true;
            this.cboLastTubeReached.Location = new System.Drawing.Point(107, 34);
            this.cboLastTubeReached.Name = "cboLastTubeReached";
            this.cboLastTubeReached.Size = new System.Drawing.Size(179, 26);
            this.cboLastTubeReached.TabIndex = 3;
            // 
            // lblLastTubeReached
            // 
            this.lblLastTubeReached.AutoSize = true;
            this.lblLastTubeReached.Location = new System.Drawing.Point(-2, 38);
            this.lblLastTubeReached.Name = "lblLastTubeReached";
            this.lblLastTubeReached.Size = new System.Drawing.Size(98, 17);
            this.lblLastTubeReached.TabIndex = 2;
            this.lblLastTubeReached.Text = "&Last Tube Filled";
            this.lblLastTubeReached.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // cboStartPosition
            // 
            this.cboStartPosition.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cboStartPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboStartPosition.FormattingEnabled = true;
            this.cboStartPosition.Location = new System.Drawing.Point(107, 0);
            this.cboStartPosition.Name = "cboStartPosition";
            this.cboStartPosition.Size = new System.Drawing.Size(179, 26);
            this.cboStartPosition.TabIndex = 1;
            // 
            // lblMaxNumberOfFractionsRange
            // 
            this.lblMaxNumberOfFractionsRange.AutoSize = true;
            this.lblMaxNumberOfFractionsRange.FontType = MimeraLabel.LabelFontType.Tiny;
            this.lblMaxNumberOfFractionsRange.Location = new System.Drawing.Point(216, 4);
            this.lblMaxNumberOfFractionsRange.Name = "lblMaxNumberOfFractionsRange";
            this.lblMaxNumberOfFractionsRange.Size = new System.Drawing.Size(27, 13);
            this.lblMaxNumberOfFractionsRange.TabIndex = 2;
            this.lblMaxNumberOfFractionsRange.Text = "(x-x)";
            // 
            // pnlFractionCollectorSettings
            // 
            this.pnlFractionCollectorSettings.Controls.Add(this.cboLastTubeReached);
            this.pnlFractionCollectorSettings.Controls.Add(this.lblLastTubeReached);
            this.pnlFractionCollectorSettings.Controls.Add(this.cboStartPosition);
            this.pnlFractionCollectorSettings.Controls.Add(this.lblStartPosition);
            this.pnlFractionCollectorSettings.Location = new System.Drawing.Point(16, 16);
            this.pnlFractionCollectorSettings.Name = "pnlFractionCollectorSettings";
            this.pnlFractionCollectorSettings.Size = new System.Drawing.Size(286, 60);
            this.pnlFractionCollectorSettings.TabIndex = 1;
            // 
            // lblStartPosition
            // 
            this.lblStartPosition.AutoSize = true;
            this.lblStartPosition.Location = new System.Drawing.Point(-2, 4);
            this.lblStartPosition.Name = "lblStartPosition";
            this.lblStartPosition.Size = new System.Drawing.Size(85, 17);
            this.lblStartPosition.TabIndex = 0;
            this.lblStartPosition.Text = "&Start Position";
            this.lblStartPosition.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // txtMaxNumberOfFractions
            // 
            this.txtMaxNumberOfFractions.AcceptsReturn = false;
            this.txtMaxNumberOfFractions.AllowedCharacters = "0123456789-+.";
            this.txtMaxNumberOfFractions.AllowNull = true;
            this.txtMaxNumberOfFractions.CausesValidation = false;
            this.txtMaxNumberOfFractions.Decimals = 0;
            this.txtMaxNumberOfFractions.DefaultValue = ((long)(0));
            this.txtMaxNumberOfFractions.DisableAcceptButtonOnEdit = false;
            this.txtMaxNumberOfFractions.ForceRange = false;
            this.txtMaxNumberOfFractions.IntegerValue = ((long)(0));
            this.txtMaxNumberOfFractions.InvertAllowedCharacters = false;
            this.txtMaxNumberOfFractions.IsDirty = false;
            this.txtMaxNumberOfFractions.Location = new System.Drawing.Point(162, 0);
            this.txtMaxNumberOfFractions.MaxLength = 32767;
            this.txtMaxNumberOfFractions.MaxValue = ((long)(100));
            this.txtMaxNumberOfFractions.MinLength = 1;
            this.txtMaxNumberOfFractions.MinValue = ((long)(0));
            this.txtMaxNumberOfFractions.Name = "txtMaxNumberOfFractions";
            this.txtMaxNumberOfFractions.Padding = new Padding(1);
            this.txtMaxNumberOfFractions.ParameterName = "Max number of fractions";
            this.txtMaxNumberOfFractions.ReadOnly = false;
            this.txtMaxNumberOfFractions.Size = new System.Drawing.Size(48, 26);
            this.txtMaxNumberOfFractions.SuppressTooltipDisplay = false;
            this.txtMaxNumberOfFractions.TabIndex = 1;
            this.txtMaxNumberOfFractions.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.txtMaxNumberOfFractions.ValidationTooltipText = "[0 - 100]";
            this.txtMaxNumberOfFractions.Value = 0;
            // 
            // lblMaxNumberOfFractions
            // 
            this.lblMaxNumberOfFractions.AutoSize = true;
            this.lblMaxNumberOfFractions.Location = new System.Drawing.Point(-2, 4);
            this.lblMaxNumberOfFractions.Name = "lblMaxNumberOfFractions";
            this.lblMaxNumberOfFractions.Size = new System.Drawing.Size(157, 17);
            this.lblMaxNumberOfFractions.TabIndex = 0;
            this.lblMaxNumberOfFractions.Text = "&Max Number of Fractions";
            this.lblMaxNumberOfFractions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pnlOutletFractionationSettings
            // 
            this.pnlOutletFractionationSettings.Controls.Add(this.lblMaxNumberOfFractionsRange);
            this.pnlOutletFractionationSettings.Controls.Add(this.txtMaxNumberOfFractions);
            this.pnlOutletFractionationSettings.Controls.Add(this.lblMaxNumberOfFractions);
            this.pnlOutletFractionationSettings.Location = new System.Drawing.Point(16, 80);
            this.pnlOutletFractionationSettings.Name = "pnlOutletFractionationSettings";
            this.pnlOutletFractionationSettings.Size = new System.Drawing.Size(286, 26);
            this.pnlOutletFractionationSettings.TabIndex = 0;
            // 
            // AdvancedFractionationSettingsDialog
            // 
            this.AcceptButton = this.btnOK;
            this.AutoScaleMode = AutoScaleMode.None;
            this.AutoSize = true;
            this.BackColor = System.Drawing.Color.White;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(318, 127);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.pnlOutletFractionationSettings);
            this.Controls.Add(this.pnlFractionCollectorSettings);
            this.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "AdvancedFractionationSettingsDialog";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.SizeGripStyle = SizeGripStyle.Hide;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Advanced Settings";
            this.VisibleChanged += new System.EventHandler(this.AdvancedFractionationSettingsDialog_VisibleChanged);
            this.pnlFractionCollectorSettings.ResumeLayout(false);
            this.pnlFractionCollectorSettings.PerformLayout();
            this.pnlOutletFractionationSettings.ResumeLayout(false);
            this.pnlOutletFractionationSettings.PerformLayout();
            this.ResumeLayout(false);
        }
        #endregion
    }
}

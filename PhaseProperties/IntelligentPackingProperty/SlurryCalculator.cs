/*
 * A small fixed dialog that displays a slurry recipe string supplied by the caller through
 * SetRecipe and closes on OK, Enter or Escape, since btnOK is both the accept and cancel button.
 */
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using System.Windows.Forms;
using System;

namespace CydaTra.UNICORN.HIC.PhaseProperties.IntelligentPackingProperty
{
    public class SlurryCalculator : Form
    {
        private System.ComponentModel.IContainer components;
        private MimeraLabel lblSuggestedSlurryRecipe;
        private MimeraButton btnOK;

        public SlurryCalculator()
        {
            InitializeComponent();
            // Applied after InitializeComponent so the shared font and colours override the
            // designer values.
            SetUserInterfaceProperties();
        }

        private void SetUserInterfaceProperties()
        {
            Font = MimeraFontDefinitions.NormalFont;

            BackColor = MimeraColorDefinitions.ControlBackColor;
            ForeColor = MimeraColorDefinitions.ControlForeColor;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            Close();
        }

        internal void SetRecipe(string recipe) 
        {
            // The label has AutoSize on, so it grows to fit the recipe text; the form size itself
            // does not change.
            lblSuggestedSlurryRecipe.Text = recipe;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null) components.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.lblSuggestedSlurryRecipe = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.btnOK = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraButton();
            this.SuspendLayout();
            // 
            // lblSuggestedSlurryRecipe
            // 
            this.lblSuggestedSlurryRecipe.AutoSize = true;
            this.lblSuggestedSlurryRecipe.Location = new System.Drawing.Point(16, 16);
            this.lblSuggestedSlurryRecipe.Name = "lblSuggestedSlurryRecipe";
            this.lblSuggestedSlurryRecipe.Size = new System.Drawing.Size(47, 17);
            this.lblSuggestedSlurryRecipe.TabIndex = 0;
            this.lblSuggestedSlurryRecipe.Text = "Recipe";
            // 
            // btnOK
            // 
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOK.DisplayFocusCues = false;
            this.btnOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(117)))), ((int)(((byte)(95)))));
            this.btnOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(78)))), ((int)(((byte)(63)))));
            this.btnOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(97)))), ((int)(((byte)(79)))));
            this.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnOK.Location = new System.Drawing.Point(151, 67);
            this.btnOK.Name = "btnOK";
            this.btnOK.PrimaryButtonStyle = true;
            this.btnOK.Size = new System.Drawing.Size(100, 30);
            this.btnOK.TabIndex = 1;
            this.btnOK.Text = "OK";
            this.btnOK.UseVisualStyleBackColor = false;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // SlurryCalculator
            // 
            this.AcceptButton = this.btnOK;
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackColor = System.Drawing.Color.White;
            this.CancelButton = this.btnOK;
            this.ClientSize = new System.Drawing.Size(402, 115);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.lblSuggestedSlurryRecipe);
            this.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Name = "SlurryCalculator";
            this.Text = "Suggested Slurry Recipe";
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}

/*
 * Shows a text from the caller in a fixed-size dialog with a single OK button. The constructor
 * builds the controls and then applies the shared font and colours. The caller passes the text to
 * SetDescription, which sizes the label and places the button below it. The button is both the
 * accept and the cancel button, so Enter, Escape and a click all close the dialog.
 */
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using System.Windows.Forms;
using System;

namespace CydaTra.UNICORN.HIC.PhaseProperties.IntelligentPackingProperty
{
    /// <summary>
    /// Dialog that only shows how to connect the column, as described by the caller.
    /// </summary>
    public class ColumnConnection : Form
    {
        private MimeraLabel lblConnectionDescription;
        private MimeraButton btnOK;

        public ColumnConnection()
        {
            InitializeComponent();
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

        /// <summary>
        /// Replaces the placeholder "Description". The label wraps at 560 pixels, the OK button moves
        /// below it and the form sizes itself around both. The label is sized to its wrapped text
        /// here, as Mono's automatic size leaves the wrapped lines out of the height.
        /// </summary>
        internal void SetDescription(string description)
        {
            lblConnectionDescription.Text = description;
            lblConnectionDescription.Size = lblConnectionDescription.GetPreferredSize(new System.Drawing.Size(lblConnectionDescription.MaximumSize.Width, 0));
            // The 16-pixel gap matches the label's top offset and the form's bottom padding, which
            // AutoSize adds below the button.
            btnOK.Top = lblConnectionDescription.Bottom + 16;
        }

        private void InitializeComponent()
        {
            this.lblConnectionDescription = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.btnOK = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraButton();
            this.SuspendLayout();
            // 
            // lblConnectionDescription
            // 
            this.lblConnectionDescription.AutoSize = false;
            this.lblConnectionDescription.Location = new System.Drawing.Point(16, 16);
            this.lblConnectionDescription.MaximumSize = new System.Drawing.Size(560, 0);
            this.lblConnectionDescription.Name = "lblConnectionDescription";
            this.lblConnectionDescription.Size = new System.Drawing.Size(76, 17);
            this.lblConnectionDescription.TabIndex = 0;
            this.lblConnectionDescription.Text = "Description";
            // 
            // btnOK
            // 
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOK.DisplayFocusCues = false;
            this.btnOK.Location = new System.Drawing.Point(246, 67);
            this.btnOK.Name = "btnOK";
            this.btnOK.PrimaryButtonStyle = true;
            this.btnOK.Size = new System.Drawing.Size(100, 30);
            this.btnOK.TabIndex = 1;
            this.btnOK.Text = "OK";
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // ColumnConnection
            // 
            this.AcceptButton = this.btnOK;
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.AutoSize = true;
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.CancelButton = this.btnOK;
            this.ClientSize = new System.Drawing.Size(592, 115);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.lblConnectionDescription);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ColumnConnection";
            this.Padding = new System.Windows.Forms.Padding(0, 0, 16, 16);
            this.Text = "Column Connection";
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}

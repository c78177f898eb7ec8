/*
 * A fixed-size dialog that shows a read-only table of verified resins and their bed heights for
 * two column sizes. GenerateList fills the table; it is not called by the constructor, so the
 * caller must call it before showing the form or both lists stay empty. The table is two ListViews
 * with hidden built-in headers: lstHeaders holds two hand-made header rows and lstMediaList holds
 * the data, laid out with equal column widths so their columns line up. Selecting a data row is
 * undone at once, and the OK button closes the form.
 */
using CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty;
using System.ComponentModel;
using System.Windows.Forms;
using System;
using System.Drawing;

namespace CydaTra.UNICORN.HIC.PhaseProperties.IntelligentPackingProperty
{
    public class MediaList : Form
    {
        private IContainer components;
        private ListView lstMediaList;
        private ColumnHeader Media;
        private ColumnHeader BedHeight300b;
        private ColumnHeader BedHeight500b;
        private Panel panel2;
        private Panel pnlSystemSettings;
        private ListView lstHeaders;
        private ColumnHeader columnHeader1;
        private ColumnHeader columnHeader2;
        private ColumnHeader columnHeader3;
        private MimeraButton btnOK;
        private MimeraLabel lblMediaText;
        private ColumnHeader Comment;
        private ColumnHeader columnHeader4;

        public MediaList()
        {
            InitializeComponent();
            // Runs after InitializeComponent so the shared font and colours replace the fixed
            // values the designer code assigns; in the reverse order the designer values would
            // win.
            SetUserInterfaceProperties();
        }

        private void SetUserInterfaceProperties()
        {
            Font = MimeraFontDefinitions.NormalFont;

            BackColor = MimeraColorDefinitions.ControlBackColor;
            ForeColor = MimeraColorDefinitions.ControlForeColor;
        }

        internal void GenerateList()
        {
            // Both lists are cleared first, so calling this more than once rebuilds the table
            // instead of appending duplicate rows.
            lstMediaList.Items.Clear();
            lstHeaders.Items.Clear();

            // These two rows stand in for the column headers, because both ListViews use
            // ColumnHeaderStyle.None; the second row has three strings, so its comment cell stays
            // blank.
            lstHeaders.Items.Add(new ListViewItem(new[] { "Resin", "Bed height", "Bed height", "Comment" }));
            lstHeaders.Items.Add(new ListViewItem(new[] { "", "(AxiChrom 50-70/300)", "(AxiChrom 50-70/500)" }));

            // BioProcess Media
            lstMediaList.Items.Add(new ListViewItem(new[] { "Blue Sepharose 6 Fast Flow", "10-30 cm", "30-35 cm" }));
            // lstMediaList has ascending Sorting, so rows appear ordered by resin name, whatever
            // order they are added in; rows with three strings leave the Comment column empty.
            lstMediaList.Items.Add(new ListViewItem(new[] { "Butyl-S Sepharose 6 Fast Flow", "10-30 cm", "30-35 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "Butyl Sepharose High Performance", "10-30 cm", "30-35 cm", "Optimal stability 10-15 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "Capto adhere", "20-30 cm", "30-40 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "Capto MMC", "20-30 cm", "30-40 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "Capto Q", "20-30 cm", "30-40 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "Capto S", "20-30 cm", "30-40 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "Chelating Sepharose Fast Flow", "10-30 cm", "30-35 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "CM Sepharose Fast Flow", "10-30 cm", "30-35 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "DEAE Sepharose Fast Flow", "10-30 cm", "30-35 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "Heparin Sepharose 6 Fast Flow", "10-30 cm", "30-35 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "MabSelect", "15-30 cm", "30-30 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "MabSelect SuRe", "15-30 cm", "30-30 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "MabSelect SuRe LX", "15-30 cm", "30-30 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "MabSelect Xtra", "15-30 cm", "30-30 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "Ni Sepharose 6 Fast Flow", "10-30 cm", "30-35 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "Phenyl Sepharose 6 Fast Flow(low sub)", "10-30 cm", "30-35 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "Phenyl Sepharose 6 Fast Flow(high sub)", "10-30 cm", "30-35 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "Phenyl Sepharose High Performance", "10-30 cm", "30-35 cm", "Optimal stability 10-15 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "Q Sepharose Fast Flow", "10-30 cm", "30-35 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "Q Sepharose High Performance", "10-30 cm", "30-35 cm", "Optimal stability 10-15 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "Sepharose 6 Fast Flow", "10-30 cm", "30-35 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "SP Sepharose Fast Flow", "10-30 cm", "30-35 cm" }));
            lstMediaList.Items.Add(new ListViewItem(new[] { "SP Sepharose High Performance", "10-30 cm", "30-35 cm", "Optimal stability 10-15 cm" }));
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void lstMediaList_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Clearing the focused row's selection as soon as it changes keeps rows from staying
            // highlighted, so the list acts as a display only.
            lstMediaList.FocusedItem.Selected = false;
        }

        protected override void Dispose(bool disposing)
        {
            // components is never created by InitializeComponent, so the null check keeps disposal
            // from failing.
            if (disposing && components != null) components.Dispose();
            base.Dispose(disposing);
        }

        /// <summary>
        /// lstHeaders sits at the top (height 46), panel2 draws a 1-pixel line at y 45, and
        /// lstMediaList starts at y 46; both lists use column widths 250, 140, 140, 250, which
        /// keeps the header rows aligned with the data. btnOK is both AcceptButton and
        /// CancelButton, so Enter and Escape also close the dialog.
        /// </summary>
        private void InitializeComponent()
        {
            this.lstMediaList = new System.Windows.Forms.ListView();
            this.Media = new System.Windows.Forms.ColumnHeader();
            this.BedHeight300b = new System.Windows.Forms.ColumnHeader();
            this.BedHeight500b = new System.Windows.Forms.ColumnHeader();
            this.Comment = new System.Windows.Forms.ColumnHeader();
            this.panel2 = new System.Windows.Forms.Panel();
            this.pnlSystemSettings = new System.Windows.Forms.Panel();
            this.lstHeaders = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader3 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader4 = new System.Windows.Forms.ColumnHeader();
            this.btnOK = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraButton();
            this.lblMediaText = new CydaTra.UNICORN.HIC.PhaseProperties.MethodSettingsProperty.MimeraLabel();
            this.pnlSystemSettings.SuspendLayout();
            this.SuspendLayout();
            // 
            // lstMediaList
            // 
            this.lstMediaList.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.Media,
            this.BedHeight300b,
            this.BedHeight500b,
            this.Comment});
            this.lstMediaList.FullRowSelect = true;
            this.lstMediaList.GridLines = true;
            this.lstMediaList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None;
            this.lstMediaList.HideSelection = false;
            this.lstMediaList.Location = new System.Drawing.Point(-1, 46);
            this.lstMediaList.MultiSelect = false;
            this.lstMediaList.Name = "lstMediaList";
            this.lstMediaList.Scrollable = false;
            this.lstMediaList.Size = new System.Drawing.Size(785, 508);
            this.lstMediaList.Sorting = System.Windows.Forms.SortOrder.Ascending;
            this.lstMediaList.TabIndex = 0;
            this.lstMediaList.UseCompatibleStateImageBehavior = false;
            this.lstMediaList.View = System.Windows.Forms.View.Details;
            this.lstMediaList.SelectedIndexChanged += new System.EventHandler(this.lstMediaList_SelectedIndexChanged);
            // 
            // Media
            // 
            this.Media.Text = "Media";
            this.Media.Width = 250;
            // 
            // BedHeight300b
            // 
            this.BedHeight300b.Text = "Bed Height (AciChrom 300)";
            this.BedHeight300b.Width = 140;
            // 
            // BedHeight500b
            // 
            this.BedHeight500b.Text = "Bed Height (AciChrom 500)";
            this.BedHeight500b.Width = 140;
            // 
            // Comment
            // 
            this.Comment.Width = 250;
            // 
            // panel2
            // 
            this.panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.panel2.Location = new System.Drawing.Point(-1, 45);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(785, 1);
            this.panel2.TabIndex = 2;
            // 
            // pnlSystemSettings
            // 
            this.pnlSystemSettings.BackColor = System.Drawing.SystemColors.Window;
            this.pnlSystemSettings.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.pnlSystemSettings.Controls.Add(this.panel2);
            this.pnlSystemSettings.Controls.Add(this.lstHeaders);
            this.pnlSystemSettings.Controls.Add(this.lstMediaList);
            this.pnlSystemSettings.Location = new System.Drawing.Point(16, 58);
            this.pnlSystemSettings.Name = "pnlSystemSettings";
            this.pnlSystemSettings.Size = new System.Drawing.Size(788, 558);
            this.pnlSystemSettings.TabIndex = 0;
            // 
            // lstHeaders
            // 
            this.lstHeaders.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1,
            this.columnHeader2,
            this.columnHeader3,
            this.columnHeader4});
            this.lstHeaders.GridLines = true;
            this.lstHeaders.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None;
            this.lstHeaders.HideSelection = false;
            this.lstHeaders.Location = new System.Drawing.Point(-1, -1);
            this.lstHeaders.Name = "lstHeaders";
            this.lstHeaders.Scrollable = false;
            this.lstHeaders.Size = new System.Drawing.Size(785, 46);
            this.lstHeaders.TabIndex = 1;
            this.lstHeaders.TabStop = false;
            this.lstHeaders.UseCompatibleStateImageBehavior = false;
            this.lstHeaders.View = System.Windows.Forms.View.Details;
            // 
            // columnHeader1
            // 
            this.columnHeader1.Text = "Media";
            this.columnHeader1.Width = 250;
            // 
            // columnHeader2
            // 
            this.columnHeader2.Text = "Bed Height (AciChrom 300)";
            this.columnHeader2.Width = 140;
            // 
            // columnHeader3
            // 
            this.columnHeader3.Text = "Bed Height (AciChrom 500)";
            this.columnHeader3.Width = 140;
            // 
            // columnHeader4
            // 
            this.columnHeader4.Width = 250;
            // 
            // btnOK
            // 
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOK.DisplayFocusCues = false;
            this.btnOK.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(117)))), ((int)(((byte)(95)))));
            this.btnOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(78)))), ((int)(((byte)(63)))));
            this.btnOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(97)))), ((int)(((byte)(79)))));
            this.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnOK.Location = new System.Drawing.Point(359, 632);
            this.btnOK.Name = "btnOK";
            this.btnOK.PrimaryButtonStyle = true;
            this.btnOK.Size = new System.Drawing.Size(100, 30);
            this.btnOK.TabIndex = 1;
            this.btnOK.Text = "OK";
            this.btnOK.UseVisualStyleBackColor = false;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // lblMediaText
            // 
            this.lblMediaText.AutoSize = true;
            this.lblMediaText.Location = new System.Drawing.Point(15, 16);
            this.lblMediaText.Name = "lblMediaText";
            this.lblMediaText.Size = new System.Drawing.Size(472, 34);
            this.lblMediaText.TabIndex = 2;
            this.lblMediaText.Text = "The following resins have been verified for AxiChrom Intelligent Packing.\r\nTo pack" +
    " another resin/bed height, custom packing parameters have to be used.";
            // 
            // MediaList
            // 
            this.AcceptButton = this.btnOK;
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackColor = System.Drawing.Color.White;
            this.CancelButton = this.btnOK;
            this.ClientSize = new System.Drawing.Size(818, 679);
            this.Controls.Add(this.lblMediaText);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.pnlSystemSettings);
            this.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(24)))), ((int)(((byte)(24)))), ((int)(((byte)(27)))));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Name = "MediaList";
            this.Text = "Verified Resin/Bed Heights";
            this.pnlSystemSettings.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }
    }
}

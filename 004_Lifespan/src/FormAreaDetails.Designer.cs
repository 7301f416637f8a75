namespace Lifespan
{
    partial class FormAreaDetails
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.panel1 = new System.Windows.Forms.Panel();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.labelDistrict = new System.Windows.Forms.Label();
            this.labelBlock = new System.Windows.Forms.Label();
            this.labelArchetype = new System.Windows.Forms.Label();
            this.labelAnalysis1 = new System.Windows.Forms.Label();
            this.labelAnalysis2 = new System.Windows.Forms.Label();
            this.labelAnalysis3 = new System.Windows.Forms.Label();
            this.labelEstate = new System.Windows.Forms.Label();
            this.labelAnalysis4 = new System.Windows.Forms.Label();
            this.DistrictCode = new System.Windows.Forms.TextBox();
            this.RightClickMenu = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.filterBySelectionToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.EstateCode = new System.Windows.Forms.TextBox();
            this.BlockCode = new System.Windows.Forms.TextBox();
            this.ArchetypeCode = new System.Windows.Forms.TextBox();
            this.Analysis1Code = new System.Windows.Forms.TextBox();
            this.Analysis2Code = new System.Windows.Forms.TextBox();
            this.Analysis3Code = new System.Windows.Forms.TextBox();
            this.Analysis4Code = new System.Windows.Forms.TextBox();
            this.panel1.SuspendLayout();
            this.tableLayoutPanel1.SuspendLayout();
            this.RightClickMenu.SuspendLayout();
            this.SuspendLayout();
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.SystemColors.ControlLight;
            this.panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.panel1.Controls.Add(this.tableLayoutPanel1);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(399, 245);
            this.panel1.TabIndex = 0;
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.tableLayoutPanel1.ColumnCount = 2;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 29.41176F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.58823F));
            this.tableLayoutPanel1.Controls.Add(this.labelDistrict, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.labelBlock, 0, 2);
            this.tableLayoutPanel1.Controls.Add(this.labelArchetype, 0, 3);
            this.tableLayoutPanel1.Controls.Add(this.labelAnalysis1, 0, 5);
            this.tableLayoutPanel1.Controls.Add(this.labelAnalysis2, 0, 6);
            this.tableLayoutPanel1.Controls.Add(this.labelAnalysis3, 0, 7);
            this.tableLayoutPanel1.Controls.Add(this.labelEstate, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.labelAnalysis4, 0, 8);
            this.tableLayoutPanel1.Controls.Add(this.DistrictCode, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.EstateCode, 1, 1);
            this.tableLayoutPanel1.Controls.Add(this.BlockCode, 1, 2);
            this.tableLayoutPanel1.Controls.Add(this.ArchetypeCode, 1, 3);
            this.tableLayoutPanel1.Controls.Add(this.Analysis1Code, 1, 5);
            this.tableLayoutPanel1.Controls.Add(this.Analysis2Code, 1, 6);
            this.tableLayoutPanel1.Controls.Add(this.Analysis3Code, 1, 7);
            this.tableLayoutPanel1.Controls.Add(this.Analysis4Code, 1, 8);
            this.tableLayoutPanel1.Location = new System.Drawing.Point(15, 11);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 10;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tableLayoutPanel1.Size = new System.Drawing.Size(367, 216);
            this.tableLayoutPanel1.TabIndex = 24;
            // 
            // labelDistrict
            // 
            this.labelDistrict.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.labelDistrict.AutoSize = true;
            this.labelDistrict.Location = new System.Drawing.Point(3, 4);
            this.labelDistrict.Name = "labelDistrict";
            this.labelDistrict.Size = new System.Drawing.Size(39, 13);
            this.labelDistrict.TabIndex = 2;
            this.labelDistrict.Text = "District";
            // 
            // labelBlock
            // 
            this.labelBlock.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.labelBlock.AutoSize = true;
            this.labelBlock.Location = new System.Drawing.Point(3, 48);
            this.labelBlock.Name = "labelBlock";
            this.labelBlock.Size = new System.Drawing.Size(34, 13);
            this.labelBlock.TabIndex = 5;
            this.labelBlock.Text = "Block";
            // 
            // labelArchetype
            // 
            this.labelArchetype.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.labelArchetype.AutoSize = true;
            this.labelArchetype.Location = new System.Drawing.Point(3, 70);
            this.labelArchetype.Name = "labelArchetype";
            this.labelArchetype.Size = new System.Drawing.Size(55, 13);
            this.labelArchetype.TabIndex = 4;
            this.labelArchetype.Text = "Archetype";
            // 
            // labelAnalysis1
            // 
            this.labelAnalysis1.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.labelAnalysis1.AutoSize = true;
            this.labelAnalysis1.Location = new System.Drawing.Point(3, 102);
            this.labelAnalysis1.Name = "labelAnalysis1";
            this.labelAnalysis1.Size = new System.Drawing.Size(53, 13);
            this.labelAnalysis1.TabIndex = 7;
            this.labelAnalysis1.Text = "Division 1";
            // 
            // labelAnalysis2
            // 
            this.labelAnalysis2.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.labelAnalysis2.AutoSize = true;
            this.labelAnalysis2.Location = new System.Drawing.Point(3, 124);
            this.labelAnalysis2.Name = "labelAnalysis2";
            this.labelAnalysis2.Size = new System.Drawing.Size(53, 13);
            this.labelAnalysis2.TabIndex = 6;
            this.labelAnalysis2.Text = "Division 2";
            // 
            // labelAnalysis3
            // 
            this.labelAnalysis3.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.labelAnalysis3.AutoSize = true;
            this.labelAnalysis3.Location = new System.Drawing.Point(3, 146);
            this.labelAnalysis3.Name = "labelAnalysis3";
            this.labelAnalysis3.Size = new System.Drawing.Size(53, 13);
            this.labelAnalysis3.TabIndex = 9;
            this.labelAnalysis3.Text = "Division 3";
            // 
            // labelEstate
            // 
            this.labelEstate.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.labelEstate.AutoSize = true;
            this.labelEstate.Location = new System.Drawing.Point(3, 26);
            this.labelEstate.Name = "labelEstate";
            this.labelEstate.Size = new System.Drawing.Size(37, 13);
            this.labelEstate.TabIndex = 8;
            this.labelEstate.Text = "Estate";
            // 
            // labelAnalysis4
            // 
            this.labelAnalysis4.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.labelAnalysis4.AutoSize = true;
            this.labelAnalysis4.Location = new System.Drawing.Point(3, 168);
            this.labelAnalysis4.Name = "labelAnalysis4";
            this.labelAnalysis4.Size = new System.Drawing.Size(53, 13);
            this.labelAnalysis4.TabIndex = 10;
            this.labelAnalysis4.Text = "Division 4";
            // 
            // DistrictCode
            // 
            this.DistrictCode.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.DistrictCode.BackColor = System.Drawing.Color.White;
            this.DistrictCode.ContextMenuStrip = this.RightClickMenu;
            this.DistrictCode.Location = new System.Drawing.Point(108, 1);
            this.DistrictCode.Margin = new System.Windows.Forms.Padding(1);
            this.DistrictCode.Name = "DistrictCode";
            this.DistrictCode.ReadOnly = true;
            this.DistrictCode.Size = new System.Drawing.Size(258, 20);
            this.DistrictCode.TabIndex = 0;
            // 
            // RightClickMenu
            // 
            this.RightClickMenu.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.filterBySelectionToolStripMenuItem});
            this.RightClickMenu.Name = "RightClickMenu";
            this.RightClickMenu.Size = new System.Drawing.Size(168, 26);
            // 
            // filterBySelectionToolStripMenuItem
            // 
            this.filterBySelectionToolStripMenuItem.Image = global::Lifespan.Properties.Resources.Filter;
            this.filterBySelectionToolStripMenuItem.Name = "filterBySelectionToolStripMenuItem";
            this.filterBySelectionToolStripMenuItem.Size = new System.Drawing.Size(167, 22);
            this.filterBySelectionToolStripMenuItem.Text = "Filter By Selection";
            this.filterBySelectionToolStripMenuItem.Click += new System.EventHandler(this.filterBySelectionToolStripMenuItem_Click);
            // 
            // EstateCode
            // 
            this.EstateCode.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.EstateCode.BackColor = System.Drawing.Color.White;
            this.EstateCode.ContextMenuStrip = this.RightClickMenu;
            this.EstateCode.Location = new System.Drawing.Point(108, 23);
            this.EstateCode.Margin = new System.Windows.Forms.Padding(1);
            this.EstateCode.Name = "EstateCode";
            this.EstateCode.ReadOnly = true;
            this.EstateCode.Size = new System.Drawing.Size(258, 20);
            this.EstateCode.TabIndex = 1;
            // 
            // BlockCode
            // 
            this.BlockCode.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.BlockCode.BackColor = System.Drawing.Color.White;
            this.BlockCode.ContextMenuStrip = this.RightClickMenu;
            this.BlockCode.Location = new System.Drawing.Point(108, 45);
            this.BlockCode.Margin = new System.Windows.Forms.Padding(1);
            this.BlockCode.Name = "BlockCode";
            this.BlockCode.ReadOnly = true;
            this.BlockCode.Size = new System.Drawing.Size(258, 20);
            this.BlockCode.TabIndex = 2;
            // 
            // ArchetypeCode
            // 
            this.ArchetypeCode.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.ArchetypeCode.BackColor = System.Drawing.Color.White;
            this.ArchetypeCode.ContextMenuStrip = this.RightClickMenu;
            this.ArchetypeCode.Location = new System.Drawing.Point(108, 67);
            this.ArchetypeCode.Margin = new System.Windows.Forms.Padding(1);
            this.ArchetypeCode.Name = "ArchetypeCode";
            this.ArchetypeCode.ReadOnly = true;
            this.ArchetypeCode.Size = new System.Drawing.Size(258, 20);
            this.ArchetypeCode.TabIndex = 3;
            // 
            // Analysis1Code
            // 
            this.Analysis1Code.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.Analysis1Code.BackColor = System.Drawing.Color.White;
            this.Analysis1Code.ContextMenuStrip = this.RightClickMenu;
            this.Analysis1Code.Location = new System.Drawing.Point(108, 99);
            this.Analysis1Code.Margin = new System.Windows.Forms.Padding(1);
            this.Analysis1Code.Name = "Analysis1Code";
            this.Analysis1Code.ReadOnly = true;
            this.Analysis1Code.Size = new System.Drawing.Size(258, 20);
            this.Analysis1Code.TabIndex = 4;
            // 
            // Analysis2Code
            // 
            this.Analysis2Code.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.Analysis2Code.BackColor = System.Drawing.Color.White;
            this.Analysis2Code.ContextMenuStrip = this.RightClickMenu;
            this.Analysis2Code.Location = new System.Drawing.Point(108, 121);
            this.Analysis2Code.Margin = new System.Windows.Forms.Padding(1);
            this.Analysis2Code.Name = "Analysis2Code";
            this.Analysis2Code.ReadOnly = true;
            this.Analysis2Code.Size = new System.Drawing.Size(258, 20);
            this.Analysis2Code.TabIndex = 5;
            // 
            // Analysis3Code
            // 
            this.Analysis3Code.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.Analysis3Code.BackColor = System.Drawing.Color.White;
            this.Analysis3Code.ContextMenuStrip = this.RightClickMenu;
            this.Analysis3Code.Location = new System.Drawing.Point(108, 143);
            this.Analysis3Code.Margin = new System.Windows.Forms.Padding(1);
            this.Analysis3Code.Name = "Analysis3Code";
            this.Analysis3Code.ReadOnly = true;
            this.Analysis3Code.Size = new System.Drawing.Size(258, 20);
            this.Analysis3Code.TabIndex = 6;
            // 
            // Analysis4Code
            // 
            this.Analysis4Code.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.Analysis4Code.BackColor = System.Drawing.Color.White;
            this.Analysis4Code.ContextMenuStrip = this.RightClickMenu;
            this.Analysis4Code.Location = new System.Drawing.Point(108, 165);
            this.Analysis4Code.Margin = new System.Windows.Forms.Padding(1);
            this.Analysis4Code.Name = "Analysis4Code";
            this.Analysis4Code.ReadOnly = true;
            this.Analysis4Code.Size = new System.Drawing.Size(258, 20);
            this.Analysis4Code.TabIndex = 7;
            // 
            // FormAreaDetails
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(399, 245);
            this.Controls.Add(this.panel1);
            this.Icon = global::Lifespan.Properties.Resources.LifespanHousing;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FormAreaDetails";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "Area Details";
            this.TopMost = true;
            this.Load += new System.EventHandler(this.FormAreaDetails_Load);
            this.panel1.ResumeLayout(false);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            this.RightClickMenu.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private System.Windows.Forms.Label labelDistrict;
        private System.Windows.Forms.Label labelBlock;
        private System.Windows.Forms.Label labelArchetype;
        private System.Windows.Forms.Label labelAnalysis1;
        private System.Windows.Forms.Label labelAnalysis2;
        private System.Windows.Forms.Label labelAnalysis3;
        private System.Windows.Forms.Label labelEstate;
        private System.Windows.Forms.Label labelAnalysis4;
        private System.Windows.Forms.TextBox DistrictCode;
        private System.Windows.Forms.TextBox EstateCode;
        private System.Windows.Forms.TextBox BlockCode;
        private System.Windows.Forms.TextBox ArchetypeCode;
        private System.Windows.Forms.TextBox Analysis1Code;
        private System.Windows.Forms.TextBox Analysis2Code;
        private System.Windows.Forms.TextBox Analysis3Code;
        private System.Windows.Forms.TextBox Analysis4Code;
        private System.Windows.Forms.ContextMenuStrip RightClickMenu;
        private System.Windows.Forms.ToolStripMenuItem filterBySelectionToolStripMenuItem;
    }
}
